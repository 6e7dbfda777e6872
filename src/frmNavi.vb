' Builds a navigation window over the exercise folders under DocFolderPath\Exercises. Each
' existing Vol folder becomes a tab whose first row shows up to two level-1 folders, and clicking
' a folder panel adds a row of its subfolders below it. Load creates the tabs and top rows, then
' replays User.GuidePath through Select_Item to restore the last selection. Select_Item is the hub
' that every click handler calls. It drops the rows below the clicked row and updates the message
' and colours. It then either opens a new row, or, for a final folder, saves the path, passes the
' folder to fIO.SetWorkFolder and closes.
Imports System.IO

Public Class frmNavi

    ''' <summary>
    ''' Background of an unselected folder panel; CurColor marks the chosen panel of a row.
    ''' </summary>
    Private DefColor As Color = Color.Beige
    Private EnterColor As Color = Color.Aqua
    Private CurColor As Color = Color.GreenYellow
    ''' <summary>
    ''' Every folder panel created at any level, searched by Load's restore loop and recoloured by
    ''' Select_Item.
    ''' </summary>
    Private colTopPanel As New Collection
    ''' <summary>
    ''' Rows added by Select_Item, keyed by the folder path in their Tag, so deeper rows can be
    ''' removed when an upper panel is clicked again.
    ''' </summary>
    Private colflwPanel As New Collection
    ''' <summary>
    ''' One FlwPanelPath per row, keyed by the row's Tag path; Load adds the top rows, and
    ''' Select_Item adds and removes the rest alongside colflwPanel.
    ''' </summary>
    Private colSelPanel As New Collection
    ''' <summary>
    ''' Slot 0 holds the tab number from Set_Pages; slots 1 to 4 hold the folder name chosen at each
    ''' level, which Select_Item uses to build User.GuidePath.
    ''' </summary>
    Private arySelPanel(4) As String
    ''' <summary>
    ''' Entry flags set in Load, indexed by Vol folder number 1 to 9 and by position 1 or 2 in the
    ''' top row.
    ''' </summary>
    Private aryEntry(9, 2) As Boolean

    ''' <summary>
    ''' Set when a level-1 panel is chosen and read again when a level-2 panel is chosen, so the
    ''' level-2 message follows the level-1 entry state.
    ''' </summary>
    Private Entry As Boolean
    ''' <summary>
    ''' One-based number of the current tab; it is the first character of new panel Tags and of
    ''' User.GuidePath.
    ''' </summary>
    Private CurPages As Short
    ''' <summary>
    ''' False while Load replays the saved path, so reaching a final folder during the replay does
    ''' not open it and close the form.
    ''' </summary>
    Private bolOpen As Boolean
    Public Sub New()

        'デザイナの初期化呼び出しを行ってください。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Path and name of the folder chosen in a row.
    ''' </summary>
    Private Structure FlwPanelPath
        Dim Path As String
        Dim Name As String
    End Structure

    ''' <summary>
    ''' Turns a folder's short name (the part after its two-digit prefix and underscore) into
    ''' display text. Names longer than three characters are either Stage plus a suffix or one of
    ''' six fixed names; shorter names are read by their first letter. For example, "b2" with IsCRLF
    ''' True gives word 34, a line break, then "2"; unknown names come back unchanged.
    ''' </summary>
    Private Function ItemWord(ByVal Item As String, ByVal IsCRLF As Boolean) As String
        Dim ret As String = ""

        If Item.Length > 3 Then
            If Item.StartsWith("Stage") Then
                ret = fMessage.StringWord(33) & Item.Substring(5)
            Else
                Select Case Item
                    Case "Bass1"
                        ret = fMessage.StringWord(115)
                    Case "Bass3"
                        ret = fMessage.StringWord(116)
                    Case "Bass5"
                        ret = fMessage.StringWord(117)
                    Case "Sample"
                        ret = fMessage.StringWord(36)
                    Case "Standard"
                        ret = fMessage.StringWord(37)
                    Case "Professional"
                        ret = fMessage.StringWord(38)
                    Case Else
                        ret = Item
                End Select
            End If
        Else
            ' Short names need at least one character, since the first one is read here.
            Select Case Item.Substring(0, 1)
                Case "b"
                    If IsCRLF Then
                        ret = fMessage.StringWord(34) & vbCrLf & Item.Substring(1)
                    Else
                        ret = fMessage.StringWord(34) & Item.Substring(1)
                    End If
                Case "s"
                    If IsCRLF Then
                        ret = fMessage.StringWord(35) & vbCrLf & Item.Substring(1)
                    Else
                        ret = fMessage.StringWord(35) & Item.Substring(1)
                    End If
                Case "E"
                    ret = fMessage.StringWord(39)
                Case Else
                    ret = Item
            End Select
        End If
        Return ret
    End Function
    Private Sub frmNavi_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The message and fIO.Timer1 are only touched when the form closes without a file having
        ' been opened.
        If User.FileOpened = False Then
            Me.lblMessage.ForeColor = Color.Blue
            Me.lblMessage.Text = fMessage.StringWord(449)
            fIO.Timer1.Enabled = True
        End If
    End Sub
    Private Sub frmNavi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ExPath As String
        ' Vol folder prefix; the loop below appends 1 to 9.
        Dim strWork As String = DocFolderPath & "\Exercises\Vol"
        Dim vol As Short
        Dim flwPanel1 As FlowLayoutPanel
        Dim SelPanelPath As FlwPanelPath
        Dim Panel1, Panel2, TopPanel As Panel
        Dim title As String

        Try
            Dim temp As String = ""
            ' Captions are set for folder numbers 1, 2 and 9; any other number keeps temp from the
            ' previous pass.
            For i As Integer = 1 To 9
                Select Case i
                    Case 1
                        temp = "Vol." & i & fMessage.StringDisplay(54)
                    Case 2
                        temp = "Vol." & i & fMessage.StringDisplay(55)
                    Case 9
                        temp = "EX" & fMessage.StringDisplay(62)
                End Select
                If My.Computer.FileSystem.DirectoryExists(strWork & i) Then

                    ' vol counts only the folders found, so tabs are numbered without gaps; with
                    ' Vol1 and Vol9 present, Vol9 becomes tab 2, and its panels' Tags start with
                    ' 2.
                    vol += 1
                    ExPath = strWork & i

                    TabControl1.TabPages.Add("vol" & i)
                    With TabControl1.TabPages(vol - 1)
                        .Parent = TabControl1
                        .BackColor = Color.Cornsilk
                        .Size = TabControl1.ClientRectangle.Size
                        .Text = temp
                        .Show()
                    End With
                    ' Set_Pages keeps CurPages in step when the user clicks a tab.
                    AddHandler TabControl1.Click, AddressOf Set_Pages

                    flwPanel1 = New FlowLayoutPanel
                    With flwPanel1
                        .Tag = strWork & i
                        .Width = TabControl1.Width - 30
                        .Height = 120
                        .Location = New Point(10, 10)
                        .Parent = TabControl1.TabPages(vol - 1)
                        .BorderStyle = BorderStyle.FixedSingle
                        .FlowDirection = Windows.Forms.FlowDirection.LeftToRight
                        .BackColor = Color.BurlyWood
                        ' Register the top row's empty FlwPanelPath under the same path the row
                        ' carries in its Tag, which Select_Item later looks up by
                        ' sender.Parent.Tag.
                        colSelPanel.Add(SelPanelPath, .Tag)
                        .Show()
                    End With
                    Dim n As Integer = 0
                    For Each dirname As String In My.Computer.FileSystem.GetDirectories(ExPath)
                        n = n + 1
                        ' n counts every subfolder, so only the first two are considered, even
                        ' when one of them fails the name check below.
                        If n > 2 Then Exit For
                        If My.Computer.FileSystem.GetName(dirname).Length > 4 Then
                            ' The folder name must start with two digits and an underscore; title
                            ' is the rest, which the Select Case below matches against Standard,
                            ' Professional and EX.
                            If (IsNumeric(My.Computer.FileSystem.GetName(dirname).Substring(0, 2)) And My.Computer.FileSystem.GetName(dirname).Substring(2, 1) = "_") Then
                                title = My.Computer.FileSystem.GetName(dirname).Substring(3)

                                Panel1 = New Panel
                                With Panel1
                                    .Size = New Size(330, 110)
                                    .BorderStyle = BorderStyle.FixedSingle
                                    .Parent = flwPanel1
                                    .Cursor = Cursors.Hand
                                    ' Tag is tab, level 1, position, then folder path, as decoded
                                    ' in Select_Item; tab 1's second folder gives "112" followed
                                    ' by the path.
                                    .Tag = vol & "1" & n & dirname
                                    .BackColor = DefColor
                                    AddHandler .Click, AddressOf Panel_Click
                                    colTopPanel.Add(Panel1)
                                    .Show()
                                End With

                                Dim lblTitle1 As New Label
                                With lblTitle1
                                    .Size = New Size(300, 30)
                                    .Parent = Panel1
                                    .Location = New Point(10, 10)
                                    .Font = New Font("", 18)
                                    .Image = My.Resources.dth_icon
                                    .ImageAlign = ContentAlignment.MiddleLeft
                                    .TextAlign = ContentAlignment.MiddleCenter
                                    ' A non-empty Tag tells Label_Click that this label sits
                                    ' directly on Panel1.
                                    .Tag = dirname
                                    .Cursor = Cursors.Hand
                                    .Text = title
                                    AddHandler .Click, AddressOf Label_Click
                                    .Show()
                                End With
                                Dim Entrys As String
                                ' Panel2 has no Tag, so Panel_Click forwards its clicks to Panel1.
                                Panel2 = New Panel
                                With Panel2
                                    .Size = New Size(300, 60)
                                    .Parent = Panel1
                                    .Location = New Point(10, 45)
                                    .Cursor = Cursors.Hand
                                    AddHandler .Click, AddressOf Panel_Click
                                    .Show()
                                End With
                                Entrys = ""
                                Select Case title
                                    Case "Standard"
                                        If IsEntry("STD" & i) Then
                                            Entrys = fMessage.StringWord(340)
                                            ' Entry state is stored per Vol folder number i and
                                            ' position n, and Select_Item reads it back for
                                            ' level-1 panels.
                                            aryEntry(i, n) = True
                                        Else
                                            Entrys = fMessage.StringWord(339)
                                        End If
                                    Case "Professional"
                                        If IsEntry("PRO" & i) Then
                                            Entrys = fMessage.StringWord(340)
                                            aryEntry(i, n) = True
                                        Else
                                            Entrys = fMessage.StringWord(339)
                                        End If
                                    Case "EX"
                                        If IsEntry("EX1") Then
                                            Entrys = fMessage.StringWord(340)
                                            aryEntry(i, n) = True
                                        Else
                                            Entrys = fMessage.StringWord(339)
                                        End If
                                End Select
                                ' lblLic has no Tag, so Label_Click selects its grandparent
                                ' Panel1.
                                Dim lblLic As New Label
                                With lblLic
                                    .Size = New Size(190, 25)
                                    .Parent = Panel2
                                    .Location = New Point(5, 15)
                                    .Cursor = Cursors.Hand
                                    .Font = New Font("", 8)
                                    .Text = fMessage.StringWord(342) & ":" & Entrys
                                    AddHandler .Click, AddressOf Label_Click
                                    .Show()

                                End With
                                ' A Sample link is shown only when this folder has a 01_Sample
                                ' subfolder; the same check in Select_Item clears the message.
                                If My.Computer.FileSystem.DirectoryExists(dirname & "\01_Sample") Then
                                    Dim lblSample As New Label
                                    With lblSample
                                        .Size = New Size(80, 20)
                                        .Parent = Panel2
                                        .Location = New Point(5, 40)
                                        .Cursor = Cursors.Hand
                                        .Font = New Font("", 10)
                                        .ForeColor = Color.Blue
                                        .Text = fMessage.StringWord(36)
                                        AddHandler .Click, AddressOf Label_Click
                                        .Show()
                                    End With
                                End If
                            End If
                        End If
                    Next
                End If
            Next
  
            With fMessage
                Me.BtnClose.Text = .StringDisplay(21)
                Me.lblLink.Text = .StringWord(415)
                Me.lblCurrent.Text = .StringDisplay(22)
                Me.Text = .StringDisplay(23)
            End With

            ' User.GuidePath holds the tab number followed by one backslash-separated folder name
            ' per level, such as "2\02_Professional\03_b2"; replaying it rebuilds each row in
            ' turn.
            If User.GuidePath <> "" Then
                CurPages = CShort(User.GuidePath.Substring(0, 1))
                TabControl1.SelectedIndex = CurPages - 1
                ' The label shows the tab caption followed by the saved folder names as stored,
                ' prefixes included.
                Me.lblFolderPath.Text = TabControl1.SelectedTab.Text & User.GuidePath.Substring(1)
                Dim sBuff = User.GuidePath.Substring(1)
                Dim t As Integer = sBuff.IndexOf("\")
                Dim selCode(3) As Short
                Dim n As Short
                ' Each pass reads the two digits after the next backslash; with the example above,
                ' the first pass looks for code 2 at level 1 and the second for code 3 at level 2.
                Do While t <> -1
                    selCode(n) = CShort(sBuff.Substring(t + 1, 2))
                    ' Select_Item on the matched panel builds the next row, so its panels are
                    ' already in colTopPanel when the next level is searched.
                    For Each TopPanel In colTopPanel
                        Dim tg As String = TopPanel.Tag.ToString.Substring(3)
                        Dim tg2 As String = TopPanel.Tag.ToString.Substring(0, 1)
                        Dim work As String = My.Computer.FileSystem.GetName(tg)
                        Dim no As Short = CShort(TopPanel.Tag.ToString.Substring(1, 1))
                        ' A panel matches when its Tag shows the current tab and the level being
                        ' replayed, and its folder's two-digit prefix equals the saved code.
                        If tg2 = CStr(CurPages) And no = n + 1 And CShort(work.Substring(0, 2)) = selCode(n) Then
                            TopPanel.BackColor = CurColor
                            Select_Item(TopPanel)
                            Exit For
                        End If
                    Next
                    t = sBuff.IndexOf("\", t + 1)
                    n += 1
                Loop
            Else
                CurPages = 1
            End If
            ' From here on, reaching a final folder opens it and closes the form.
            bolOpen = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK)
        End Try

    End Sub
    Private Sub Select_Item(ByVal sender As Panel)
        Dim tg As String = sender.Tag.ToString.Substring(3)
        ' A panel Tag is the tab number, the level, the position in its row and then the folder
        ' path. For example, "213C:\...\03_b2" is tab 2, level 1, third panel. Each of the three
        ' leading fields is read as one character, so a row's position keeps only its last digit.
        Dim pageNo As Short = CShort(sender.Tag.ToString.Substring(1, 1))
        Dim volNo As Short = CShort(sender.Tag.ToString.Substring(0, 1))
        Dim linNo As Short = CShort(sender.Tag.ToString.Substring(2, 1))
        Dim FlwPanel As FlowLayoutPanel
        Dim TopPanel As Panel
        ' Drop every added row that sits below the clicked row, together with its path entry, so a
        ' new choice replaces the deeper levels of the old one.
        For Each FlwPanel In colflwPanel
            If FlwPanel.Top > sender.Parent.Top Then
                colflwPanel.Remove(FlwPanel.Tag)
                colSelPanel.Remove(FlwPanel.Tag)
                FlwPanel.Dispose()
            End If
        Next
        ' Level 1 takes its entry state from aryEntry; a folder with a 01_Sample subfolder clears
        ' the message whatever that state is.
        If pageNo = 1 Then
            Entry = aryEntry(volNo, linNo)
            If My.Computer.FileSystem.DirectoryExists(tg & "\01_Sample") Then
                Me.lblMessage.Text = ""
            Else
                If Entry Then
                    Me.lblMessage.Text = ""
                Else
                    Me.lblMessage.Text = fMessage.StringWord(451)
                End If
            End If
        ElseIf pageNo = 2 Then
            If My.Computer.FileSystem.GetName(tg).Substring(3) = "Sample" Then
                Me.lblMessage.Text = ""
            Else
                If Entry Then
                    Me.lblMessage.Text = ""
                Else
                    Me.lblMessage.Text = fMessage.StringWord(451)
                End If
            End If
        End If

        ' The link label is visible only while message 451 is shown.
        If Me.lblMessage.Text = fMessage.StringWord(451) Then
            Me.lblLink.Visible = True
        Else
            Me.lblLink.Visible = False
        End If
        ' The chosen panel turns light gray while message 451 is shown and CurColor otherwise;
        ' other panels in the same row, found by an equal parent Top, go back to DefColor. Panels
        ' with no parent are skipped.
        For Each TopPanel In colTopPanel
            If Not IsNothing(TopPanel.Parent) Then
                If TopPanel.Tag = sender.Tag Then
                    If Me.lblMessage.Text = fMessage.StringWord(451) Then
                        TopPanel.BackColor = Color.LightGray
                    Else
                        TopPanel.BackColor = CurColor
                    End If
                ElseIf TopPanel.Parent.Top = sender.Parent.Top Then
                    TopPanel.BackColor = DefColor
                End If
            End If
        Next TopPanel

        Dim selPnl As FlwPanelPath = colSelPanel.Item(sender.Parent.Tag)
        selPnl.Path = tg
        selPnl.Name = My.Computer.FileSystem.GetName(tg)

        ' Record the choice at this level and clear the deeper levels, so User.GuidePath lists
        ' only the current path.
        arySelPanel(pageNo) = selPnl.Name
        For j As Integer = pageNo + 1 To 4
            arySelPanel(j) = ""
        Next
        ' cnt ends at 0 when the folder has an Answer subfolder or no subfolders at all; that
        ' marks a final folder to open instead of a new row to show.
        Dim cnt As Integer
        For Each Dir2 As String In My.Computer.FileSystem.GetDirectories(tg)
            If My.Computer.FileSystem.GetName(Dir2) = "Answer" Then
                cnt = 0
                Exit For
            End If
            cnt = cnt + 1
        Next
        If cnt = 0 Then
            lblFolderPath.Text = TabControl1.TabPages(CurPages - 1).Text
            ' GuidePath is rebuilt as the tab number plus each recorded folder name; for tab 1
            ' with 01_Standard and 03_b2 chosen, it becomes "1\01_Standard\03_b2".
            User.GuidePath = CurPages
            For i As Integer = 1 To 4
                If arySelPanel(i) <> "" Then
                    ' Skip the three-character prefix before translating the name.
                    lblFolderPath.Text = lblFolderPath.Text & "\" & ItemWord(arySelPanel(i).Substring(3), False)
                    User.GuidePath = User.GuidePath & "\" & arySelPanel(i)
                End If
            Next
            ' During Load's replay bolOpen is False, so the path is rebuilt without opening the
            ' folder.
            If bolOpen Then
                Me.Cursor = Cursors.WaitCursor
                fIO.SetWorkFolder(tg)
                Me.Cursor = Cursors.Default
                Me.Close()
            End If
        Else
            Dim Flow1 As New FlowLayoutPanel
            With Flow1
                .Width = TabControl1.Width - 30
                .Height = 60
                .Parent = sender.Parent.Parent
                ' The new row sits 30 pixels below the clicked panel's row and is tagged with the
                ' chosen folder's path, the key used in both collections.
                .Location = New Point(10, sender.Parent.Top + sender.Parent.Height + 30)
                .BorderStyle = BorderStyle.FixedSingle
                .FlowDirection = Windows.Forms.FlowDirection.LeftToRight
                .BackColor = Color.BurlyWood
                .Tag = tg
                colflwPanel.Add(Flow1, .Tag)
                colSelPanel.Add(New FlwPanelPath, .Tag)
                .Show()
            End With
            Dim Panel1 As Panel
            Dim n As Integer
            Dim Entrys As String
            For Each dirname As String In My.Computer.FileSystem.GetDirectories(tg)
                n = n + 1
                Panel1 = New Panel
                With Panel1
                    .Size = New Size(100, 50)
                    .BorderStyle = BorderStyle.FixedSingle
                    .Parent = Flow1
                    .Cursor = Cursors.Hand
                    ' & binds more loosely than + and Mod, so this is the tab, level pageNo + 1,
                    ' then n Mod 10, then the path; tab 2, level 2, twelfth folder gives "222"
                    ' followed by the path.
                    .Tag = CurPages & pageNo + 1 & n Mod 10 & dirname
                    .BackColor = DefColor
                    AddHandler .MouseEnter, AddressOf Panel_MouseEnter
                    AddHandler .MouseLeave, AddressOf Panel_MouseLeave
                    AddHandler .Click, AddressOf Panel_Click
                    colTopPanel.Add(Panel1)
                    .Show()
                End With
                Dim lblNavi As New Label
                With lblNavi
                    .Size = New Size(90, 40)
                    .Parent = Panel1
                    .Location = New Point(4, 5)
                    .Font = New Font("", 10)
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Cursor = Cursors.Hand
                    .Tag = dirname
                    ' The display text comes from the name after its prefix, with a line break
                    ' after the word for b and s names.
                    Entrys = My.Computer.FileSystem.GetName(dirname).Substring(3)
                    .Text = ItemWord(Entrys, True)
                    If Entrys = "Sample" Then
                        .ForeColor = Color.Blue
                    End If
                    AddHandler .MouseEnter, AddressOf Panel_MouseEnter
                    AddHandler .Click, AddressOf Label_Click
                    .Show()
                End With
            Next
        End If

    End Sub

    ''' <summary>
    ''' Labels with a Tag sit directly on a folder panel; untagged labels sit on an inner panel, so
    ''' the folder panel is one level further up.
    ''' </summary>
    Private Sub Label_Click(ByVal sender As Label, ByVal e As EventArgs)

        If sender.Tag = "" Then
            Select_Item(sender.Parent.Parent)
        Else
            Select_Item(sender.Parent)
        End If

    End Sub
    ''' <summary>
    ''' Untagged panels are inner panels, whose parent is the folder panel.
    ''' </summary>
    Private Sub Panel_Click(ByVal sender As Panel, ByVal e As EventArgs)
        If sender.Tag = "" Then
            Select_Item(sender.Parent)
        Else
            Select_Item(sender)
        End If

    End Sub
    Private Sub Panel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub Panel_MouseLeave(ByVal sender As Panel, ByVal e As EventArgs)
    End Sub
   
    ''' <summary>
    ''' Keeps CurPages equal to the one-based index of the tab the user clicked; new panel Tags and
    ''' the saved path start with this number.
    ''' </summary>
    Private Sub Set_Pages(ByVal sender As Object, ByVal e As EventArgs)
        Dim tab As TabControl = DirectCast(sender, TabControl)
        CurPages = tab.SelectedIndex + 1
        arySelPanel(0) = CurPages
    End Sub

    ''' <summary>
    ''' Closes without choosing a folder, so FormClosed runs its no-file branch, then selects fMain.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
        fMain.Select()
    End Sub

    Private Sub lblLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        ' The address includes the folder that LangFolder returns for User.Language, and
        ' WebSiteOpen opens it.
        Dim cmd As String = "http://www.musicdrills.example" & LangFolder(User.Language) & "/index.html"
        WebSiteOpen(cmd)

    End Sub
End Class
