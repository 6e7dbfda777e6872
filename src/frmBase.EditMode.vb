Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Visible set to True enters edit mode and False returns to normal mode. Besides showing or
    ''' hiding buttons, it also turns the print, add and replace items on or off. Normal mode
    ''' leaves the replace items to the caller, which sets them by the score's Parent.
    ''' </summary>
    Public Sub EditNewToolStripButtons(ByVal Visible As Boolean)
        If Visible Then
            FreezeToolStripBtn.Visible = True
            EditToolStripBtn.Visible = True
            CompleteToolStripBtn.Visible = True

            AddAToolStripMenuItem.Enabled = False
            AddToolStripMenuItem.Enabled = False

            ReplaceRToolStripMenuItem.Enabled = True
            ReplaceToolStripMenuItem.Enabled = True
            ' This reaches the menu of the form held in Module3.fIO, so that form must already
            ' exist before edit mode is entered.
            Module3.fIO.ReplaceToolStripMenuItem.Enabled = True
            Module3.fIO.AddAnswerAToolStripMenuItem.Enabled = False


            ' Printing stays unavailable for the whole of edit mode.
            ToolStripButtonPrint.Enabled = False
            ToolStripMenuItemPrint.Enabled = False

            EditNewToolStripSeparator.Visible = True
            ' The edit-new button is hidden exactly when the freeze, edit and complete commands
            ' are shown, so the two sets never appear together.
            EditNewToolStripBtn.Visible = False
            FreezToolStripMenuItem.Visible = True
            InitEditToolStripMenuItem.Visible = True
            CompleteToolStripMenuItem.Visible = True
            NewToolStripSeparator.Visible = True
        Else
            FreezeToolStripBtn.Visible = False
            EditToolStripBtn.Visible = False
            CompleteToolStripBtn.Visible = False

            AddAToolStripMenuItem.Enabled = True
            AddToolStripMenuItem.Enabled = True
            Module3.fIO.AddAnswerAToolStripMenuItem.Enabled = True

            ToolStripButtonPrint.Enabled = True
            ToolStripMenuItemPrint.Enabled = True

            EditNewToolStripSeparator.Visible = False
            EditNewToolStripBtn.Visible = True
            FreezToolStripMenuItem.Visible = False
            InitEditToolStripMenuItem.Visible = False
            CompleteToolStripMenuItem.Visible = False
            NewToolStripSeparator.Visible = False
        End If
    End Sub

End Class
