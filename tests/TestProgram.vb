Imports System.Reflection

' The tests' way into the running program: one UI thread owns every window, the program is
' started there as the application framework starts it (splash screen, then frmBase and its
' child windows), and clicks, keys and dialogs reach the forms' own handlers.
Public Module TestProgram
    Private ReadOnly Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private UiThread As Threading.Thread
    Private Started As Boolean

    ' Runs Body on the UI thread and rethrows what it threw.
    Public Sub OnUi(ByVal Body As Action)
        If UiThread Is Nothing Then
            UiThread = New Threading.Thread(Sub()
                                                ' The text rendering that the program's Main sets
                                                ' before any window is made.
                                                Application.SetCompatibleTextRenderingDefault(False)
                                                For Each Item As Action In Work.GetConsumingEnumerable()
                                                    Item()
                                                Next
                                            End Sub)
            UiThread.SetApartmentState(Threading.ApartmentState.STA)
            UiThread.IsBackground = True
            UiThread.Start()
        End If
        Dim Failure As Exception = Nothing
        Dim Done As New Threading.ManualResetEventSlim
        Work.Add(Sub()
                     Try
                         Body()
                     Catch ex As Exception
                         Failure = ex
                     Finally
                         Done.Set()
                     End Try
                 End Sub)
        ' A window that no answer reaches would hold the UI thread: name what is open.
        If Not Done.Wait(TimeSpan.FromSeconds(60)) Then
            Dim Open As New List(Of String)
            For Each Window As Form In Application.OpenForms
                If Window.Visible Then Open.Add(Window.GetType().Name & " """ & Window.Text & """")
            Next
            Throw New TimeoutException("Still open: " & String.Join(", ", Open))
        End If
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString, Failure)
    End Sub

    Friend ReadOnly Property Forms() As Global.DeskTopHarmony2._00.My.MyProject.MyForms
        Get
            Return Global.DeskTopHarmony2._00.My.MyProject.Forms
        End Get
    End Property

    ' Starts the program once, on the UI thread; the start-up checks' timer is left off.
    Public Sub StartProgram()
        If Started Then Exit Sub
        Forms.SplashScreen1.Show()
        Forms.frmBase.Show()
        Forms.frmBase.Timer1.Enabled = False
        Forms.SplashScreen1.Close()
        Application.DoEvents()
        Started = True
    End Sub

    ' Answers each message box that Action shows with the next of Answers (a button's text; the
    ' first button when Answers run out); returns the messages' texts.
    Public Function WithMessageBox(ByVal Action As Action, ByVal ParamArray Answers() As String) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Watch As New Timer With {.Interval = 50}
        AddHandler Watch.Tick, Sub()
                                   For Each Open As Form In Application.OpenForms
                                       If Open.GetType().Name = "MessageBoxForm" AndAlso Open.Visible AndAlso Open.Tag Is Nothing Then
                                           Open.Tag = "answered"
                                           Dim Answer As String = If(Texts.Count < Answers.Length, Answers(Texts.Count), "")
                                           Texts.Add(CStr(Open.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Open)))
                                           For Each Choice As Control In Open.Controls
                                               If TypeOf Choice Is Button AndAlso (Answer = "" Or Choice.Text.Replace("&", "") = Answer) Then
                                                   CType(Choice, Button).PerformClick()
                                                   Exit For
                                               End If
                                           Next
                                           Exit For
                                       End If
                                   Next
                               End Sub
        Watch.Start()
        Action()
        Watch.Dispose()
        Return Texts
    End Function

    ' Lets the file dialog that Action shows be answered with Path.
    Public Sub WithFileDialog(ByVal Dialog As FileDialog, ByVal Path As String, ByVal Action As Action)
        Dim Part As Func(Of String, Control) = Function(Name) CType(GetType(FileDialog).GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Dialog), Control)
        WithForm(Function(Open) Open Is Part("openSaveButton").FindForm(), Action,
                 Sub(Open)
                     Part("fileNameComboBox").Text = Path
                     CType(Part("openSaveButton"), Button).PerformClick()
                 End Sub)
    End Sub

    ' Saves the options as the program does on exit and reads User2.cfg back.
    Public Function SavedUser() As UserData
        Forms.frmBase.SaveConfig()
        Dim Saved As New UserData
        Dim FileNo As Integer = FreeFile()
        FileOpen(FileNo, Application.UserAppDataPath & "\User2.cfg", OpenMode.Binary, OpenAccess.Read)
        FileGet(FileNo, Saved)
        FileClose(FileNo)
        Return Saved
    End Function

    ' A path for a score named Name in a new folder of its own.
    Public Function TempScore(ByVal Name As String) As String
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth2-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Return IO.Path.Combine(Folder, Name)
    End Function

    ' Opens a copy, in a folder of its own, of the stand-in server's sample exercise through
    ' frmIO's own open; returns the path.
    Public Function OpenSample() As String
        Dim Path As String = TempScore("Sample01.hmn")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/server/root/dth2/Exercises/Vol1/01_Standard/01_Sample/01_Stage1/Sample01.hmn"), Path)
        SetEdit(False)
        fIO.OpenFiles(Path)
        Return Path
    End Function

    ' Makes a new score through dlgNew, opened by Action (by default the New menu item).
    Public Function NewScore(Optional ByVal Action As Action = Nothing, Optional ByVal Fill As Action(Of dlgNew) = Nothing) As dlgNew
        If Action Is Nothing Then Action = Sub() Forms.frmBase.ToolStripMenuItemNew.PerformClick()
        SetEdit(False)
        Return WithDialog(Of dlgNew)(Action,
                                     Sub(d)
                                         d.txtTitle.Text = "Test"
                                         d.txtCopyright.Text = "me"
                                         d.txtID.Text = "Teacher1"
                                         If Fill IsNot Nothing Then Fill(d)
                                         d.OK_Button.PerformClick()
                                     End Sub)
    End Function

    ' Names of the Parts that lie, wholly or in part, outside Window's client area.
    Public Function OutsideOf(ByVal Window As Control, ByVal ParamArray Parts() As Control) As String()
        Return Parts.Where(Function(c) Not Window.ClientRectangle.Contains(Window.RectangleToClient(c.RectangleToScreen(c.ClientRectangle)))).Select(Function(c) c.Name).ToArray()
    End Function

    ' Whether each label is high enough for a line of its text: Mono draws a label's text only
    ' where a whole line fits.
    Public Function HoldLine(ByVal Labels As IEnumerable(Of Label)) As Boolean
        Return Labels.All(Function(l) l.ClientSize.Height >= TextRenderer.MeasureText(l.Text & "0", l.Font).Height)
    End Function

    ' Raises a control's mouse or key event as a user's input does.
    Public Sub Raise(ByVal Target As Control, ByVal EventName As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod("On" & EventName, BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(Target, New Object() {Args})
    End Sub

    Public Sub Click(ByVal Target As Control, ByVal X As Integer, ByVal Y As Integer, Optional ByVal Button As MouseButtons = MouseButtons.Left)
        Dim Args As New MouseEventArgs(Button, 1, X, Y, 0)
        Raise(Target, "MouseDown", Args)
        Raise(Target, "MouseUp", Args)
        Raise(Target, "MouseClick", Args)
    End Sub

    Public Sub Key(ByVal Target As Control, ByVal KeyData As Keys)
        Raise(Target, "KeyDown", New KeyEventArgs(KeyData))
    End Sub

    ' A key press as Windows Forms delivers it: through Target's own key pre-processing, then to
    ' its KeyDown unless the pre-processing took it.
    Public Sub Press(ByVal Target As Control, ByVal KeyData As Keys)
        Dim KeyDown As Message = Message.Create(Target.Handle, &H100, New IntPtr(KeyData), IntPtr.Zero)
        If Target.PreProcessControlMessage(KeyDown) <> PreProcessControlState.MessageProcessed Then Key(Target, KeyData)
    End Sub

    ' Lets the program handle its window messages for Milliseconds.
    Public Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Lets Answer handle the next modal dialog of type T that Action opens, then returns.
    Public Function WithDialog(Of T As Form)(ByVal Action As Action, ByVal Answer As Action(Of T)) As T
        Dim Seen As T = Nothing
        WithForm(Function(Open) TypeOf Open Is T, Action, Sub(Open)
                                                             Seen = CType(Open, T)
                                                             Answer(Seen)
                                                         End Sub)
        Return Seen
    End Function

    ' Lets Answer handle the next visible window that Match picks while Action runs.
    Public Sub WithForm(ByVal Match As Func(Of Form, Boolean), ByVal Action As Action, ByVal Answer As Action(Of Form))
        Dim Watch As New Timer With {.Interval = 50}
        AddHandler Watch.Tick, Sub()
                                   For Each Open As Form In Application.OpenForms
                                       If Match(Open) AndAlso Open.Visible Then
                                           Watch.Stop()
                                           Answer(Open)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        Watch.Start()
        Action()
        Watch.Dispose()
    End Sub
End Module
