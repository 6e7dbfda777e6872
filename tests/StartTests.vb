Public Class StartTests
    ' J1: the program starts with its child windows and an empty staff.
    <Fact>
    Public Sub StartShowsTheWindowsAndAnEmptyStaff()
        OnUi(Sub()
                 StartProgram()
                 Assert.True(fMain.Visible And fMessage.Visible And fIndicator.Visible And fControl.Visible And fIO.Visible And fChord.Visible)
                 Assert.NotNull(fMain.picScore.BackgroundImage)
             End Sub)
    End Sub
End Class
