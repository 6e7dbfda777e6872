<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIO
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.NaviToolStripBtn = New System.Windows.Forms.ToolStripButton
        Me.ToolStripbtnFolder = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSplitbtnSave = New System.Windows.Forms.ToolStripSplitButton
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddAnswerAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.RefleshToolStripbtn = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripbtnDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.pnlBase = New System.Windows.Forms.FlowLayoutPanel
        Me.ToolTipIO = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NaviToolStripBtn, Me.ToolStripbtnFolder, Me.ToolStripSplitbtnSave, Me.ToolStripSeparator3, Me.RefleshToolStripbtn, Me.ToolStripSeparator1, Me.ToolStripbtnDelete, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(174, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NaviToolStripBtn
        '
        Me.NaviToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NaviToolStripBtn.Image = My.Resources.Resources.dth_navi
        Me.NaviToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NaviToolStripBtn.Name = "NaviToolStripBtn"
        Me.NaviToolStripBtn.Size = New System.Drawing.Size(23, 22)
        Me.NaviToolStripBtn.ToolTipText = "Navigator"
        Me.NaviToolStripBtn.Visible = False
        '
        'ToolStripbtnFolder
        '
        Me.ToolStripbtnFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripbtnFolder.Image = My.Resources.Resources.Folder
        Me.ToolStripbtnFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripbtnFolder.Name = "ToolStripbtnFolder"
        Me.ToolStripbtnFolder.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripbtnFolder.Text = "ToolStripButton1"
        Me.ToolStripbtnFolder.ToolTipText = "Select Folder"
        '
        'ToolStripSplitbtnSave
        '
        Me.ToolStripSplitbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitbtnSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReplaceToolStripMenuItem, Me.AddAnswerAToolStripMenuItem})
        Me.ToolStripSplitbtnSave.Image = My.Resources.Resources.saveHS
        Me.ToolStripSplitbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitbtnSave.Name = "ToolStripSplitbtnSave"
        Me.ToolStripSplitbtnSave.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripSplitbtnSave.Text = "ToolStripSplitButton1"
        Me.ToolStripSplitbtnSave.ToolTipText = "Save File"
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.ReplaceToolStripMenuItem.Text = "Replace(&R)"
        '
        'AddAnswerAToolStripMenuItem
        '
        Me.AddAnswerAToolStripMenuItem.Name = "AddAnswerAToolStripMenuItem"
        Me.AddAnswerAToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.AddAnswerAToolStripMenuItem.Text = "Add (&A)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'RefleshToolStripbtn
        '
        Me.RefleshToolStripbtn.Image = My.Resources.Resources.RefreshDocViewHS
        Me.RefleshToolStripbtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RefleshToolStripbtn.Name = "RefleshToolStripbtn"
        Me.RefleshToolStripbtn.Size = New System.Drawing.Size(23, 22)
        Me.RefleshToolStripbtn.ToolTipText = "Reflesh&Quantity"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripbtnDelete
        '
        Me.ToolStripbtnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripbtnDelete.Image = My.Resources.Resources.btnDeleteFile
        Me.ToolStripbtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripbtnDelete.Name = "ToolStripbtnDelete"
        Me.ToolStripbtnDelete.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripbtnDelete.Text = "ToolStripButton1"
        Me.ToolStripbtnDelete.ToolTipText = "Delete File"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'pnlBase
        '
        Me.pnlBase.AutoScroll = True
        Me.pnlBase.BackColor = System.Drawing.Color.SeaGreen
        Me.pnlBase.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlBase.Location = New System.Drawing.Point(0, 28)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(170, 230)
        Me.pnlBase.TabIndex = 3
        Me.pnlBase.WrapContents = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.RestoreDirectory = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmIO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(174, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBase)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmIO"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents pnlBase As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolStripbtnFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTipIO As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSplitbtnSave As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddAnswerAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripbtnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents RefleshToolStripbtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NaviToolStripBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
