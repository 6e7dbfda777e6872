' Startup logic for the main MDI window. The Load handler reads user preferences from a binary
' file (or sets defaults), records the running version in User.AppVersion, docks the child windows
' into split-container panels, sets menu and button captions from fMessage string tables, and sets
' product-dependent folders, help file and web paths. It finishes by setting Lang and starting
' Timer1. VerCheck reads User.AppVersion, DocFolderPath, htpFol and Lang, all set by Load, so it
' must run after Load. ExercisesCopy copies bundled folders either inline or on BackgroundWorker1,
' and talks to the worker handlers only through the shared fields SourceFol, DestinationFol,
' RunWork, WorkerFinish and WorkError.
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception is shown in a message box and rethrown, so a failed step stops the rest of the
    ''' load, including the Lang setting and the timer start at the end.
    ''' </summary>
    Private Sub frmBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' WorkingArea leaves out the taskbar, so the window fills the usable part of the
            ' primary screen.
            Dim dRec As Rectangle = Screen.PrimaryScreen.WorkingArea
            Me.Width = dRec.Width
            Me.Height = dRec.Height

            'Read User preferences
            Dim fnum As Integer = FreeFile()
            ' UserAppDataPath includes the application version, so each installed version reads
            ' its own User2.cfg.
            Dim FileUsercfg As String = Application.UserAppDataPath & "\User2.cfg"
            Debug.Print(My.Settings.CheckValue) '1.1.3 change
            Try
                If My.Computer.FileSystem.FileExists(FileUsercfg) Then
                    ' FileGet fills the whole User structure from the binary layout, so the file
                    ' must have been written from the same structure layout, or the fields are
                    ' misread.
                    FileOpen(fnum, FileUsercfg, OpenMode.Binary, OpenAccess.Read)
                    FileGet(fnum, User) 'Get the structure from the file
                    FileClose(fnum)
                    ' Language is set to English whatever the file held, so the English branch
                    ' runs for every loaded file: LanguageDisplay becomes 0 and a LanguageMusical
                    ' of 2 is turned into 1.
                    User.Language = enumLanguage.English
                    'for Comp Ver1.0.0.8
                    If User.Language = enumLanguage.English Then
                        User.LanguageDisplay = 0
                        If User.LanguageMusical = 2 Then User.LanguageMusical = 1
                    Else
                        User.LanguageDisplay = 1
                    End If
                Else
                    ' Defaults for a first run. Each voice range is a high and low bound with high
                    ' above low: soprano 60 to 81, alto 55 to 74, tenor 48 to 69, bass 41 to 62.
                    User.Language = enumLanguage.English
                    User.LanguageDisplay = User.Language
                    User.RangeAltH = 74
                    User.RangeAltL = 55
                    User.RangeBasH = 62
                    User.RangeBasL = 41
                    User.RangeSopH = 81
                    User.RangeSopL = 60
                    User.RangeTnrH = 69
                    User.RangeTnrL = 48
                    User.FixLength = False
                    User.LicenseString = "NNNNNN"
                    User.ChordAssist = 3
                    User.CorrectLevel = 2
                End If

                ReDim User.AppVersion(3)
                With My.Application.Info.Version
                    User.AppVersion(0) = CShort(.Major)
                    User.AppVersion(1) = CShort(.Minor)
                    User.AppVersion(2) = CShort(.Build)
                    User.AppVersion(3) = CShort(.Revision)
                End With
            Catch ex As Exception
                ' Closes the file handle if reading failed partway, then reports the error and
                ' passes it to the outer handler.
                FileClose(fnum)
                MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK)
                Throw
            End Try

            ' The score key arrays start with one entry (index 0), and that first key is marked
            ' major.
            ReDim Score.Tonality(0)
            ReDim Score.IsMinor(0)
            Score.IsMinor(0) = False
            'Initialize the splash screen 
            If User.Language = enumLanguage.English Then
                ' Splash text follows the language: the English word, or the Japanese text
                ' otherwise.
                SplashScreen1.Init("Starting")
            Else
                SplashScreen1.Init("起動中")
            End If

            MaxPosition = 53 '74 - 41 + 20 = 53
            MinPosition = 7 '55 - 48 = 7
            'Build the Main window 
            With fMain
                ' fMain starts at 68% of the client width and 78% of its height. For example, 1000
                ' px gives 1000 / 10 * 6.8 = 680. The width is recomputed below once the splitters
                ' are placed.
                .Width = Me.ClientRectangle.Width / 10 * 6.8

                .Height = Me.ClientRectangle.Height * 0.78
                ' Each child window is an MDI child placed inside a split-container panel, so it
                ' moves and resizes with that panel.
                .MdiParent = Me
                .Parent = Me.SplitContainer3.Panel2
                .Show()
            End With

            Me.Text = My.Application.Info.Title

            'build the message window
            With fMessage
                .MdiParent = Me
                .Parent = Me.SplitContainer2.Panel2
                .Show()
            End With

            'Build the indicator window
            With fIndicator
                .MdiParent = Me
                .Parent = Me.SplitContainer3.Panel1
                .Show()
            End With

            'build the control window
            With fControl
                .MdiParent = Me
                .Parent = SplitContainer1.Panel2
                .Show()
            End With

            'build the IO window
            With fIO
                .MdiParent = Me
                .Parent = Me.SplitContainer1.Panel2
                .Show()
            End With

            'build the chord window
            With fChord
                .MdiParent = Me
                .Parent = Me.SplitContainer3.Panel1
                .Show()
            End With


            ' set sizes of splitter of SpritContainrs
            SplitContainer1.SplitterDistance = SplitContainer1.Width - fIndicator.Width
            ' The minimum size equals the splitter position. For example, a 1200 px container with
            ' a 300 px indicator gives 900 for both, so panel 1 cannot be dragged smaller than its
            ' starting width.
            SplitContainer1.Panel1MinSize = SplitContainer1.Width - fIndicator.Width

            ' The horizontal splitter sits at fMain's height, so the message window gets the space
            ' below the main window.
            SplitContainer2.SplitterDistance = fMain.Height
            ' Both values use the container width less fChord's width and a 5 px margin.
            SplitContainer3.Panel2MinSize = SplitContainer3.Width - fChord.Width - 5
            SplitContainer3.SplitterDistance = SplitContainer3.Width - fChord.Width - 5

            ' The widths and heights are read back from the panels after the splitters are set, so
            ' this block must stay after the splitter assignments.
            fMain.Width = SplitContainer1.Panel1.Width - SplitContainer3.Panel1.Width
            fMessage.Width = SplitContainer2.Panel2.Width
            fMessage.Height = SplitContainer2.Panel2.Height - StatusStrip1.Height
            fChord.Height = SplitContainer2.Panel1.Height - fChord.Top
            fControl.Width = SplitContainer1.Panel2.Width
            fIO.Width = SplitContainer1.Panel2.Width


            'Set events for splitters after form has been built
            AddHandler SplitContainer1.SplitterMoved, AddressOf SplitContainer1_SplitterMoved
            AddHandler SplitContainer2.SplitterMoved, AddressOf SplitContainer2_SplitterMoved
            AddHandler SplitContainer3.SplitterMoved, AddressOf SplitContainer3_SplitterMoved
            AddHandler SplitContainer3.Resize, AddressOf SplitContainer3_Resize

            ' The fixed-length setting is shown in both the toolbar button (checked, with caption
            ' "Fix" or "Auto") and the menu item.
            If User.FixLength Then
                FixToolStripButton.Checked = True
                FixToolStripButton.Text = "Fix"
                FixedLengthFToolStripMenuItem.Checked = True
            Else
                FixToolStripButton.Checked = False
                FixToolStripButton.Text = "Auto"
                FixedLengthFToolStripMenuItem.Checked = False
            End If

            ' Every caption and tooltip is fetched from fMessage by a numeric index, so fMessage
            ' must already be loaded here. Changing an index changes which text appears.
            With fMessage
                'Set the tooltips
                ToolTip1.SetToolTip(nudChordAssistant, .StringWord(14))
                ToolTip1.SetToolTip(nudCorrection, .StringWord(15))
                'Build the menus
                FileToolStripMenuItem.Text = .StringWord(220)
                ToolStripMenuItemNew.Text = .StringWord(221)
                ToolStripMenuItemOpen.Text = .StringWord(222)
                ToolStripMenuItemSave.Text = .StringWord(223)
                ToolStripMenuItemSaveAs.Text = .StringWord(224)
                DeleteFileToolStripMenuItem.Text = .StringWord(225)
                ToolStripMenuPageSetUp.Text = .StringWord(226)
                ToolStripMenuItemPrint.Text = .StringWord(227)
                ToolStripMenuItemExit.Text = .StringWord(228)

                ExeEditToolStripMenuItem.Text = .StringWord(229)
                EditToolStripMenuItem.Text = .StringWord(230)
                SharpUToolStripMenuItem.Text = .StringWord(231)
                FlatDToolStripMenuItem.Text = .StringWord(232)
                DeleteNoteToolStripMenuItem.Text = .StringWord(233)
                TieTToolStripMenuItem.Text = .StringWord(234)
                SelectSToolStripMenuItem.Text = .StringWord(235)
                FixedLengthFToolStripMenuItem.Text = .StringWord(236)

                CorrectCToolStripMenuItem.Text = .StringWord(240)
                CorrectAllAToolStripMenuItem.Text = .StringWord(241)
                ChordAssistantCToolStripMenuItem.Text = .StringWord(242)
                CorrectionLevelLToolStripMenuItem.Text = .StringWord(243)
                HiLevelAssistHToolStripMenuItem.Text = .StringWord(244)
                MidLevelAssistMToolStripMenuItem.Text = .StringWord(245)
                LowLevelAssistLToolStripMenuItem.Text = .StringWord(246)
                NoAssistNToolStripMenuItem.Text = .StringWord(247)
                RealTimeRToolStripMenuItem.Text = .StringWord(248)
                PackagePToolStripMenuItem.Text = .StringWord(249)
                NoCorrectionNToolStripMenuItem.Text = .StringWord(250)

                PlayPToolStripMenuItem.Text = .StringWord(251)
                PlayTopToolStripMenuItem.Text = .StringWord(252)
                PlayToolStripMenuItem.Text = .StringWord(253)
                PauseToolStripMenuItem.Text = .StringWord(254)
                StopToolStripMenuItem.Text = .StringWord(255)

                ToolTToolStripMenuItem.Text = .StringWord(261)
                OptionOToolStripMenuItem.Text = .StringWord(262)

                HelpHToolStripMenuItem.Text = .StringWord(271)
                ContentsCToolStripMenuItem.Text = .StringWord(272)
                IndexIToolStripMenuItem.Text = .StringWord(273)
                AddLicenseToolStripMenuItem.Text = .StringWord(274)
                RemoveLicenseToolStripMenuItem.Text = .StringWord(275)
                WebToolStripMenuItem.Text = .StringWord(277)
                DeskTopHarmonySiteDToolStripMenuItem.Text = .StringWord(278)
                HarmonySiteHToolStripMenuItem.Text = .StringWord(279)
                AboutAToolStripMenuItem.Text = .StringWord(276)

                BassBToolStripMenuItem.Text = .StringWord(281)
                TenorTToolStripMenuItem.Text = .StringWord(282)
                AltoAToolStripMenuItem.Text = .StringWord(283)
                SopranoSToolStripMenuItem.Text = .StringWord(284)
                ReplaceRToolStripMenuItem.Text = .StringWord(285)
                AddAToolStripMenuItem.Text = .StringWord(286)
                NaviToolStripMenuItem.Text = .StringWord(287)

                lblAddLicense.Text = .StringWord(348)

                FreezToolStripMenuItem.Text = .StringWord(256)
                InitEditToolStripMenuItem.Text = .StringWord(257)
                CompleteToolStripMenuItem.Text = .StringWord(258)

                ToolStripbtnNew.ToolTipText = .StringWord(56)
                ToolStripButtonOpen.ToolTipText = .StringWord(57)
                SaveToolStripSplitButton.ToolTipText = .StringWord(58)
                ToolStripButtonPrintSetUp.ToolTipText = .StringWord(99)
                ToolStripButtonPrint.ToolTipText = .StringWord(88)
                ToolStripbtnCorrect.ToolTipText = .StringWord(20)
                TieToolStripButton.ToolTipText = .StringWord(108)
                SharpToolStripButton.ToolTipText = .StringWord(89)
                FlatToolStripButton.ToolTipText = .StringWord(90)
                ToolStripBtnDelete.ToolTipText = .StringWord(102)
                ToolStripBtnPlayTop.ToolTipText = .StringWord(91)
                ToolStripBtnPlay.ToolTipText = .StringWord(92)
                ToolStripBtnPause.ToolTipText = .StringWord(93)
                ToolStripBtnStop.ToolTipText = .StringWord(94)
                BassToolStripButton.ToolTipText = .StringWord(104)
                TenorToolStripButton.ToolTipText = .StringWord(105)
                AltoToolStripButton.ToolTipText = .StringWord(106)
                SopranoToolStripButton.ToolTipText = .StringWord(107)
                FixToolStripButton.ToolTipText = .StringWord(95)
                ReplaceToolStripMenuItem.Text = .StringWord(96)
                AddToolStripMenuItem.Text = .StringWord(97)

                NaviToolStripBtn.ToolTipText = .StringWord(32)
                ' These captions come from StringDisplay, a separate lookup from StringWord.
                HowToToolStripButton.Text = .StringDisplay(63)
                HowToToolStripButton.ToolTipText = .StringDisplay(63)
                EditNewToolStripBtn.ToolTipText = .StringDisplay(68)
                EditToolStripBtn.ToolTipText = .StringDisplay(34)
                CompleteToolStripBtn.ToolTipText = .StringDisplay(69)
                ChangekeyToolStripBtn.Text = .StringDisplay(36)
                ChangekeyToolStripBtn.ToolTipText = .StringDisplay(37)

            End With

            ' The license text box shows User.TextID and is visible only when the New button is
            ' visible at this point.
            fIndicator.txtLocalLisence.Text = User.TextID
            fIndicator.txtLocalLisence.Visible = ToolStripbtnNew.Visible


            ' The product name decides the feature set. This product shows the navigation
            ' controls, hides New, and uses a subfolder of My Documents, its own help file and
            ' "/dth2" web paths. Other products use "/ce" paths. The suffix is appended to ftpFol
            ' and htpFol, which VerCheck uses as the download base.
            If My.Application.Info.ProductName = "DeskTopHarmony2" Then
                ' The how-to button appears only when it has not been turned off and the language
                ' is Japanese.
                If Not User.NoHowToDisplay And User.Language = enumLanguage.Japanese Then
                    HowToToolStripButton.Visible = True
                    HowToToolStripSeparator.Visible = True
                End If
                NaviToolStripBtn.Visible = True
                NaviToolStripMenuItem.Visible = True
                NaviToolStripSeparator.Visible = True
                NaviToolStripSeparatorMenu.Visible = True
                ToolStripbtnNew.Visible = False
                ToolStripMenuItemNew.Visible = False

                DocFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\DeskTopHarmony2"
                HelpFile = "DTH2_Help.chm"
                ftpFol = ftpFol & "/dth2"
                htpFol = htpFol & "/dth2"
            Else
                ToolStripbtnNew.Visible = True
                ToolStripMenuItemNew.Visible = True

                DocFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                HelpFile = "dthce_help.chm"
                ftpFol = ftpFol & "/ce"
                htpFol = htpFol & "/ce"
            End If

            ' The indicator panel turns green whenever the btnMore button is visible.
            If fIndicator.btnMore.Visible Then
                fIndicator.pnlIndicator.BackColor = Color.PaleGreen
            End If

            With My.Settings
                ' UpdateRequired is true after a new version installs. Upgrade brings over the
                ' previous version's settings, and the flag is cleared so this runs once.
                ' UpdateDisplay goes back to 0 so VerCheck's first update notice is a message box
                ' again. A nonzero ExercisesVersion marks User.FileOpened. Save persists all of
                ' this at once.
                If .UpdateRequired Then
                    .Upgrade()
                    .UpdateRequired = False
                    .UpdateDisplay = 0
                    If .ExercisesVersion > 0 Then
                        User.FileOpened = True
                    End If
                    .Save()

                End If
            End With

            'Define the Enumerator for the User entry collection
            EntryCollection() 'as defined in Module 3


            ' Each line of LocalLi.txt becomes one entry in colLocalEntry, kept as read, including
            ' blank or repeated lines. The file sits in the product-dependent DocFolderPath.
            ' Encoding.Default is the system ANSI code page.
            Dim myFilePath As String = DocFolderPath & "\LocalLi.txt"
            If My.Computer.FileSystem.FileExists(myFilePath) Then
                Dim sr As New System.IO.StreamReader(myFilePath, System.Text.Encoding.Default)
                Dim inputLine As String

                Do Until sr.EndOfStream
                    inputLine = sr.ReadLine()
                    colLocalEntry.Add(inputLine)
                Loop
                sr.Close()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try

        ' Lang is the one-letter suffix VerCheck adds to the version file name. Language values
        ' other than 0 and 1 give an empty suffix.
        Select Case User.Language
            Case 0
                Lang = ("e")
            Case 1
                Lang = ("j")
            Case Else
                Lang = ""
        End Select

        ' The timer starts only after every startup step above has succeeded, firing every 2
        ' seconds.
        Timer1.Interval = 2000
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs the online version check, updates the bundled exercises and work folder, then opens a
    ''' starting file. Errors in the first part go to the status label, so later steps still run.
    ''' </summary>
    Private Sub VerCheck()
        Dim Path As String = DocFolderPath & "\Exercises"
        ' Five entries, index 0 to 4. If the download is skipped or fails they stay 0. The
        ' exercise-download test at the end is then false for any non-negative ExercisesVersion.
        Dim TempVer(4) As Integer
        With fMessage
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Without a network connection, the whole web check is skipped.
                If My.Computer.Network.IsAvailable Then
                    lblMessage.Text = .StringWord(435) '435 "Check Update for new version."
                    Me.Refresh()
                    Try
                        ' Lang makes the name versione.txt, versionj.txt or version.txt.
                        ' The copy is deleted after reading. A copy left by a failed read is
                        ' overwritten by the next check's download.
                        My.Computer.Network.DownloadFile(htpFol + "/version" + Lang + ".txt", Application.UserAppDataPath & "\version.txt", "", "", _
                            False, 100000, True)
                        Dim myFilePath As String = Application.UserAppDataPath & "\version.txt"
                        Dim i As Integer
                        ' Five integer lines, one per version part, are read first, then a message
                        ' line. A non-numeric line makes CInt throw, and the inner handler shows
                        ' that error.
                        Using OFile As New System.IO.StreamReader(myFilePath, System.Text.Encoding.Default)
                            For i = 0 To 4
                                TempVer(i) = CInt(OFile.ReadLine)
                            Next i
                            WebMessage = OFile.ReadLine
                        End Using
                        ' A message equal to the one saved after the last display is cleared, so
                        ' each server message is shown once.
                        If WebMessage = My.Settings.WebMessage Then
                            WebMessage = ""
                        End If
                        My.Computer.FileSystem.DeleteFile(myFilePath)
                        For i = 0 To 3
                            If TempVer(i) > User.AppVersion(i) Then
                                ' Only the first notice after an upgrade is a message box. Later
                                ' ones set the status text, and only when the server sent no
                                ' message of its own. UpdateDisplay counts the notices.
                                If My.Settings.UpdateDisplay = 0 Then
                                    MessageBox.Show(.StringWord(423), .StringDisplay(43), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                ElseIf WebMessage = "" Then
                                    WebMessage = .StringWord(423)
                                End If

                                My.Settings.UpdateDisplay += 1

                                Exit For
                            ElseIf TempVer(i) < User.AppVersion(i) Then
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        lblMessage.Text = ex.Message
                    End Try
                End If

                ' For this product, Exerver.txt in the install folder holds the bundled exercise
                ' version. When it is newer than the stored one, the exercises are copied, and the
                ' stored version is raised only if the copy returns an empty string.
                If My.Application.Info.ProductName = "DeskTopHarmony2" Then
                    Dim strDir As String = Application.StartupPath + "\Exerver.txt"
                    If My.Computer.FileSystem.FileExists(strDir) Then

                        Dim OFile As New System.IO.StreamReader(strDir)
                        Dim TempEXver As Integer = CInt(OFile.ReadLine)
                        OFile.Close()
                        If TempEXver > My.Settings.ExercisesVersion Then
                            ' ExercisesCopy returns an empty string on success, "Not found" when
                            ' the source folder is missing, and otherwise an error or timeout
                            ' text.
                            Dim M As String = ExercisesCopy("Exercises")  '5/22/2013
                            If M = "" Then
                                My.Settings.ExercisesVersion = TempEXver
                                MovingEX_Folder()
                            Else
                                If M = "Not found" Then
                                    lblMessage.Text = fMessage.StringWord(439)
                                Else
                                    lblMessage.Text = M
                                End If
                                ' Sleep blocks the UI thread for 2 seconds so the failure text
                                ' stays readable.
                                System.Threading.Thread.Sleep(2000)
                            End If
                            M = ""
                            ' The Title folder is copied whether or not the exercise copy
                            ' succeeded.
                            M = ExercisesCopy("Title") '11/26/2013
                            If M <> "" Then
                                lblMessage.Text = M
                                System.Threading.Thread.Sleep(2000)
                            End If

                        End If
                    End If

                    '----checking local entry license data
                    Update_CheckEntry()
                    '------------
                End If

                ' A saved work folder that no longer exists triggers a warning, and both
                ' WorkFolder and GuidePath are cleared so it is not tried again.
                If User.WorkFolder <> "" Then
                    If My.Computer.FileSystem.DirectoryExists(User.WorkFolder) Then
                        fIO.Build_Panel(User.WorkFolder)
                    Else
                        MessageBox.Show(.StringWord(214))
                        User.WorkFolder = ""
                        User.GuidePath = ""
                        fIO.ToolStripbtnFolder.ToolTipText = .StringWord(213)
                    End If
                Else
                    fIO.ToolStripbtnFolder.ToolTipText = .StringWord(213)
                End If
                ' The fifth number of the version file is the exercise version on the server.
                If TempVer(4) > My.Settings.ExercisesVersion Then
                    ' The server's exercise version is passed through Tag, and the download dialog
                    ' is modal.
                    Dim fDownload As New frmDownload
                    fDownload.Tag = TempVer(4)
                    fDownload.ShowDialog(Me)
                End If
            Catch ex As Exception
                lblMessage.Text = ex.Message
            End Try
        End With


        Try
            ' A file given on the command line is opened first. Otherwise this product opens a
            ' random .hmn file from DocFolderPath\Title.
            If My.Application.CommandLineArgs.Count > 0 Then
                Dim FileName As String = My.Application.CommandLineArgs.Item(0)
                fIO.OpenFiles(FileName)
            Else
                If My.Application.Info.ProductName = "DeskTopHarmony2" Then
                    Dim HarColl As New Collection
                    Dim TimerFile As String = DocFolderPath & "\Title"
                    If My.Computer.FileSystem.DirectoryExists(TimerFile) Then
                        For Each FF As String In My.Computer.FileSystem.GetFiles( _
                        TimerFile, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                            HarColl.Add(FF)
                        Next
                        If HarColl.Count > 0 Then
                            Randomize()
                            ' The collection is 1-based and Rnd returns a value in [0, 1), so the
                            ' index runs from 1 to Count. For example, Count 3 and Rnd 0.9 give
                            ' Int(3.7) = 3.
                            Dim A As String = HarColl.Item(Int((HarColl.Count - 1 + 1) * Rnd() + 1))
                            lblMessage.Text = fMessage.StringWord(43)
                            fIO.OpenFiles(A)
                        End If
                    End If
                Else
                    lblMessage.Text = fMessage.StringWord(467)
                End If
                ' The start dialog is skipped only when both the start screen and the how-to
                ' display are turned off.
                If User.NoStartUp And User.NoHowToDisplay Then
                    fMain.Select()
                Else
                    frmStart.ShowDialog(Me)
                End If

            End If

            ' The web message is shown in blue only once User.FileOpened is set. It is saved to
            ' settings so the next check recognizes it and clears it.
            If WebMessage <> "" And User.FileOpened Then
                lblMessage.ForeColor = Color.Blue
                lblMessage.Text = WebMessage
                My.Settings.WebMessage = WebMessage
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, fMessage.StringWord(301), _
                            MessageBoxButtons.OK)
        Finally
            ' The wait cursor set at the start is always reset here, even after an error.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Copies Application.StartupPath\Item over DocFolderPath\Item. SourceFol and DestinationFol
    ''' are fields because BackgroundWorker1_DoWork reads them. "Title" is copied inline. Any other
    ''' item goes to the worker, and this method polls until it ends or times out.
    ''' </summary>
    Private Function ExercisesCopy(ByVal Item As String) As String
        Dim ExercisesFolderExists As Boolean
        SourceFol = Application.StartupPath + "\" + Item
        DestinationFol = DocFolderPath & "\" + Item
        Dim Result As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            If My.Computer.FileSystem.DirectoryExists(SourceFol) Then
                If My.Computer.FileSystem.DirectoryExists(DestinationFol) Then
                    ' Read-only flags are cleared on existing .hmn files in every subfolder so the
                    ' overwriting copy can replace them.
                    For Each FF As String In My.Computer.FileSystem.GetFiles( _
                    DestinationFol, FileIO.SearchOption.SearchAllSubDirectories, "*.hmn")
                        Dim attributes As FileAttributes = File.GetAttributes(FF)
                        attributes = attributes And Not FileAttributes.ReadOnly
                        File.SetAttributes(FF, attributes)
                    Next
                End If
                If My.Computer.FileSystem.DirectoryExists(DocFolderPath & "\Exercises") Then
                    ExercisesFolderExists = True
                End If
                ' CInt(True) is -1 in VB, so (CInt(flag) + 1) * 2 is 0 when the Exercises folder
                ' exists and 2 when it does not. That picks message 438 or 440, and the timeout
                ' text below picks 446 or 448 the same way.
                SplashMessage = fMessage.StringWord(438 + (CInt(ExercisesFolderExists) + 1) * 2)
                Dim ReSet As Integer = 0
                If Item = "Title" Then
                    Try
                        My.Computer.FileSystem.CopyDirectory(SourceFol, DestinationFol, True)
                    Catch ex As Exception
                        Result = ex.Message
                        Exit Try

                    End Try
                Else
                    ' The flags and the error are reset before the worker starts, so results
                    ' from an earlier run are not read. RunWork is True until DoWork ends, so a
                    ' worker that starts late is not taken as ended.
                    WorkerFinish = False
                    RunWork = True
                    WorkError = ""
                    BackgroundWorker1.RunWorkerAsync()
                    ' The loop checks every 2 seconds and adds a dot per pass. At six dots the
                    ' text resets and ReSet grows. ReSet reaches 6 after 36 passes, about 72
                    ' seconds, and then the timeout text is returned.
                    Dim DotCount As Short = 0
                    Dim Msg As String = SplashMessage
                    Do
                        System.Threading.Thread.Sleep(2000)
                        ' This loop holds the UI thread, so RunWorkerCompleted, which is raised on
                        ' that thread, is usually not seen until the loop ends. The RunWork check
                        ' is what normally ends the wait.
                        If WorkerFinish Then Exit Do
                        ' RunWork turns False when DoWork ends, so False here means the worker
                        ' is not running. Its copy error, if any, is the return value.
                        If Not RunWork Then
                            BackgroundWorker1.CancelAsync()
                            Result = WorkError
                            Exit Do
                        End If

                        Msg += "."
                        DotCount += 1
                        ' Refresh is needed because the blocked UI thread does not repaint on its
                        ' own while the loop runs.
                        lblMessage.Text = Msg
                        StatusStrip1.Refresh()
                        If DotCount > 5 Then
                            Msg = SplashMessage
                            DotCount = 0
                            ReSet += 1
                        End If
                        If ReSet > 5 Then
                            Result = fMessage.StringWord(446 + (CInt(ExercisesFolderExists) + 1) * 2)
                            Exit Do
                        End If
                    Loop
                End If
            Else
                ' VerCheck turns this exact text into a localized "not found" message.
                Result = "Not found"
            End If
        Catch ex As Exception
            Result = ex.Message
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return Result
    End Function
    '-- BackgroundWorker1 is Data copy part
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' RunWork brackets the copy. A copy error ends the work with its message in WorkError, and
        ' RunWork still becomes False.
        RunWork = True
        '------
        Try
            ' Runs on a worker thread. The True argument overwrites files that already exist at
            ' the destination.
            My.Computer.FileSystem.CopyDirectory(SourceFol, DestinationFol, True)
        Catch ex As Exception
            ' WorkError is set before RunWork turns False, so the polling loop finds the message
            ' once it sees False.
            WorkError = ex.Message
            Exit Try
        End Try
        RunWork = False

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Marks completion for the polling loop in ExercisesCopy, which checks it before RunWork.
        WorkerFinish = True
    End Sub

End Class
