Public Class HelpTests
    ' Help > Contents hands the help file to the help viewer (a script here that logs what it
    ' got); the web-site link, which nothing here can open, reports that in a message.
    <Fact>
    Public Sub HelpIsHandedOnAndAFailedLinkIsReported()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth2-" & Guid.NewGuid().ToString("N"))
        Dim Viewer As String = IO.Path.Combine(Folder, "viewer")
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(Viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > " & Viewer & ".log" & vbLf)
        Process.Start("chmod", "+x " & Viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Viewer)
        Try
            OnUi(Sub()
                     StartProgram()
                     Assert.Empty(WithMessageBox(Sub() Forms.frmBase.ContentsCToolStripMenuItem.PerformClick()))
                     Assert.Equal(1, WithMessageBox(Sub() Forms.frmBase.DeskTopHarmonySiteDToolStripMenuItem.PerformClick()).Count)
                 End Sub)
            Threading.Thread.Sleep(500)
            Assert.Equal({"DTH2_Help.chm"}, IO.File.ReadAllLines(Viewer & ".log"))
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        End Try
    End Sub
End Class
