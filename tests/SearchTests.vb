''' <summary>
''' Checks the word search and its helpers. Files in Shift_JIS, EUC-JP and UTF-8 are searched for
''' each line of txtWords. Rows flattens the grid into its five shown columns, so a whole result
''' compares at once. Further tests cover the warning messages, the row numbers drawn in the row
''' headers, and the encoding GetCode picks for raw bytes.
''' </summary>
Public Class SearchTests

    ''' <summary>
    ''' The message shown when a search ends, expected after a missing-file warning too.
    ''' </summary>
    Private Const Done As String = "ワード検索を終了しました。"

    Private Shared Function Rows(ByVal grid As DataGridView) As String()()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) {"clmPath", "clmFileName", "clmLineNo", "clmWord", "clmLineText"}.Select(Function(c) CStr(r.Cells(c).Value)).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub SearchGivesARowForEachWordInEachLineOfFilesInSeveralEncodings()
        Dim folder As String = NewFolder()
        Dim sjis = Write(folder, "sjis.vb", Encoding.GetEncoding(932), "' 日本語のコメント", "Dim foo As String ' 検索", "  bar = foo  ")
        Dim euc = Write(folder, "euc.cs", Encoding.GetEncoding(51932), "// 日本語", "var x = BAR; // 検索")
        Dim cafe = Write(folder, "cafe.vb", New UTF8Encoding(False), "' café", "Foo café")
        Dim f = Open()
        Drop(f, sjis, euc, cafe)
        ' LF and CRLF both split words, and Bar must find both bar and BAR, so the match ignores
        ' case.
        f.txtWords.Text = "foo" & vbLf & "Bar" & vbCrLf & "検索"

        Assert.Equal({Done}, Messages(Sub() f.cmdExec.PerformClick()))

        ' cafe.vb ties between EUC-JP and UTF-8, so it is read with the system's default encoding.
        Dim cafeLine As String = File.ReadAllLines(cafe, Encoding.Default)(1).Trim()
        ' Rows come file by file in drop order, then line by line, then in the order the words
        ' were typed. Line numbers start at 1, and the line text is trimmed, as "  bar = foo  "
        ' shows.
        Assert.Equal({
            New String() {sjis, "sjis.vb", "2", "foo", "Dim foo As String ' 検索"},
            New String() {sjis, "sjis.vb", "2", "検索", "Dim foo As String ' 検索"},
            New String() {sjis, "sjis.vb", "3", "foo", "bar = foo"},
            New String() {sjis, "sjis.vb", "3", "Bar", "bar = foo"},
            New String() {euc, "euc.cs", "2", "Bar", "var x = BAR; // 検索"},
            New String() {euc, "euc.cs", "2", "検索", "var x = BAR; // 検索"},
            New String() {cafe, "cafe.vb", "2", "foo", cafeLine}}, Rows(f.dgvList))
        Assert.Equal("3", f.lblTotalFileCount.Text)
        ' When the search ends, the progress label is emptied and the inputs are enabled again.
        Assert.Equal("", f.lblCurrentFileCount.Text)
        Assert.True(f.cmdExec.Enabled AndAlso f.txtWords.Enabled AndAlso f.lbxFiles.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub SearchWarnsOfNoWordsNoFilesAndAListedFileThatIsGone()
        Dim gone As String = Write(NewFolder(), "gone.vb", Encoding.ASCII, "foo")
        Dim f = Open()
        Drop(f, gone)

        ' A space and an empty line count as no words at all.
        f.txtWords.Text = " " & vbLf
        Assert.Equal({"検索ワードを入力して下さい。"}, Messages(Sub() f.cmdExec.PerformClick()))

        f.txtWords.Text = "foo"
        File.Delete(gone)
        ' A file deleted after it was listed is reported by its full path and skipped, and the
        ' search still ends with the usual message.
        Assert.Equal({"「" & gone & "」が見つかりません。", Done}, Messages(Sub() f.cmdExec.PerformClick()))
        Assert.Equal(0, f.dgvList.RowCount)

        f.lbxFiles.Items.Clear()
        Assert.Equal({"コードファイルを指定して下さい。"}, Messages(Sub() f.cmdExec.PerformClick()))
        f.Close()
    End Sub

    <Fact>
    Public Sub RowHeadersShowRowNumbers()
        Dim f = Open()
        f.dgvList.Rows.Add(2)
        ' Column -1 is the row header; Inflate(-3, -3) keeps its border out of the sampled area.
        Dim header As Rectangle = f.dgvList.GetCellDisplayRectangle(-1, 1, False)
        header.Inflate(-3, -3)
        Dim picture As New Bitmap(f.dgvList.Width, f.dgvList.Height)
        f.dgvList.DrawToBitmap(picture, New Rectangle(Point.Empty, f.dgvList.Size))

        Dim inked As Integer = 0
        For x As Integer = header.Left To header.Right - 1
            For y As Integer = header.Top To header.Bottom - 1
                ' A brightness under 0.3 counts as ink, so any dark pixel inside the second row's
                ' header shows that a number was drawn.
                If picture.GetPixel(x, y).GetBrightness() < 0.3 Then inked += 1
            Next
        Next
        Assert.True(inked > 0, "no number drawn in the second row's header")
        f.Close()
    End Sub

    <Fact>
    Public Sub GetCodeTellsEachEncodingOrNothing()
        Dim japanese As String = "日本語のテキスト"
        ' Empty input and plain ASCII both give Encoding.ASCII itself, checked by reference.
        Assert.Same(Encoding.ASCII, Global.Codes_i.Codes_i.GetCode(New Byte() {}))
        Assert.Same(Encoding.ASCII, Global.Codes_i.Codes_i.GetCode(Encoding.ASCII.GetBytes("plain text")))
        Assert.Same(Encoding.Unicode, Global.Codes_i.Codes_i.GetCode(Encoding.Unicode.GetBytes("ab")))
        ' These bytes give Nothing rather than a guessed encoding.
        Assert.Null(Global.Codes_i.Codes_i.GetCode(New Byte() {&H41, &H7F, &H42}))
        For Each codePage As Integer In {50220, 932, 51932}
            Assert.Equal(codePage, Global.Codes_i.Codes_i.GetCode(Encoding.GetEncoding(codePage).GetBytes(japanese)).CodePage)
        Next
        Assert.Same(Encoding.UTF8, Global.Codes_i.Codes_i.GetCode(Encoding.UTF8.GetBytes(japanese)))
        ' café in UTF-8 gives Nothing, which is the tie that makes the first test read cafe.vb
        ' with the default encoding.
        Assert.Null(Global.Codes_i.Codes_i.GetCode(Encoding.UTF8.GetBytes("café")))
    End Sub

End Class
