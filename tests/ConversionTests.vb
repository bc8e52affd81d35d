''' <summary>
''' Runs whole conversions through frmMain's background worker into a fresh temporary output folder,
''' then checks the files and texture names that come out. The constructor writes two meshes whose
''' text already holds a MATERIALS{ } block, adds three .dds textures, sets both folders and puts
''' both meshes on the work list. Each test sets its options and calls Convert, which clicks
''' cmdConvert and pumps messages until WorkHorse stops. MapsIn reads a produced .3ds as ASCII, so
''' the null-terminated texture map names can be searched.
''' </summary>
Public Class ConversionTests
    Private ReadOnly Output As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly Form As frmMain

    ''' <summary>
    ''' Two meshes on the work list: crate names stonewall_01 and rock, wall names stonewall_02 and
    ''' a texture that the textures folder lacks. Crate's extension is upper case, as LoadFiles
    ''' accepts it.
    ''' </summary>
    Public Sub New()
        ' This context lets the worker's progress and completion events come back to the test
        ' thread when DoEvents pumps messages.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim game As String = MakeGameFolder()
        Dim meshes As String = Path.Combine(game, "CONTENT", "T3", "StaticMeshes")
        File.WriteAllLines(Path.Combine(meshes, "crate.TIM"), {"HEADER", "MATERIALS{", "0,""wall"",TMAP ""stonewall_01.bmp"",1", "1,""rock"",TMAP ""rock.bmp"",1", "}"})
        File.WriteAllLines(Path.Combine(meshes, "wall.tim"), {"HEADER", "MATERIALS{", "0,""wall"",TMAP ""stonewall_02.bmp"",1", "1,""gone"",TMAP ""missing.bmp"",1", "}"})
        For Each texture As String In {"stonewall_01", "stonewall_02", "rock"}
            File.WriteAllText(Path.Combine(game, "CONTENT", "T3", "Textures", texture & ".dds"), texture)
        Next
        Form = OpenForm()
        ChooseFolder(Form, Form.cmdSetT3, game)
        ChooseFolder(Form, Form.cmdSetOutput, Output)
        For Each mesh As String In {"crate.TIM", "wall.tim"}
            Form.lstFiles.SelectedItem = mesh
            Form.cmdAdd.PerformClick()
        Next
    End Sub

    Private Sub Convert(Optional ByVal cancel As Boolean = False)
        Form.cmdConvert.PerformClick()
        ' Cancel is clicked straight after the start, before any message is pumped.
        If cancel Then Form.cmdCancel.PerformClick()
        While Form.WorkHorse.IsBusy
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' One more pass handles messages still queued when the worker stops being busy.
        Application.DoEvents()
    End Sub

    Private Function MapsIn(ByVal name As String) As String
        Return Text.Encoding.ASCII.GetString(File.ReadAllBytes(Path.Combine(Output, name)))
    End Function

    <Fact>
    Public Sub SmartTruncationCopiesRenamesAndConverts()
        Form.optFormat.Text = "png"
        Convert()
        Assert.Contains("Could not find a texture file", Form.DebugText.Text)
        Assert.Contains("Done!", Form.DebugText.Text)
        Assert.Equal(100, Form.progWork.Value)
        ' Smart truncation cuts stonewall_01 and stonewall_02 both to stonewa. The second, from
        ' wall, gets 0 appended and becomes stonewa0. missing.bmp yields no copy.
        Assert.Equal({"crate.3ds", "rock.dds", "stonewa.dds", "stonewa0.dds", "wall.3ds"},
                     Directory.GetFiles(Output).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name))
        Assert.Equal("stonewall_02", File.ReadAllText(Path.Combine(Output, "stonewa0.dds")))
        ' The map names take the optFormat extension png, even though the copied textures stay
        ' .dds.
        Assert.Contains("stonewa.png" & vbNullChar, MapsIn("crate.3ds"))
        Assert.Contains("rock.png" & vbNullChar, MapsIn("crate.3ds"))
        Assert.Contains("stonewa0.png" & vbNullChar, MapsIn("wall.3ds"))
    End Sub

    <Fact>
    Public Sub NoFixKeepsNamesAndBmpAndReportsAConflict()
        ' With optNoFix the names stay whole and the maps keep bmp despite png. With overwrite
        ' off, an existing wall.3ds is kept and reported.
        Form.optNoFix.Checked = True
        Form.optFormat.Text = "png"
        Form.optOverwrite.Checked = False
        File.WriteAllText(Path.Combine(Output, "wall.3ds"), "older")
        Convert()
        Assert.Contains("Conflict in output dir: wall.3ds", Form.DebugText.Text)
        Assert.Equal("older", File.ReadAllText(Path.Combine(Output, "wall.3ds")))
        Assert.True(File.Exists(Path.Combine(Output, "stonewall_01.dds")))
        Assert.Contains("stonewall_01.bmp" & vbNullChar, MapsIn("crate.3ds"))
    End Sub

    <Fact>
    Public Sub ConvertAgainWhileRunningIsIgnored()
        ' This click starts the worker. The click inside Convert comes while it is busy and must
        ' not start a second run.
        Form.cmdConvert.PerformClick()
        Convert()
        Assert.Contains("Done!", Form.DebugText.Text)
        Assert.True(File.Exists(Path.Combine(Output, "wall.3ds")))
    End Sub

    <Fact>
    Public Sub CancelStopsBeforeTheNextMesh()
        ' crate is converted first, so an immediate cancel leaves wall.3ds unwritten.
        Convert(cancel:=True)
        Assert.False(File.Exists(Path.Combine(Output, "wall.3ds")))
    End Sub
End Class
