' Lets the user build a list of source files and search them line by line for several words at
' once. Files come from a folder dialog or from drops on the form or list; getFileNames replaces
' the list, expanding each folder through GetFilesMostDeep, which keeps only names whose extension
' is in the FileNameFilter setting. execWordSearch then passes every listed path to
' wordSearch_parFile, which guesses the text encoding with GetCode and adds one grid row per
' matching word and line. Double-clicking a row opens the file in the configured editor, and the
' list and search words are saved in settings on closing and restored on load.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class Codes_i

    ''' <summary>
    ''' The chosen folder is wrapped in a one-element array so it goes through the same getFileNames
    ''' path as a drop; cancelling the dialog leaves the list as it was.
    ''' </summary>
    Private Sub cmdBaseFolderPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBaseFolderPath.Click
        Dim aryTmp(0) As String
        ' ダイアログを作成する。
        Dim dialog As New FolderBrowserDialog

        dialog.ShowNewFolderButton = False '新規作成ボタンは無効にする。
        dialog.Description = "ソースコード検索の基点フォルダを指定してください。"

        ' ダイアログを表示する。
        If dialog.ShowDialog() = DialogResult.OK Then

            ' [OK]を押したら処理を継続する。
            aryTmp(0) = dialog.SelectedPath

            ' ファイル一覧取得
            getFileNames(aryTmp)

        End If

    End Sub

    ''' <summary>
    ''' Setting Copy is what lets the DragDrop handler run; with None the drop is refused. The list
    ''' box has its own pair of handlers because a control lying over the form receives its own drag
    ''' events.
    ''' </summary>
    Private Sub Codes_i_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            '  ドラッグされたデータがファイルやフォルダならコピー可
            e.Effect = DragDropEffects.Copy
        Else
            '  ファイルやフォルダ以外は受け入れない
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub lbxFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbxFiles.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            '  ドラッグされたデータがファイルやフォルダならコピー可
            e.Effect = DragDropEffects.Copy
        Else
            '  ファイルやフォルダ以外は受け入れない
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' The dropped paths can mix files and folders; getFileNames sorts that out and replaces the
    ''' current list.
    ''' </summary>
    Private Sub Codes_i_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        ' ドラッグ＆ドロップされたファイル名の取り出し（e.Dataに、ファイル名の配列が渡される）
        Dim sFileNames() As String = _
        CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        getFileNames(sFileNames)

    End Sub

    Private Sub lbxFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbxFiles.DragDrop

        ' ドラッグ＆ドロップされたファイル名の取り出し（e.Dataに、ファイル名の配列が渡される）
        Dim sFileNames() As String = _
        CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        getFileNames(sFileNames)

    End Sub

    ''' <summary>
    ''' Rebuilds lbxFiles from scratch, so each drop or folder choice replaces the list rather than
    ''' adding to it. A folder is expanded to every filtered file beneath it, while a file path is
    ''' listed as given, without the extension filter. The total label then shows the new count.
    ''' </summary>
    Private Sub getFileNames(ByVal sFileNames() As String)

        Dim i As Integer
        Dim sFileName As String
        Dim index As Integer

        ' リストをクリア
        Me.lbxFiles.Items.Clear()

        ' ドラッグ＆ドロップされたファイルに対し、
        For i = 0 To sFileNames.Length - 1

            ' 必要なファイルのパスを取得
            Dim aryFileName(0) As String
            aryFileName(0) = ""

            ' ディレクトリであれば
            If System.IO.Directory.Exists(sFileNames(i)) Then

                ' 最も深い階層のファイル名を取得する
                ' A folder that can't be read keeps the one empty name, so nothing is added for it.
                Try
                    aryFileName = GetFilesMostDeep(sFileNames(i))
                Catch ex As UnauthorizedAccessException
                End Try

            Else
                'ファイルの場合はそれをそのまま採用する
                aryFileName(0) = sFileNames(i)

            End If

            ' ファイル名を取り出して一覧にセット
            Dim j As Integer
            ' Only paths that exist as files are listed, and always by full path, which
            ' wordSearch_parFile later needs to open them.
            For j = 0 To aryFileName.Length - 1
                If System.IO.File.Exists(aryFileName(j)) Then

                    index = aryFileName(j).LastIndexOf("\")
                    If index > -1 And index <= aryFileName(j).Length - 1 Then
                        sFileName = aryFileName(j).Substring(index + 1)
                    Else
                        sFileName = aryFileName(j)
                    End If

                    ' リストに追加
                    Me.lbxFiles.Items.Add(aryFileName(j))

                End If

            Next

        Next

        ' ファイル合計カウント
        Me.lblTotalFileCount.Text = lbxFiles.Items.Count

    End Sub

    ''' <summary>
    ''' 最も深い階層のファイル名を取得する
    ''' </summary>
    ''' <param name="stRootPath">検索するパス</param>
    ''' <param name="stPattern">検索パターン</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetFilesMostDeep(ByVal stRootPath As String, Optional ByVal stPattern As String = "") As String()
        'オブジェクトの生成
        Dim ary As New ArrayList 'リスト
        '配列としてファイル名を取得する
        Dim aryFiles As String()
        '結果を返すためのオブジェクトの作成
        Dim results As String()
        'カンマで分割した文字列を入れる配列
        Dim aryDelimiter As String()
        Dim i As Integer
        Dim j As Integer
        'ROOTのパスを正規表現に使える形式に 大文字小文字を無視
        Dim str As String
        Dim re As System.Text.RegularExpressions.Regex
        ' The setting is split at commas, and each piece is used as the text after the last dot in
        ' the pattern built below.
        Dim stPatAll As String = My.Settings.FileNameFilter

        aryDelimiter = stPatAll.Split(",")

        str = ""
        For i = 0 To aryDelimiter.Length - 1
            ' Each entry is added in lower and upper case; for "vb,cs" str becomes "vb|VB|cs|CS|",
            ' and the final bar is cut off below. Entries are not escaped, so their characters
            ' keep their regex meaning. An empty setting leaves "|", a pattern that matches only
            ' paths ending in a dot.
            str = str & aryDelimiter(i).ToLower & "|"
            str = str & aryDelimiter(i).ToUpper & "|"
        Next

        str = str.Substring(0, str.Length - 1)

        ' The pattern runs against the full path, needs at least one character before the last
        ' dot, and is anchored at the end, so "a.vb" matches but "a.vbx" does not.
        re = New System.Text.RegularExpressions.Regex(".+\.(" & str & ")$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        'パターンを指定してディレクトリと、その中のファイルを取得
        If 0 < stPattern.Length Then
            ' A non-empty stPattern narrows GetFiles by wildcard first, and the regex still
            ' applies on top; getFileNames always calls with the default empty pattern.
            For Each stfileName As String In System.IO.Directory.GetFiles(stRootPath, stPattern)
                If re.Match(stfileName).Success Then ary.Add(stfileName)
            Next
        Else
            For Each stfileName As String In System.IO.Directory.GetFiles(stRootPath)
                If re.Match(stfileName).Success Then ary.Add(stfileName)
            Next
        End If

        '再帰処理で更にサブディレクトリへ移行している
        For Each stDir As String In System.IO.Directory.GetDirectories(stRootPath)
            ' 読めないサブディレクトリは飛ばす
            Try
                ' Files at every level are collected: the root's matches first, then each
                ' subfolder's recursively. A subfolder that denies access is skipped, but an
                ' unreadable root throws to the caller.
                aryFiles = GetFilesMostDeep(stDir, stPattern)
            Catch ex As UnauthorizedAccessException
                Continue For
            End Try

            If Not aryFiles Is Nothing Then
                ary.AddRange(aryFiles)
            End If
        Next


        ' With nothing found, ReDim to -1 gives a zero-length array rather than Nothing.
        ReDim results(ary.Count - 1)
        ' Sorting the merged list at each level leaves the final result sorted as a whole by full
        ' path.
        ary.Sort()
        For j = 0 To ary.Count - 1
            results(j) = ary(j).ToString
        Next

        Return results

    End Function

    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click

        execWordSearch()

    End Sub

    ''' <summary>
    ''' Validates input, locks the controls, clears the grid, and searches each listed file in list
    ''' order on the UI thread. An empty line in the words box becomes an empty word, which
    ''' wordSearch_parFile skips.
    ''' </summary>
    Private Sub execWordSearch()

        ' 検索ワード分割
        Dim wordArray() As String
        ' Split at LF, so LF and CRLF text alike give one word per line. The CR that CRLF leaves at
        ' the end of a piece is removed by the loop below.
        wordArray = txtWords.Text.Split(vbLf)
        Dim i As Integer
        For i = 0 To wordArray.Length - 1
            wordArray(i) = wordArray(i).Replace(vbLf, "").Replace(vbCr, "")
        Next

        ' The check is on the whole text, so text of only whitespace is refused, but a mix of
        ' blank and real lines passes.
        If txtWords.Text.Trim().Length = 0 Then
            MessageBox.Show("検索ワードを入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        If lbxFiles.Items.Count = 0 Then
            MessageBox.Show("コードファイルを指定して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' EXECボタン無効化
        Me.cmdExec.Enabled = False
        ' Locked so the list and words cannot change while the loop below reads them.
        Me.lbxFiles.Enabled = False
        Me.txtWords.Enabled = False

        ' リストクリア
        Me.dgvList.Rows.Clear()

        ' ファイル合計カウント
        Me.lblTotalFileCount.Text = lbxFiles.Items.Count

        ' ファイル毎に検索
        Dim j As Integer
        For j = 0 To lbxFiles.Items.Count - 1
            ' カレントファイルカウント
            lblCurrentFileCount.Text = (j + 1).ToString() '1オリジン

            ' The loop runs on the UI thread, so without Refresh the file and line counters would
            ' not repaint until the search ends.
            Me.Refresh()

            wordSearch_parFile(lbxFiles.Items(j).ToString(), wordArray)

        Next

        ' EXECボタン有効化
        Me.cmdExec.Enabled = True
        Me.lbxFiles.Enabled = True
        Me.txtWords.Enabled = True
        ' Progress labels are blanked; the total count stays.
        Me.lblRowCount.Text = ""
        Me.lblCurrentFileCount.Text = ""

        MessageBox.Show("ワード検索を終了しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Reads one file and adds a grid row for every line and word that match, ignoring case. The
    ''' bytes are read once to guess the encoding, then the file is reopened as text with that
    ''' encoding, falling back to the system default when GetCode gives Nothing.
    ''' </summary>
    Private Sub wordSearch_parFile(ByVal path As String, ByVal words() As String)

        ' ファイル名だけ抽出
        Dim filename As String
        ' Keeps the text after the last directory separator. With none, LastIndexOf gives -1 and the
        ' whole path is kept.
        filename = Strings.Right(path, path.Length - path.LastIndexOf(System.IO.Path.DirectorySeparatorChar) - 1)

        ' ファイルの存在チェック
        If System.IO.File.Exists(path) = False Then
            MessageBox.Show("「" & path & "」が見つかりません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Only this file is skipped; execWordSearch goes on with the next one.
            Exit Sub
        End If

        ' ファイルから情報を読み込む

        'エンコードを判定
        Dim fs As New System.IO.FileStream(path, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        ' The buffer is sized to the whole file; an empty file gives a zero-length array, and a
        ' length past the Integer range makes CInt throw.
        Dim ar(CInt(fs.Length - 1)) As Byte
        fs.Read(ar, 0, ar.Length)
        fs.Close()

        Dim enc As System.Text.Encoding = GetCode(ar)
        ' 判定できない場合はシステム既定のエンコードで読む
        If enc Is Nothing Then enc = System.Text.Encoding.Default

        Dim srFile As New System.IO.StreamReader(path, enc)
        Dim i, rowCount As Integer
        Dim st As String
        Dim tmp As String
        rowCount = 0

        While True

            ' Counting before ReadLine makes rowCount the 1-based number of the line just read; at
            ' the end it is one past the last line.
            rowCount += 1

            '1行読み込み
            st = srFile.ReadLine

            If rowCount Mod 10 = 0 Then
                Me.lblRowCount.Text = rowCount.ToString()
            End If

            ' 終端に達したら終了
            If st Is Nothing = True Then
                Exit While

            End If

            ' Both the line and each trimmed word are lowered, so "Foo" finds "FOO"; the grid
            ' still shows the original line, trimmed.
            tmp = st.ToLower()

            For i = 0 To words.Length - 1

                If words(i).Trim().Length = 0 Then Continue For

                ' Every word is tested separately, so a line holding two of the words adds two
                ' rows. The word column shows words(i) as entered, untrimmed.
                If tmp.IndexOf(words(i).ToLower().Trim()) >= 0 Then
                    dgvList.Rows.Add()
                    dgvList.Rows(dgvList.RowCount - 1).Cells("clmPath").Value = path
                    dgvList.Rows(dgvList.RowCount - 1).Cells("clmFileName").Value = filename
                    dgvList.Rows(dgvList.RowCount - 1).Cells("clmLineNo").Value = rowCount
                    dgvList.Rows(dgvList.RowCount - 1).Cells("clmWord").Value = words(i)
                    dgvList.Rows(dgvList.RowCount - 1).Cells("clmLineText").Value = st.Trim()
                End If

            Next

        End While

        srFile.Close()
        srFile.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the Config form modally; this form waits until it closes.
    ''' </summary>
    Private Sub cmdConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfig.Click

        Dim f As New Config
        f.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the file of the clicked row in the editor named by the EditorPath setting. The editor
    ''' is checked before the row, so a header double-click with no valid editor still shows the
    ''' warning.
    ''' </summary>
    Private Sub dgvList_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick

        Dim EditorPath As String = My.Settings.EditorPath
        EditorPath = EditorPath.Trim()

        If EditorPath.Length = 0 Or System.IO.File.Exists(EditorPath) = False Then
            MessageBox.Show("エディタが指定されていないか、存在が確認出来ません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' 見出し行のダブルクリックは無視する
        If e.RowIndex < 0 Then
            Return
        End If

        Dim hProcess As New System.Diagnostics.Process()
        hProcess.StartInfo.FileName = EditorPath
        ' The path is quoted so spaces in it survive, and a space follows the closing quote.
        hProcess.StartInfo.Arguments = """" & dgvList.Rows(e.RowIndex).Cells("clmPath").Value & """" & " "
        If My.Settings.EditorPath.ToLower.IndexOf("sakura.exe") > 0 Then
            hProcess.StartInfo.Arguments = "-Y=" & dgvList.Rows(e.RowIndex).Cells("clmLineNo").Value & " " & hProcess.StartInfo.Arguments
        End If
        hProcess.Start()
    End Sub

    ''' <summary>
    ''' Restores the search words and file list saved by Codes_i_FormClosing; paths are added as
    ''' stored, without checking that they still exist.
    ''' </summary>
    Private Sub Codes_i_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' 前回終了時の状態を復旧
        txtWords.Text = My.Settings.SearchStrings

        Dim filesList As String = My.Settings.Files
        Dim fileArray() As String
        ' Split at CR, as the list is saved with CRLF. The LF left at the front of each piece is
        ' removed below, and the empty piece after the final CRLF is skipped.
        fileArray = filesList.Split(vbCrLf)

        Dim i As Integer
        For i = 0 To fileArray.Length - 1
            If fileArray(i).Trim().Length = 0 Then Continue For
            ' リストに追加
            Me.lbxFiles.Items.Add(fileArray(i).Replace(vbLf, "").Replace(vbCr, ""))
        Next

    End Sub

    Private Sub Codes_i_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim filesList As String = ""

        My.Settings.SearchStrings = txtWords.Text

        Dim j As Integer
        For j = 0 To lbxFiles.Items.Count - 1
            ' Each path ends in CRLF, so an empty list saves an empty string; Codes_i_Load splits
            ' the same format back.
            filesList = filesList & lbxFiles.Items(j).ToString() & vbCrLf
        Next

        My.Settings.Files = filesList

        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Draws the 1-based row number in each row header. A negative ColumnIndex with a non-negative
    ''' RowIndex means a row header cell, so the column header row and corner cell keep default
    ''' painting.
    ''' </summary>
    Private Sub dgvList_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvList.CellPainting

        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            ' The default parts are painted first as background, then the number is drawn
            ' right-aligned in the cell shrunk by 2 pixels on each side; Handled stops the grid
            ' painting over it again.
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim rect As Rectangle = e.CellBounds
            rect.Inflate(-2, -2)

            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, rect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Guesses a byte buffer's text encoding in stages: control bytes and UTF-16 first, then plain
    ''' 7-bit ASCII, then ISO-2022-JP escape sequences, and last a score for each of Shift_JIS,
    ''' EUC-JP and UTF-8. Nothing means no guess, which wordSearch_parFile turns into the system
    ''' default. An empty buffer passes every stage and comes back as ASCII.
    ''' </summary>
    Public Shared Function GetCode(ByVal bytes() As Byte) As Encoding
        Dim len As Integer = bytes.Length
        Dim b1, b2, b3, b4 As Byte
        Dim except00 As Boolean = False
        Dim i, sjisCount, euc_jpCount, utf8Count As Integer

        '00があるか調べる
        For i = 0 To len - 1
            b1 = bytes(i)
            ' One such byte anywhere, with no UTF-16 pair found, makes the whole guess Nothing;
            ' for example 41 7F 42 returns Nothing.
            If b1 <= &H6 OrElse b1 = &H7F OrElse b1 = &HFF Then
                '0x00-0x06, 0x7F, 0xFFを調べる
                except00 = True
                ' The first 0x00 followed by a byte below 0x80 returns UTF-16 at once: big-endian
                ' when the 0x00 is at an even offset (00 41), else little-endian (41 00 42). i <
                ' len - 1 keeps bytes(i + 1) in range.
                If b1 = &H0 AndAlso i < len - 1 AndAlso bytes(i + 1) <= &H7F Then
                    'UnicodeBEかもしれない
                    If i Mod 2 = 0 Then Return Encoding.BigEndianUnicode
                    Return Encoding.Unicode
                End If
            End If
        Next

        If except00 Then
            'JIS, ASCII, SJIS, UTF-8以外の何か
            Return Nothing
        End If

        'ISO-2022-JP(JIS)を調べる
        Dim isJis As Boolean = True
        ' Any ESC (0x1B) or byte at or above 0x80 ends this scan; a buffer with neither is pure
        ' 7-bit text and returns ASCII.
        For i = 0 To len - 1
            b1 = bytes(i)

            '非ASCII文字があった時は、ISO-2022-JPではない
            If b1 = &H1B OrElse &H80 <= b1 AndAlso b1 <= &HFF Then
                isJis = False
                Exit For
            End If
        Next

        If isJis Then
            '非ASCII文字がなかった時は、すべてASCIIとみなす
            Return Encoding.ASCII
        End If

        ' Stops at len - 3 so bytes(i + 2) is in range; each recognised ESC sequence returns code
        ' page 50220 at once. An ESC with no recognised sequence falls through to the scoring
        ' below.
        For i = 0 To len - 3
            b1 = bytes(i)
            b2 = bytes(i + 1)
            b3 = bytes(i + 2)

            If b1 = &H1B Then
                If b2 = &H24 AndAlso b3 = &H40 Then
                    'JIS X 0208-1978
                    Return Encoding.GetEncoding(50220)
                ElseIf b2 = &H24 AndAlso b3 = &H42 Then
                    'JIS X 0208-1983
                    Return Encoding.GetEncoding(50220)
                ElseIf b2 = &H28 Then
                    If b3 = &H42 OrElse b3 = &H4A Then
                        'JIS X 0201-1976 Roman
                        Return Encoding.GetEncoding(50220)
                    End If
                End If
                If b2 = &H28 AndAlso b3 = &H49 Then
                    '半角カナ 
                    Return Encoding.GetEncoding(50220)
                ElseIf i < len - 3 Then
                    ' The four- and six-byte sequences read further ahead, so i < len - 3 and i <
                    ' len - 5 keep those reads in range.
                    b4 = bytes(i + 3)
                    If b2 = &H24 AndAlso b3 = &H28 AndAlso b4 = &H44 Then
                        'JIS X 0212-1990
                        Return Encoding.GetEncoding(50220)
                    ElseIf i < len - 5 AndAlso _
                        b2 = &H26 AndAlso b3 = &H40 AndAlso b4 = &H1B AndAlso _
                        bytes(i + 4) = &H24 AndAlso bytes(i + 5) = &H42 Then

                        'JIS X 0208 1990, 2000
                        Return Encoding.GetEncoding(50220)
                    End If
                End If
            End If
        Next

        'EUC-JPを調べる

        sjisCount = 0
        ' Each scan walks the buffer on its own, adds the byte length of every sequence that fits
        ' its encoding, and jumps past it; the largest total wins below.
        euc_jpCount = 0
        utf8Count = 0

        For i = 0 To len - 2
            b1 = bytes(i)
            b2 = bytes(i + 1)

            ' A lead byte in 0x81-0x9F or 0xE0-0xFC followed by a trail byte in 0x40-0x7E or
            ' 0x80-0xFC scores 2; incrementing i here together with the For step skips the trail
            ' byte.
            If (&H81 <= b1 AndAlso b1 <= &H9F OrElse &HE0 <= b1 AndAlso _
                b1 <= &HFC) AndAlso _
                (&H40 <= b2 AndAlso b2 <= &H7E OrElse &H80 <= b2 AndAlso _
                b2 <= &HFC) Then
                sjisCount = sjisCount + 2 '全角
                i = i + 1

            End If

        Next

        ' EUC-JP scores pairs in 0xA1-0xFE, 0x8E with a trail in 0xA1-0xDF, and three-byte 0x8F
        ' sequences; the three-byte test needs i < len - 2 so bytes(i + 2) exists.
        For i = 0 To len - 2
            b1 = bytes(i)
            b2 = bytes(i + 1)
            If (&HA1 <= b1 AndAlso b1 <= &HFE AndAlso _
                &HA1 <= b2 AndAlso b2 <= &HFE) OrElse _
                (b1 = &H8E AndAlso &HA1 <= b2 AndAlso b2 <= &HDF) Then
                '半角カナ

                euc_jpCount = euc_jpCount + 2
                i = i + 1

            ElseIf i < len - 2 Then
                b3 = bytes(i + 2)

                If b1 = &H8F AndAlso &HA1 <= b2 AndAlso _
                    b2 <= &HFE AndAlso &HA1 <= b3 AndAlso _
                    b3 <= &HFE Then 'JIS X 0212-1990 

                    euc_jpCount = euc_jpCount + 3
                    i = i + 2

                End If
            End If
        Next

        'UTF-8を調べる
        For i = 0 To len - 2
            ' Two-byte UTF-8 (lead 0xC0-0xDF) scores 2 and three-byte (lead 0xE0-0xEF) scores 3;
            ' ASCII and any other byte score nothing, so four-byte sequences are not counted.
            b1 = bytes(i)
            b2 = bytes(i + 1)
            If 0 <= b1 AndAlso b1 <= &H7F Then
                'ASCII
                Continue For

            ElseIf &HC0 <= b1 AndAlso b1 <= &HDF AndAlso &H80 <= b2 AndAlso b2 <= &HBF Then

                utf8Count = utf8Count + 2
                i = i + 1


            ElseIf i < len - 2 Then
                b3 = bytes(i + 2)

                If &HE0 <= b1 AndAlso b1 <= &HEF AndAlso &H80 <= b2 AndAlso b2 <= &HBF AndAlso &H80 <= b3 AndAlso b3 <= &HBF Then

                    utf8Count = utf8Count + 3
                    i = i + 2

                End If
            End If
        Next

        ' Only a strict maximum is chosen. For E3 81 82, Shift_JIS sees E3 81 as a pair and scores
        ' 2, EUC-JP scores 0, and UTF-8 scores 3, so UTF-8 wins.
        If euc_jpCount > sjisCount AndAlso euc_jpCount > utf8Count Then
            'EUC-JPと確定
            Return Encoding.GetEncoding(51932)

        ElseIf sjisCount > euc_jpCount AndAlso sjisCount > utf8Count Then
            'SJISと確定
            Return Encoding.GetEncoding(932)

        ElseIf utf8Count > euc_jpCount AndAlso utf8Count > sjisCount Then
            'UTF-8と確定
            Return Encoding.UTF8

        End If

        ' Ties, including all three scores at 0 as with an ESC that no sequence matched, give
        ' Nothing.
        Return Nothing
    End Function

End Class
