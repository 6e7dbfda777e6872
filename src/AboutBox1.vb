''' <summary>
''' Fills the about box's caption, labels, description and button from the assembly's information
''' and from fMessage's display strings when the form loads; OK closes it.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'タイトル、バージョン、著作権、説明をセットする
        Dim ApplicationTitle As String
        ' An empty assembly title falls back to the assembly name without its extension, so the
        ' caption and title label still show a name.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        With fMessage
            Me.Text = .StringDisplay(58) & ApplicationTitle                         'About 
            LabelTitle.Text = ApplicationTitle
            LabelVersion.Text = .StringDisplay(59) & My.Application.Info.Version.ToString  'Version 
            LabelCopyright.Text = My.Application.Info.Copyright
            TextBoxDescription.Text = My.Application.Info.Description
            OKButton.Text = .StringDisplay(60)                                      'OK
        End With
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
