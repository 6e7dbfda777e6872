' Downloads exercise and title files into a temporary folder and then merges them into the
' document folder. Load fills colTitle from a title list. The button click picks an exercise list
' file, reads its lines into colLine and starts BackgroundWorker1. The worker fetches each listed
' file into DocFolderPath\Temp and reports progress. RunWorkerCompleted copies Temp over the
' document folder and updates the version setting if the run was not cancelled, then deletes Temp
' and closes the form. IsError and IsComplete carry results from the worker and the completion
' handler to the messages and to FormClosing.
Imports System.IO
Imports System.ComponentModel

Public Class frmDownload

    ''' <summary>
    ''' Also read in RunWorkerCompleted to choose the version number saved after a successful run.
    ''' </summary>
    Dim ePathName As String    ' 演習問題問題一覧リストファイルのパス名
    Dim fName As String
    Dim lineCount As Integer
    ''' <summary>
    ''' A 1-based list of path suffixes. The worker walks it, and ProgressChanged indexes it by the
    ''' reported count.
    ''' </summary>
    Dim colLine As New Collection
    Dim colTitle As New Collection
    ''' <summary>
    ''' Set just before the completion handler closes the form, so FormClosing lets the close
    ''' through without asking.
    ''' </summary>
    Dim IsComplete As Boolean   ' 正常に終了の場合True
    ''' <summary>
    ''' Both an error and a user cancel set e.Cancel, so this flag is what tells them apart in the
    ''' completion handler.
    ''' </summary>
    Dim IsError As Boolean      ' プログラムエラーの場合True


#Region " ダウンロードボタンのクリック "

    Private Sub btnDL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDL.Click
        Try
            ' The same button starts or cancels the download. A cancel is only noticed after the
            ' file being fetched has finished.
            If BackgroundWorker1.IsBusy = True Then
                BackgroundWorker1.CancelAsync()      '処理をキャンセル
            Else
                btnDL.Text = fMessage.StringDisplay(45) ' "Cancel"
                lblPro.Text = fMessage.StringWord(427) '"Get Information"
                btnDL.Refresh()
                lblPro.Refresh()
                ProBar.Visible = True   ' Progress表示
                ' Tag is the target version. For example, Tag 3 with a saved version of 2 gives a
                ' difference of 1 and picks pathexer3. Tag 4 with 2 picks pathexer2. Any saved
                ' version of 1 or less picks pathexer1.
                Dim i As Integer = Tag      'ダウンロード区分設定
                'ファイル転送
                If rbtSample.Checked = True Then     ' サンプルのみダウンロード
                    ePathName = "/pathsamp.txt"
                Else
                    ' サンプル以外ダウンロード
                    If My.Settings.ExercisesVersion <= 1 Then
                        ePathName = "/pathexer1.txt"
                    Else
                        If (i - My.Settings.ExercisesVersion) = 1 Then
                            ePathName = "/pathexer3.txt"
                        Else
                            ePathName = "/pathexer2.txt"
                        End If
                    End If
                End If
                ' This local copy of the list is deleted in RunWorkerCompleted, whatever the
                ' outcome.
                fName = DocFolderPath & ePathName   'pathファイル名
                ' Get件数ファイルダウンロード
                My.Computer.Network.DownloadFile(ftpFol & ePathName, fName, wID, wPassword, _
                            False, 100000, True)
                ' 行数取得
                Dim f As New StreamReader(fName, System.Text.Encoding.Default)
                ' Each line becomes one entry. Encoding.Default reads the file in the system ANSI
                ' code page.
                While Not f.EndOfStream
                    colLine.Add(f.ReadLine)
                End While
                f.Close()
                lineCount = colLine.Count
                ' The maximum equals the entry count, so each count the worker reports is one step
                ' of the bar.
                ProBar.Maximum = lineCount
                BackgroundWorker1.RunWorkerAsync()
            End If
        Catch ex As Exception
            ' A failure before the worker starts closes the form. IsComplete is still False, so
            ' FormClosing asks for confirmation first.
            MessageBox.Show(ex.Message, fMessage.StringDisplay(43))       'エラー
            Me.Close()
        End Try
    End Sub

#End Region

#Region " DoWork "

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' ファイルを取得する
            Dim ftpHtml As String = htpFol & "/Exercises"
            Dim ftpHtml2 As String = htpFol & "/Title"
            Dim strFile As String
            Dim i As Integer
            ' Each entry is appended straight to the base URL and to the Temp folder, so list
            ' lines must be path suffixes.
            For Each strFile In colLine
                i = i + 1
                My.Computer.Network.DownloadFile( _
                         ftpHtml & strFile, LocalPathUnder(DocFolderPath & "\Temp\Exercises", strFile), _
                         wID, wPassword)
                '↑キャンセルボタンが押されるとその時点の１件のみ処理をキャンセル
                If BackgroundWorker1.CancellationPending = True Then
                    e.Cancel = True        'キャンセル処理受付
                    Exit Sub
                End If
                ' Passes the running count, not a percentage. With 40 lines, the values run from 1
                ' to 40.
                BackgroundWorker1.ReportProgress(i)    'ReportProgress毎にProgressChanged実行
                ' Pauses 100 ms between files.
                System.Threading.Thread.Sleep(100)
            Next
            'タイトル
            For Each strFile In colTitle
                My.Computer.Network.DownloadFile( _
                     ftpHtml2 & strFile, LocalPathUnder(DocFolderPath & "\Temp\Title", strFile), _
                     wID, wPassword)
                '↑キャンセルボタンが押されるとその時点の１件のみ処理をキャンセル
                If BackgroundWorker1.CancellationPending = True Then
                    e.Cancel = True        'キャンセル処理受付
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            IsError = True
            ' Marking the run as cancelled makes the completion handler skip the copy into the
            ' document folder.
            e.Cancel = True        'キャンセル処理受付
        End Try
    End Sub

    ''' <summary>
    ''' Builds the full target path and throws IOException unless it stays under baseDir. With
    ''' baseDir C:\D\Temp\Exercises, "/a/b.txt" resolves to C:\D\Temp\Exercises\a\b.txt and is
    ''' returned. "/../x" resolves to C:\D\Temp\x and throws, which the worker's Catch turns into
    ''' the error path.
    ''' </summary>
    Private Shared Function LocalPathUnder(ByVal baseDir As String, ByVal relativeName As String) As String
        ' The trailing separator stops a sibling folder such as Exercises2 from matching the
        ' prefix. The ordinal, case-insensitive match suits Windows paths.
        Dim fullBase As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullTarget As String = Path.GetFullPath(baseDir & relativeName)
        If Not fullTarget.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Invalid file name: " & relativeName)
        End If
        Return fullTarget
    End Function

#End Region

#Region " ProgressChanged "

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ProBar.Value = e.ProgressPercentage()
        ' colLine is a 1-based Collection, so progress value i names the file that has just been
        ' fetched. The value is a count, not a percent; it stays within 1..lineCount because
        ' ProBar.Maximum is lineCount.
        lblPro.Text = colLine(e.ProgressPercentage) & fMessage.StringWord(426)
    End Sub

#End Region

#Region " RunWorkerCompleted "

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        lblPro.Text = ""
        My.Computer.FileSystem.DeleteFile(fName)    ' 演習問題問題一覧リスト削除 
        If e.Cancelled Then
            'キャンセル
            If IsError Then
                MessageBox.Show(fMessage.StringWord(434), fMessage.StringDisplay(43))          ' エラー
            Else
                ' 処理中キャンセル
                MessageBox.Show(fMessage.StringWord(428), fMessage.StringDisplay(43))        ' キャンセル
            End If
        Else
            ' ファイル後始末
            lblPro.Text = fMessage.StringWord(430)
            ' Overwrite is True, so the files in Temp\Exercises and Temp\Title replace files of
            ' the same name under DocFolderPath.
            My.Computer.FileSystem.CopyDirectory(DocFolderPath & "\Temp", DocFolderPath, True)
            ' 取得し直し完了
            MessageBox.Show(fMessage.StringWord(429), fMessage.StringDisplay(43))    '実行完了
            Dim iVer As Integer
            ' A sample download records version 1, and any other download records Tag.
            If ePathName = "/pathsamp.txt" Then
                iVer = 1
            Else
                iVer = Tag
            End If
            My.Settings.ExercisesVersion = iVer
        End If
        lblPro.Text = fMessage.StringWord(431)      'Deleting Temporary File...
        ' Temp is removed in every outcome, after any copy has been done.
        My.Computer.FileSystem.DeleteDirectory(DocFolderPath & "\Temp", FileIO.DeleteDirectoryOption.DeleteAllContents)
        ' Must be set before Close, or FormClosing would prompt again.
        IsComplete = True
        Me.Close()
    End Sub

#End Region

#Region " Form Event "

    Private Sub frmDownload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If IsComplete = True Then Exit Sub
        If MessageBox.Show(fMessage.StringWord(432), fMessage.StringDisplay(43), _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' If the user answers Yes while the worker is busy, a cancel is requested and this
            ' close is refused. The completion handler closes the form later.
            If BackgroundWorker1.IsBusy = True Then
                'キャンセル中
                BackgroundWorker1.CancelAsync() 'キャンセル処理受付要求
                e.Cancel = True        'キャンセル処理受付
            Else
                Exit Sub
            End If
        Else
            ' Answering No keeps the form open.
            e.Cancel = True
        End If
    End Sub

    Private Sub frmDownload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ProBar.Visible = False    'Progress非表示
        With fMessage
            lblPro.Text = .StringWord(433)  '"Initial processing... Please press Download button after a while…"
            btnDL.Text = .StringDisplay(44) '"Download"
            Me.Text = .StringDisplay(46)    'Download Exercises
        End With
        rbtAll.Checked = True
        ' タイトルリスト
        My.Computer.Network.DownloadFile(ftpFol & "/pathtitle.txt", DocFolderPath & "\pathtitle.txt", wID, wPassword)
        ' The title list is fetched during Load, so the form waits for it before it appears.
        Dim f As New StreamReader(DocFolderPath & "\pathtitle.txt", System.Text.Encoding.Default)
        While Not f.EndOfStream
            colTitle.Add(f.ReadLine)
        End While
        f.Close()
        ' Only the in-memory colTitle is kept, and the downloaded list file is removed.
        My.Computer.FileSystem.DeleteFile(DocFolderPath & "\pathtitle.txt")
    End Sub

#End Region

End Class
