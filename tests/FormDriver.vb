''' <summary>Drives frmMain as a user would, past the modal folder dialog.</summary>
Module FormDriver
    ''' <summary>A frmMain created and shown as the program shows its main form.</summary>
    Function OpenForm() As frmMain
        Dim form As New frmMain
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Clicks a Set folder button with the dialog's folder preset, and closes the dialog once it
    ''' is open; the handlers read FolderSelector.SelectedPath.
    ''' </summary>
    Sub ChooseFolder(ByVal form As frmMain, ByVal button As Button, ByVal folder As String)
        form.FolderSelector.SelectedPath = folder
        CloseNextDialog()
        button.PerformClick()
    End Sub

    ''' <summary>Closes the dialog or message box that opens next.</summary>
    Sub CloseNextDialog()
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    closer.Stop()
                                    Application.OpenForms(Application.OpenForms.Count - 1).Close()
                                End Sub
        closer.Start()
    End Sub

    ''' <summary>A game folder holding CONTENT\T3\StaticMeshes and CONTENT\T3\Textures.</summary>
    Function MakeGameFolder() As String
        Dim game As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(game, "CONTENT", "T3", "StaticMeshes"))
        Directory.CreateDirectory(Path.Combine(game, "CONTENT", "T3", "Textures"))
        Return game
    End Function
End Module
