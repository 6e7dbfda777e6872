Imports System.IO

Public Class frmIO
    ''' <summary>
    ''' One answer file found next to a question. Set_Answer fills Parent, CreateDate (the file's
    ''' last write time), MyName and MyPathName, and collects the entries in folder-listing order.
    ''' cmbAnswer_SelectedIndexChanged later reads MyPathName back by combo position. Answer and
    ''' Index are never assigned in this class.
    ''' </summary>
    Private Structure AnswerFile
        Dim Answer As Short
        Dim Index As String
        Dim CreateDate As Date
        Dim MyName As String
        Dim MyPathName As String
        Dim Parent As String
    End Structure
    ''' <summary>
    ''' Header record that SaveFiles writes first and that OpenFiles, Set_Answer and Build_Panel
    ''' read first. FilePut and FileGet move a structure field by field in declaration order, so the
    ''' order and types here are part of the file layout. OpenFiles refuses a file whose product
    ''' name differs, whose ProductVersion is above 2 or whose FileVersion is above 1.
    ''' </summary>
    Private Structure ApplicationInfomation '★ 2.0  2.1用
        Dim ProductName As String
        Dim ProductVersion As Integer
        Dim FileVersion As Integer
    End Structure
    ''' <summary>
    ''' Only the chord index is stored per chord; OpenFiles rebuilds each chord by passing this
    ''' Index to cChord.Load.
    ''' </summary>
    Private Structure ChordPropaty
        Dim Index As Integer
    End Structure
    ''' <summary>
    ''' Per-note record of the binary format, filled by NotePropatySet before each FilePut and
    ''' consumed by NotePropatyGet after each FileGet. The record is read positionally, so adding,
    ''' removing or reordering fields makes files written earlier unreadable. nLocationX and
    ''' nLocationY are written but ignored on load, where the position is recomputed from area,
    ''' slide and staff position.
    ''' </summary>
    Private Structure NotePropaty
        Dim nArea As Integer
        Dim nAreaForBar As Short
        Dim nBar As Integer
        Dim nBeat As Short
        Dim nDot As Short
        Dim nDuration As Single
        Dim nEnabled As Boolean
        Dim nFixedVoice As Boolean
        Dim nHeight As Single
        Dim nIndex As Integer
        Dim nLayer As Integer
        Dim nLinkItem As Integer
        Dim nLinkOther As Integer
        Dim nLinkValue As Short
        Dim nLocationX As Single
        Dim nLocationY As Single
        Dim nLocked As Boolean
        Dim nNotesName As String
        Dim nPitchNumber As Short
        Dim nPosition As Short
        Dim nSlide As Single
        Dim nSteps As Integer
        Dim nTag As String
        Dim nTieIndex As Integer
        Dim nTieIndexPre As Integer
        Dim nVisible As Boolean
        Dim nVoice As Short

        ''' <summary>
        ''' Spare slots of each type, carried through save and load unchanged so that new per-note
        ''' data can be stored without altering the record layout.
        ''' </summary>
        Dim nInt1 As Integer
        Dim nInt2 As Integer
        Dim nSing1 As Single
        Dim nSing2 As Single
        Dim nText1 As String
        Dim nText2 As String
        Dim nBol1 As Boolean
        Dim nBol2 As Boolean
    End Structure

    ''' <summary>
    ''' First record of the legacy .hm format. OpenOldFiles reads it only to move past it; none of
    ''' its fields are examined.
    ''' </summary>
    Private Structure OldFileCheck
        Dim AppTitle As String
        Dim FileVersion As Short
    End Structure
    ''' <summary>
    ''' Repeated record of the legacy format, read until end of file by OpenOldFiles. GetOldNotes
    ''' uses LabelType to decide its meaning: 0 is a note, 2 carries a chord tag, and anything else
    ''' is skipped. The 16-bit Short widths must stay as declared, because every later field's
    ''' offset depends on them.
    ''' </summary>
    Private Structure OldNoteProperty
        Dim AbsNoteNum As Short ' Integer
        Dim AbsTime As Short 'Integer
        Dim Alignment As Short 'Integer
        Dim Appearance As Short 'Integer
        Dim BackColor As Integer
        Dim BackStyle As Short 'Integer
        Dim BorderStyle As Short 'Integer
        Dim Caption As String
        Dim ExtInteger1 As Short 'Integer
        Dim ExtInteger2 As Short 'Integer
        Dim ExtString1 As String
        Dim ExtString2 As String
        Dim FontName As String
        Dim FontSize As Short 'Integer
        Dim ForeColor As Integer
        Dim Height As Single
        Dim iCaption As Short 'Integer
        Dim Index As Short 'Integer
        Dim LabelType As Short 'Integer
        Dim Left As Single
        Dim LinkItem As String
        Dim StdNoteNum As Short 'Integer
        Dim Tag As String
        Dim Top As Single
        Dim Visible As Boolean
        Dim Width As Single
    End Structure
    Private Structure OldNoteTemp
        Dim Area As Integer
        Dim AreaForBar As Short
        Dim Bars As Integer
        Dim Beat As Short
        Dim Position As Short
        Dim NotesName As String
        Dim Index As Integer
        Dim PitchNumber As Short
        Dim LinkItem As Integer
        Dim LocationX As Single
        Dim LocationY As Single
        Dim Locked As Boolean
        Dim Duration As Single
        Dim Voice As Short
        Dim Enabled As Boolean
    End Structure
    ''' <summary>
    ''' Legacy score header, read straight after OldFileCheck. GetOldScore copies TimeMother into
    ''' the lower and TimeChild into the upper time-signature number. It takes the title from EXName
    ''' and the advice from EXAdvice, and uses ChordCount to decide how many chords to preload.
    ''' </summary>
    Private Structure OldScoreData
        Dim Bars As Short
        Dim ChordCount As Short
        Dim EXAdvice As String
        Dim EXName As String
        Dim EXText As String
        Dim HarfEnd As Short
        Dim intExtra1 As Short
        Dim intExtra2 As Short
        Dim IsBase As Short
        Dim IsExcercises As Short
        Dim IsMinor As Short
        Dim Key As Short
        Dim MailAddress As String
        Dim PageAddress As String
        Dim PicCount As Short
        Dim strExtra1 As String
        Dim strExtra2 As String
        Dim StrID As String
        Dim TimeChild As Short
        Dim TimeMother As Short
    End Structure
    ''' <summary>
    ''' Score header shape used to peek at a saved file without loading it. Build_Panel and
    ''' Set_Answer read AppInfo and then this record, and use only Title, Tonality, IsMinor, IsBase,
    ''' the time signature, Bars, IsExercises, Parent and Answer. Reading it right after the header
    ''' only lines up if its layout matches what SaveFiles writes for Score.
    ''' </summary>
    Private Structure ScorePropaty
        Dim Advice As String
        Dim Answer As Short
        Dim AreaCount As Integer
        Dim Bars As Integer
        Dim ChordAssistant As Short
        Dim Copyright As String
        Dim CorrectionLevel As Short
        Dim ExLevel As Short
        Dim FileName As String
        Dim FilePath As String
        Dim Height As Integer
        Dim ID As String
        Dim Instruments As Short
        Dim IsBase() As Boolean
        Dim IsExercises As Boolean
        Dim IsMinor() As Boolean
        Dim IsSample As Boolean
        Dim MaximumNote As Short
        Dim Parent As String
        Dim RangeSopH As Short
        Dim RangeSopL As Short
        Dim RangeAltH As Short
        Dim RangeAltL As Short
        Dim RangeTnrH As Short
        Dim RangeTnrL As Short
        Dim RangeBasH As Short
        Dim RangeBasL As Short
        Dim Resolution As Short
        Dim Tempo As Short
        Dim TimeSignature_Upper As Short
        Dim TimeSignature_Lower As Short
        Dim Title As String
        Dim Tonality() As Short
        Dim StepCount As Short
        Dim StepWidth As Integer
        Dim Width As Integer

        Dim Short1 As Short
        Dim Short2 As Short
        Dim Int1 As Integer
        Dim Int2 As Integer
        Dim Sing1 As Single
        Dim Sing2 As Single
        Dim Text1 As String
        Dim Text2 As String
        Dim Bol1 As Boolean
        Dim Bol2 As Boolean
    End Structure
    ''' <summary>
    ''' Per-accidental record of the binary format; SharpFlatPropatySet fills it from a SharpFlat
    ''' and SharpFlatPropatyGet turns it back into one.
    ''' </summary>
    Public Structure SharpFlatPropaty
        Dim Area As Integer
        Dim Bar As Integer
        Dim Enabled As Boolean
        Dim Index As Integer
        Dim Layer As Integer
        Dim LocationX As Single
        Dim LocationY As Single
        Dim Locked As Boolean
        Dim Name As String
        Dim LinkNote As Integer
        Dim Position As Short
        Dim UpDown As Short
        Dim Slide As Single
        Dim Steps As Integer
        Dim Visible As Boolean
    End Structure
    ''' <summary>
    ''' Per-tie record. SetTiePropaty fills it from a Ties object and GetTiePropaty rebuilds one;
    ''' the Index stored is the tie's position in colTies at save time.
    ''' </summary>
    Private Structure TiesPropaty
        Dim AreaE As Integer
        Dim AreaS As Integer
        Dim DegreeLength1 As Single
        Dim DegreeLength2 As Single
        Dim DegreeStart1 As Single
        Dim DegreeStart2 As Single
        Dim BeginBar As Short
        Dim BeginStep As Short
        Dim Enabled As Boolean
        Dim Height As Single
        Dim Index As Integer
        Dim MultiSteps As Boolean
        Dim NoteIndex1 As Integer
        Dim NoteIndex2 As Integer
        Dim Part As Short
        Dim UL As Short
        Dim Width1 As Single
        Dim Width2 As Single
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
    End Structure
    ''' <summary>
    ''' Shared header buffer. Every header read in OpenFiles, Set_Answer and Build_Panel overwrites
    ''' it, and SaveFiles resets it to fixed values before each save.
    ''' </summary>
    Private AppInfo As ApplicationInfomation   '★ 2.0  2.1用        
    ''' <summary>
    ''' Scratch header buffer reused for every file Build_Panel lists and every answer Set_Answer
    ''' grades; its contents describe whichever file was read last.
    ''' </summary>
    Private ScorePro As ScorePropaty
    ''' <summary>
    ''' One panel per listed question, in folder-listing order. Build_Panel disposes and rebuilds
    ''' them, and PanelColor and PanelReset recolour them.
    ''' </summary>
    Private colPanel As New Collection
    ''' <summary>
    ''' Answer-count labels, one per panel. Set_Answer finds the right one by comparing its Tag with
    ''' the question path.
    ''' </summary>
    Private colAnswerLabel As New Collection
    ''' <summary>
    ''' Answer combo boxes, one per panel. Each combo's Tag is its 1-based panel number, which is
    ''' also the position of its answer list in colAnswerG.
    ''' </summary>
    Private colcmbAnswer As New Collection
    ''' <summary>
    ''' Each item is itself a Collection of AnswerFile entries. Entry j matches combo item j,
    ''' because item 0 of every combo stands for the question itself.
    ''' </summary>
    Private colAnswerG As New Collection '各譜面へのコレクション-コンボボックスの選択からSetAnser使用時に作成する
    ''' <summary>
    ''' Chord tags from legacy records of LabelType 2, in file order. OpenOldFiles hands them out to
    ''' the score areas that contain notes, the first tag to the first such area.
    ''' </summary>
    Private colOldChord As New Collection '旧ファイルフォーマットからのコード達
    Private colOldNotes As New Collection '旧ファイルフォーマットで読込後
    ''' <summary>
    ''' Single reusable buffers. Each Set routine overwrites its buffer, and the caller must FilePut
    ''' it before the next Set. Likewise each FileGet overwrites a buffer before the matching Get
    ''' routine copies it out.
    ''' </summary>
    Private nProp As NotePropaty
    Private sfPropaty As SharpFlatPropaty
    Private cPropaty As ChordPropaty
    Private TiePropaty As TiesPropaty

    Private Answerf As AnswerFile '一年生夏用にAnswerXの内容を残している
    Private OldfCheck As OldFileCheck      '★ 2.0  2.1用 
    Private OldProp As OldNoteProperty     '★ 2.0  2.1用 ある年度まで(2001年？) 作成したVB6の譜面
    Private OldScore As OldScoreData       '★ 2.0  2.1用 

    ''' <summary>
    ''' Resting colour of the answer combos. Timer1_Tick blinks between it and another colour, and
    ''' cmbAnswer_SelectedIndexChanged restores it. PanelColor also paints unselected panels with
    ''' it.
    ''' </summary>
    Private cmbAnswerColor As Color = Drawing.Color.LightGray


    ''' <summary>
    ''' Stores the folder as the user's work folder and lists its questions at once.
    ''' </summary>
    Public Sub SetWorkFolder(ByVal FolderPath As String)
        User.WorkFolder = FolderPath
        Build_Panel(FolderPath)
    End Sub
    ''' <summary>
    ''' Saves the open score over its own file where that is allowed. Nothing happens unless the
    ''' score has bars, a licence is held and the ID is not "LAYLA". A score with no path goes
    ''' through the Save As dialog. A legacy .hm file gets a warning and also goes through Save As,
    ''' so it is never written in the new format under its old name. A question (empty Parent) goes
    ''' to ExercisesSave with Add set, which for an exercise writes a new numbered answer instead of
    ''' replacing the question. An answer is written back in place.
    ''' </summary>
    Public Sub Replace_Files()
        If Score.Bars > 0 And IsLicense And Score.ID <> "LAYLA" Then
            If Score.FilePath = "" Then 'ターミナルから
                SaveAsFiles()
            Else
                Dim curFile As FileInfo = New FileInfo(Score.FilePath)
                If curFile.Extension = ".hm" Then
                    MessageBox.Show(fMessage.StringWord(317), fMessage.StringWord(62), MessageBoxButtons.OK)
                    SaveAsFiles()
                ElseIf Score.Parent = "" Then
                    Call ExercisesSave(Score.FilePath, True)
                Else
                    Call ExercisesSave(Score.FilePath, False)
                End If
            End If
        End If
        ' Focus returns to the score view after every outcome, including those that saved nothing.
        fMain.Select()
    End Sub
    ''' <summary>
    ''' Saves the open score as a new numbered answer to its question, then opens that answer. The
    ''' same guard as Replace_Files applies, and scores without a path or from a legacy .hm file are
    ''' sent to Save As instead.
    ''' </summary>
    Public Sub Add_Files()
        If Score.Bars > 0 And IsLicense And Score.ID <> "LAYLA" Then
            If Score.FilePath = "" Then 'ターミナルから
                SaveAsFiles()
            Else
                Dim curFile As FileInfo = New FileInfo(Score.FilePath)
                If curFile.Extension = ".hm" Then
                    MessageBox.Show(fMessage.StringWord(317), fMessage.StringWord(62), MessageBoxButtons.OK)
                    SaveAsFiles()
                ElseIf Score.FilePath = "" Then 'ターミナルから
                    SaveAsFiles()
                Else
                    ' For an open answer, the question is its Parent path. The new answer
                    ' therefore lands in the same Answer folder and is numbered after the existing
                    ' ones, whichever answer was open.
                    Dim questionPath As String
                    If Score.Parent = "" Then
                        questionPath = Score.FilePath
                    Else
                        questionPath = Score.Parent
                    End If

                    ' ExercisesSave returns an empty string when nothing was written, for example
                    ' at the 99-answer limit or after a failed write; the reopen and the status
                    ' message are then skipped.
                    Dim RtnPath As String = ExercisesSave(questionPath, True)
                    If RtnPath <> "" Then
                        Call OpenFiles(RtnPath)
                        frmBase.lblMessage.Text = fMessage.StringWord(470)
                    End If
                End If
            End If
        End If
        fMain.Select()
    End Sub
    ''' <summary>
    ''' Deletes the open score's file and, for a question, optionally its answers. The whole body is
    ''' inside a Try, so an IO error is shown as a message instead of propagating.
    ''' </summary>
    Public Sub Delete_Files()
        Try
            If Score.Bars > 0 Then
                ' Under one product name, questions cannot be deleted here at all; only answers
                ' can.
                If Score.Parent = "" And My.Application.Info.ProductName = "DeskTopHarmony2" Then
                    MessageBox.Show(fMessage.StringWord(303), fMessage.StringWord(63), MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information) 'For Share
                    fMain.Select()
                    Exit Sub
                End If
                ' The confirmation defaults to Cancel, so pressing Enter does not delete.
                If MessageBox.Show(fMessage.StringWord(304), fMessage.StringWord(63), MessageBoxButtons.OKCancel, _
                                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
                    ' Path, name and parent are copied before anything is reset, so the answer
                    ' search below does not depend on Score after Score_Initialize has run.
                    Dim currentPath As String = Score.FilePath
                    Dim currentName As String = Score.FileName
                    Dim currentParent As String = Score.Parent
                    Dim ATR As System.IO.FileAttributes = System.IO.File.GetAttributes(currentPath)
                    ' A read-only file is left alone, and the method stops before touching the
                    ' score.
                    If (ATR And System.IO.FileAttributes.ReadOnly) = _
                         System.IO.FileAttributes.ReadOnly Then
                        MessageBox.Show(fMessage.StringWord(474), fMessage.StringDisplay(78), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    My.Computer.FileSystem.DeleteFile(currentPath)
                    ' Bars is zeroed, and every save and delete entry point here tests Bars > 0,
                    ' so until another file is opened they do nothing. The picture is hidden while
                    ' it is reinitialised.
                    Score.Bars = 0
                    fMain.picScore.Visible = False
                    Call Score_Initialize(fMain.picScore, True)
                    fMain.picScore.Visible = True
                    Call Build_Panel(User.WorkFolder)
                    Call SetEdit(False)
                    If currentParent = "" Then
                        ' The Answer folder sits next to the question: the file name is cut off
                        ' the end of the path and "Answer" is appended, so C:\W\Song.hmn gives
                        ' C:\W\Answer.
                        Dim answerPath As String = currentPath.Substring(0, currentPath.Length - currentName.Length) & "Answer"
                        If My.Computer.FileSystem.DirectoryExists(answerPath) Then
                            Dim ansName As String = currentName
                            Dim colAnswer As New Collection
                            For Each aPath As String In My.Computer.FileSystem.GetFiles(answerPath, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                                Dim Finfo As New System.IO.FileInfo(aPath)
                                Dim AnsDelName As String = Finfo.Name
                                ' Only two-digit-suffix answers match. For Song_03.hmn, cutting
                                ' seven characters leaves Song, and adding .hmn gives Song.hmn,
                                ' equal to the question name. A four-digit name such as
                                ' Song_0003.hmn leaves Song_0 and is not offered for deletion.
                                If ansName = AnsDelName.Substring(0, AnsDelName.Length - 7) & ".hmn" Then
                                    colAnswer.Add(aPath)
                                End If
                            Next aPath
                            If colAnswer.Count > 0 Then
                                ' The prompt shows how many answers were found and defaults to No,
                                ' so the answers survive unless the user confirms a second time.
                                If MessageBox.Show(fMessage.StringWord(471) & colAnswer.Count, fMessage.StringDisplay(78), MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                    MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                    For Each delAnser In colAnswer
                                        My.Computer.FileSystem.DeleteFile(CStr(delAnser))
                                    Next
                                End If
                            End If
                        End If
                    End If
                    ' The buttons for editing exercises are switched off because no score is open
                    ' any more.
                    With frmBase
                        .lblMessage.Text = fMessage.StringWord(472)
                        .EditNewToolStripButtons(False)
                        .EditNewToolStripBtn.Visible = False
                    End With
                End If
            End If
        Catch ex As Exception
            Call MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        fMain.Select()
    End Sub
    ''' <summary>
    ''' Asks for a file and opens it. The result is True only when a file was chosen; it stays False
    ''' if SaveCheck refuses to discard unsaved work, if the dialog is cancelled, or if an exception
    ''' occurs.
    ''' </summary>
    Public Function OpenFiles() As Boolean
        If SaveCheck() = False Then
            OpenFiles = False
            Exit Function
        End If
        Try
            ' Start folder for a user with no remembered open path. It is used only if it exists;
            ' otherwise the documents folder itself is offered.
            Dim OpenPath As String = DocFolderPath & "\Exercises\Vol1\01_Standard\01_Sample\01_Stage1"
            With OpenFileDialog1
                If User.OpenFilePath = "" Then
                    If My.Computer.FileSystem.DirectoryExists(OpenPath) Then
                        .InitialDirectory = OpenPath
                    Else
                        .InitialDirectory = DocFolderPath
                    End If
                Else
                    .InitialDirectory = User.OpenFilePath
                End If
                .Filter = fMessage.StringWord(110)
                .FileName = ""
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim updateFile As FileInfo = New FileInfo(.FileName)
                    ' A legacy .hm file goes through the converter, and every other file goes
                    ' through the binary loader.
                    If updateFile.Extension = ".hm" Then
                        Call OpenOldFiles(.FileName)
                    Else
                        Call OpenFiles(.FileName)
                    End If
                    ' The folder is remembered for the next dialog. The panel highlight and combo
                    ' selections are then cleared, because a file opened this way is not tied to a
                    ' panel.
                    User.OpenFilePath = updateFile.DirectoryName
                    Call PanelReset()
                    OpenFiles = True
                End If
            End With
        Catch ex As Exception
            Call MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Asks for a new path and saves the score there as a standalone file. It returns the path, or
    ''' an empty string when saving is not allowed, is cancelled, or throws. Saving is allowed when
    ''' the score has bars, a licence is held and the ID is not "LAYLA", or whenever btnMore is
    ''' visible.
    ''' </summary>
    Public Function SaveAsFiles() As String
        If (Score.Bars > 0 And IsLicense And Score.ID <> "LAYLA") Or fIndicator.btnMore.Visible Then
            'For ShareCK
            Try
                'フリーズボタンが押されていてコンポーネントの時は警告
                If frmBase.FreezeToolStripBtn.Visible = True And frmBase.FreezeToolStripBtn.Tag = "Freeze" Then
                    ' Choosing Cancel in this warning returns an empty string before any dialog or
                    ' write.
                    If MessageBox.Show(fMessage.StringWord(453), fMessage.StringDisplay(64), _
                                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button1) = DialogResult.Cancel Then
                        Return ""
                    End If
                End If
                With SaveFileDialog1
                    If User.SaveFilePath = "" Then
                        .InitialDirectory = DocFolderPath
                    Else
                        .InitialDirectory = User.SaveFilePath
                    End If
                    .Filter = fMessage.StringWord(110)
                    ' The score title is offered as the default file name.
                    .FileName = Score.Title
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim saveFile As FileInfo = New FileInfo(.FileName)
                        ' Saving under a new name clears Parent. Even an answer saved this way
                        ' becomes a question of its own, so SaveFiles does not refresh any answer
                        ' list for it.
                        Score.FilePath = .FileName
                        Score.FileName = saveFile.Name
                        Score.Parent = ""
                        ' The path is returned whatever SaveFiles reports; SaveFiles shows its own
                        ' error message.
                        Call SaveFiles(.FileName)
                        User.SaveFilePath = saveFile.DirectoryName
                        Return .FileName
                    End If
                End With
            Catch ex As Exception
                Call MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End Try
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Writes the whole score in the binary format and returns True on success. The order is:
    ''' header, Score, then for chord labels, chords, notes, accidentals and ties a 32-bit count
    ''' followed by that many records. OpenFiles reads in exactly this order, so any change must be
    ''' made in both places.
    ''' </summary>
    Private Function SaveFiles(ByVal FileName As String) As Boolean
        ' FreeFile gives an unused file number. It is taken before the Try so that Finally can
        ' close it.
        Dim FileNo As Integer = FreeFile()
        Try
            ' These three values are what OpenFiles accepts; writing a ProductVersion above 2 or a
            ' FileVersion above 1 would make OpenFiles reject the file.
            AppInfo.ProductName = "DeskTopHarmony" '★ 2.0  2.1用
            AppInfo.ProductVersion = 2 '★ 2.0  2.1用
            AppInfo.FileVersion = 1 '★ 2.0  2.1用

            ' Opening a read-only file for writing throws here; the Catch reports it and the
            ' method returns False.
            FileOpen(FileNo, FileName, OpenMode.Binary, OpenAccess.Write)

            FilePut(FileNo, AppInfo) '★ 2.0  2.1用
            FilePut(FileNo, Score)

            FilePut(FileNo, colChordLabel.Count)
            For i As Integer = 1 To colChordLabel.Count
                ' SetChordLabelPropaty fills the shared cLabelPropaty buffer, which must be
                ' written before the next label overwrites it.
                Dim cChord As ChordLabel = CType(colChordLabel(i), ChordLabel)
                Call SetChordLabelPropaty(cChord)
                FilePut(FileNo, cLabelPropaty)
            Next

            FilePut(FileNo, colChords.Count)
            For i As Integer = 1 To colChords.Count
                Dim cChord As Chord = CType(colChords(i), Chord)
                Call SetChordPropaty(cChord)
                FilePut(FileNo, cPropaty)
            Next

            FilePut(FileNo, colNotes.Count)
            For i As Integer = 1 To colNotes.Count
                ' Notes are written in collection order but looked up by their own note index,
                ' which NotePropatyGet later uses as the collection key.
                Call NotePropatySet(colNotes(i).nIndex)
                FilePut(FileNo, nProp)
            Next


            FilePut(FileNo, colSharpFlat.Count)
            For i As Integer = 1 To colSharpFlat.Count
                ' The accidental's stored Index is handed to SharpFlatPropatySet, which passes it
                ' to colSharpFlat as an Integer; a Collection treats an Integer argument as a
                ' 1-based position.
                Call SharpFlatPropatySet(colSharpFlat(i).Index)
                FilePut(FileNo, sfPropaty)
            Next

            FilePut(FileNo, colTies.Count)
            For i As Integer = 1 To colTies.Count
                Dim cTie As Ties = CType(colTies(i), Ties)
                ' The tie's loop position is saved as its Index, so ties come back keyed 1 to n in
                ' save order.
                Call SetTiePropaty(cTie, i)
                FilePut(FileNo, TiePropaty)
            Next

            ' The edit flag is cleared only when every record has been written.
            Call SetEdit(False)
            Return True

        Catch ex As Exception
            Call MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Finally runs after success and failure alike, so the file is always closed, and the
            ' steps below happen even when the write failed.
            FileClose(FileNo)
            ' A question is marked read-only when btnMore is visible or the user chose read-only
            ' saving; Delete_Files then refuses it, and later writes to it fail. For an answer,
            ' the parent question's combo and count label are refreshed so the new or changed
            ' answer shows up at once.
            If Score.Parent = "" Then
                If fIndicator.btnMore.Visible = True Or User.ReadOnlySave Then
                    Dim ATR As System.IO.FileAttributes = System.IO.File.GetAttributes(FileName)
                    ATR = ATR Or System.IO.FileAttributes.ReadOnly
                    System.IO.File.SetAttributes(FileName, ATR)
                End If
            Else
                Call Set_Answer(Score.Parent, True)
            End If
        End Try

    End Function
    ''' <summary>
    ''' Saves an exercise and returns the written path, or an empty string if nothing was written.
    ''' This branch only runs for an exercise while the new-exercise editing separator is hidden.
    ''' There, with Add, the save is redirected to a new numbered answer, and in every case the
    ''' answer is graded into Score.Answer before writing. In every other case the file is written
    ''' to FileName as given.
    ''' </summary>
    Public Function ExercisesSave(ByVal FileName As String, ByVal Add As Boolean) As String

        Dim TempFile As System.IO.FileInfo = New System.IO.FileInfo(FileName)
        ExercisesSave = ""
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Try
            If Score.IsExercises And frmBase.EditNewToolStripSeparator.Visible = False Then
                If Add Then
                    If Score.Parent = "" Then
                        Score.Parent = FileName '作成中に追加しようとしても中止するので残っている問題
                    End If
                    ' CreateDirectory does not fail when the folder already exists, so it runs on
                    ' every added answer.
                    Dim AnswerDirPath As String = TempFile.DirectoryName & "\Answer"
                    Call My.Computer.FileSystem.CreateDirectory(AnswerDirPath)
                    Dim LastNum As Integer = 0
                    ' Finds the highest number already used by this question's answers, and both
                    ' suffix forms count. For question Song.hmn, Song_0012.hmn (13 characters)
                    ' minus nine leaves Song, and its digits 0012 give 12. Song_07.hmn (11
                    ' characters) minus seven leaves Song, and its digits 07 give 7. Non-numeric
                    ' digits are ignored.
                    For Each Check As String In My.Computer.FileSystem.GetFiles(AnswerDirPath, _
                                                                                FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                        Dim anFile As FileInfo = New FileInfo(Check)
                        Dim anName = anFile.Name
                        If anName.Substring(0, anName.Length - 9) & ".hmn" = Score.FileName Then
                            Dim Digits As String = anName.Substring(anName.Length - 8, 4)
                            If IsNumeric(Digits) Then
                                Dim num As Integer = CType(Digits, Integer)
                                If num > LastNum Then
                                    LastNum = num
                                End If
                            End If
                        ElseIf anName.Substring(0, anName.Length - 7) & ".hmn" = Score.FileName Then
                            Dim Digits As String = anName.Substring(anName.Length - 6, 2)
                            If IsNumeric(Digits) Then
                                Dim num As Integer = CType(Digits, Integer)
                                If num > LastNum Then
                                    LastNum = num
                                End If
                            End If
                        End If

                    Next

                    ' Exactly 99 stops with an error and returns an empty string, since the next
                    ' two-digit number would not fit.
                    If LastNum = 99 Then
                        Call MessageBox.Show(fMessage.StringWord(302), fMessage.StringWord(302), MessageBoxButtons.OK, MessageBoxIcon.Error) 'For Share
                        Exit Function
                    End If
                    Dim fName As String = ""
                    fName = Score.FileName
                    LastNum += 1
                    ' The next number is padded to two digits, so with LastNum 12 the file becomes
                    ' Answer\Song_13.hmn.
                    FileName = AnswerDirPath & "\" & fName.Substring(0, fName.Length - 4) & "_" & Format(LastNum, "00") & ".hmn"

                    ' Only the path changes here. Score.FileName still holds the question's name,
                    ' which is what the scan above compares against.
                    Score.FilePath = FileName
                    Dim tmpFile As FileInfo = New FileInfo(FileName)
                    ' The trailing asterisk marks the title as holding the new, unsaved answer
                    ' name.
                    frmBase.lblTitle.Text = tmpFile.Name & "*"
                End If
                ' Grading works in two steps. First, Correct_All runs the full check and returns a
                ' result code. Second, the notes in every area are summed. With 8 areas, a total
                ' of 8 gives Answer 0, a total of 32 gives 2, and anything else gives 1; only the
                ' total is compared, not each area. Answer 2 becomes 3 when Correct_All returned
                ' 0, and Set_Answer counts 3 apart from 0 to 2 when colouring.
                Dim msgAnswer As Integer = cCorrect.Correct_All(True)
                Dim AreaTotal As Integer = Score.AreaCount
                Dim CountAll As Integer = 0
                For i As Integer = 1 To AreaTotal
                    CountAll += CurrentArea(i, "PitchNoteCount")
                Next i
                If CountAll = AreaTotal Then
                    Score.Answer = 0
                ElseIf CountAll = AreaTotal * 4 Then
                    Score.Answer = 2
                Else
                    Score.Answer = 1
                End If
                If Score.Answer = 2 And msgAnswer = 0 Then
                    Score.Answer = 3
                End If

            End If
            'Save
            If SaveFiles(FileName) Then
                frmBase.lblMessage.Text = fMessage.StringWord(219)
                ExercisesSave = FileName
            End If
        Catch ex As Exception 'For Share
            Call MessageBox.Show(ex.Message)
        End Try
        Me.Cursor = Windows.Forms.Cursors.Default
    End Function

    ''' <summary>
    ''' Loads a binary score file into the editor and sets up the dependent views, menus and licence
    ''' flag. Reading follows SaveFiles' order: header, Score, chord labels, chords, notes,
    ''' accidentals, ties. Any exception closes all open files, hides the progress bar and shows the
    ''' message. The score view is made visible and focused in every case.
    ''' </summary>
    Public Sub OpenFiles(ByVal FileName As String)
        Dim i As Integer
        Try
            Dim FileNo As Integer = FreeFile()
            Dim curFile As System.IO.FileInfo = New System.IO.FileInfo(FileName)

            ' Playback is stopped first, so the timer does not act on notes while they are being
            ' replaced.
            If fControl.TimerPlay.Enabled = True Then
                Call fControl.Stop_Music()
            End If

            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            ' The score picture stays hidden while notes are painted into it, and is shown again
            ' after the Try.
            fMain.picScore.Visible = False

            If frmBase.lblMessage.Text <> fMessage.StringWord(43) Then
                frmBase.lblMessage.Text = fMessage.StringWord(444)
            End If
            FileOpen(FileNo, FileName, OpenMode.Binary, OpenAccess.Read)

            FileGet(FileNo, AppInfo)

            ' Exit Try skips the rest of the load but still reaches the cursor and visibility
            ' reset after End Try. Score has not been read yet at this point, so the open score is
            ' left as it was.
            If AppInfo.ProductName <> "DeskTopHarmony" Then
                MsgBox(fMessage.StringWord(325)) '★ 2.0  2.1用
                ' FileClose without a number closes every file opened with FileOpen.
                FileClose()
                Exit Try
            ElseIf AppInfo.ProductVersion > 2 Then
                MsgBox(fMessage.StringWord(326))
                FileClose()
                Exit Try
            ElseIf AppInfo.FileVersion > 1 Then
                MsgBox(fMessage.StringWord(327)) '★ 2.0  2.1用
                FileClose()
                Exit Try
            End If

            FileGet(FileNo, Score)
            Dim ItemCount As Integer
            FileGet(FileNo, ItemCount)
            ' Labels are kept in colChordLabelTemp, keyed by their 1-based position, until the two
            ' Score_Initialize calls below have run. It is cleared right after them, so it must be
            ' filled first.
            For i = 1 To ItemCount
                FileGet(FileNo, cLabelPropaty)
                colChordLabelTemp.Add(cLabelPropaty, CStr(i))
            Next
            ' Both chord collections are emptied before cChord.Load adds each saved chord index
            ' back.
            colChords.Clear()
            colChordsPlus.Clear()
            FileGet(FileNo, ItemCount)
            For i = 1 To ItemCount
                FileGet(FileNo, cPropaty)
                cChord.Load(cPropaty.Index)
            Next
            Call Score_Initialize(fChord.picChord, False)
            frmBase.lblLicenseMes.Text = ""
            frmBase.PrgBar.Visible = True
            Call Score_Initialize(fMain.picScore, False)

            colChordLabelTemp.Clear()
            ' The path actually opened replaces the one stored in the file, so a moved or copied
            ' file saves back to where it now is.
            Score.FilePath = FileName

            ' Notes must be loaded before accidentals and ties. SharpFlatPropatyGet takes each
            ' accidental's X from its linked note, and tie drawing works from note indexes.
            FileGet(FileNo, ItemCount)
            For i = 1 To ItemCount
                FileGet(FileNo, nProp)
                Call NotePropatyGet(nProp)
            Next
            FileGet(FileNo, ItemCount)
            For i = 1 To ItemCount
                FileGet(FileNo, sfPropaty)
                Call SharpFlatPropatyGet(sfPropaty)
            Next
            FileGet(FileNo, ItemCount)
            For i = 1 To ItemCount
                FileGet(FileNo, TiePropaty)
                Call GetTiePropaty(TiePropaty, i)
            Next
            FileClose()

            ' The indicator shows the parent path as stored, which is empty for a question.
            fIndicator.LFPath.Text = Score.Parent
            fIndicator.LFName.Text = Score.FileName

            ' IntBoolean1 packs three flags as decimal digits at character positions 8, 7 and 6 of
            ' its text, each minus 2. For 100000332, those digits are 2, 3 and 3, so ChangeKey is
            ' 0 and NotHarmony and OverInterval are 1. The number must have at least nine digits,
            ' or Substring throws and the Catch ends the load.
            If Score.IntBoolean1 > 0 Then
                Dim temp As String = CStr(Score.IntBoolean1)
                ScorePlus.ChangeKey = CType(temp.Substring(8, 1), Short) - 2
                ScorePlus.NotHarmony = CType(temp.Substring(7, 1), Short) - 2
                ScorePlus.OverInterval = CType(temp.Substring(6, 1), Short) - 2
            Else
                ScorePlus.ChangeKey = False
                ScorePlus.NotHarmony = False
                ScorePlus.OverInterval = False
            End If

            ' Replace is offered only for answers; for a question the replace items are disabled.
            If Score.Parent = "" Then
                frmBase.lblTitle.Text = Score.Title
                If frmBase.ToolStripbtnNew.Visible = True Or frmBase.EditNewToolStripSeparator.Visible Then
                    Call frmBase.EditNewToolStripButtons(False)
                End If
                frmBase.ReplaceRToolStripMenuItem.Enabled = False
                frmBase.ReplaceToolStripMenuItem.Enabled = False
                fIO.ReplaceToolStripMenuItem.Enabled = False
            Else
                frmBase.ReplaceRToolStripMenuItem.Enabled = True
                frmBase.ReplaceToolStripMenuItem.Enabled = True
                fIO.ReplaceToolStripMenuItem.Enabled = True
            End If
            fIO.AddAnswerAToolStripMenuItem.Enabled = True
            ' Every area is pitch-checked once the notes are in place.
            For i = 1 To Score.AreaCount
                Call fMain.CheckNotePitch(i)
            Next

            With frmBase
                .AddAToolStripMenuItem.Enabled = True
                .AddToolStripMenuItem.Enabled = True
                .lblTitle.Text = My.Computer.FileSystem.GetName(FileName)
                .StatusStrip1.Items(1).ToolTipText = FileName
                .PrgBar.Visible = False
                ' For exercises, the assist and correction menus are limited to the levels stored
                ' in the file. Each NumericUpDown's Maximum is set to the stored level before its
                ' Value, since a Value above Maximum throws. The Select Case then disables the
                ' menu entries above that level: with ChordAssistant 1, Low is selected and Mid
                ' and High are disabled.
                If Score.IsExercises Then
                    .LowLevelAssistLToolStripMenuItem.Enabled = True
                    .MidLevelAssistMToolStripMenuItem.Enabled = True
                    .HiLevelAssistHToolStripMenuItem.Enabled = True
                    .PackagePToolStripMenuItem.Enabled = True
                    .RealTimeRToolStripMenuItem.Enabled = True
                    .nudChordAssistant.Maximum = Score.ChordAssistant
                    .nudChordAssistant.Value = Score.ChordAssistant
                    .nudCorrection.Maximum = Score.CorrectionLevel
                    .nudCorrection.Value = Score.CorrectionLevel
                    Select Case Score.ChordAssistant
                        Case 0
                            .NoAssistNToolStripMenuItem.Select()
                            .LowLevelAssistLToolStripMenuItem.Enabled = False
                            .MidLevelAssistMToolStripMenuItem.Enabled = False
                            .HiLevelAssistHToolStripMenuItem.Enabled = False
                        Case 1
                            .LowLevelAssistLToolStripMenuItem.Select()
                            .MidLevelAssistMToolStripMenuItem.Enabled = False
                            .HiLevelAssistHToolStripMenuItem.Enabled = False
                        Case 2
                            .MidLevelAssistMToolStripMenuItem.Select()
                            .HiLevelAssistHToolStripMenuItem.Enabled = False
                        Case 3
                            .HiLevelAssistHToolStripMenuItem.Select()
                    End Select
                    Select Case Score.CorrectionLevel
                        Case 0
                            .NoCorrectionNToolStripMenuItem.Select()
                            .PackagePToolStripMenuItem.Enabled = False
                            .RealTimeRToolStripMenuItem.Enabled = False
                        Case 1
                            .PackagePToolStripMenuItem.Select()
                            .RealTimeRToolStripMenuItem.Enabled = False
                        Case 2
                            .RealTimeRToolStripMenuItem.Select()
                    End Select
                    .FixToolStripButton.Checked = User.FixLength
                    .FixToolStripButton.Enabled = True
                Else
                    ' Outside exercises, the length-fixing toggle is forced off, relabelled and
                    ' locked.
                    .FixToolStripButton.Checked = False
                    .FixToolStripButton.Text = "Auto"
                    .FixToolStripButton.Enabled = False
                End If

            End With
            ' Automatic correction runs only for answers with a correction level above 0 that are
            ' not graded 3 and whose file name does not begin with Title.
            If Score.CorrectionLevel > 0 And curFile.Name.Substring(0, 5) <> "Title" And Score.Parent <> "" _
                And Score.Answer < 3 Then
                Call cCorrect.Correct_All(True)
            End If

            fControl.nudProgramChange.Value = Score.Instruments

            ' A stored tempo of 0 or less falls back to 120 BPM.
            If Score.Tempo > 0 Then
                fControl.trbTempo.Value = Score.Tempo
            Else
                fControl.trbTempo.Value = 120
            End If


            ' The note range is taken from this score's soprano upper limit and bass lower limit.
            MaxPosition = GetPosition(Score.RangeSopH, 4, 0)
            MinPosition = GetPosition(Score.RangeBasL, 1, 0)

            fControl.lblTempo.Text = "BPM=" & CStr(fControl.trbTempo.Value)
            fMain.picScore.Visible = True

            ' An advice key that the message table does not resolve shows the default message
            ' instead.
            If Score.Advice <> "" Then
                If fMessage.Advice(Score.Advice) <> "" Then
                    frmBase.lblMessage.Text = fMessage.Advice(Score.Advice)
                Else
                    frmBase.lblMessage.Text = fMessage.StringWord(316)
                End If
            Else
                frmBase.lblMessage.Text = fMessage.StringWord(316)

            End If
            If Score.CommentURL <> "" Then
                frmBase.lblLink.Text = fMessage.StringWord(411)
                frmBase.lblLink.Visible = True
                frmBase.lblLink.ToolTipText = Score.CommentURL
            Else
                frmBase.lblLink.Visible = False
            End If
            ' The licence flag is recomputed from the score ID on every load, and Replace_Files,
            ' Add_Files and SaveAsFiles read it. IDs starting with User_ are local licences, IDs
            ' starting with Lser_ are checked by their suffix, and every other ID is matched
            ' against a fixed list.
            IsLicense = False
            Dim CEL_Message As String = ""
            'ローカルライセンス
            If Score.ID.Substring(0, 5) = "User_" Then
                Dim UserID As String = Score.ID.Substring(5)
                ' The outer loop only proves that colLiEntry has a non-empty entry. The inner loop
                ' looks for the user ID in colLocalEntry, whichever entry is current, so the
                ' licence holds when both are true.
                For i = 1 To colLiEntry.Count
                    If colLiEntry(i) <> "" Then
                        For Each LocalEntry As String In colLocalEntry
                            If LocalEntry = UserID Then
                                IsLicense = True
                                Exit For
                            End If
                        Next
                        If IsLicense Then
                            Exit For
                        End If
                    End If
                Next
            ElseIf Score.ID.Substring(0, 5) = "Lser_" Then
                Dim ser As String = Score.ID.Substring(5)
                Select Case ser
                    ' TTLEWING needs CEL2, TOMBLUES accepts either CEL1 or CEL2, and Trial is
                    ' always licensed. Any other suffix leaves the flag False.
                    Case "TTLEWING"
                        If IsEntry("CEL2") Then
                            IsLicense = True
                        End If
                    Case "TOMBLUES" 'TTLEWINGに含む：上のIf分を呼び出す
                        If IsEntry("CEL2") Or IsEntry("CEL1") Then
                            IsLicense = True
                        End If
                    Case "Trial"
                        IsLicense = True
                End Select
                ''Lser向け
            Else 'グローバルライセンス
                ' Each of these IDs needs both a valid stored licence key and the matching entry.
                Select Case Score.ID
                    Case "OKEDAWAY"
                        If IsLicensekey(My.Settings.Vol1STDLicense) = True Then
                            If IsEntry("STD1") Then
                                IsLicense = True
                            End If
                        End If
                    Case "NGROWING"
                        If IsLicensekey(My.Settings.Vol1PROLicense) = True Then
                            If IsEntry("PRO1") Then
                                IsLicense = True
                            End If
                        End If
                    Case "WNANDOUT"
                        If IsLicensekey(My.Settings.Vol1EXLicense) = True Then
                            If IsEntry("EX1") Then
                                IsLicense = True
                            End If
                        End If
                    Case "EHIGHWAY"
                        If IsLicensekey(My.Settings.Vol2STDLicense) = True Then
                            If IsEntry("STD2") Then
                                IsLicense = True
                            End If
                        End If
                    Case "THETRUTH"
                        If IsLicensekey(My.Settings.Vol2PROLicense) = True Then
                            If IsEntry("PRO2") Then
                                IsLicense = True
                            End If
                        End If
                    Case "OBESOSAD"
                        If IsLicensekey(My.Settings.Vol2EXLicense) = True Then
                            If IsEntry("EX2") Then
                                IsLicense = True
                            End If
                        End If
                    Case "LightUser"
                        If IsLicensekey(My.Settings.CEL01License) = True Then
                            If IsEntry("CEL1") Then
                                IsLicense = True
                            End If
                        End If
                    ' LAYLA is always licensed for viewing. Replace_Files and Add_Files refuse it,
                    ' and SaveAsFiles refuses it unless btnMore is visible, so such scores open
                    ' but normally cannot be saved.
                    Case "LAYLA"
                        IsLicense = True
                        Dim prjName As String = Application.ProductName
                        Select Case prjName
                            Case "DeskTopHarmony2"
                                frmBase.lblMessage.Text = fMessage.StringWord(419)
                            Case "DeskTopHarmonyCE Light"
                                frmBase.lblMessage.Text = fMessage.StringWord(467)
                            Case "DeskTopHarmonyCE"
                                frmBase.lblMessage.Text = fMessage.StringWord(467)
                        End Select
                    ' An unknown ID shows a message and leaves the licence False.
                    Case Else
                        MessageBox.Show(fMessage.StringWord(326), fMessage.StringWord(301), MessageBoxButtons.OK) 'For Share
                End Select
            End If
            ' Samples, and any file opened while btnMore is visible, are licensed regardless of
            ' ID.
            If Score.IsSample Or fIndicator.btnMore.Visible Then
                IsLicense = True
                CEL_Message = ""
            End If
            frmBase.lblLicenseMes.AutoSize = True

            If IsLicense Then
                frmBase.lblLicenseMes.Text = CEL_Message
                frmBase.lblAddLicense.Visible = False
            ElseIf Score.ID <> "LAYLA" Then
                frmBase.lblLicenseMes.Text = fMessage.StringWord(330)
                frmBase.lblAddLicense.Visible = True
            End If

            ''ツールチップ
            With fIndicator
                ' KeyString holds one fixed-width 5-character slot per language. LanguageMusical 1
                ' picks characters 5 to 9, and trailing blanks are trimmed.
                .lblKeySignature.Text = .KeyString(Score.Tonality(0), Score.IsMinor(0)).Substring(User.LanguageMusical * 5, 5).TrimEnd
                .Display(Score.FileName, Score.FilePath, Score.Parent)
                .lblKeySignature.Visible = True
                .lblTitle.Text = Score.Title
                .lblBars.Text = Score.Bars
                ' CInt(True) is -1, so IsBase True picks message 104 and False picks 107, the same
                ' pair Build_Panel uses for its marker tooltip.
                .lblExercises.Text = fMessage.StringWord(104 + (1 + CInt(Score.IsBase(0))) * 3)
                .txtCopyright.Text = Score.Copyright
                .UserCopyright.Text = User.Copyright
                .lblFilePath.Text = Score.FilePath
                .txtLicense.Text = Score.ID

                If Score.IsSample Then
                    .lblSample.Visible = True
                Else
                    .lblSample.Visible = False
                End If
                If ScorePlus.ChangeKey Then
                    .lblCKey.Visible = True
                Else
                    .lblCKey.Visible = False
                End If

            End With

            If frmBase.ToolStripbtnNew.Visible = True Then
                If CreatorsID(Score.Copyright) And Score.Parent = "" Then
                    frmBase.EditNewToolStripBtn.Visible = True
                    frmBase.ExeEditToolStripMenuItem.Visible = True
                    frmBase.ExeEditToolStripSeparator.Visible = True
                Else
                    Call frmBase.EditNewToolStripButtons(False)
                    frmBase.EditNewToolStripBtn.Visible = False
                    frmBase.ExeEditToolStripMenuItem.Visible = False
                    frmBase.ExeEditToolStripSeparator.Visible = False
                End If
            End If

            fChord.ToolStriplblKey.Text = ""
        Catch ex As Exception
            ' All files opened with FileOpen are closed, in case the failure happened mid-read.
            FileClose()
            frmBase.PrgBar.Visible = False
            Call MessageBox.Show(ex.Message)
        End Try
        ' This is reached after success, after a header rejection and after a failure alike.
        fMain.picScore.Visible = True
        Me.Cursor = Windows.Forms.Cursors.Default


        Call fMain.Select()
    End Sub
    ''' <summary>
    ''' Copies every stored property of the note with this note index from cNote into the shared
    ''' nProp buffer. SaveFiles must write nProp before the next call overwrites it.
    ''' </summary>
    Private Sub NotePropatySet(ByVal Index As Integer)
        nProp.nArea = cNote.Area(Index)
        nProp.nAreaForBar = cNote.AreaForBar(Index)
        nProp.nBar = cNote.Bar(Index)
        nProp.nBeat = cNote.Beat(Index)
        nProp.nDot = cNote.Dot(Index)
        nProp.nDuration = cNote.Duration(Index)
        nProp.nEnabled = cNote.Enabled(Index)
        nProp.nFixedVoice = cNote.FixedVoice(Index)
        nProp.nHeight = cNote.Height(Index)
        nProp.nIndex = cNote.NoteIndex(Index)
        nProp.nLayer = cNote.Layer(Index)
        nProp.nLinkItem = cNote.LinkItem(Index)
        nProp.nLinkOther = cNote.LinkOther(Index)
        nProp.nLinkValue = cNote.LinkValue(Index)
        nProp.nLocationX = cNote.LocationX(Index)
        nProp.nLocationY = cNote.LocationY(Index)
        nProp.nLocked = cNote.Locked(Index)
        nProp.nNotesName = cNote.NotesName(Index)
        nProp.nPitchNumber = cNote.PitchNumber(Index)
        nProp.nPosition = cNote.Position(Index)
        nProp.nSlide = cNote.Slide(Index)
        nProp.nSteps = cNote.Steps(Index)
        nProp.nTag = cNote.Tag(Index)
        nProp.nTieIndex = cNote.TieIndex(Index)
        nProp.nTieIndexPre = cNote.TieIndexPre(Index)
        nProp.nVisible = cNote.Visible(Index)
        nProp.nVoice = cNote.Voice(Index)

        nProp.nInt1 = cNote.Int1(Index)
        nProp.nInt2 = cNote.Int2(Index)
        nProp.nSing1 = cNote.Sing1(Index)
        nProp.nSing2 = cNote.Sing2(Index)
        nProp.nText1 = cNote.Text1(Index)
        nProp.nText2 = cNote.Text2(Index)
        nProp.nBol1 = cNote.Bol1(Index)
        nProp.nBol2 = cNote.Bol2(Index)
    End Sub
    ''' <summary>
    ''' Recreates one note from its record, adds it to colNotes keyed by its note index, and makes
    ''' it the current cNote. A duplicate index in the file makes Collection.Add throw, which ends
    ''' the load in OpenFiles.
    ''' </summary>
    Private Sub NotePropatyGet(ByVal n As NotePropaty)
        Dim Index As Integer = n.nIndex
        Dim newNote As New clsNotes(Index)
        colNotes.Add(newNote, CStr(Index))
        cNote = newNote
        With cNote
            .Area(Index) = n.nArea
            .AreaForBar(Index) = n.nAreaForBar
            .Bar(Index) = n.nBar
            .Beat(Index) = n.nBeat
            .Dot(Index) = n.nDot
            .Duration(Index) = n.nDuration
            .Enabled(Index) = n.nEnabled
            .FixedVoice(Index) = n.nFixedVoice
            .Height(Index) = n.nHeight
            .Layer(Index) = n.nLayer
            .Slide(Index) = n.nSlide
            .LinkItem(Index) = n.nLinkItem
            .LinkOther(Index) = n.nLinkOther
            .LinkValue(Index) = n.nLinkValue
            .Position(Index) = n.nPosition
            ' Screen coordinates are recomputed from area, slide and staff position rather than
            ' read from the file, so Area, Slide and Position must already be set here.
            .LocationX(Index) = NotesAreaX(.Area(Index)) + .Slide(Index)
            .LocationY(Index) = NotesAreaY(.Area(Index), .Position(Index))

            .Locked(Index) = n.nLocked
            .NotesName(Index) = n.nNotesName
            .PitchNumber(Index) = n.nPitchNumber
            .Steps(Index) = n.nSteps
            .Tag(Index) = n.nTag
            .TieIndex(Index) = n.nTieIndex
            .TieIndexPre(Index) = n.nTieIndexPre
            .Visible(Index) = n.nVisible
            .Voice(Index) = n.nVoice

            .Int1(Index) = n.nInt1
            .Int2(Index) = n.nInt2
            .Sing1(Index) = n.nSing1
            .Sing2(Index) = n.nSing2
            .Text1(Index) = n.nText1
            .Text2(Index) = n.nText2
            .Bol1(Index) = n.nBol1
            .Bol2(Index) = n.nBol2

            ' Only enabled notes are painted and pasted onto the score.
            If .Enabled(Index) Then
                Call Note.Note_PaintFlag(.NotesName(Index), .LocationX(Index), .LocationY(Index), fMain.picScore, Brushes.Black)
                Call Note.Note_Paste(Index)
            End If
        End With
        ' MaxNotesIndex tracks the highest index loaded, so notes created afterwards get indexes
        ' not yet used.
        If MaxNotesIndex < Index Then
            MaxNotesIndex = Index
        End If
    End Sub

    ''' <summary>
    ''' Copies one accidental into the shared sfPropaty buffer for SaveFiles. Because Index is an
    ''' Integer, colSharpFlat looks it up by 1-based position rather than by key.
    ''' </summary>
    Private Sub SharpFlatPropatySet(ByVal Index As Integer)
        Dim sf As SharpFlat = CType(colSharpFlat(Index), SharpFlat)
        With sf
            Me.sfPropaty.Area = .Area
            Me.sfPropaty.Bar = .Bar
            Me.sfPropaty.Enabled = .Enabled
            Me.sfPropaty.Index = .Index
            Me.sfPropaty.Layer = .Layer
            Me.sfPropaty.LinkNote = .LinkNote
            Me.sfPropaty.LocationX = .LocationX
            Me.sfPropaty.LocationY = .LocationY
            Me.sfPropaty.Locked = .Locked
            Me.sfPropaty.Name = .Name
            Me.sfPropaty.Position = .Position
            Me.sfPropaty.Slide = .Slide
            Me.sfPropaty.Steps = .Steps
            Me.sfPropaty.UpDown = .UpDown
            Me.sfPropaty.Visible = .Visible
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds one accidental and adds it to colSharpFlat, keyed by its Index. Its X comes from
    ''' the linked note, so notes must be loaded first; its Y is recomputed from area and staff
    ''' position.
    ''' </summary>
    Private Sub SharpFlatPropatyGet(ByVal sf As SharpFlatPropaty)
        Dim tempSF As New SharpFlat
        With tempSF
            .Area = sf.Area
            .Bar = sf.Bar
            .Color = Brushes.Black
            .Enabled = sf.Enabled
            .Index = sf.Index
            .Layer = sf.Layer
            .Position = sf.Position
            .LinkNote = sf.LinkNote
            .LocationX = cNote.LocationX(.LinkNote)
            .LocationY = NotesAreaY(.Area, .Position)

            .Locked = sf.Locked
            .Name = sf.Name
            .Parent = fMain.picScore
            .Slide = sf.Slide
            .Steps = sf.Steps
            .UpDown = sf.UpDown
            .Visible = sf.Visible
            If MaxSharpFlatIndex < .Index Then
                MaxSharpFlatIndex = .Index
            End If
            ' Visible accidentals are nudged to avoid overlap. If an earlier visible one has the
            ' same X and lies less than 16 pixels above or below, this one moves 6 pixels left,
            ' and the earlier one's Layer records the new Index. For example, an existing one at
            ' (100, 50) and a new one at (100, 60) differ by 10, so the new one is drawn at X 94.
            ' Only the first clash found is handled.
            If .Enabled = True And .Visible = True Then
                For i As Integer = 1 To colSharpFlat.Count
                    Dim oldSharpFlat As SharpFlat = CType(colSharpFlat(i), SharpFlat)
                    With oldSharpFlat
                        If .Enabled = True And .Visible = True Then
                            If .LocationX = tempSF.LocationX And System.Math.Abs(.LocationY - tempSF.LocationY) < 16 Then
                                tempSF.LocationX -= 6
                                .Layer = tempSF.Index
                                Exit For
                            End If
                        End If
                    End With
                Next

                Call tempSF.Draw(.Name, Brushes.Black, fMain.picScore, .LocationX, .LocationY)

            End If

            ' The accidental is added after drawing, so the overlap scan above never compares it
            ' with itself.
            colSharpFlat.Add(tempSF, CStr(.Index))
        End With
    End Sub

    ''' <summary>
    ''' Copies a chord label into the shared cLabelPropaty buffer. Locked and Tag are stored as
    ''' Integers, and EnabledChordBox is stored as Enabled.
    ''' </summary>
    Private Sub SetChordLabelPropaty(ByVal cLabel As ChordLabel)
        cLabelPropaty.Area = cLabel.Area
        cLabelPropaty.ChordIndex = cLabel.ChordIndex
        cLabelPropaty.Enabled = cLabel.EnabledChordBox
        cLabelPropaty.Locked = CType(cLabel.Locked, Integer)
        cLabelPropaty.Steps = cLabel.Steps
        cLabelPropaty.Tag = CType(cLabel.Tag, Integer)
        cLabelPropaty.Text = cLabel.Text
        cLabelPropaty.HalfCadence = cLabel.HalfCadence
    End Sub
    ''' <summary>
    ''' Only the chord's index is kept, as an Integer.
    ''' </summary>
    Private Sub SetChordPropaty(ByVal cChord As Chord)
        Me.cPropaty.Index = CType(cChord.Index, Integer)
    End Sub
    ''' <summary>
    ''' Copies the tie numbered Index from the Ties object into the shared TiePropaty buffer. The
    ''' Ties properties are indexed by that number, and the same number is stored as the tie's
    ''' Index.
    ''' </summary>
    Private Sub SetTiePropaty(ByVal Tie As Ties, ByVal Index As Integer)
        Me.TiePropaty.AreaE = Tie.AreaE(Index)
        Me.TiePropaty.AreaS = Tie.AreaS(Index)
        Me.TiePropaty.BeginBar = Tie.BeginBar(Index)
        Me.TiePropaty.BeginStep = Tie.BeginStep(Index)
        Me.TiePropaty.DegreeLength1 = Tie.DegreeLength1(Index)
        Me.TiePropaty.DegreeLength2 = Tie.DegreeLength2(Index)
        Me.TiePropaty.DegreeStart1 = Tie.DegreeStart1(Index)
        Me.TiePropaty.DegreeStart2 = Tie.DegreeStart2(Index)
        Me.TiePropaty.Enabled = Tie.Enabled(Index)
        Me.TiePropaty.Height = Tie.Height(Index)
        Me.TiePropaty.Index = Index
        Me.TiePropaty.MultiSteps = Tie.MultiSteps(Index)


        Me.TiePropaty.NoteIndex1 = Tie.NoteIndex1(Index)
        Me.TiePropaty.NoteIndex2 = Tie.NoteIndex2(Index)
        Me.TiePropaty.Part = Tie.Part(Index)
        Me.TiePropaty.UL = Tie.ULt(Index)
        Me.TiePropaty.Width1 = Tie.Width1(Index)
        Me.TiePropaty.Width2 = Tie.Width2(Index)
        Me.TiePropaty.X1 = Tie.X1t(Index)
        Me.TiePropaty.X2 = Tie.X2t(Index)
        Me.TiePropaty.Y1 = Tie.Y1t(Index)
        Me.TiePropaty.Y2 = Tie.Y2t(Index)
    End Sub

    ''' <summary>
    ''' Rebuilds one tie keyed by its saved position, copies every field back, draws it if enabled,
    ''' and raises MaxTieIndex. Drawing uses the two note indexes, so those notes must already
    ''' exist.
    ''' </summary>
    Private Sub GetTiePropaty(ByVal TieP As TiesPropaty, ByVal Index As Integer)
        Dim cTie As New Ties
        colTies.Add(cTie, CStr(Index))

        With cTie
            .AreaE(Index) = TieP.AreaE
            .AreaS(Index) = TieP.AreaS
            .BeginBar(Index) = TieP.BeginBar
            .BeginStep(Index) = TieP.BeginStep
            .DegreeLength1(Index) = TieP.DegreeLength1
            .DegreeLength2(Index) = TieP.DegreeLength2
            .DegreeStart1(Index) = TieP.DegreeStart1
            .DegreeStart2(Index) = TieP.DegreeStart2
            .Enabled(Index) = TieP.Enabled
            .Height(Index) = TieP.Height

            .MultiSteps(Index) = TieP.MultiSteps

            .NoteIndex1(Index) = TieP.NoteIndex1
            .NoteIndex2(Index) = TieP.NoteIndex2
            .Part(Index) = TieP.Part
            .TieIndex(Index) = TieP.Index
            .ULt(Index) = TieP.UL
            .Width1(Index) = TieP.Width1
            .Width2(Index) = TieP.Width2
            .X1t(Index) = TieP.X1
            .X2t(Index) = TieP.X2
            .Y1t(Index) = TieP.Y1
            .Y2t(Index) = TieP.Y2
            If .Enabled(Index) Then
                Call Tie.Draw_Tie(Index, .NoteIndex1(Index), .NoteIndex2(Index), fMain.picScore)
            End If
        End With
        If MaxTieIndex < Index Then
            MaxTieIndex = Index
        End If
    End Sub


    ''' <summary>
    ''' Fits the form below the control panel inside the right split panel. Its height is the panel
    ''' height less the control panel, the status strip and 2 pixels, and its width is 50 pixels
    ''' narrower. The list panel leaves room for the toolbar plus 10 pixels.
    ''' </summary>
    Private Sub frmIO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Top = fControl.Height
            .Left = 0
            .Height = frmBase.SplitContainer1.Panel2.Height - fControl.Height - fBase.StatusStrip1.Height - 2
            .Width = frmBase.SplitContainer1.Panel2.Width - 50
            pnlBase.Height = .Height - ToolStrip1.Height - 10
        End With
        ' Tooltips and menu texts come from the message table, so they follow the chosen language.
        With fMessage
            ToolStripbtnFolder.ToolTipText = .StringWord(61)
            ToolStripSplitbtnSave.ToolTipText = .StringWord(62)
            ToolStripbtnDelete.ToolTipText = .StringWord(63)
            ReplaceToolStripMenuItem.Text = .StringWord(96)
            AddAnswerAToolStripMenuItem.Text = .StringWord(97)
            RefleshToolStripbtn.ToolTipText = .StringWord(31)
            NaviToolStripBtn.ToolTipText = .StringWord(32)
        End With
        ' The navigation button is shown only under one product name.
        If My.Application.Info.ProductName = "DeskTopHarmony2" Then
            NaviToolStripBtn.Visible = True
        End If
    End Sub


    Private Sub ToolStripbtnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripbtnFolder.Click
        ' The browser starts at the current work folder, or at an Exercises folder under the local
        ' application data path when none is set; the list is rebuilt only when the choice is
        ' confirmed.
        If User.WorkFolder <> "" Then
            FolderBrowserDialog1.SelectedPath = User.WorkFolder
        Else
            FolderBrowserDialog1.SelectedPath = Application.LocalUserAppDataPath & "\Exercises"
        End If

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim path As String = FolderBrowserDialog1.SelectedPath
            User.WorkFolder = path
            Build_Panel(path)
        End If
        fMain.Select()
    End Sub
    ''' <summary>
    ''' Collects the answers of one question and refreshes that question's combo items and count
    ''' label. It returns the collected AnswerFile entries in folder order. With IsUpdate, the list
    ''' stored for that panel in colAnswerG is replaced as well; Build_Panel passes False because it
    ''' appends the returned list itself.
    ''' </summary>
    Private Function Set_Answer(ByVal FileName As String, ByVal IsUpdate As Boolean) As Collection
        Dim curFile As FileInfo = New FileInfo(FileName)
        Dim curFolder As String = curFile.DirectoryName & "\Answer"
        Dim curCollection As New Collection
        ' Index 0 counts answers graded 0 to 2; index 1 counts answers graded 3.
        Dim CountAnswers(1) As Short ' 正解（赤）、回答はあり（緑）
        If My.Computer.FileSystem.DirectoryExists(curFolder) Then
            For Each answerstr As String In My.Computer.FileSystem.GetFiles( _
                                            curFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                Dim curAnser As FileInfo = New FileInfo(answerstr)
                Dim AnName As String = curAnser.Name
                ' Works out which suffix form a name uses. For question Song.hmn, Song_0004.hmn
                ' has the numeric 0004 eight characters from the end and leaves Song after cutting
                ' nine, so SuffixLength is 9. For Song_04.hmn, those four characters are g_04,
                ' which is not numeric. Its 04, six from the end, is numeric, and cutting seven
                ' leaves Song, so SuffixLength is 7. Names belonging to other questions keep 0.
                Dim SuffixLength As Short = 0
                If IsNumeric(AnName.Substring(AnName.Length - 8, 4)) Then
                    If AnName.Substring(0, AnName.Length - 9) & ".hmn" = curFile.Name Then
                        SuffixLength = 9
                    End If
                ElseIf IsNumeric(AnName.Substring(AnName.Length - 6, 2)) Then
                    If AnName.Substring(0, AnName.Length - 7) & ".hmn" = curFile.Name Then
                        SuffixLength = 7
                    End If
                End If
                ' With SuffixLength 0, this compares the whole name plus a second .hmn, which
                ' cannot equal a question name ending in a single .hmn, so only names matched
                ' above are collected.
                If curFile.Name = curAnser.Name.Substring(0, curAnser.Name.Length - SuffixLength) & ".hmn" Then
                    Dim RefAnswer As AnswerFile
                    With RefAnswer
                        .Parent = FileName
                        .CreateDate = curAnser.LastWriteTime
                        .MyName = curAnser.Name
                        .MyPathName = answerstr
                        curCollection.Add(RefAnswer)
                    End With
                End If
            Next
        End If
        ''回答のコレクション：序文処理
        For Each cmbAnswer As ComboBox In colcmbAnswer
            ' Only the combo whose panel Tag is this question is touched, and the loop stops
            ' there. Its items are rebuilt so that item 0 is the question and item j is answer j
            ' of curCollection; cmbAnswer_SelectedIndexChanged depends on that alignment.
            With cmbAnswer
                If .Parent.Tag = FileName Then
                    .Items.Clear()
                    .Items.Add(fMessage.StringWord(98))
                    If curCollection.Count > 0 Then
                        For j As Integer = 1 To curCollection.Count
                            Dim Ans As AnswerFile = CType(curCollection(j), AnswerFile)
                            Dim LastText As String = ""
                            Dim FileNo As Integer = FreeFile()
                            ' Each answer's header and score record are read only to get its
                            ' grade, and the file is closed before the next one is opened.
                            FileOpen(FileNo, Ans.MyPathName, OpenMode.Binary)
                            FileGet(FileNo, AppInfo)
                            FileGet(FileNo, ScorePro)
                            FileClose()
                            Select Case ScorePro.Answer
                                Case 0
                                    LastText = fMessage.StringWord(305) '合格があります
                                    CountAnswers(0) += 1
                                Case 1
                                    LastText = fMessage.StringWord(306)
                                    CountAnswers(0) += 1
                                Case 2
                                    LastText = fMessage.StringWord(307)
                                    CountAnswers(0) += 1
                                Case 3
                                    LastText = fMessage.StringWord(315)
                                    CountAnswers(1) += 1
                            End Select
                            ' The invariant culture keeps the date text independent of the
                            ' system's regional settings; the grade text follows it.
                            Dim AnsText As String = Ans.CreateDate.ToString("yyyy/M/d H:mm", _
                                                        System.Globalization.DateTimeFormatInfo.InvariantInfo) _
                                                        & " " & LastText
                            .Items.Add(AnsText)
                        Next
                        ' A Collection has no in-place replacement, so a new list is built. This
                        ' panel's slot gets the fresh answers, and the other slots are copied in
                        ' order, keeping positions aligned with combo Tags.
                        If IsUpdate Then
                            Dim curWorkCollection As New Collection
                            For k As Integer = 1 To colAnswerG.Count
                                If k = CType(cmbAnswer.Tag, Integer) Then
                                    curWorkCollection.Add(curCollection)
                                Else
                                    curWorkCollection.Add(colAnswerG(k))
                                End If
                            Next
                            colAnswerG.Clear()
                            For l As Integer = 1 To curWorkCollection.Count
                                colAnswerG.Add(curWorkCollection.Item(l))
                            Next
                        End If
                    End If
                    Exit For
                End If
            End With
        Next
        ''ラベル　カウント
        For Each answerLabel As Label In colAnswerLabel
            With answerLabel
                ' The count label shows the number of answers. It turns orange-red if any answer
                ' is graded 0 to 2, green if every graded answer is 3, and black otherwise.
                ' CountAnswers is only filled when the question's combo exists.
                If .Tag = FileName Then
                    .Text = CStr(curCollection.Count)
                    If CountAnswers(0) > 0 Then
                        .ForeColor = Color.OrangeRed
                    ElseIf CountAnswers(1) > 0 Then
                        .ForeColor = Color.Green
                    Else
                        .ForeColor = Color.Black
                    End If
                    Exit For
                End If
            End With
        Next
        Return curCollection
    End Function
    ''' <summary>
    ''' Lists every exercise question in a folder as a panel. Each panel shows the title, key, time
    ''' signature, bars, a B or S marker, an answer count and a combo of answers. Old panels are
    ''' disposed and the three lists cleared first. The folder is scanned twice: once to size the
    ''' progress bar, then to read each file's header and score record. Answers and non-exercise
    ''' files advance the progress bar but get no panel.
    ''' </summary>
    Public Sub Build_Panel(ByVal FolderName As String)
        Dim currentNumber As Integer = 0
        Dim totalNumber As Integer = 0
        Dim mesNumber As Integer = 0

        Try
            Me.pnlBase.Visible = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            For Each panels As Panel In colPanel
                panels.Dispose()
            Next
            colPanel.Clear()
            ' One file number serves every file, since each is closed before the next is opened.
            Dim FileNo As Integer = FreeFile()
            colAnswerG.Clear()
            colcmbAnswer.Clear()
            colAnswerLabel.Clear()
            For Each currentPath As String In My.Computer.FileSystem.GetFiles( _
                                             FolderName, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")

                totalNumber += 1

            Next
            frmBase.PrgBar.Maximum = totalNumber
            frmBase.PrgBar.Value = 0
            frmBase.PrgBar.Visible = True
            For Each currentPath As String In My.Computer.FileSystem.GetFiles( _
                                             FolderName, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                FileOpen(FileNo, currentPath, OpenMode.Binary, OpenAccess.Read)
                FileGet(FileNo, AppInfo) '★ 2.0  2.1用
                FileGet(FileNo, ScorePro)
                FileClose()

                ' Only exercises with an empty Parent, which are questions, get a panel.
                If ScorePro.IsExercises = True And ScorePro.Parent = "" Then
                    Dim curpanel As New Panel
                    With curpanel
                        pnlBase.Controls.Add(curpanel)
                        .Parent = pnlBase '//NumberUpDownであらかじめ指定する
                        ' Panels are 50 pixels high. The top line holds the title. The second line
                        ' holds key, time signature, bars, marker and answer count at X 2, 60, 90,
                        ' 110 and 120. The lower half holds the answer combo.
                        .Size = New Size(pnlBase.Width - 20, 50)
                        .Margin = New Padding(2)
                        .BorderStyle = BorderStyle.FixedSingle
                        .BackColor = Color.Lavender
                        .Tag = currentPath 'FilePathに変える
                        .Show()
                    End With
                    colPanel.Add(curpanel)
                    ' The labels hold one line of the panel's font.
                    Dim LineHeight As Integer = TextRenderer.MeasureText("0", curpanel.Font).Height
                    Dim curLabel1 As New Label
                    With curLabel1
                        .Parent = curpanel
                        .AutoSize = False
                        .Size = New Size(curpanel.Width - 6, LineHeight)
                        .Location = New Point(2, 2)
                        .BackColor = Color.Lavender
                        .Margin = New Padding(0)
                        .Text = ScorePro.Title
                        .Tag = currentPath
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(curLabel1, currentPath)
                        .Show()

                    End With
                    Dim curLabel2 As New Label
                    ' This uses the same 5-character slot lookup as OpenFiles.
                    Dim CurKey As String = fIndicator.KeyString(ScorePro.Tonality(0), ScorePro.IsMinor(0)).Substring(5 * User.LanguageMusical, 5).TrimEnd
                    With curLabel2
                        .Parent = curpanel
                        .AutoSize = False
                        .Size = New Size(58, LineHeight)
                        .Location = New Point(2, 15)
                        .BackColor = Color.Lavender
                        .Margin = New Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Text = CurKey
                        .Tag = currentPath
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(curLabel2, fMessage.StringWord(215) & CurKey)
                        .Show()

                    End With

                    Dim curLabel3 As New Label
                    With curLabel3
                        .Parent = curpanel
                        .AutoSize = False
                        .Size = New Size(30, LineHeight)
                        .Location = New Point(60, 15)
                        .BackColor = Color.Lavender
                        .Margin = New Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Text = ScorePro.TimeSignature_Upper & "/" & ScorePro.TimeSignature_Lower
                        .Tag = currentPath
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(curLabel3, .Text & " " & fMessage.StringWord(70))
                        .Show()
                    End With

                    Dim curLabel4 As New Label
                    With curLabel4
                        .Parent = curpanel
                        .AutoSize = False
                        .Size = New Size(20, LineHeight)
                        .Location = New Point(90, 15)
                        .BackColor = Color.Lavender
                        .Margin = New Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Text = ScorePro.Bars
                        .Tag = currentPath
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(curLabel4, fMessage.StringWord(216) & ScorePro.Bars)
                        .Show()
                    End With

                    Dim curLabel5 As New Label
                    With curLabel5
                        .Parent = curpanel
                        .AutoSize = False
                        .Size = New Size(10, LineHeight)
                        .Location = New Point(110, 15)
                        .BackColor = Color.Lavender
                        .Margin = New Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        Dim KName As String
                        Dim OName As String
                        ' IsBase selects the letter B and message 104; otherwise the letter is S
                        ' and the message is 107.
                        If ScorePro.IsBase(0) Then
                            KName = fMessage.StringWord(104) '"旋律"
                            OName = "B"
                        Else
                            KName = fMessage.StringWord(107) ' "伴奏"
                            OName = "S"
                        End If
                        .Text = OName
                        .Tag = currentPath
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(curLabel5, KName + fMessage.StringWord(217))
                        .Show()
                    End With

                    ' Only panels actually built are counted, so combo Tag k and colAnswerG item k
                    ' always refer to the same question.
                    currentNumber += 1
                    Dim cmbAnswer As New ComboBox
                    With cmbAnswer
                        curpanel.Controls.Add(cmbAnswer)
                        .Parent = curpanel
                        ' With a panel height of 50, the combo is 21 pixels high and starts at Y
                        ' 27, filling the lower half.
                        .Size = New Size(curpanel.Width - 6, curpanel.Height / 2 - 4)
                        .Location = New Point(2, curpanel.Height / 2 + 2)
                        .BackColor = cmbAnswerColor
                        .FlatStyle = FlatStyle.Flat
                        .Cursor = Cursors.Hand
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .Tag = currentNumber
                        .Items.Add(fMessage.StringWord(98)) 'タイトルのみ追加
                        colcmbAnswer.Add(cmbAnswer)
                        AddHandler .SelectedIndexChanged, AddressOf cmbAnswer_SelectedIndexChanged
                        AddHandler .DropDownClosed, AddressOf cmbAnswer_DropDownClosed
                        .Show()
                    End With

                    Dim curLabel11 As New Label
                    With curLabel11
                        .Parent = curpanel
                        .AutoSize = False
                        ' The count label runs from X 120 to 4 pixels short of the right edge.
                        ' With a 300-pixel panel, the title label is 294 wide and this one is 176
                        ' wide.
                        .Size = New Size(curLabel1.Width - 118, LineHeight)
                        .Location = New Point(120, 15)
                        .BackColor = Color.Lavender
                        .Margin = New Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Tag = currentPath
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        colAnswerLabel.Add(curLabel11)
                        .Show()
                    End With

                    Dim CurAnswer As New Collection
                    ' Set_Answer finds the combo and label just created through the path, so both
                    ' must already be in their lists. The returned list is appended afterwards so
                    ' its position matches currentNumber.
                    CurAnswer = Set_Answer(currentPath, False)
                    ToolTipIO.SetToolTip(curLabel11, fMessage.StringWord(218) & CurAnswer.Count)

                    colAnswerG.Add(CurAnswer)




                End If

                mesNumber += 1
                frmBase.PrgBar.Value = mesNumber
                frmBase.StatusStrip1.Refresh()
            Next
            ' The refresh button's text shows the number of questions listed.
            RefleshToolStripbtn.Text = CStr(currentNumber)
            frmBase.PrgBar.Visible = False

            Me.Cursor = Windows.Forms.Cursors.Default
            Me.pnlBase.Visible = True
        Catch ex As Exception
            ' On failure, all open files are closed and the panel and cursor are restored; panels
            ' built before the failure stay in place.
            FileClose()
            frmBase.PrgBar.Visible = False
            Me.Cursor = Windows.Forms.Cursors.Default
            Me.pnlBase.Visible = True
            Call MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK) 'For Share
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking any label of a panel highlights that panel, opens its question and clears
    ''' every combo's selection.
    ''' </summary>
    Private Sub Label_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim curLabel As Label = CType(sender, Label)
        Call PanelColor(curLabel)
        Call OpenFiles(curLabel.Tag)
        For j As Integer = 1 To colcmbAnswer.Count
            Dim cmb As ComboBox = CType(colcmbAnswer(j), ComboBox)
            cmb.Text = ""
            cmb.SelectedIndex = -1
        Next
        Call fMain.Select()
    End Sub
    Private Sub Label_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call fMain.Select()
    End Sub

    ''' <summary>
    ''' Opens the entry picked in an answer combo. Setting SelectedIndex to -1 in code also raises
    ''' this event, and the first check lets those calls pass without opening anything.
    ''' </summary>
    Private Sub cmbAnswer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmb As ComboBox = CType(sender, ComboBox)
        If cmb.SelectedIndex >= 0 Then ' Creators 以外でない事	
            ' If the user keeps unsaved work, the switch is blocked and the selection cleared.
            If SaveCheck() = False Then
                cmb.SelectedIndex = -1
                Exit Sub
            End If
            If cmb.Text <> "" Then
                Dim filepath As String
                ' Item 0 is the question, taken from the panel Tag. Item j is entry j of this
                ' panel's list in colAnswerG, found through the combo's Tag.
                If cmb.SelectedIndex > 0 Then
                    Dim curCollection As New Collection
                    curCollection = colAnswerG(cmb.Tag)
                    Dim curanser As AnswerFile = CType(curCollection(cmb.SelectedIndex), AnswerFile)
                    filepath = curanser.MyPathName
                Else
                    filepath = cmb.Parent.Tag
                End If
                ' A file removed since the list was built only produces a message; the highlight
                ' and the other combos stay as they were.
                If My.Computer.FileSystem.FileExists(filepath) Then
                    Call OpenFiles(filepath)
                Else
                    MessageBox.Show(fMessage.StringWord(469), fMessage.StringDisplay(77), MessageBoxButtons.OK)
                    Exit Sub
                End If
                Call PanelColor(cmb)
                ' The first file opened this way stops the blinking of all combos, restores their
                ' colour and sets User.FileOpened.
                If Timer1.Enabled Then
                    For Each ccmb As ComboBox In colcmbAnswer
                        ccmb.BackColor = cmbAnswerColor
                    Next
                    Timer1.Enabled = False
                    User.FileOpened = True
                End If
            End If
            ' Every other combo is cleared, so only the panel in use shows a selection. These -1
            ' assignments re-enter this handler and pass through its first check.
            For i As Integer = 1 To colcmbAnswer.Count
                Dim OtherCmb As ComboBox = CType(colcmbAnswer(i), ComboBox)
                If OtherCmb.Tag <> cmb.Tag Then
                    OtherCmb.Text = ""
                    OtherCmb.SelectedIndex = -1
                End If
            Next
        End If
        Call fMain.Select()
    End Sub
    Private Sub cmbAnswer_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Call fMain.Select()
    End Sub

    ''' <summary>
    ''' Highlights the panel holding the given control in orange and paints every other panel in the
    ''' combo colour. sender must be a control whose Parent is a Panel.
    ''' </summary>
    Private Sub PanelColor(ByVal sender As Object)
        Dim cmbPanel As Panel = CType(sender.Parent, Panel)
        Dim curCMB As ComboBox = CType(cmbPanel.Controls("cmbAnswer"), ComboBox)
        For Each panels As Panel In colPanel
            panels.BackColor = cmbAnswerColor
        Next
        cmbPanel.BackColor = Color.Orange
    End Sub
    ''' <summary>
    ''' Returns every panel to lavender and clears every combo; used when a file is opened outside
    ''' the list.
    ''' </summary>
    Private Sub PanelReset()
        For i As Integer = 1 To colPanel.Count
            Dim panels As Panel = CType(colPanel(i), Panel)
            panels.BackColor = Color.Lavender
        Next
        For j As Integer = 1 To colcmbAnswer.Count
            Dim cmb As ComboBox = CType(colcmbAnswer(j), ComboBox)
            cmb.Text = ""
            cmb.SelectedIndex = -1
        Next
    End Sub
    Private Sub ReplaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceToolStripMenuItem.Click
        Call Replace_Files()
    End Sub


    Private Sub AddAnswerAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddAnswerAToolStripMenuItem.Click
        Call Add_Files()
    End Sub


    Private Sub ToolStripbtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripbtnDelete.Click
        Call Delete_Files()
    End Sub

    Private Sub pnlBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlBase.Click
        fMain.Select()
    End Sub

    Private Sub ToolStripSplitbtnSave_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSplitbtnSave.ButtonClick
        ' Clicking the button part opens the same drop-down as the arrow.
        ToolStripSplitbtnSave.ShowDropDown()
    End Sub
    '★下記 2.0　2.1 のコンバート処理用----------------------------------------------ここから
    Private Sub OpenOldFiles(ByVal fName As String)
        ' Converts a legacy .hm file into the current score, in order. It clears read-only to open
        ' the file, reads its header and score records, and maps them with GetOldScore. It reads
        ' note and chord records until the end, then sets the file read-only again. It then
        ' restores chord labels, voices and pasting, runs the full correction, and opens dlgNew so
        ' the user can review the settings and save in the new format.
        Dim FileNo As Integer = FreeFile()
        With fMain.picScore
            .Visible = False
            ' The read-only flag is cleared before opening and set again after closing, so the
            ' file ends up read-only whatever its state before.
            Dim ATR As System.IO.FileAttributes = System.IO.File.GetAttributes(fName)
            ATR = ATR And Not System.IO.FileAttributes.ReadOnly
            System.IO.File.SetAttributes(fName, ATR)
            'For ShareCK
            FileOpen(FileNo, fName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
            ' OldfCheck is read only to move past it.
            FileGet(FileNo, OldfCheck)
            FileGet(FileNo, OldScore)
            ' These collections are emptied before GetOldScore preloads chords and GetOldNotes
            ' fills colOldChord.
            colChords.Clear()
            colOldChord.Clear()
            colOldNotes.Clear()

            Call GetOldScore(fName)

            Call Score_Initialize(fChord.picChord, False)
            Call Score_Initialize(fMain.picScore, True)
            Score.FilePath = fName

            ' The user's length-fixing choice is kept here and restored after the pasting loop,
            ' which forces it on.
            Dim FixedLength As Boolean = User.FixLength
            ' Records are read until the read position reaches the file length. Each GetOldNotes
            ' call either adds a note or queues a chord tag.
            Do While Seek(FileNo) < My.Computer.FileSystem.GetFileInfo(fName).Length
                FileGet(FileNo, OldProp)
                Call GetOldNotes()
            Loop

            FileClose(FileNo)
            ATR = System.IO.File.GetAttributes(fName)
            ATR = ATR Or System.IO.FileAttributes.ReadOnly
            System.IO.File.SetAttributes(fName, ATR)

            ' CInt(True) is -1, so the start value is 1 when IsBase is set and 4 otherwise. The
            ' note loop below replaces it only for the tags it recognises.
            Dim constAreaHei As Short = (1 + CInt(Score.IsBase(0))) * 3 + 1
            ' Any note in an area marks that area as used, and colIndex counts used areas, so the
            ' k-th area with notes takes the k-th legacy chord tag. GoTo leaves the search at the
            ' first note found. Areas without notes get their chord box hidden and disabled.
            For i As Integer = 1 To Score.AreaCount
                Dim countNotes As Integer = 0
                Dim colIndex, chordIndex As Integer
                For j As Integer = 1 To colNotes.Count
                    Dim areaNote As clsNotes = CType(colNotes(j), clsNotes)
                    If areaNote.Area(j) = i Then
                        countNotes = 1
                        colIndex += 1
                        GoTo Find
                    End If
                Next
Find:
                Dim cChord As ChordLabel = CType(colChordLabel(i), ChordLabel)
                If countNotes = 0 Then
                    cChord.EnabledChordBox = False
                    cChord.Visible = False
                Else
                    '旧ChordLabalのリロード
                    Dim LastChordLabel As String = CStr(colOldChord(colIndex))
                    If LastChordLabel <> "" Then
                        ' A first tag character of L marks a locked label, and characters 1 to 4
                        ' hold the old chord number. Numbers up to 5 stay as they are; 6 to 9 gain
                        ' 5, so 7 becomes 12; 10 to 12 gain 11, so 10 becomes 21. Other numbers
                        ' leave the label's ChordIndex unchanged.
                        chordIndex = CType(LastChordLabel.Substring(1, 4), Integer)
                        Select Case chordIndex
                            Case Is <= 5
                                cChord.ChordIndex = chordIndex
                            Case 6 To 9
                                cChord.ChordIndex = chordIndex + 5
                            Case 10 To 12
                                cChord.ChordIndex = chordIndex + 11
                        End Select
                        cChord.Text = fMessage.ChordName(cChord.ChordIndex)
                        If LastChordLabel.Substring(0, 1) = "L" Then
                            cChord.Locked = True
                            cChord.Cursor = Windows.Forms.Cursors.Default
                        End If
                    End If
                End If
                countNotes = 0
            Next
            For i As Integer = 1 To colNotes.Count
                Dim wNote As clsNotes = CType(colNotes(i), clsNotes)
                Dim oldNoteHei As Short = 0
                ' Notes at staff position 35 or higher count as the upper pair. Uppercase tags H,
                ' Q, E and X give 1 or 3, and lowercase tags give 2 or 4; tag q at position 40
                ' gives 4.
                If wNote.Position(i) >= 35 Then oldNoteHei = 1
                Select Case wNote.Tag(i)
                    Case "H", "Q", "E", "X"
                        constAreaHei = (1 + oldNoteHei * 2)
                    Case "h", "q", "e", "x"
                        constAreaHei = (2 + oldNoteHei * 2)
                End Select
                ' The enabled notes of the bar being compared are gathered in colTNotes with their
                ' indexes before FixVoice assigns the voice of note i.
                colTNotes.Clear()
                colTNotesIndex.Clear()
                For j As Integer = 1 To colNotes.Count
                    Dim tempNote As clsNotes = CType(colNotes(j), clsNotes)
                    If tempNote.Enabled(j) And tempNote.Bar(j) = cNote.Bar(i) Then
                        colTNotes.Add(tempNote)
                        colTNotesIndex.Add(tempNote.NoteIndex(j))
                    End If
                Next
                Note.FixVoice(constAreaHei, i, False)
            Next
            ' Length fixing is forced on while pasting. PasteList records the indexes PasteAfter
            ' returns, and a note whose index is already listed is not pasted again.
            User.FixLength = True
            Dim PasteList As New Collection
            Dim PasteIndex As Integer = 0
            For i As Integer = 1 To colNotes.Count
                PasteIndex = 0
                For Each pastNtoes As Object In PasteList
                    If pastNtoes = i Then
                        PasteIndex = i
                    End If
                Next
                If PasteIndex = 0 Then
                    PasteIndex = Note.PasteAfter(i, fMain.picScore)
                    If PasteIndex > 0 Then
                        PasteList.Add(PasteIndex)
                        PasteIndex = 0
                    End If
                End If
            Next
            User.FixLength = FixedLength
            ' For exercises, the two NumericUpDowns are limited to the levels GetOldScore set,
            ' with Maximum assigned before Value.
            With frmBase
                If Score.IsExercises = True Then
                    .nudChordAssistant.Maximum = Score.ChordAssistant
                    .nudChordAssistant.Value = Score.ChordAssistant
                    .nudCorrection.Maximum = Score.CorrectionLevel
                    .nudCorrection.Value = Score.CorrectionLevel
                End If
            End With
            ' The full correction runs after pasting, so it sees the converted notes in their
            ' final places.
            Call cCorrect.Correct_All(True)
            frmBase.lblMessage.Text = fMessage.StringWord(316)

            ''ツールチップ
            With fIndicator
                .lblKeySignature.Text = .KeyString(Score.Tonality(0), Score.IsMinor(0)).Substring(User.LanguageMusical * 5, 5).TrimEnd
                .Display(Score.FileName, Score.FilePath, Score.Parent)
            End With
            .Visible = True
            ' The dialog is shown modeless, with bars, resolution, time signature and tonality
            ' locked and the old-file panel visible.
            Dim RangeNew As New dlgNew
            With RangeNew
                If Score.IsMinor(0) Then .rbtMinor.Checked = True
                .grpBars.Enabled = False
                .grpResolution.Enabled = False
                .grpTimeSignature.Enabled = False
                .grpTitle.Text = Score.Title
                .grpTonality.Enabled = False
                .pnlOldFile.Visible = True
                .TableLayoutPanel1.Enabled = False
                .btnOK.Visible = True
                .nudCorrection.Value = Score.CorrectionLevel
                .nudChordAssistant.Value = Score.ChordAssistant
            End With
            ' The licence flag is set so the converted score can be saved; Replace_Files and
            ' Add_Files send a .hm path to Save As.
            IsLicense = True
            Call RangeNew.Show(Me)
            RangeNew.Select()
        End With
    End Sub
    ''' <summary>
    ''' Fills Score from the legacy header, with fixed defaults for fields the old format lacks:
    ''' answer 0, chord assistant and correction level 2, the exercise flag set, resolution 1, and
    ''' voice ranges from the user settings. AreaCount is beats per bar times bars, so 4/4 with 8
    ''' bars gives 32 areas.
    ''' </summary>
    Private Sub GetOldScore(ByVal fName As String)
        Dim curFile As System.IO.FileInfo = New System.IO.FileInfo(fName)
        Score.Answer = 0
        Score.TimeSignature_Lower = OldScore.TimeMother
        Score.TimeSignature_Upper = OldScore.TimeChild

        Score.Bars = OldScore.Bars
        Score.AreaCount = Score.TimeSignature_Upper * Score.Bars '小節単位のエリア数へ　２．２数
        Score.ChordAssistant = 2
        Score.CorrectionLevel = 2
        Score.FileName = curFile.Name
        Score.Height = 0
        Score.Instruments = 0
        Score.IsExercises = True
        ' The per-area arrays run from 0 to AreaCount, and every slot gets the single legacy key
        ' and mode.
        ReDim Score.IsMinor(Score.AreaCount)
        ReDim Score.IsBase(Score.AreaCount)
        ReDim Score.Tonality(Score.AreaCount)
        For i As Integer = 0 To Score.AreaCount
            Score.IsMinor(i) = CType(OldScore.IsMinor, Boolean)
            Score.IsBase(i) = CType(OldScore.IsBase, Boolean)
            Score.Tonality(i) = OldScore.Key
        Next
        Score.RangeAltH = User.RangeAltH
        Score.RangeAltL = User.RangeAltL
        Score.RangeBasH = User.RangeBasH
        Score.RangeBasL = User.RangeBasL
        Score.RangeSopH = User.RangeSopH
        Score.RangeSopL = User.RangeSopL
        Score.RangeTnrH = User.RangeTnrH
        Score.RangeTnrL = User.RangeTnrL
        Score.Resolution = 1
        Score.StepCount = 0
        Score.StepWidth = 0
        Score.Title = OldScore.EXName
        ' An empty Parent marks the converted score as a question.
        Score.Parent = ""
        Score.Advice = OldScore.EXAdvice
        Score.Width = 0
        frmBase.lblTitle.Text = Score.Title
        ' CInt(True) is -1, so minor scores start trying at chord 1001 and major ones at 1. For
        ' each of the ChordCount chords, the number is raised until cChord.Load accepts one.
        Dim protectNum As Integer = CInt(Score.IsMinor(0)) * -1000
        For i As Integer = 1 To OldScore.ChordCount
            Do
                protectNum += 1
                If cChord.Load(protectNum) Then Exit Do
            Loop
        Next
        fIndicator.lblKeySignature.Text = fIndicator.KeyString(Score.Tonality(0), Score.IsMinor(0)).Substring(User.LanguageMusical * 5, 5).TrimEnd
    End Sub
    ''' <summary>
    ''' Converts a legacy duration code to a note length. 1, 2, 4, 8 and 16 become their reciprocal,
    ''' so 4 gives 0.25. 0.75 and 1.5 swap. 3, 6 and 12 give 0.375, 0.1875 and 0.0833. Any other
    ''' code gives 0.
    ''' </summary>
    Private Function GetNewDuration(ByVal OldDuration As Single) As Single
        Select Case OldDuration
            Case 1, 2, 4, 8, 16
                Return 1 / OldDuration
            Case 0.75
                Return 1.5
            Case 1.5
                Return 0.75
            Case 3
                Return 0.375
            Case 6
                Return 0.1875
            Case 12
                Return 0.0833
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Handles the legacy record held in OldProp; the Boolean result is never set, so it stays
    ''' False. LabelType 0 creates a note with the next free index, LabelType 2 queues its Tag in
    ''' colOldChord, and other types are ignored.
    ''' </summary>
    Private Function GetOldNotes() As Boolean
        Select Case OldProp.LabelType
            Case 0
                Dim NewNoteIndex As Integer
                Dim CurText, CurHalf As String
                Dim InsPan As PictureBox = fMain.picScore

                MaxNotesIndex += 1
                NewNoteIndex = MaxNotesIndex
                Dim Notes As New clsNotes(NewNoteIndex)
                CurText = OldProp.Tag

                Call colNotes.Add(Notes, CStr(NewNoteIndex))
                cNote = Notes
                With Notes
                    .Area(NewNoteIndex) = OldProp.AbsTime  '絶対時間ここにもある
                    ' Areas are numbered through the whole piece. With 3 beats per bar, area 7 is
                    ' bar (6 \ 3) + 1 = 3, beat (6 Mod 3) + 1 = 1.
                    .Bar(NewNoteIndex) = (.Area(NewNoteIndex) - 1) \ OldScore.TimeChild + 1 '内部はすべて小節（小節数-１）×拍子の分子プラス　.BarTo(0 To 59) 
                    .AreaForBar(NewNoteIndex) = CType(((.Area(NewNoteIndex) - 1) Mod OldScore.TimeChild) + 1, Short)  '小節内の拍（小節数-１)　.AreaTo(0 To 59) 
                    .Beat(NewNoteIndex) = .AreaForBar(NewNoteIndex)
                    ' The legacy visibility becomes the note's enabled state, while the new
                    ' Visible flag is always set.
                    .Enabled(NewNoteIndex) = OldProp.Visible
                    .LinkItem(NewNoteIndex) = OldProp.LinkItem
                    .NotesName(NewNoteIndex) = OldProp.Caption
                    .Tag(NewNoteIndex) = OldProp.Caption
                    .Voice(NewNoteIndex) = 0
                    .Visible(NewNoteIndex) = True
                    .PitchNumber(NewNoteIndex) = OldProp.StdNoteNum
                    ' Old pitch numbers are shifted to new staff positions: above 16 by 19, so 17
                    ' becomes 36, otherwise by 10, so 16 becomes 26.
                    If OldProp.AbsNoteNum > 16 Then
                        .Position(NewNoteIndex) = OldProp.AbsNoteNum + 19
                    Else
                        .Position(NewNoteIndex) = OldProp.AbsNoteNum + 10
                    End If
                    .LocationX(NewNoteIndex) = NotesAreaX(.Area(NewNoteIndex))
                    .LocationY(NewNoteIndex) = NotesAreaY(.Area(NewNoteIndex), .Position(NewNoteIndex))

                    ' A first tag character of L marks a locked note, and the rest is the duration
                    ' code, so tag L4 gives a locked note of 0.25. A remainder that is not a
                    ' number makes the conversion to Single throw.
                    If CurText.Substring(0, 1) = "L" Then
                        .Locked(NewNoteIndex) = True
                    Else
                        .Locked(NewNoteIndex) = False
                    End If
                    .Duration(NewNoteIndex) = GetNewDuration(CType(CurText.Substring(1), Single))
                    CurHalf = HalfCheck(.PitchNumber(NewNoteIndex))  ''半音がついたのかの判断
                    ' An accidental is created when HalfCheck reports one, and it is linked both
                    ' ways. Its LinkNote is the note, and the note's LinkItem becomes the
                    ' accidental's index, overriding the stored LinkItem.
                    If CurHalf <> "" Then
                        MaxSharpFlatIndex += 1
                        Dim newSharpFlat As New SharpFlat
                        newSharpFlat.Area = .Area(NewNoteIndex)
                        newSharpFlat.Bar = .Bar(NewNoteIndex)
                        newSharpFlat.Color = Brushes.Black
                        newSharpFlat.Enabled = True
                        newSharpFlat.Index = MaxSharpFlatIndex
                        newSharpFlat.LinkNote = NewNoteIndex
                        newSharpFlat.LocationX = .LocationX(NewNoteIndex)
                        newSharpFlat.LocationY = .LocationY(NewNoteIndex)
                        newSharpFlat.Locked = False
                        newSharpFlat.Name = CurHalf 'Sharp or Flat
                        newSharpFlat.Parent = fMain.picScore
                        newSharpFlat.Position = .Position(NewNoteIndex)
                        newSharpFlat.Steps = .Steps(NewNoteIndex)
                        newSharpFlat.Visible = True

                        cSharpFlat.Draw(CurHalf, Brushes.Black, fMain.picScore, .LocationX(NewNoteIndex), .LocationY(NewNoteIndex))
                        colSharpFlat.Add(newSharpFlat, CStr(MaxSharpFlatIndex))

                        .LinkItem(NewNoteIndex) = MaxSharpFlatIndex '例外エラー場所不明
                    End If

                End With
            Case 2
                colOldChord.Add(OldProp.Tag)
        End Select
    End Function
    ''' <summary>
    ''' Returns the accidental symbol a pitch needs in the score's first key, or an empty string. It
    ''' walks the first row of ArrayTonality. A pitch equal to an entry needs none. At the first
    ''' entry above the pitch, a minor key compares the previous entry, and a major key this entry,
    ''' with ArrayDefaultTonality to pick the symbol. A pitch above all 60 entries also gets an
    ''' empty string.
    ''' </summary>
    Private Function HalfCheck(ByVal PitchNumber As Short) As String
        Dim HalfName As String = ""
        Dim AreaKey As Short = Score.Tonality(0) * 7 + CType(Score.IsMinor(0), Short) * 3
        Dim TempHalfName As String = ""
        For i = 0 To 59
            If ArrayTonality(0, i) = PitchNumber Then
                TempHalfName = ""
                Exit For
            ElseIf ArrayTonality(0, i) > PitchNumber Then
                If Score.IsMinor(0) Then
                    If ArrayTonality(0, i - 1) > ArrayDefaultTonality(i - 1) Then
                        HalfName = "N"
                    ElseIf ArrayTonality(0, i - 1) < ArrayDefaultTonality(i - 1) Then
                        HalfName = "n"
                    Else
                        HalfName = "#"
                    End If
                Else
                    If ArrayTonality(0, i) < ArrayDefaultTonality(i) Then
                        HalfName = "/"
                    ElseIf ArrayTonality(0, i) > ArrayDefaultTonality(i) Then
                        HalfName = "n"
                    Else
                        HalfName = "b"
                    End If
                End If
                TempHalfName = HalfName
                Exit For
            End If
        Next
        Return TempHalfName
    End Function
    '★上記 2.0　2.1 のコンバート処理用-------------------------------------------------------------ここまで

    Private Sub RefleshToolStripbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefleshToolStripbtn.Click
        ' Rebuilds the list from the stored work folder, or shows a message when no folder has
        ' been chosen yet.
        If User.WorkFolder <> "" Then
            Call Build_Panel(User.WorkFolder)
        Else
            Call MessageBox.Show(fMessage.StringWord(213), fMessage.StringWord(301), MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub NaviToolStripBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NaviToolStripBtn.Click
        ' The navigation window is shown modally, so this form waits until it closes.
        Dim NaviX As New frmNavi
        NaviX.ShowDialog()
    End Sub
    ''' <summary>
    ''' Alternates between 0 and 1 on each tick of Timer1.
    ''' </summary>
    Private blinkPhase As Short
    ''' <summary>
    ''' Blinks all answer combos between old lace and the resting colour on each tick; with no
    ''' combos, the timer turns itself off. cmbAnswer_SelectedIndexChanged also stops it once a file
    ''' is opened from the list.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If colcmbAnswer.Count > 0 Then
            blinkPhase = (blinkPhase + 1) Mod 2
            For i As Integer = 1 To colcmbAnswer.Count
                Dim cmbAns As ComboBox = CType(colcmbAnswer(i), ComboBox)
                If blinkPhase Mod 2 = 0 Then
                    cmbAns.BackColor = Color.OldLace
                Else
                    cmbAns.BackColor = cmbAnswerColor
                End If
            Next i
        Else
            Timer1.Enabled = False
        End If
    End Sub
End Class
