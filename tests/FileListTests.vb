Public Class FileListTests

    ''' <summary>A folder tree whose filter matches are returned in the order the list shows them.</summary>
    Private Shared Function SourceTree(ByRef rootFolder As String) As String()
        Dim root As String = NewFolder()
        rootFolder = root
        Directory.CreateDirectory(System.IO.Path.Combine(root, "sub", "deeper"))
        For Each name As String In {"b.vb", "A.CS", "d.txt", "e.vbx", "sub/c.Vb", "sub/deeper/f.cs", "sub/g.csv"}
            File.WriteAllText(System.IO.Path.Combine(root, name), "x")
        Next
        Return {"A.CS", "b.vb", "sub/c.Vb", "sub/deeper/f.cs"}.Select(Function(n) System.IO.Path.Combine(root, n)).ToArray()
    End Function

    <Fact>
    Public Sub FolderChosenInTheDialogListsTheFilesThatTheFilterMatchesSorted()
        Settings().FileNameFilter = "cs,vb"
        Dim root As String = Nothing
        Dim expected = SourceTree(root)
        Dim f = Open()

        WhileModal(Sub() f.cmdBaseFolderPath.PerformClick(),
                   Sub(fm)
                       Dim owner = fm.GetType().GetField("owner", Hidden).GetValue(fm)
                       CType(owner, FolderBrowserDialog).SelectedPath = root
                       fm.DialogResult = DialogResult.OK
                   End Sub)

        Assert.Equal(expected, Items(f.lbxFiles))
        Assert.Equal("4", f.lblTotalFileCount.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub DropOnTheWindowOrTheListReplacesTheListWithFoldersFilesAndNoMissingPaths()
        Settings().FileNameFilter = "cs,vb"
        Dim root As String = Nothing
        Dim expected = SourceTree(root)
        Dim notes As String = System.IO.Path.Combine(NewFolder(), "notes.txt")
        File.WriteAllText(notes, "x")
        Dim f = Open()
        f.lbxFiles.Items.Add("/old/entry.vb")

        Drop(f, root, notes, "/no/such/path.vb")
        Assert.Equal(expected.Concat({notes}), Items(f.lbxFiles))
        Assert.Equal("5", f.lblTotalFileCount.Text)

        Drop(f.lbxFiles, notes)
        Assert.Equal({notes}, Items(f.lbxFiles))
        Assert.Equal("1", f.lblTotalFileCount.Text)

        ' Only files and folders may be dragged in.
        For Each target As Control In {f, f.lbxFiles}
            Dim files As New DragEventArgs(New DataObject(DataFormats.FileDrop, {notes}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
            Raise(target, "OnDragEnter", files)
            Assert.Equal(DragDropEffects.Copy, files.Effect)
            Dim text As New DragEventArgs(New DataObject(DataFormats.Text, "notes"), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy)
            Raise(target, "OnDragEnter", text)
            Assert.Equal(DragDropEffects.None, text.Effect)
        Next
        f.Close()
    End Sub

End Class
