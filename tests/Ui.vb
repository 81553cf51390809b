''' <summary>
''' Drives the window as a user would: opens it as the start does, drops files on it, and closes
''' the modal dialogs and message boxes that it shows.
''' </summary>
Module Ui

    Friend Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Function Settings() As Global.Codes_i.My.MySettings
        Return Global.Codes_i.My.MySettings.Default
    End Function

    ''' <summary>
    ''' Removes this run's saved settings, so that the next save is a first one, and reloads. Only
    ''' under the temporary XDG_DATA_HOME that the test command sets.
    ''' </summary>
    Sub ForgetSavedSettings()
        Dim root As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Assert.StartsWith(System.IO.Path.GetTempPath(), root)
        For Each saved As String In Directory.GetFiles(root, "user.config", SearchOption.AllDirectories)
            File.Delete(saved)
        Next
        Settings().Reload()
    End Sub

    Function Open() As Global.Codes_i.Codes_i
        Dim f As New Global.Codes_i.Codes_i()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Runs act; each modal form that it opens is handed once to onModal, which closes it.</summary>
    Sub WhileModal(ByVal act As Action, ByVal onModal As Action(Of Form))
        Dim seen As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If fm.Modal AndAlso seen.Add(fm) Then onModal(fm)
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
    End Sub

    ''' <summary>Runs act and returns the text of each message box that it shows, closed with OK.</summary>
    Function Messages(ByVal act As Action) As List(Of String)
        Dim texts As New List(Of String)
        WhileModal(act, Sub(fm)
                            texts.Add(CStr(fm.GetType().GetField("msgbox_text", Hidden).GetValue(fm)))
                            fm.Close()
                        End Sub)
        Return texts
    End Function

    Sub Drop(ByVal target As Control, ByVal ParamArray paths() As String)
        Raise(target, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onEvent, Hidden).Invoke(target, New Object() {e})
    End Sub

    Function NewFolder() As String
        Dim folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Writes the lines, each ended by CRLF, to folder/name in enc; returns the path.</summary>
    Function Write(ByVal folder As String, ByVal name As String, ByVal enc As Encoding, ByVal ParamArray lines() As String) As String
        Dim path As String = System.IO.Path.Combine(folder, name)
        File.WriteAllBytes(path, enc.GetBytes(String.Join(vbCrLf, lines) & vbCrLf))
        Return path
    End Function

    Function Items(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray()
    End Function

End Module
