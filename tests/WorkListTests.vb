''' <summary>
''' Adding the only .tim file puts it on lstWork, records the current T3Dir in lstSelectedDirs and,
''' with both folders set, enables cmdConvert. Removing it empties both lists and disables
''' cmdConvert again. A second temporary game folder serves as the output folder.
''' </summary>
Public Class WorkListTests
    <Fact>
    Public Sub AddAndRemoveAMesh()
        Dim game As String = MakeGameFolder()
        File.WriteAllText(Path.Combine(game, "CONTENT", "T3", "StaticMeshes", "box.tim"), "")
        Dim form As frmMain = OpenForm()
        ChooseFolder(form, form.cmdSetT3, game)
        ChooseFolder(form, form.cmdSetOutput, MakeGameFolder())
        Assert.Equal(Color.DarkGreen, form.cmdSetOutput.ForeColor)

        form.lstFiles.SelectedIndex = 0
        form.cmdAdd.PerformClick()
        Assert.Equal({"box.tim"}, form.lstWork.Items.Cast(Of String)())
        Assert.Equal({form.T3Dir}, form.lstSelectedDirs)
        Assert.True(form.cmdConvert.Enabled)

        form.lstWork.SelectedIndex = 0
        form.cmdRemove.PerformClick()
        Assert.Empty(form.lstWork.Items)
        Assert.Empty(form.lstSelectedDirs)
        Assert.False(form.cmdConvert.Enabled)
        form.Close()
    End Sub
End Class
