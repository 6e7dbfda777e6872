''' <summary>
''' frmDownload against the stand-in servers of stubs/server. VerCheck opens it with
''' the version file's fifth number as its Tag; the tests open it the same way.
''' </summary>
Public Class DownloadTests
    Private Shared ReadOnly Stub As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/server"))
    Private Shared ReadOnly Doc As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth2doc-" & Guid.NewGuid().ToString("N"))

    ' Starts the stand-in servers on loopback over Root, opens frmDownload with Tag 2 and
    ' DocFolderPath = Doc, presses Download and answers every message box (OK, Yes). Check then
    ' gets the boxes' captions and texts. Everything touching the program runs inside OnUi: its
    ' globals make its first windows, and the BackgroundWorker's events go to their thread.
    Private Sub Download(ByVal Root As String, ByVal Check As Action(Of List(Of String)))
        Dim Info As New ProcessStartInfo("/usr/bin/python3", """" & Stub & "/start.py"" """ & Root & """")
        Info.UseShellExecute = False
        Info.RedirectStandardError = True
        Dim Server As Process = Process.Start(Info)
        Server.BeginErrorReadLine()
        Try
            For i As Integer = 1 To 50
                Try
                    Using c As New Net.Sockets.TcpClient("127.0.0.1", 2121)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            OnUi(Sub()
                     StartProgram()
                     Dim OldDoc As String = DocFolderPath
                     DocFolderPath = Doc
                     Global.DeskTopHarmony2._00.My.Settings.ExercisesVersion = 0
                     Dim Boxes As New List(Of String)
                     Dim f As New frmDownload
                     f.Tag = 2
                     Dim Seen As Integer
                     Dim Watch As New Timer With {.Interval = 50}
                     AddHandler Watch.Tick, Sub()
                                                For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                    If Open Is f AndAlso Open.Visible Then
                                                        ' Pressed on the second look, once the dialog's own loop runs.
                                                        Seen += 1
                                                        If Seen = 2 Then f.BeginInvoke(New Action(AddressOf f.btnDL.PerformClick))
                                                    ElseIf Open.GetType().Name = "MessageBoxForm" AndAlso Open.Visible Then
                                                        Boxes.Add(Open.Text & ": " & Open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Open))
                                                        Dim Answer As Button = Open.Controls.OfType(Of Button).First(Function(b) b.Text = "OK" Or b.Text = "Yes")
                                                        Open.BeginInvoke(New Action(AddressOf Answer.PerformClick))
                                                    End If
                                                Next
                                            End Sub
                     Watch.Start()
                     Try
                         f.ShowDialog()
                         Check(Boxes)
                     Finally
                         Watch.Dispose()
                         DocFolderPath = OldDoc
                         Global.DeskTopHarmony2._00.My.Settings.ExercisesVersion = 0
                     End Try
                 End Sub)
        Finally
            Server.Kill()
            Server.WaitForExit()
            If IO.Directory.Exists(Doc) Then IO.Directory.Delete(Doc, True)
        End Try
    End Sub

    ' The listed files reach DocFolderPath (Exercises and Title), the temporary folder goes, and
    ' ExercisesVersion becomes the Tag.
    <Fact>
    Public Sub DownloadFetchesTheListedFilesAndRaisesTheVersion()
        Download(Stub & "/root", Sub(Boxes)
                                     Assert.Equal({fMessage.StringDisplay(43) & ": " & fMessage.StringWord(429)}, Boxes)
                                     Assert.True(IO.File.Exists(Doc & "/Exercises/Vol1/01_Standard/02_Standard/01_Stage1/Exercise01.hmn"))
                                     Assert.True(IO.File.Exists(Doc & "/Title/Title01.hmn"))
                                     Assert.False(IO.Directory.Exists(Doc & "/Temp"))
                                     Assert.Equal(2, Global.DeskTopHarmony2._00.My.Settings.ExercisesVersion)
                                 End Sub)
    End Sub

    ' A list file missing on the server: its error goes to a box captioned Update, closing asks
    ' (432), and ExercisesVersion stays.
    <Fact>
    Public Sub MissingListFileGivesItsError()
        Dim Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth2root-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Root & "/dth2")
        IO.Directory.CreateDirectory(Doc)
        IO.File.Copy(Stub & "/root/dth2/pathtitle.txt", Root & "/dth2/pathtitle.txt", True)
        Try
            Download(Root, Sub(Boxes)
                               Assert.Equal(2, Boxes.Count)
                               Assert.StartsWith(fMessage.StringDisplay(43) & ": ", Boxes(0))
                               Assert.Contains("550", Boxes(0))
                               Assert.Equal(fMessage.StringDisplay(43) & ": " & fMessage.StringWord(432), Boxes(1))
                               Assert.Equal(0, Global.DeskTopHarmony2._00.My.Settings.ExercisesVersion)
                           End Sub)
        Finally
            IO.Directory.Delete(Root, True)
        End Try
    End Sub
End Class
