Public Class Smoke
  ' frmControl's MIDI calls reach the winmm stand-in, which logs each short message.
  <Fact>
  Public Sub PlayOneSendsNoteOnThroughWinmm()
    Dim log As String = IO.Path.GetTempFileName()
    Environment.SetEnvironmentVariable("WINMM_LOG", log)
    Using f As New frmControl
      f.PlayOne(60, 0)
    End Using
    Environment.SetEnvironmentVariable("WINMM_LOG", Nothing)
    Assert.Equal({"144 60 80"}, IO.File.ReadAllLines(log))
    IO.File.Delete(log)
  End Sub
End Class
