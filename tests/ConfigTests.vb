''' <summary>
''' Checks the settings dialog from the main window. Each round trip goes through Configure, which
''' records what the dialog showed, edits the fields and closes it. OK must update My.Settings at
''' once, so the next drop already uses the new filter. Cancel must leave the settings alone, and
''' the stored filter must survive the window's close and a reload.
''' </summary>
Public Class ConfigTests

    ''' <summary>Clicks 設定 and hands the dialog to use, which closes it; returns what it showed first.</summary>
    Private Shared Function Configure(ByVal f As Global.Codes_i.Codes_i, ByVal use As Action(Of Global.Codes_i.Config)) As String()
        Dim shown As String() = Nothing
        ' PerformClick blocks while the dialog is modal, and WhileModal's timer hands it over
        ' meanwhile, so shown is filled before Configure returns.
        WhileModal(Sub() f.cmdConfig.PerformClick(),
                   Sub(fm)
                       Dim dialog = CType(fm, Global.Codes_i.Config)
                       shown = {dialog.txtFileNameFilter.Text, dialog.txtEditorPath.Text}
                       use(dialog)
                   End Sub)
        Return shown
    End Function

    <Fact>
    Public Sub ConfigShowsTheSettingsAndOkStoresThemForTheNextListingAndStart()
        Settings().FileNameFilter = "cs,vb"
        Settings().EditorPath = "/usr/bin/editor"
        Dim folder As String = NewFolder()
        Write(folder, "a.vb", Encoding.ASCII, "x")
        ' Only b.txt matches the filter "txt" set below, so it is the one file the later drop may
        ' list.
        Dim matching As String = Write(folder, "b.txt", Encoding.ASCII, "x")
        Dim f = Open()

        Assert.Equal({"cs,vb", "/usr/bin/editor"}, Configure(f, Sub(dialog)
                                                                    dialog.txtFileNameFilter.Text = "txt"
                                                                    dialog.txtEditorPath.Text = "/opt/editor"
                                                                    dialog.cmdOK.PerformClick()
                                                                End Sub))
        Assert.Equal("txt", Settings().FileNameFilter)
        Assert.Equal("/opt/editor", Settings().EditorPath)
        Drop(f, folder)
        Assert.Equal({matching}, Items(f.lbxFiles))

        Assert.Equal({"txt", "/opt/editor"}, Configure(f, Sub(dialog)
                                                              dialog.txtFileNameFilter.Text = "vb"
                                                              dialog.txtEditorPath.Text = ""
                                                              dialog.cmdCancel.PerformClick()
                                                          End Sub))
        Assert.Equal("txt", Settings().FileNameFilter)
        Assert.Equal("/opt/editor", Settings().EditorPath)

        f.Close()
        ' Reload drops the in-memory values and reads what the close saved, so txt still being
        ' there shows the close wrote it.
        Settings().Reload()
        Assert.Equal("txt", Settings().FileNameFilter)
    End Sub

End Class
