''' <summary>
''' Runs the license key dialog. The form's Tag picks a mode: register, delete, user, or a
''' birth-date check. The radio buttons pick which key entry group is shown, and the text boxes
''' enable the buttons once a key has a plausible length. A register or delete request first checks
''' the key against My.Settings through AlreadyRegist, then opens a page of the registration service
''' in WebBrowser1, and that page's title changes drive the Finish and Next buttons. On completion
''' RegistSetting or RemoveEntry updates My.Settings, and WriteLicense packs the keys into
''' User.LicenseString with EncryptionB, which RepairLicense later unpacks with Decipherment.
''' </summary>
Public Class frmRegist
    ''' <summary>
    ''' Page opened in WebBrowser1 once btnEntry_Click's Case 2 passes every check; it is built from
    ''' the language prefix plus the key as the query string.
    ''' </summary>
    Private StartAddress As String
    ''' <summary>
    ''' Key captured when the web flow starts; btnFinish_Click writes or removes this value, so
    ''' edits to the text boxes after navigation do not change what is saved.
    ''' </summary>
    Private CurLicense As String
    ''' <summary>
    ''' Side result of AlreadyRegist: 0 means no condition, 2 and 3 mean the product code is refused
    ''' for this product name, and 1 comes from the EA/EB branches. It is reset on every
    ''' AlreadyRegist call, so it is only meaningful right after one.
    ''' </summary>
    Private CECheck As Short

    ''' <summary>
    ''' Fills captions from the message tables, then sets up the mode chosen by Me.Tag, which the
    ''' caller must set before the form loads.
    ''' </summary>
    Private Sub frmRegist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            With fMessage
                Me.Text = .StringDisplay(18)
                btnConfirm.Text = .StringDisplay(16) '確認ボタン
                btnEntry.Text = .StringDisplay(17) '登録ボタン
                btnCancel.Text = .StringDisplay(15)
                grpGlobal1.Text = .StringDisplay(19) 'Global Licens key
                grpGlobal2.Text = .StringDisplay(19) 'Global Licens key
                grpLocal.Text = .StringDisplay(19) 'Local Licens key
                grpRadio.Text = .StringDisplay(38) 'Characters
                rbt16.Text = .StringDisplay(39) '16 (4x4)
                rbt12.Text = .StringDisplay(40) '12
                rbt8.Text = .StringDisplay(41) 'Under 8
                btnFinish.Text = .StringDisplay(15)
                ' btnFinish_Click treats only the Tag "complete" as finished; this tag, or any
                ' other, leads to the abandon prompt instead of writing settings.
                btnFinish.Tag = "Cancel"  'LicenseInputDialogのKey判定の際に判定を避けてキャンセル時に未導入が導入される不具合防止
                grpBorn.Text = .StringDisplay(47) 'Born
                lblYear.Text = .StringDisplay(48) 'Year
                lblMonth.Text = .StringDisplay(49) 'Month
                lblDay.Text = .StringDisplay(50) 'Day
                btnNext.Text = .StringDisplay(25) 'Next
                btnRetry.Text = .StringDisplay(51) 'Retry
                lblBornMessage.Text = .StringWord(441) 'click next botton please
                chkNoNext.Text = .StringWord(414) 'see you next time

            End With
            pnlLicense.Location = New Point(40, 150)

            ' Placing the browser inside pnlEntry and filling the form lets the later switch to
            ' pnlEntry cover the license panel completely.
            WebBrowser1.Parent = pnlEntry
            pnlEntry.Dock = DockStyle.Fill

            Select Case Me.Tag
                ' Delete mode disables the local option and relabels the entry button, whose Case
                ' 2 path requires the key to be registered already before the removal page opens.
                Case "Delete"
                    rbt8.Enabled = False
                    Me.Text = fMessage.StringDisplay(53) 'Delete
                    btnEntry.Text = fMessage.StringDisplay(25) 'Next
                ' Returns before the default radio selection and the radio-group hiding below;
                ' checking rbt8 makes the radio handler show the local key group.
                Case "User"
                    rbt8.Checked = True
                    Exit Sub
                Case ""
                    rbt16.Checked = True
                    txtID1.Select()
                ' Any other tag shows the birth-date panel; the year is capped at the current year
                ' and defaults to 20 years earlier. The tag's text is later appended to the
                ' birth-date request in btnNext_Click.
                Case Else
                    Me.Text = fMessage.StringDisplay(43)
                    nudYear.Maximum = Date.Today.Year
                    nudYear.Value = nudYear.Maximum - 20
                    pnlLicense.Visible = False
                    pnlEntryCheck.Visible = True

            End Select

            ' Runs for every mode except "User"; when the value is already True the assignment
            ' raises no second CheckedChanged.
            rbt16.Checked = True
            txtID1.Select()

            ' For one specific product name, or for the Japanese UI, the choice of key format is
            ' hidden, leaving only the four-box 16-character entry.
            If My.Application.Info.ProductName = "DeskTopHarmonyCE Light" Or User.Language = enumLanguage.Japanese Then grpRadio.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by three buttons; the key is read from the first visible group in the order four-box,
    ''' single-box, local, so exactly one group should be visible at a time.
    ''' </summary>
    Private Sub btnEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click, btnEntry.Click, btnCancel.Click

        Dim Btn As Button = CType(sender, Button)
        Dim newLicense As String
        If grpGlobal1.Visible Then
            newLicense = txtID1.Text & txtID2.Text & txtID3.Text & txtID4.Text
        ElseIf grpGlobal2.Visible Then
            newLicense = txtLicense.Text
        Else
            newLicense = txtLocalID.Text
        End If

        Try
            ' The clicked button's Tag picks the action: 0 closes the dialog, 1 confirms a key or
            ' records a local one, and 2 starts the web registration or removal.
            Select Case Btn.Tag
                Case 0
                    Close()
                    fMain.Select()
                Case 1
                    ' A local key needs only the four-character minimum enforced in
                    ' txtLicense_TextChanged; it is added to colLocalEntry without a duplicate
                    ' check.
                    If grpLocal.Visible Then

                        'DocフォルダのLocalLi.txtに記録
                        colLocalEntry.Add(txtLocalID.Text)
                        Dim LocalFilePath As String = DocFolderPath & "\LocalLi.txt"
                        ' Overwrite mode (False) with the system default encoding, so the file
                        ' always mirrors the whole collection rather than growing by appends.
                        Dim sr As New System.IO.StreamWriter(LocalFilePath, False, System.Text.Encoding.Default)

                        For Each client As String In colLocalEntry
                            sr.WriteLine(client)
                        Next
                        sr.Close()
                        MessageBox.Show(fMessage.StringWord(421) & "[" & newLicense & "]" & fMessage.StringWord(422), fMessage.StringDisplay(29), MessageBoxButtons.OK)
                        Close()
                    Else
                        ' Confirm with False only validates the key and repacks the license
                        ' string, so settings are saved here only when it reports success.
                        If Confirm(newLicense, False) Then
                            My.Settings.Save()
                            Close()
                        End If
                    End If

                Case 2
                    ' Hiding the control box removes the title-bar close button during the web
                    ' flow, so leaving goes through btnFinish and its prompt.
                    ControlBox = False
                    ' The trailing "?" makes the key, appended below, the query string of the
                    ' language-specific page.
                    Dim LangName As String = Lang & ".html?"

                    If IsLicensekey(newLicense) Then
                        ' Set before the registration checks, so a refused key still replaces
                        ' CurLicense.
                        CurLicense = newLicense
                        If Me.Tag = "Delete" Then
                            If AlreadyRegist(newLicense) Then
                                ' Here CECheck 1 comes from the EA branch of AlreadyRegist, which
                                ' sets it when the CEL2 entry is also present.
                                If CECheck = 1 Then
                                    MessageBox.Show(fMessage.StringWord(479), fMessage.StringDisplay(53), MessageBoxButtons.OK)
                                    Exit Sub
                                Else
                                    '\Selected language/delkey1.htmlのAddressを作成
                                    StartAddress = "http://www.registration.example/regist/delkey1" & LangName & CurLicense

                                End If
                            Else
                                MessageBox.Show(fMessage.StringWord(445), fMessage.StringDisplay(53), MessageBoxButtons.OK)
                                Exit Sub

                            End If
                        Else
                            ' In register mode a key that is already stored is refused before
                            ' CECheck is examined, so the CECheck 1 set by the EA branch never
                            ' reaches the Select below.
                            If AlreadyRegist(newLicense) Then
                                MessageBox.Show(fMessage.StringWord(337), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                Exit Sub
                            End If
                            ' Only 0 builds the registration address; 1 to 3 show their message
                            ' and stop before any navigation.
                            Select Case CECheck
                                Case 0
                                    '\Selected language/regist1.htmlのAddressを作成
                                    StartAddress = "http://www.registration.example/regist/regist1" & LangName & CurLicense
                                Case 1
                                    MessageBox.Show(fMessage.StringWord(478), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                                Case 2
                                    MessageBox.Show(fMessage.StringWord(480), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                                Case 3
                                    MessageBox.Show(fMessage.StringWord(481), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                            End Select
                        End If
                    Else
                        MessageBox.Show(fMessage.StringWord(324), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    ' The license panel is hidden and the browser panel shown only after
                    ' StartAddress is set; every refusal above exits before this point.
                    pnlLicense.Visible = False
                    WebBrowser1.Refresh()
                    WebBrowser1.Navigate(StartAddress)
                    WebBrowser1.Refresh()
                    pnlEntry.Visible = True

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the key equals the stored key for its slot and IsEntry reports that slot
    ''' as entered; along the way it resets and sets CECheck.
    ''' </summary>
    Private Function AlreadyRegist(ByVal Licensekey As String) As Boolean
        Dim PCode As String = ""
        CECheck = 0

        '16桁だった場合製品コードを切り分け
        If Licensekey.Length = 16 Then PCode = Licensekey.Substring(2, 1) & Licensekey.Substring(5, 1)

        ' Under this product name the D-codes are refused with CECheck 2; under any other name the
        ' E-codes are refused with CECheck 3. Both return before the stored keys are compared.
        If My.Application.Info.ProductName = "DeskTopHarmonyCE Light" Then
            Select Case PCode
                Case "DC", "DD", "DE", "DF", "DG"
                    CECheck = 2
                    Return False
            End Select
        Else
            Select Case PCode
                Case "EA", "EB"
                    CECheck = 3
                    Return False
            End Select
        End If

        With My.Settings
            ' Keys of 10, 11 and 12 characters map to the Vol1 PRO, STD and EX slots by length
            ' alone, and 16-character keys map by PCode. Each And evaluates both sides.
            Select Case Licensekey.Length
                Case 10
                    If IsEntry("PRO1") And .Vol1PROLicense = Licensekey Then Return True
                Case 11
                    If IsEntry("STD1") And .Vol1STDLicense = Licensekey Then Return True
                Case 12
                    If IsEntry("EX1") And .Vol1EXLicense = Licensekey Then Return True
                Case 16
                    Select Case PCode

                        Case "DC"
                            If IsEntry("PRO1") And .Vol1PROLicense = Licensekey Then Return True
                        Case "DD"
                            If IsEntry("STD1") And .Vol1STDLicense = Licensekey Then Return True
                        Case "DE"
                            If IsEntry("EX1") And .Vol1EXLicense = Licensekey Then Return True
                        Case "DF"
                            If IsEntry("PRO2") And .Vol2PROLicense = Licensekey Then Return True
                        Case "DG"
                            If IsEntry("STD2") And .Vol2STDLicense = Licensekey Then Return True
                        Case "EA"
                            ' A stored EA key counts as registered; CECheck 1 additionally flags
                            ' that the CEL2 entry is present too.
                            If IsEntry("CEL1") And .CEL01License = Licensekey Then
                                If IsEntry("CEL2") Then CECheck = 1

                                Return True
                            End If

                        Case "EB"
                            ' When EB is not stored, CECheck 1 flags that CEL1 is not entered
                            ' either; the function still returns False.
                            If IsEntry("CEL2") And .CEL02License = Licensekey Then
                                Return True
                            Else
                                If IsEntry("CEL1") = False Then CECheck = 1
                            End If

                    End Select
            End Select

        End With
        ' Reached for any other length, an unknown code, or a slot that does not match.
        Return False

    End Function

    ''' <summary>
    ''' The parameter IsEntry is a Boolean that hides the IsEntry function called in AlreadyRegist.
    ''' With False, RegistSetting changes no key and returns 0, so any key that passes IsLicensekey
    ''' shows message 323 and returns True. With True, nothing is written.
    ''' </summary>
    Private Function Confirm(ByVal Licensekey As String, ByVal IsEntry As Boolean) As Boolean
        If IsLicensekey(Licensekey) = False Then
            MessageBox.Show(fMessage.StringWord(324), fMessage.StringDisplay(20), MessageBoxButtons.OK)
            Return False
        End If
        If IsEntry = False Then
            Dim RegistX As Integer = RegistSetting(Licensekey, IsEntry)
            If RegistX = 0 Then
                MessageBox.Show(fMessage.StringWord(323), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                Return True
            Else
                ' A nonzero result is itself the message index; RegistSetting returns 329 for an
                ' unknown length or code.
                MessageBox.Show(fMessage.StringWord(RegistX), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                Return False
            End If
        Else
            Return True
        End If


    End Function

    ''' <summary>
    ''' With IsEntry True, it stores the key and an entry value for the slot picked by length or
    ''' PCode. It returns 0, or 329 when no slot matches. WriteLicense runs in either case.
    ''' </summary>
    Private Function RegistSetting(ByVal Licensekey As String, ByVal IsEntry As Boolean) As Integer
        Dim PCode As String = ""
        Dim strMessage As Integer = 0

        '16桁だった場合製品コードを切り分け
        If Licensekey.Length = 16 Then PCode = Licensekey.Substring(2, 1) & Licensekey.Substring(5, 1)
        'シリアル取得
        Dim CPU As String = CleanUpText(VolumeSerialNumber(), True)

        With My.Settings
            If IsEntry = True Then
                Select Case Licensekey.Length
                    Case 11
                        ' The entry setting receives the encrypted ID-plus-serial, while the
                        ' license setting receives the raw key.
                        .Vol1STDEntry = Encryption(EnCodeID1S & CPU, False)
                        .Vol1STDLicense = Licensekey
                    Case 10
                        .Vol1PROEntry = Encryption(EnCodeID1B & CPU, False)
                        .Vol1PROLicense = Licensekey
                    Case 12
                        .Vol1EXEntry = Encryption(EnCodeID1E & CPU, False)
                        .Vol1EXLicense = Licensekey
                    Case 16

                        Select Case PCode
                            Case "DD"
                                .Vol1STDEntry = Encryption(EnCodeID1S & CPU, False)
                                .Vol1STDLicense = Licensekey
                            Case "DC"
                                .Vol1PROEntry = Encryption(EnCodeID1B & CPU, False)
                                .Vol1PROLicense = Licensekey
                            Case "DE"
                                .Vol1EXEntry = Encryption(EnCodeID1E & CPU, False)
                                .Vol1EXLicense = Licensekey
                            Case "DF"
                                .Vol2PROEntry = Encryption(EnCodeID2B & CPU, False)
                                .Vol2PROLicense = Licensekey
                            Case "DG"
                                .Vol2STDEntry = Encryption(EnCodeID2S & CPU, False)
                                .Vol2STDLicense = Licensekey
                            Case "DH"
                                .Vol2EXEntry = Encryption(EnCodeID2E & CPU, False)
                                .Vol2EXLicense = Licensekey
                            Case "EA"
                                .CEL01Entry = Encryption(EnCodeID3 & CPU, False)
                                .CEL01License = Licensekey
                            Case "EB"
                                .CEL02Entry = Encryption(EnCodeID4 & CPU, False)
                                .CEL02License = Licensekey
                            ' An unknown 16-character code leaves every setting unchanged but
                            ' still reaches WriteLicense below.
                            Case Else
                                strMessage = 329
                        End Select
                    Case Else
                        strMessage = 329

                End Select
            End If
            ' Runs for IsEntry False and for the 329 path too, so User.LicenseString is rebuilt
            ' and the config saved on every call.
            WriteLicense()
        End With


        Return strMessage
    End Function

    ''' <summary>
    ''' Packs six slots in a fixed order (PRO key, PRO entry, STD key, STD entry, EX key, EX entry),
    ''' each an EncryptionB result or "N"; RepairLicense reads the same order. Only the Vol1
    ''' settings are packed.
    ''' </summary>
    Private Sub WriteLicense()
        With My.Settings

            Dim License As String
            If Not .Vol1PROLicense = "" Then
                ' The PRO key slot carries Vol1PROLiDate in its date positions, which
                ' RepairLicense restores.
                License = EncryptionB(.Vol1PROLicense, .Vol1PROLiDate)
            Else
                License = "N"
            End If

            ' The entry slot is written only when the setting equals the bare ID. Passing the ID
            ' as ConfirmDay puts its characters in the date positions, where Decipherment with
            ' IsKey False reads them back. Any other value, including the encrypted form or
            ' "Delete", becomes "N".
            If .Vol1PROEntry = EncodeID1B Then
                License = License & EncryptionB(.Vol1PROLicense, EncodeID1B)
            Else
                License = License & "N"
            End If

            If Not .Vol1STDLicense = "" Then
                ' An empty ConfirmDay makes EncryptionB use its fixed default date; RepairLicense
                ' reads no date back for this slot.
                License = License & EncryptionB(.Vol1STDLicense, "")
            Else
                License = License & "N"
            End If


            If .Vol1STDEntry = EncodeID1S Then
                License = License & EncryptionB(.Vol1STDLicense, EncodeID1S)
            Else
                License = License & "N"
            End If

            If Not .Vol1EXLicense = "" Then
                License = License & EncryptionB(.Vol1EXLicense, .Vol1EXLiDate)
            Else
                License = License & "N"
            End If

            If .Vol1EXEntry = EncodeID1E Then
                License = License & EncryptionB(.Vol1EXLicense, EncodeID1E)
            Else
                License = License & "N"
            End If
            ' The packed string is held on User and persisted by frmBase.SaveConfig.
            User.LicenseString = License
            frmBase.SaveConfig()
        End With
    End Sub

    ''' <summary>
    ''' Marks the entry setting for the key's slot as "Delete" but keeps the key itself;
    ''' WriteLicense then writes "N" for that entry slot because "Delete" is not the ID. It returns
    ''' 329 for an unknown length or code.
    ''' </summary>
    Private Function RemoveEntry(ByVal Licensekey As String) As Integer
        Dim PCode As String = ""
        If Licensekey.Length = 16 Then PCode = Licensekey.Substring(2, 1) & Licensekey.Substring(5, 1)
        Dim strMessage As Integer = 0
        With My.Settings
            Select Case Licensekey.Length
                Case 11
                    .Vol1STDEntry = "Delete"
                Case 10
                    .Vol1PROEntry = "Delete"
                Case 12
                    .Vol1EXEntry = "Delete"
                Case 16

                    Select Case PCode
                        Case "DD"
                            .Vol1STDEntry = "Delete"
                        Case "DC"
                            .Vol1PROEntry = "Delete"
                        Case "DE"
                            .Vol1EXEntry = "Delete"
                        Case "DF"
                            .Vol2PROEntry = "Delete"
                        Case "DG"
                            .Vol2STDEntry = "Delete"
                        Case "DH"
                            .Vol2EXEntry = "Delete"
                        Case "EA"
                            .CEL01Entry = "Delete"
                        Case "EB"
                            .CEL02Entry = "Delete"
                        Case Else
                            strMessage = 329
                    End Select

                Case Else
                    strMessage = 329

            End Select
        End With
        WriteLicense()
        Return strMessage
    End Function

    ''' <summary>
    ''' The registration page reports its outcome through its document title; these three titles are
    ''' the only ones acted on.
    ''' </summary>
    Private Sub WebBrowser1_DocumentTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.DocumentTitleChanged
        Dim NewTitle As String = WebBrowser1.DocumentTitle
        Select Case NewTitle
            ' Retagging the Finish button makes its next click commit the key instead of asking to
            ' abandon.
            Case "complete"
                btnFinish.Text = fMessage.StringDisplay(24) '閉じる
                btnFinish.Tag = NewTitle '閉じるボタンのTagにNewTitleを格納
            ' btnNext's Tag now routes the next click to Update_Entry.
            Case "success"
                grpBorn.Visible = False
                lblBornMessage.Text = fMessage.StringWord(443) 'Born or serve date of your PC was correct. Please push next button
                btnNext.Text = fMessage.StringDisplay(43)
                btnNext.Tag = NewTitle
            ' btnNext's Tag now routes the next click to closing, optionally deleting through
            ' chkNoNext, while btnRetry offers another date.
            Case "failure"
                grpBorn.Visible = False
                lblBornMessage.Text = fMessage.StringWord(442) 'Are you sure it is your born ?
                btnNext.Text = fMessage.StringDisplay(21) 'Cancel
                btnNext.Tag = NewTitle
                btnRetry.Visible = True
                chkNoNext.Visible = True
        End Select
    End Sub

    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Dim StrExist As String
        If btnFinish.Tag = "complete" Then
            If Me.Tag = "Delete" Then
                ' CurLicense holds the key captured when the web flow started, so the settings
                ' change matches what the page confirmed.
                RemoveEntry(CurLicense)
            Else
                RegistSetting(CurLicense, True)
            End If
            ' After the settings are saved, CurLicense and the Finish tag are cleared so that a
            ' later click cannot repeat the write.
            EntryCollection()
            My.Settings.Save()
            CurLicense = ""
            btnFinish.Tag = ""
            Close()
        Else
            If Me.Tag = "Delete" Then
                StrExist = fMessage.StringWord(413) 'Are you sure to terminate this process?
            Else
                StrExist = fMessage.StringWord(412) 'Entry Prroductkey still has not reflected yet. Are you sure to stop it.
            End If
            ' No is the default button, and answering No leaves the dialog open at its current
            ' step.
            If MessageBox.Show(StrExist, fMessage.StringDisplay(18), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Close()
            Else
                Exit Sub
            End If
        End If
        ' Reached on the "complete" and Yes paths only, after Close; clearing the tag drops the
        ' mode.
        Me.Tag = ""
    End Sub

    '############### Licensekeyの暗号化 ###############
    '文字の配置を変えることにより、不審に見えないようにした
    Private Function EncryptionB(ByVal Licensekey As String, ByVal ConfirmDay As String) As String

        ' Interleaves the key with machine-name characters and 12 date characters in six-character
        ' groups: key char, name char, two date chars, key char from the second half, name char.
        ' The first six ID characters are inserted after TargetCount characters, and the rest of
        ' the ID goes at the end.
        Dim Newcode As String = ""
        ' The machine name is woven into the output and checked by Decipherment, so a packed
        ' string decodes only on a machine with the same name.
        Dim TargetString As String = Environment.MachineName
        Dim TargetCount As Integer = TargetString.Length
        Dim EncordeID As String = ""
        Dim NewHead As String = ""
        Dim NewTale As String = ""
        Dim NewLiDay As String = ""
        Dim LoopCount As Short
        Dim HeadCount As Short
        Dim DayX As String

        Try
            ' Normalises the name to 10 characters. A 3-character name "ABC" gives "ABC00" plus
            ' "00ABC" with TargetCount still 3, so only its first three characters are used and
            ' later positions become "0". A 7-character name uses its first 5 and last 5, which
            ' overlap.
            If TargetCount > 10 Then
                NewHead = TargetString.Substring(0, 5)      'TargetStringを先頭から5文字、後ろから5文字に分けて取る
                NewTale = TargetString.Substring(TargetCount - 5, 5)
                TargetCount = 10
            ElseIf TargetCount < 5 Then                 'TargetStringが5文字以下の場合、5文字になるよう0を追加
                NewHead = TargetString
                For i As Integer = TargetCount + 1 To 5
                    NewHead &= "0"
                    NewTale &= "0"
                Next
                NewTale &= TargetString
            Else
                NewHead = TargetString.Substring(0, 5)      'TargetStringを先頭から5文字、後ろから5文字に分けて取る
                NewTale = TargetString.Substring(TargetCount - 5, 5)
            End If
            TargetString = NewHead & NewTale            '先頭から5文字+後ろから5文字でTargetSTringを組み立てる

            'Get New Street License Date 0 + Day
            If ConfirmDay = "" Then
                NewLiDay = "190001010000"              'yyyyMMdd + HHmm
            Else
                For j As Integer = 0 To ConfirmDay.Length - 1
                    DayX = ConfirmDay.Substring(j, 1)
                    If Not DayX = "/" Then NewLiDay &= DayX 'Day
                Next
                NewLiDay &= "0000"   'Default Time 0

            End If

            ' An 11-character key needs 6 loops, but the last one skips the second-half character,
            ' giving 5×6+4 = 34 characters before the ID.
            If Licensekey.Length = 11 Then 'Length

                LoopCount = 6
                EncordeID = EncodeID1S 'ID
                For i As Integer = 0 To LoopCount - 1
                    Newcode &= Licensekey.Substring(i, 1)
                    If HeadCount < TargetCount Then
                        Newcode &= TargetString.Substring(HeadCount, 1)
                    Else
                        Newcode &= "0"
                    End If
                    HeadCount += 1
                    Newcode &= NewLiDay.Substring(i * 2, 2)
                    If i < LoopCount - 1 Then
                        Newcode &= Licensekey.Substring(i + LoopCount, 1)
                        If HeadCount < TargetCount Then
                            Newcode &= TargetString.Substring(HeadCount, 1)
                        Else
                            Newcode &= "0"
                        End If
                        HeadCount += 1
                    End If
                Next

            Else
                ' A 10-character key gives 5×6 = 30 characters and a 12-character key 6×6 = 36.
                ' Any other length leaves EncordeID empty, so the assembly below throws and "" is
                ' returned.
                Select Case Licensekey.Length
                    Case 10
                        LoopCount = 5
                        EncordeID = EncodeID1B 'ID
                    Case 12
                        LoopCount = 6
                        EncordeID = EncodeID1E 'ID
                End Select

                For i As Integer = 0 To LoopCount - 1

                    Newcode &= Licensekey.Substring(i, 1)
                    ' Once past TargetCount, a "0" replaces the name character, which is exactly
                    ' what Decipherment's TargetString1 expects.
                    If HeadCount < TargetCount Then
                        Newcode &= TargetString.Substring(HeadCount, 1)
                    Else
                        Newcode &= "0"
                    End If
                    HeadCount += 1
                    Newcode &= NewLiDay.Substring(i * 2, 2)
                    Newcode &= Licensekey.Substring(i + LoopCount, 1)
                    If HeadCount < TargetCount Then
                        Newcode &= TargetString.Substring(HeadCount, 1)
                    Else
                        Newcode &= "0"
                    End If
                    HeadCount += 1
                Next
            End If
            ' With a 10-character key and TargetCount 10, this gives 10 chars, then 6 ID chars,
            ' then the other 20 chars, then the rest of the ID. With an eight-character ID, which
            ' Decipherment's 6+2 check implies, that is 38 characters, the slot length
            ' RepairLicense reads (42 and 44 for 11 and 12).
            EncryptionB = Newcode.Substring(0, TargetCount) & EncordeID.Substring(0, 6) & Newcode.Substring(TargetCount) & EncordeID.Substring(6)

        Catch ex As Exception
            ' Any failure yields an empty string, which WriteLicense still concatenates into the
            ' packed string.
            Newcode = ""
            EncryptionB = Newcode
        End Try
    End Function

    ''' <summary>
    ''' Reverses EncryptionB for one slot and returns the key (IsKey True) or the eight
    ''' date-position characters (IsKey False). It returns "" when the ID is not where expected, the
    ''' machine name differs, the product code is unknown, or anything throws.
    ''' </summary>
    Private Function Decipherment(ByVal Code As String, ByVal ProductCode As String, ByVal IsKey As Boolean) As String
        Dim DecodeCode As String = ""
        Dim TargetString As String = Environment.MachineName
        Dim NewTargetString As String
        Dim TargetCount As Integer = TargetString.Length
        Dim NewHead As String = ""
        Dim NewTale As String = ""
        Dim KeppleWord As String = ""
        Dim ProductCder As String = ""
        Dim DeCode As String = ""

        Dim LoopCount As Short

        Try
            ' Uses the same normalisation as EncryptionB so that TargetCount and TargetString
            ' agree between packing and unpacking.
            If TargetCount > 10 Then
                NewHead = TargetString.Substring(0, 5)
                NewTale = TargetString.Substring(TargetCount - 5, 5)
                TargetCount = 10
            ElseIf TargetCount < 5 Then
                NewHead = TargetString
                For i As Integer = TargetCount + 1 To 5
                    NewHead &= "0"
                    NewTale &= "0"
                Next
                NewTale &= TargetString
            Else
                NewHead = TargetString.Substring(0, 5)
                NewTale = TargetString.Substring(TargetCount - 5, 5)
            End If
            TargetString = NewHead & NewTale

            NewHead = ""
            NewTale = ""

            ' The six characters at TargetCount plus the last two must rebuild the whole ID, which
            ' is how the slot's product is confirmed.
            NewTargetString = (Code.Substring(TargetCount, 6) & Code.Substring(Code.Length - 2))

            Select Case ProductCode
                Case EncodeID1B
                    LoopCount = 5
                    ' IndexOf returns the first occurrence, so an accidental earlier copy of the
                    ' ID prefix also rejects the slot.
                    If (TargetCount = Code.IndexOf(EncodeID1B.Substring(0, 6))) And NewTargetString = EncodeID1B Then
                        ' Cutting out the 6 inserted ID characters and the final 2 leaves the
                        ' interleaved groups, 8 characters shorter.
                        DecodeCode = Code.Substring(0, TargetCount) & Code.Substring(TargetCount + 6, Code.Length - TargetCount - 8)
                        ' Each six-character group yields a first-half key char (NewHead), two
                        ' name chars (NewTale), two date chars (KeppleWord) and a second-half key
                        ' char (ProductCder).
                        For i As Integer = 0 To LoopCount - 1
                            NewHead &= DecodeCode.Substring(i * 6, 1)
                            NewTale &= DecodeCode.Substring(i * 6 + 1, 1)
                            KeppleWord &= DecodeCode.Substring(i * 6 + 2, 2)
                            ProductCder &= DecodeCode.Substring(i * 6 + 4, 1)
                            NewTale &= DecodeCode.Substring(i * 6 + 5, 1)

                        Next

                        Dim TargetString1 As String = ""

                        ' Rebuilds the expected name characters, zero-padded past TargetCount,
                        ' just as EncryptionB wrote them.
                        For j As Integer = 0 To LoopCount * 2 - 1
                            If j < TargetCount Then
                                TargetString1 &= TargetString.Substring(j, 1)
                            Else
                                TargetString1 &= "0"
                            End If
                        Next

                        If TargetString1 = NewTale Then
                            If IsKey Then
                                ' Rejoins the halves; a key "0123456789" decodes as NewHead
                                ' "01234" plus ProductCder "56789".
                                Return NewHead & ProductCder
                            Else
                                ' Keeps the eight yyyyMMdd characters and drops the appended time
                                ' digits.
                                KeppleWord = KeppleWord.Substring(0, 8)
                                Return KeppleWord
                            End If
                        End If
                    End If

                Case EncodeID1E

                    LoopCount = 6
                    If (TargetCount = Code.IndexOf(EncodeID1E.Substring(0, 6))) And NewTargetString = EncodeID1E Then
                        DecodeCode = Code.Substring(0, TargetCount) & Code.Substring(TargetCount + 6, Code.Length - TargetCount - 8)
                        For i As Integer = 0 To LoopCount - 1
                            NewHead &= DecodeCode.Substring(i * 6, 1)
                            NewTale &= DecodeCode.Substring(i * 6 + 1, 1)
                            KeppleWord &= DecodeCode.Substring(i * 6 + 2, 2)
                            ProductCder &= DecodeCode.Substring(i * 6 + 4, 1)
                            NewTale &= DecodeCode.Substring(i * 6 + 5, 1)

                        Next

                        Dim TargetString1 As String = ""

                        For j As Integer = 0 To LoopCount * 2 - 1
                            If j < TargetCount Then
                                TargetString1 &= TargetString.Substring(j, 1)
                            Else
                                TargetString1 &= "0"
                            End If
                        Next

                        If TargetString1 = NewTale Then
                            If IsKey Then
                                Return NewHead & ProductCder
                            Else
                                KeppleWord = KeppleWord.Substring(0, 8)
                                Return KeppleWord
                            End If
                        End If
                    End If

                Case EncodeID1S

                    LoopCount = 6

                    ' The 11-character layout has a short last group, so the second-half key char
                    ' and second name char are read only for the first five groups, and 11 name
                    ' chars are compared.
                    If (TargetCount = Code.IndexOf(EncodeID1S.Substring(0, 6))) And NewTargetString = EncodeID1S Then
                        DecodeCode = Code.Substring(0, TargetCount) & Code.Substring(TargetCount + 6, Code.Length - TargetCount - 8)
                        For i As Integer = 0 To LoopCount - 1
                            NewHead &= DecodeCode.Substring(i * 6, 1)
                            NewTale &= DecodeCode.Substring(i * 6 + 1, 1)
                            KeppleWord &= DecodeCode.Substring(i * 6 + 2, 2)

                            If i < LoopCount - 1 Then
                                ProductCder &= DecodeCode.Substring(i * 6 + 4, 1)
                                NewTale &= DecodeCode.Substring(i * 6 + 5, 1)
                            End If
                        Next

                        Dim TargetString1 As String = ""

                        For j As Integer = 0 To LoopCount * 2 - 2

                            If j < TargetCount Then
                                TargetString1 &= TargetString.Substring(j, 1)
                            Else
                                TargetString1 &= "0"
                            End If
                        Next
                        If TargetString1 = NewTale Then
                            If IsKey Then
                                Return NewHead & ProductCder
                            Else
                                KeppleWord = KeppleWord.Substring(0, 8)
                                Return KeppleWord
                            End If
                        End If
                    End If

            End Select

            ' DeCode is never assigned before here, so every failed check returns "".
            Return DeCode

        Catch ex As Exception
            DeCode = ""
            Return DeCode

        End Try

    End Function

    '############### Licensekeyの復号化 ###############
    Public Sub RepairLicense()
        ' Splits User.LicenseString into the six slots written by WriteLicense and restores each
        ' setting whose slot decodes validly; "N" or undecodable slots leave their setting
        ' unchanged.
        Dim LicenesString As String = User.LicenseString
        Dim Licenses(5) As String
        Dim LicenseKeyLength As Short
        Dim DecodeLicenseX As String
        Dim Countx As Integer = 1
        Dim i As Integer
        ' Slot lengths run 38, 38, 42, 42, 44, 44, and an "N" uses one character. For "N" followed
        ' by a 38-character block, slot 0 is "N" and slot 1 starts at index 1. The string must
        ' contain all six slots; otherwise Substring throws, and this method has no handler.
        Do
            Dim A As Integer = Countx - 1
            Select Case A
                Case 0, 1
                    LicenseKeyLength = 38
                Case 2, 3
                    LicenseKeyLength = 42
                Case 4, 5
                    LicenseKeyLength = 44
            End Select
            If LicenesString.Substring(i, 1) = "N" Then
                i += 1
                Licenses(Countx - 1) = "N"
            Else
                Licenses(Countx - 1) = LicenesString.Substring(i, LicenseKeyLength)
                i += LicenseKeyLength
            End If
            Countx += 1
        Loop While Countx <= 6

        With My.Settings
            Dim A As Integer = 0
            Do
                Select Case A
                    Case 0 'Vol1PROEntry
                        ' Once the key decodes validly, the same slot's date positions are parsed
                        ' as yyyyMMdd and stored as a culture-formatted short date.
                        DecodeLicenseX = Decipherment(Licenses(A), EncodeID1B, True)
                        If IsLicensekey(DecodeLicenseX) Then
                            .Vol1PROLicense = DecodeLicenseX
                            Dim DecodeDayA = Decipherment(Licenses(A), EncodeID1B, False)
                            .Vol1PROLiDate = Date.ParseExact(DecodeDayA, "yyyyMMdd", Nothing).ToShortDateString
                        End If


                    Case 1
                        ' An entry slot carries the ID in its date positions and is restored only
                        ' when it decodes to exactly the ID.
                        DecodeLicenseX = Decipherment(Licenses(A), EncodeID1B, False)
                        If DecodeLicenseX = EncodeID1B Then .Vol1PROEntry = DecodeLicenseX

                    Case 2 'Vol1STDEntry
                        ' The STD key slot was packed with the default date, so only the key is
                        ' restored.
                        DecodeLicenseX = Decipherment(Licenses(A), EncodeID1S, True)
                        If IsLicensekey(DecodeLicenseX) Then .Vol1STDLicense = DecodeLicenseX

                    Case 3
                        DecodeLicenseX = Decipherment(Licenses(A), EncodeID1S, False)
                        If DecodeLicenseX = EncodeID1S Then .Vol1STDEntry = DecodeLicenseX

                    Case 4 ' Vol1EXEntry
                        DecodeLicenseX = Decipherment(Licenses(A), EncodeID1E, True)
                        If IsLicensekey(DecodeLicenseX) Then
                            .Vol1EXLicense = DecodeLicenseX
                            Dim DecodeDayB = Decipherment(Licenses(A), EncodeID1E, False)
                            .Vol1EXLiDate = Date.ParseExact(DecodeDayB, "yyyyMMdd", Nothing).ToShortDateString
                        End If

                    Case 5
                        DecodeLicenseX = Decipherment(Licenses(A), EncodeID1E, False)
                        If DecodeLicenseX = EncodeID1E Then .Vol1EXEntry = DecodeLicenseX

                End Select
                A += 1
            Loop While A <= 5
        End With
    End Sub

    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        ' Encrypts the ID plus volume serial and then decrypts the result, showing both values for
        ' a round-trip comparison.
        Dim teststr As String = Encryption(EnCodeID1S & CleanUpText(VolumeSerialNumber(), True), False)
        MessageBox.Show(teststr)

        MessageBox.Show(Encryption(teststr, True))
    End Sub

    ''' <summary>
    ''' Re-evaluates after every keystroke whether the visible key input has a plausible length, and
    ''' enables Confirm and Entry together only in that case.
    ''' </summary>
    Private Sub txtLicense_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicense.TextChanged, txtID1.TextChanged, txtID2.TextChanged, txtID3.TextChanged, txtID4.TextChanged, txtLocalID.TextChanged

        Dim txt As TextBox = CType(sender, TextBox)
        Dim IsCheck As Boolean = False
        With txt
            If Not .Text = "" Then
                ' Only boxes in the visible group count, so text in a hidden group never enables
                ' the buttons.
                If .Parent.Visible Then

                    Select Case .Tag
                        ' Tags 1 to 4 are the four boxes; four characters move the focus to the
                        ' next box (box 4 has no next), and 16 characters in total enable the
                        ' buttons.
                        Case Is < 5
                            If .Text.Length = 4 Then
                                Select Case txt.Tag
                                    Case 1
                                        txtID2.Focus()
                                    Case 2
                                        txtID3.Focus()
                                    Case 3
                                        txtID4.Focus()
                                End Select
                            End If
                            If txtID1.Text.Length + txtID2.Text.Length + txtID3.Text.Length + txtID4.Text.Length = 16 Then IsCheck = True
                        ' The first character fixes the required length: C needs 10, D 11, E 12;
                        ' any other first character never enables the buttons.
                        Case 5
                            Select Case .Text.Substring(0, 1)
                                Case "C"
                                    If .Text.Length = 10 Then IsCheck = True
                                Case "D"
                                    If .Text.Length = 11 Then IsCheck = True
                                Case "E"
                                    If .Text.Length = 12 Then IsCheck = True
                            End Select
                        ' A local key needs at least four characters.
                        Case 6
                            If .Text.Length >= 4 Then IsCheck = True
                    End Select
                End If
            End If
        End With

        If IsCheck = True Then
            btnConfirm.Enabled = True
            btnEntry.Enabled = True
        Else
            btnConfirm.Enabled = False
            btnEntry.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on the button being unchecked, so only the newly checked one acts;
    ''' its Tag 0, 1 or 2 picks the four-box, single-box or local group.
    ''' </summary>
    Private Sub rbt16_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbt16.CheckedChanged, rbt12.CheckedChanged, rbt8.CheckedChanged
        Dim RBT As RadioButton = CType(sender, RadioButton)
        If RBT.Checked Then
            Select Case RBT.Tag
                Case 0
                    grpGlobal2.Visible = False
                    grpLocal.Visible = False
                    ' Clearing the boxes fires txtLicense_TextChanged, which also leaves the
                    ' buttons disabled.
                    txtID1.Text = ""
                    txtID2.Text = ""
                    txtID3.Text = ""
                    txtID4.Text = ""
                    btnConfirm.Text = fMessage.StringDisplay(16) '確認ボタン
                    btnEntry.Enabled = False
                    btnConfirm.Enabled = False
                    grpGlobal1.Top = 70
                    grpGlobal1.Visible = True
                    btnEntry.Visible = True
                    txtID1.Focus()
                Case 1
                    grpGlobal1.Visible = False
                    grpLocal.Visible = False
                    txtLicense.Text = ""
                    btnConfirm.Text = fMessage.StringDisplay(16) '確認ボタン
                    btnEntry.Enabled = False
                    btnConfirm.Enabled = False
                    grpGlobal2.Top = 70
                    grpGlobal2.Visible = True
                    btnEntry.Visible = True
                    txtLicense.Focus()
                ' The local layout moves and relabels Confirm and hides Entry, so btnConfirm's
                ' click takes the local branch of btnEntry_Click.
                Case 2
                    grpGlobal1.Visible = False
                    grpGlobal2.Visible = False
                    txtLocalID.Text = ""
                    btnConfirm.Location = New Point(230, 262)
                    btnConfirm.Visible = True
                    btnConfirm.Text = fMessage.StringDisplay(42) '導入解除
                    btnConfirm.Enabled = False
                    grpLocal.Top = 70
                    grpLocal.Visible = True
                    btnEntry.Visible = False
                    txtLocalID.Focus()


            End Select
        End If
    End Sub

    ''' <summary>
    ''' Day limit = first of the selected month + 1 month − 1 day: April gives 30 and February of a
    ''' leap year 29. Exceptions from values not yet valid are ignored.
    ''' </summary>
    Private Sub nudMonth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMonth.ValueChanged, nudYear.ValueChanged
        Try
            Dim nudYear As Integer = CType(CInt(Me.nudYear.Value), Integer)
            Dim nudMonth As Integer = CType(CInt(Me.nudMonth.Value), Integer)
            Dim makeDayTime As DateTime = New DateTime(nudYear, nudMonth, 1)
            makeDayTime = makeDayTime.AddMonths(1)
            makeDayTime = makeDayTime.AddDays(-1)
            nudDay.Maximum = CDec(makeDayTime.Day.ToString())
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            ' The tag comes from WebBrowser1_DocumentTitleChanged; while it is empty, Next submits
            ' the birth date.
            Select Case btnNext.Tag
                Case "success"
                    Update_Entry()
                    Close()
                Case "failure"
                    ' The dialog closes after a failure whether or not the checkbox asked for
                    ' deletion.
                    If chkNoNext.Checked Then
                        Delete_unknownEntry()
                    End If
                    Close()
                Case Else
                    ' Year, month and day are joined without zero-padding: 1990, 3, 7 gives
                    ' "199037", followed by the form's Tag text.
                    Dim param = "born=" & Me.nudYear.Value.ToString() & _
                                Me.nudMonth.Value.ToString() & _
                                Me.nudDay.Value.ToString() & Me.Tag.ToString
                    ' The response page's title then drives WebBrowser1_DocumentTitleChanged.
                    WebBrowser1.Navigate("http://www.registration.example/cgi-bin/checkborn.cgi?" & param)
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each Vol1 entry setting that still holds the bare ID with the encrypted
    ''' ID-plus-serial form and saves; other entries are left as they are.
    ''' </summary>
    Private Sub Update_Entry()
        Dim CPU As String = CleanUpText(VolumeSerialNumber(), True)

        With My.Settings
            If .Vol1STDEntry = EncodeID1S Then .Vol1STDEntry = Encryption(EncodeID1S & CPU, False)
            If .Vol1PROEntry = EncodeID1B Then .Vol1PROEntry = Encryption(EncodeID1B & CPU, False)
            If .Vol1EXEntry = EncodeID1E Then .Vol1EXEntry = Encryption(EncodeID1E & CPU, False)

            .Save()
        End With

    End Sub

    ''' <summary>
    ''' Acts only on Vol1 slots whose entry still holds the bare ID; slots already converted by
    ''' Update_Entry are left untouched.
    ''' </summary>
    Private Sub Delete_unknownEntry()
        'Deleteidの場合、ライセンスキーとエントリーコードをそれぞれ"削除"して保存する

        With My.Settings
            If .Vol1STDEntry = EncodeID1S Then
                .Vol1STDEntry = ""
                .Vol1STDLicense = ""
            End If
            If .Vol1PROEntry = EncodeID1B Then
                .Vol1PROEntry = ""
                .Vol1PROLicense = ""
            End If
            If .Vol1EXEntry = EncodeID1E Then
                .Vol1EXEntry = ""
                .Vol1EXLicense = ""
            End If

            .Save()
        End With

    End Sub

    ''' <summary>
    ''' Restores the initial birth-date step; clearing btnNext's Tag makes the next click submit a
    ''' date again.
    ''' </summary>
    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        btnRetry.Visible = False
        grpBorn.Visible = True
        lblBornMessage.Text = fMessage.StringWord(441)
        btnNext.Tag = ""
        btnNext.Text = fMessage.StringDisplay(25) 'Next
        chkNoNext.Visible = False
    End Sub

End Class
