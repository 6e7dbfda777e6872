Public Class LicenceTests
    ' The header that frmIO.OpenFiles reads before the score (frmIO.ApplicationInfomation).
    Private Structure AppHeader
        Dim ProductName As String
        Dim ProductVersion As Integer
        Dim FileVersion As Integer
    End Structure

    ' Writes a score with this ID as frmIO saves it and opens it through frmIO.OpenFiles.
    Private Shared Function OpenScore(ByVal ID As String, Optional ByVal Product As String = "DeskTopHarmony") As List(Of String)
        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "licence_test.hmn")
        Dim Header As New AppHeader With {.ProductName = Product, .ProductVersion = 2, .FileVersion = 1}
        Dim Own As New ScoreData With {.ID = ID, .Title = "own", .IsBase = {True}, .IsMinor = {False}, .Tonality = {0}}
        Dim FileNo As Integer = FreeFile()
        FileOpen(FileNo, FileName, OpenMode.Binary, OpenAccess.Write)
        FilePut(FileNo, Header)
        FilePut(FileNo, Own)
        For i As Integer = 1 To 5
            FilePut(FileNo, 0)
        Next
        FileClose(FileNo)
        EntryCollection()
        OpenScore = WithMessageBox(Sub() fIO.OpenFiles(FileName))
        IO.File.Delete(FileName)
    End Function

    ' A score of one's own with an unknown ID opens unlicensed, with the Add License link,
    ' and Play is refused with its message. Another product's file is refused with its message,
    ' and the score shows again.
    <Fact>
    Public Sub J19_UnknownIDOpensUnlicensedAndRefusesPlay()
        OnUi(Sub()
                 StartProgram()
                 Dim Shown As List(Of String) = OpenScore("MYOWNSCORE")
                 Assert.Equal("MYOWNSCORE", Score.ID)
                 Assert.False(IsLicense)
                 Assert.Equal({fMessage.StringWord(326)}, Shown.ToArray)
                 Assert.True(fBase.lblAddLicense.Available)
                 Assert.Equal({fMessage.StringWord(338)}, WithMessageBox(Sub() fControl.Play_Music(1)).ToArray)
                 Assert.Equal({fMessage.StringWord(325)}, OpenScore("MYOWNSCORE", "Other").ToArray)
                 Assert.True(fMain.picScore.Visible And fIO.Cursor = Cursors.Default)
             End Sub)
    End Sub

    ' A local ID listed in LocalLi.txt needs some product registered here; a product score needs
    ' its entry on this volume, not only a key of the right form.
    <Theory>
    <InlineData("User_T1")>
    <InlineData("OKEDAWAY")>
    Public Sub ScoreWithoutEntryOnThisVolumeStaysUnlicensed(ByVal ID As String)
        OnUi(Sub()
                 StartProgram()
                 With DeskTopHarmony2._00.My.MySettings.Default
                     .Vol1STDLicense = "12D45D7890ABCDEF"
                     .Vol1STDEntry = Encryption(EncodeID1S & "0123ABCD", False)
                     colLocalEntry.Add("T1", "T1")
                     Try
                         Assert.Empty(OpenScore(ID))
                         Assert.False(IsLicense)
                     Finally
                         colLocalEntry.Remove("T1")
                         .Vol1STDLicense = ""
                         .Vol1STDEntry = ""
                     End Try
                 End With
             End Sub)
    End Sub

    ' Only keys of the forms frmRegist's boxes take pass the key check.
    <Fact>
    Public Sub J30_KeyCheckTakesOnlyTheFormsOfTheBoxes()
        OnUi(Sub()
                 StartProgram()
                 Assert.False(IsLicensekey(""))
                 Assert.False(IsLicensekey("ABCDEFGHIJKLMNOP"))   'product code "CF"
                 Assert.False(IsLicensekey("C12345678"))          'one short of the 10-character form
                 Assert.True(IsLicensekey("12D45D7890ABCDEF"))    'product code "DD" (Vol.1 Standard)
                 Assert.True(IsLicensekey("E12345678901"))
             End Sub)
    End Sub

    ' A well-formed key of Vol.1 Standard ("DD") in the four boxes of frmRegist.
    Private Shared Sub EnterKey(ByVal f As frmRegist)
        f.txtID1.Text = "12D4" : f.txtID2.Text = "5D78" : f.txtID3.Text = "90AB" : f.txtID4.Text = "CDEF"
    End Sub

    ' Register with a well-formed key goes to the registration page, which answers nothing
    ' here, so the page never says "complete" and nothing is stored.
    <Fact>
    Public Sub J30_WellFormedKeyIsNotRegisteredWithoutTheServer()
        OnUi(Sub()
                 StartProgram()
                 DeskTopHarmony2._00.My.MySettings.Default.Vol1STDEntry = ""
                 DeskTopHarmony2._00.My.MySettings.Default.Vol1STDLicense = ""
                 Using f As New frmRegist With {.Tag = ""}
                     f.Show()
                     EnterKey(f)
                     Assert.Empty(WithMessageBox(Sub() f.btnEntry.PerformClick()))
                     Assert.True(f.pnlEntry.Visible)
                     Assert.Equal("Cancel", f.btnFinish.Tag)
                 End Using
                 EntryCollection()
                 Assert.Equal("", DeskTopHarmony2._00.My.MySettings.Default.Vol1STDEntry)
                 Assert.Equal("", DeskTopHarmony2._00.My.MySettings.Default.Vol1STDLicense)
                 Assert.False(IsEntry("STD1"))
             End Sub)
    End Sub

    ' Add License, then Remove License, from the Help menu: removing a key that is not
    ' registered here gives its message, also when the earlier dialog is disposed (or collected)
    ' meanwhile: Mono then shut its browser engine down, and the message failed.
    <Fact>
    Public Sub J30_RemoveAfterAddGivesItsMessage()
        OnUi(Sub()
                 StartProgram()
                 Dim Added As frmRegist = WithDialog(Of frmRegist)(Sub() Forms.frmBase.AddLicenseToolStripMenuItem.PerformClick(),
                                                                   Sub(f)
                                                                       EnterKey(f)
                                                                       f.btnEntry.PerformClick()
                                                                       WithMessageBox(Sub() f.btnFinish.PerformClick(), "Yes")
                                                                   End Sub)
                 Dim Messages As List(Of String) = Nothing
                 WithDialog(Of frmRegist)(Sub() Forms.frmBase.RemoveLicenseToolStripMenuItem.PerformClick(),
                                          Sub(f)
                                              Added.Dispose()
                                              EnterKey(f)
                                              Messages = WithMessageBox(Sub() f.btnEntry.PerformClick())
                                              f.btnCancel.PerformClick()
                                          End Sub)
                 Assert.Equal({fMessage.StringWord(445)}, Messages.ToArray())
             End Sub)
    End Sub

    ' "Delete", an empty entry, the plain old marker and an entry of another volume count
    ' as not registered.
    <Theory>
    <InlineData("Delete")>
    <InlineData("")>
    <InlineData("OKEDAWAY")>
    <InlineData("other volume")>
    Public Sub J30_EntryOfNoOrAnotherVolumeIsNotRegistered(ByVal Entry As String)
        OnUi(Sub()
                 StartProgram()
                 If Entry = "other volume" Then Entry = Encryption(EncodeID1S & "0123ABCD", False)
                 DeskTopHarmony2._00.My.MySettings.Default.Vol1STDEntry = Entry
                 EntryCollection()
                 Assert.False(IsEntry("STD1"))
                 DeskTopHarmony2._00.My.MySettings.Default.Vol1STDEntry = ""
             End Sub)
    End Sub
End Class
