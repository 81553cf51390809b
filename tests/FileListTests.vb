''' <summary>
''' Checks how files reach the list: through the folder dialog, by a drop on the window or on the
''' list, and with a folder that cannot be read. SourceTree builds a tree where the filter "cs,vb"
''' must match whole extensions regardless of case. Matches gives the expected full paths in the
''' list's order. chmod and seteuid call libc directly to lock a folder and to give up root rights
''' for the drop.
''' </summary>
Public Class FileListTests

    Private Declare Function chmod Lib "libc" (ByVal path As String, ByVal mode As Integer) As Integer
    Private Declare Function seteuid Lib "libc" (ByVal uid As Integer) As Integer

    ''' <summary>A folder tree of files that the filter "cs,vb" matches and files that it doesn't.</summary>
    Private Shared Function SourceTree() As String
        Dim root As String = NewFolder()
        Directory.CreateDirectory(System.IO.Path.Combine(root, "sub", "deeper"))
        ' e.vbx and g.csv check that an extension that only starts with a filter entry does not
        ' match; A.CS and c.Vb check that case is ignored.
        For Each name As String In {"b.vb", "A.CS", "d.txt", "e.vbx", "sub/c.Vb", "sub/deeper/f.cs", "sub/g.csv"}
            Write(root, name, Encoding.ASCII, "x")
        Next
        Return root
    End Function

    ''' <summary>The matches in SourceTree, in the order the list shows them.</summary>
    Private Shared Function Matches(ByVal root As String) As String()
        ' Root files come before those in sub and sub/deeper, and A.CS comes before b.vb.
        Return {"A.CS", "b.vb", "sub/c.Vb", "sub/deeper/f.cs"}.Select(Function(n) System.IO.Path.Combine(root, n)).ToArray()
    End Function

    <Fact>
    Public Sub FolderChosenInTheDialogListsTheFilesThatTheFilterMatchesSorted()
        Settings().FileNameFilter = "cs,vb"
        Dim root As String = SourceTree()
        Dim f = Open()

        WhileModal(Sub() f.cmdBaseFolderPath.PerformClick(),
                   Sub(fm)
                       ' The modal form found is the one behind the FolderBrowserDialog; its
                       ' private owner field leads back to the dialog, so the path can be set as
                       ' if the user chose it.
                       Dim owner = fm.GetType().GetField("owner", Hidden).GetValue(fm)
                       CType(owner, FolderBrowserDialog).SelectedPath = root
                       fm.DialogResult = DialogResult.OK
                   End Sub)

        Assert.Equal(Matches(root), Items(f.lbxFiles))
        Assert.Equal("4", f.lblTotalFileCount.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub DropOnTheWindowOrTheListReplacesTheListWithFoldersFilesAndNoMissingPaths()
        Settings().FileNameFilter = "cs,vb"
        Dim root As String = SourceTree()
        Dim notes As String = Write(NewFolder(), "notes.txt", Encoding.ASCII, "x")
        Dim f = Open()
        f.lbxFiles.Items.Add("/old/entry.vb")

        Drop(f, root, notes, "/no/such/path.vb")
        ' The old entry is gone and the missing path is left out. notes.txt is listed although
        ' .txt is not in the filter, because only files inside dropped folders are filtered.
        Assert.Equal(Matches(root).Concat({notes}), Items(f.lbxFiles))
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

    <Fact>
    Public Sub AFolderThatCannotBeReadIsLeftOutAndTheRestIsListed()
        Settings().FileNameFilter = "cs,vb"
        Dim root As String = SourceTree()
        Dim locked As String = System.IO.Path.Combine(root, "sub", "deeper")
        ' Mode 0 takes every right away from sub/deeper, so f.cs must be left out while the other
        ' three matches stay.
        Assert.Equal(0, chmod(locked, 0))
        Dim f = Open()

        ' As root, the folder can be read only by another user, so the drop is made as nobody.
        Dim asRoot As Boolean = seteuid(65534) = 0
        Try
            Drop(f, root, locked)
        Finally
            ' Rights go back to root even if the drop throws, so later tests keep their access to
            ' the temporary folders.
            If asRoot Then seteuid(0)
        End Try

        Assert.Equal(Matches(root).Take(3), Items(f.lbxFiles))
        f.Close()
    End Sub

End Class
