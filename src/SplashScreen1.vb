''' <summary>
''' Splash form that fills its labels from the assembly's info when it loads, and shows progress
''' text sent from other threads. Init hands each message to the form's UI thread through Invoke, so
''' the form's handle must exist before Init is called.
''' </summary>
Public NotInheritable Class SplashScreen1
    Public Delegate Sub SetValueDelegate(ByVal Mess As String)
    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'バージョン情報をセットする
        Dim s As String = ""
        ' The title gets a "+" suffix only when CEL02Entry is neither empty nor "Delete".
        If My.Settings.CEL02Entry <> "" And My.Settings.CEL02Entry <> "Delete" Then
            s = "+"
        End If
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title & s
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        'バージョンを表示
        '「Version n.n.n.n」の「n」の部分に
        'アプリケーションのバージョンを埋め込む
        Try
            ' The label's designer text is the format template; if formatting fails, the exception
            ' is swallowed and the label keeps that text.
            Version.Text = System.String.Format(Version.Text, _
             My.Application.Info.Version.Major, My.Application.Info.Version.Minor, _
             My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
        Catch ex As Exception

        End Try
        Copyright.Text = My.Application.Info.Copyright
    End Sub
    Public Sub Init(ByVal Mess As String)
        ' Invoke blocks the calling thread until SetMessage has run on the UI thread.
        Me.Invoke(New SetValueDelegate(AddressOf SetMessage), Mess)
    End Sub
    Private Sub SetMessage(ByVal Mess As String)
        lblMessage.Text = Mess
    End Sub

End Class
