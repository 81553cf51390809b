''' <summary>
''' Checks what a double click on a result row starts. Recorder writes a small shell script that
''' saves its arguments to a file, WindowWithAHit builds a window whose grid holds one hit, and
''' Started polls for that file. From the file the tests see which arguments the window passed: a -Y
''' line option when the editor is named sakura.exe, a warning for a missing editor, and no start
''' for a header cell.
''' </summary>
Public Class EditorTests

    ''' <summary>An editor of the test's own that writes each argument it gets on a line of name.args.</summary>
    Private Shared Function Recorder(ByVal name As String) As String
        Dim editor As String = System.IO.Path.Combine(NewFolder(), name)
        ' "$@" keeps a path with a space, as under "my sources", as one argument, and printf puts
        ' each argument on its own line.
        File.WriteAllText(editor, "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" > '" & editor & ".args'" & vbLf)
        Process.Start("chmod", "+x " & editor).WaitForExit()
        Return editor
    End Function

    Private Shared Function Started(ByVal editor As String, ByVal seconds As Integer) As String()
        Dim args As String = editor & ".args"
        Dim waited As Integer = 0
        ' Polls every 100 ms up to seconds × 10 times, so 10 seconds allows 100 waits. The
        ' redirect creates the file before printf writes to it, so an existing but empty file does
        ' not yet count.
        Do Until File.Exists(args) AndAlso New FileInfo(args).Length > 0 OrElse waited >= seconds * 10
            Threading.Thread.Sleep(100)
            waited += 1
        Loop
        ' A file that never appeared gives an empty array, which the header test takes as proof
        ' that no editor ran.
        Return If(File.Exists(args), File.ReadAllLines(args), New String() {})
    End Function

    ''' <summary>Searches a file under a folder with a space in its name; its hit is on line 2.</summary>
    Private Shared Function WindowWithAHit() As Global.Codes_i.Codes_i
        Dim folder As String = System.IO.Path.Combine(NewFolder(), "my sources")
        Directory.CreateDirectory(folder)
        Dim source As String = Write(folder, "a.vb", Encoding.ASCII, "x", "  hit here")
        Dim f = Open()
        Drop(f, source)
        f.txtWords.Text = "hit"
        Messages(Sub() f.cmdExec.PerformClick())
        Return f
    End Function

    <Fact>
    Public Sub DoubleClickOnAHitStartsSakuraAtItsLineWithTheQuotedPath()
        Dim f = WindowWithAHit()
        Dim editor = Recorder("sakura.exe")
        Settings().EditorPath = editor

        Raise(f.dgvList, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal({"-Y=2", CStr(f.dgvList.Rows(0).Cells("clmPath").Value)}, Started(editor, 10))
        f.Close()
    End Sub

    <Fact>
    Public Sub DoubleClickWarnsOfAMissingEditorIgnoresTheHeaderAndGivesOtherEditorsNoLine()
        Dim f = WindowWithAHit()
        Dim editor = Recorder("editor")

        Settings().EditorPath = editor & ".missing"
        Assert.Equal({"エディタが指定されていないか、存在が確認出来ません。"},
                     Messages(Sub() Raise(f.dgvList, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))))

        ' Mono's grid fails on a header cell before it raises the event, so the handler is called.
        Settings().EditorPath = editor
        Dim handler = f.GetType().GetMethod("dgvList_CellDoubleClick", Hidden)
        Assert.Empty(Messages(Sub() handler.Invoke(f, New Object() {f.dgvList, New DataGridViewCellEventArgs(0, -1)})))
        ' Only one second, 10 polls, is spent here, because the empty result is the expected one.
        Assert.Empty(Started(editor, 1))

        Raise(f.dgvList, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal({CStr(f.dgvList.Rows(0).Cells("clmPath").Value)}, Started(editor, 10))
        f.Close()
    End Sub

End Class
