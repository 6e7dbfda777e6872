' Ends key-input insertion, selects a voice and moves insertion to the area returned by
' fMain.NextArea, and writes the User settings to a binary file on close. CurInsertArea and
' StartPlayArea carry the insertion position between FinishKeyPress and Voice_Select. Closing is
' cancelled when SaveCheck returns False; otherwise settings are saved and flagGraphics disposed.
Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub FinishKeyPress()
        ' キー入力の終了
        If CurInsertArea > 0 Then
            fMain.CheckNotePitch(CurInsertArea)
            CurInsertArea = 0
            StartPlayArea = 1
        End If
        fIndicator.lblVoice.Text = ""
        ' Resetting Tag to 0 lets a later selection of the same voice proceed past the early exit.
        fIndicator.lblVoice.Tag = 0
        fIndicator.lblVoice.Visible = False
    End Sub
    Public Sub Voice_Select(ByVal Voice As Short)

        If IsLicense = False Then GoTo Ex : ' Unregistered users escape 2014/1/19
        ' 声部の選択
        Dim i As Integer : Dim NextArea As Integer
        Dim lbl As Label
        i = FixVoicesAll(Voice)
        ' A nonzero result stops the selection before any state changes.
        If i Then GoTo Ex : ' checks correctness of Note Ranges 2014/1/19
        FinishKeyPress()
        Dim VoiceLabel As Label = fIndicator.lblVoice
        If VoiceLabel.Tag = Voice Then GoTo Ex
        ' Voice 2, for example, reads word 105.
        VoiceLabel.Text = fMessage.StringWord(Voice + 103)
        VoiceLabel.Visible = True
        VoiceLabel.Tag = Voice
        VoiceLabel = Nothing
        CurInsertArea = 0
        NextArea = fMain.NextArea(False)
        If NextArea > 0 Then
            CurInsertArea = NextArea
            StartPlayArea = NextArea
            lbl = collblPos(NextArea)
            lbl.BackColor = Module3.clrCurInsert
        Else
            ' With no next area, the label that was just shown is hidden again.
            FinishKeyPress()
        End If
Ex:
    End Sub

    Public Sub SaveConfig()

        Dim fno As Integer = FreeFile()


        'save configuration to user2.cfg
        Try

            Dim settingsFolderpath As String = Application.UserAppDataPath
            Dim pathname As String = settingsFolderpath & "\User2.cfg"

            FileOpen(fno, pathname, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)

            FilePut(fno, User)
        Catch E As Exception
            MessageBox.Show(E.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            FileClose(fno)
        End Try

    End Sub

    Private Sub frmBase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If SaveCheck() = False Then
            e.Cancel = True
            Exit Sub
        End If
        Debug.Print(My.Settings.CheckValue)
        Debug.Print(User.NoHowToDisplay)
        Debug.Print(User.NoStartUp)

        SaveConfig()
        flagGraphics.Dispose()


    End Sub

End Class
