''' <summary>
''' Tests folder browsing on frmMain. Choosing a game folder with cmdSetT3 lands the lists in
''' CONTENT\T3\StaticMeshes, where lstDirs shows subfolders and lstFiles shows only .tim files.
''' Selecting a folder descends into it, and cmdUpOne climbs back and is disabled at the top.
''' ConvertToContent is called by reflection to check which folder T3Dir ends on.
''' </summary>
Public Class BrowseTests
    <Fact>
    Public Sub SetT3FolderListsMeshesAndBrowsesDownAndUp()
        Dim game As String = MakeGameFolder()
        Dim meshes As String = Path.Combine(game, "CONTENT", "T3", "StaticMeshes")
        Directory.CreateDirectory(Path.Combine(meshes, "Crates", "Small"))
        File.WriteAllText(Path.Combine(meshes, "Crates", "box.tim"), "")
        ' notes.txt is here to show that lstFiles leaves out files other than .tim.
        File.WriteAllText(Path.Combine(meshes, "Crates", "notes.txt"), "")
        Dim form As frmMain = OpenForm()
        ChooseFolder(form, form.cmdSetT3, game)
        Assert.Equal(Color.DarkGreen, form.cmdSetT3.ForeColor)
        Assert.True(form.cmdAdd.Enabled And form.cmdRemove.Enabled And form.cmdClear.Enabled)
        Assert.Equal({"Crates"}, form.lstDirs.Items.Cast(Of String)())

        ' Setting SelectedIndex fires the selection handler, which moves into Crates.
        form.lstDirs.SelectedIndex = 0
        Assert.Equal({"Small"}, form.lstDirs.Items.Cast(Of String)())
        Assert.Equal({"box.tim"}, form.lstFiles.Items.Cast(Of String)())
        Assert.True(form.cmdUpOne.Enabled)

        form.cmdUpOne.PerformClick()
        Assert.Equal({"Crates"}, form.lstDirs.Items.Cast(Of String)())
        ' StaticMeshes itself holds no .tim file, so the file list is empty again.
        Assert.Empty(form.lstFiles.Items)
        Assert.False(form.cmdUpOne.Enabled)

        ' A folder that is gone when chosen shows the error message and lists nothing.
        Directory.Delete(Path.Combine(meshes, "Crates"), True)
        ' The timer is armed before the selection because the error message box is modal and would
        ' otherwise block the test.
        CloseNextDialog()
        form.lstDirs.SelectedIndex = 0
        Assert.Empty(form.lstDirs.Items)
        form.Close()
    End Sub

    <Fact>
    Public Sub ConvertToContentMovesDownToStaticMeshes()
        Dim form As New frmMain
        Dim convert = GetType(frmMain).GetMethod("ConvertToContent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Each pair is a starting folder and the folder T3Dir should end on; a folder already at
        ' StaticMeshes stays as it is.
        For Each pair In {({"C:\Game", "C:\Game\CONTENT\T3\StaticMeshes"}),
                          ({"C:\Game\CONTENT", "C:\Game\CONTENT\T3\StaticMeshes"}),
                          ({"C:\Game\CONTENT\T3", "C:\Game\CONTENT\T3\StaticMeshes"}),
                          ({"C:\Game\CONTENT\T3\StaticMeshes", "C:\Game\CONTENT\T3\StaticMeshes"})}
            form.T3Dir = pair(0)
            convert.Invoke(form, Nothing)
            Assert.Equal(pair(1), form.T3Dir)
        Next
    End Sub
End Class
