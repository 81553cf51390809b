''' <summary>
''' Checks that the window opens with the last saved words and file list, and that closing it stores
''' them: SearchStrings as typed and Files with a CRLF after each path. ForgetSavedSettings first
''' deletes earlier saves, so this close is a first save, and that save must still keep the default
''' FileNameFilter.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheLastSessionAndCloseSavesItForTheNextStart()
        ForgetSavedSettings()
        Settings().SearchStrings = "foo" & vbCrLf & "bar"
        Settings().Files = "/src/a.vb" & vbCrLf & "/src/b.cs" & vbCrLf

        Dim f = Open()
        Assert.Equal({"foo", "bar"}, f.txtWords.Lines)
        Assert.Equal({"/src/a.vb", "/src/b.cs"}, Items(f.lbxFiles))

        f.txtWords.Text = "baz"
        f.lbxFiles.Items.Add("/src/c.vb")
        f.Close()
        Assert.Equal("baz", Settings().SearchStrings)
        Assert.Equal("/src/a.vb" & vbCrLf & "/src/b.cs" & vbCrLf & "/src/c.vb" & vbCrLf, Settings().Files)

        ' The next start reads what the close saved, the never assigned default filter too.
        Settings().Reload()
        Dim nextStart = Open()
        Assert.Equal("baz", nextStart.txtWords.Text)
        Assert.Equal({"/src/a.vb", "/src/b.cs", "/src/c.vb"}, Items(nextStart.lbxFiles))
        Assert.Equal("cs,vb", Settings().FileNameFilter)
        nextStart.Close()
    End Sub

End Class
