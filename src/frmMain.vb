' Converts queued static mesh .tim files into .3ds models and copies their textures. The user
' picks a game folder, which becomes a StaticMeshes root, and an output folder, then browses
' subfolders and queues files. A background worker then handles each queued file in turn. It
' copies the file into the startup folder and hands it to TimToE.exe, which leaves a .e file
' there. It reads that file's MATERIALS block to copy the referenced .dds textures to the output
' folder, can shorten the texture names and rewrite the references in every .e file, and finally
' hands each .e file to Eto3DS.exe and moves the resulting .3ds into the output folder. lstWork
' and lstSelectedDirs are parallel lists, and TextureRefs is filled in the first phase and renamed
' in place in the second.
Imports System.ComponentModel
Imports System.IO
Public Class frmMain
    ''' <summary>
    ''' Game root chosen by the user; after ConvertToContent it ends in a StaticMeshes folder, and
    ''' RetrieveTextures cuts it back at "CONTENT\" to find the textures.
    ''' </summary>
    Public T3Dir As String
    Public WorkingDir As String
    ''' <summary>
    ''' Folder being browsed: T3Dir plus LevelsUp folder names appended one per selection in
    ''' lstDirs.
    ''' </summary>
    Public CurrentDir As String
    ''' <summary>
    ''' Depth below T3Dir; cmdUpOne uses it so browsing never climbs above the root.
    ''' </summary>
    Public LevelsUp As Integer
    ''' <summary>
    ''' Texture names without extension, in the order RetrieveTextures copied them; RenameFixRef
    ''' uses the list index to tell an entry from its duplicates.
    ''' </summary>
    Public TextureRefs As List(Of String)
    ''' <summary>
    ''' Entry i is the folder holding lstWork item i, so both lists must always be added to and
    ''' removed from together.
    ''' </summary>
    Public lstSelectedDirs As List(Of String)
    ''' <summary>
    ''' Extension passed to Eto3DS.exe after "/e" when the no-fix option is off.
    ''' </summary>
    Public TextFormat As String
    Structure ProgFormat
        Dim Progress As Integer
        Dim NewMsgs As String
    End Structure
    Private Sub cmdSetT3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetT3.Click
        FolderSelector.ShowDialog()
        If FolderSelector.SelectedPath <> "" Then
            T3Dir = FolderSelector.SelectedPath
            ConvertToContent()
            cmdSetT3.ForeColor = Color.DarkGreen
            If Len(T3Dir) > 0 Then
                cmdAdd.Enabled = True
                cmdRemove.Enabled = True
                cmdClear.Enabled = True
            End If
        End If
        ' These run even when no folder was picked, so browsing always restarts at the root of the
        ' current T3Dir.
        CurrentDir = T3Dir
        LevelsUp = 0
        ' Convert needs both folders set and at least one queued file.
        If Len(T3Dir) > 0 And Len(WorkingDir) > 0 And lstSelectedDirs.Count > 0 Then
            cmdConvert.Enabled = True
        End If
        ' LoadFiles runs only when the folder listing succeeded, since both read CurrentDir.
        If LoadFolders() = True Then
            LoadFiles()
        End If
    End Sub


    Private Sub cmdSetOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetOutput.Click
        FolderSelector.ShowDialog()
        If FolderSelector.SelectedPath <> "" Then
            WorkingDir = FolderSelector.SelectedPath
            cmdSetOutput.ForeColor = Color.DarkGreen
            If Len(T3Dir) > 0 And Len(WorkingDir) > 0 Then
                cmdAdd.Enabled = True
                cmdRemove.Enabled = True
                cmdClear.Enabled = True
            End If
        End If
        ' The same three-way condition as the other handlers, so the order in which the folders
        ' are set does not matter.
        If Len(T3Dir) > 0 And Len(WorkingDir) > 0 And lstSelectedDirs.Count > 0 Then
            cmdConvert.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Fills lstDirs with bare subfolder names of CurrentDir and returns False, after a message
    ''' box, if the folder cannot be enumerated.
    ''' </summary>
    Private Function LoadFolders() As Boolean
        Try
            lstDirs.Items.Clear()
            For Each dir As String In Directory.EnumerateDirectories(CurrentDir)
                lstDirs.Items.Add(GetFolderName(dir))
            Next
            ' With no selection, the SelectedIndexChanged event raised by clearing and refilling
            ' exits at its first line instead of descending into a folder.
            lstDirs.SelectedIndex = -1
            Return True
        Catch ex As Exception
            MsgBox("An error occured while trying to find static meshes. Please make sure to select the correct T3 installation folder, e.g. C:\Program Files\Thief 3\")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Lists only .tim files, matched case-insensitively, by file name alone; the folder is
    ''' recovered later from CurrentDir.
    ''' </summary>
    Private Sub LoadFiles()
        lstFiles.Items.Clear()
        For Each filepath As String In Directory.EnumerateFiles(CurrentDir & "\")
            If LCase(System.IO.Path.GetExtension(filepath)) = ".tim" Then
                lstFiles.Items.Add(System.IO.Path.GetFileName(filepath))
            End If
        Next
    End Sub


    ''' <summary>
    ''' Appends whatever is missing to reach the mesh folder, e.g. "D:\Game" becomes
    ''' "D:\Game\CONTENT\T3\StaticMeshes", "D:\Game\CONTENT" becomes
    ''' "D:\Game\CONTENT\T3\StaticMeshes", and "D:\Game\CONTENT\T3" becomes
    ''' "D:\Game\CONTENT\T3\StaticMeshes".
    ''' </summary>
    Private Sub ConvertToContent()
        ''CHANGE FOLDER NAME TO CONTENT IF IT'S STUPIDLY SET TO T3 FOLDER
        If InStr(T3Dir, "CONTENT") > 0 Then
            If InStr(T3Dir, "T3") > 0 Then
                If Not InStr(T3Dir, "StaticMeshes") > 0 Then
                    T3Dir &= "\StaticMeshes"
                End If
            Else
                T3Dir &= "\T3\StaticMeshes"
            End If
        Else
            T3Dir &= "\CONTENT\T3\StaticMeshes"
        End If
    End Sub


    ''' <summary>
    ''' This returns the text after the last directory separator (a backslash on Windows). A string
    ''' without one is returned whole, because LastIndexOf gives -1.
    ''' </summary>
    Private Function GetFolderName(ByVal folderpath As String)
        Return folderpath.Substring(folderpath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
    End Function


    ''' <summary>
    ''' Selecting "Props" while in "...\StaticMeshes" makes CurrentDir "...\StaticMeshes\Props" and
    ''' LevelsUp 1; LoadFolders then clears the selection, and the re-raised event exits at the
    ''' guard.
    ''' </summary>
    Private Sub lstDirs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDirs.SelectedIndexChanged
        If lstDirs.SelectedIndex = -1 Then Exit Sub
        CurrentDir &= "\" & lstDirs.Items(lstDirs.SelectedIndex)
        If LoadFolders() = True Then LoadFiles()
        LevelsUp += 1
        cmdUpOne.Enabled = True
    End Sub


    Private Sub cmdUpOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpOne.Click
        If LevelsUp <= 0 Then Exit Sub
        ' Drops the last "\name" segment, undoing one append made by lstDirs_SelectedIndexChanged.
        CurrentDir = CurrentDir.Remove(CurrentDir.LastIndexOf("\"))
        LevelsUp -= 1
        ' At depth 0 CurrentDir equals T3Dir again, so the button is turned off.
        If LevelsUp = 0 Then cmdUpOne.Enabled = False
        If LoadFolders() = True Then LoadFiles()
    End Sub


    ''' <summary>
    ''' Queues the selected file together with the folder it came from; cmdAdd and the Enter key
    ''' reuse this handler.
    ''' </summary>
    Private Sub lstFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFiles.DoubleClick
        If lstFiles.SelectedIndex = -1 Then Exit Sub
        ' The duplicate check compares file names only, so the same name from two different
        ' folders still prompts; the intermediate .e and .3ds files are named after it in shared
        ' folders.
        If CheckforDupes(lstFiles.Items(lstFiles.SelectedIndex)) = True Then
            Dim answer As MsgBoxResult
            answer = MsgBox("Such a filename has already been added. Add anyway?", MsgBoxStyle.YesNo, "SMImport")
            If answer = MsgBoxResult.Yes Then
                lstSelectedDirs.Add(CurrentDir)
                lstWork.Items.Add(lstFiles.Items(lstFiles.SelectedIndex))
                If Len(T3Dir) > 0 And Len(WorkingDir) > 0 Then
                    cmdConvert.Enabled = True
                End If
            End If
        Else
            lstSelectedDirs.Add(CurrentDir)
            lstWork.Items.Add(lstFiles.Items(lstFiles.SelectedIndex))
            If Len(T3Dir) > 0 And Len(WorkingDir) > 0 Then
                cmdConvert.Enabled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Compares upper-cased names, so "Crate.tim" and "CRATE.TIM" count as the same.
    ''' </summary>
    Private Function CheckforDupes(ByVal name As String) As Boolean
        For i = 0 To lstWork.Items.Count - 1
            If UCase(lstWork.Items(i)) = UCase(name) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        lstFiles_DoubleClick(sender, e)
    End Sub

    Private Sub lstFiles_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstFiles.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            lstFiles_DoubleClick(sender, e)
        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        ' Blocked while the worker runs, because DoWork reads both lists by index.
        If lstWork.SelectedIndex = -1 Or WorkHorse.IsBusy Then Exit Sub
        ' The folder entry is removed first, while SelectedIndex still points at the same row in
        ' lstWork.
        lstSelectedDirs.RemoveAt(lstWork.SelectedIndex)
        lstWork.Items.RemoveAt(lstWork.SelectedIndex)
        If lstWork.Items.Count = 0 Then cmdConvert.Enabled = False
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ' Clearing during a run would pull the lists out from under DoWork.
        If WorkHorse.IsBusy Then Exit Sub
        Dim answer As MsgBoxResult
        answer = MsgBox("Are you sure?", MsgBoxStyle.YesNo, "SMImport")
        If answer = MsgBoxResult.Yes Then
            lstSelectedDirs.Clear()
            lstWork.Items.Clear()
            cmdConvert.Enabled = False
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lists are created here, so every handler that uses them depends on the form having
        ' loaded.
        lstSelectedDirs = New List(Of String)
        TextureRefs = New List(Of String)
        ' DoWork reports messages through ReportProgress and cmdCancel relies on CancelAsync, so
        ' both features must be enabled.
        WorkHorse.WorkerReportsProgress = True
        WorkHorse.WorkerSupportsCancellation = True
        progWork.Maximum = 100
        progWork.Minimum = 0
        Me.Text = "Static Mesh Importer (" & Application.ProductVersion & ")"
        ' Seeds TextFormat from the designer's text, because optFormat_TextChanged only fires on
        ' later edits.
        TextFormat = optFormat.Text
    End Sub

    Private Sub cmdConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConvert.Click
        If lstWork.Items.Count = 0 Then
            cmdConvert.Enabled = False
            Exit Sub
        End If
        If WorkHorse.IsBusy Then Exit Sub
        progWork.Value = 0
        DebugText.Text = ""
        ' Cleared so TextureRefs indices start at 0 for each run, matching the loop in DoWork.
        TextureRefs.Clear()
        WorkHorse.RunWorkerAsync()   'all the heavy lifting is done in the WorkHorse's DoWork procedure! FINALLY A CODING SOLUTION START AN INDEPENDENT THREAD
        cmdCancel.Enabled = True
    End Sub

    ''' <summary>
    ''' Copies the .tim into the startup folder under its own name, then hands that name to
    ''' TimToE.exe through ShellAndWait and deletes the copy; the .e output is expected in the same
    ''' folder.
    ''' </summary>
    Private Sub TimToE(ByVal filepath As String)
        Dim filename As String = Path.GetFileName(filepath)
        Dim retried As Boolean = False
        Dim TimToE As udtShellAndWait
        ' The loop allows one retry: an IOException deletes the existing copy and loops once more,
        ' and a second one gives up; every other path leaves at the Exit While.
        While True
            Try
                File.Copy(filepath, Application.StartupPath & "\" & filename)
            Catch ex As UnauthorizedAccessException
                WorkHorse.ReportProgress(0, "The program does not have permission to write to its own startup folder. Please change this before proceeding.")
                ' Cancellation is only a request here; DoWork sees it before the next queued file.
                WorkHorse.CancelAsync()
            Catch ex As IO.FileNotFoundException
                WorkHorse.ReportProgress(0, "Did you delete the original TIM file after adding it to the list? If not, I don't know what's wrong. Try re-starting the program.")
                WorkHorse.CancelAsync()
            Catch ex As IO.IOException
                If Not retried Then
                    File.Delete(Application.StartupPath & "\" & filename)
                    retried = True
                    Continue While
                Else
                    WorkHorse.ReportProgress(0, "Files already exist in program directory and cannot be deleted for some reason. Please delete all TIM files in program directory and/or change access permissions.")
                    WorkHorse.CancelAsync()
                    Exit While
                End If
            End Try
            Exit While
        End While
        TimToE.sCommand = Application.StartupPath & "\TimToE.exe"
        TimToE.sArguments = " " & filename
        TimToE.lMilliseconds = 20
        ShellAndWait(TimToE)
        File.Delete(Application.StartupPath & "\" & filename)
    End Sub

    ''' <summary>
    ''' Reads the .e file written by TimToE and copies each texture named in its MATERIALS block
    ''' from the game's Textures folder to WorkingDir, recording the names in TextureRefs.
    ''' </summary>
    Private Sub RetrieveTextures(ByVal Efile As String)
        Dim fname As String
        Dim texturepath As String
        Dim reader As System.IO.StreamReader = File.OpenText(Efile)
        Dim filetext As String = reader.ReadToEnd()
        reader.Close()
        Dim lines() As String = Split(filetext, vbNewLine)
        Dim retried As Boolean
        texturepath = T3Dir
        ' InStr returns a 1-based position p, and Remove(p - 1) keeps everything before
        ' "CONTENT\", e.g. "D:\Game\CONTENT\T3\StaticMeshes" becomes "D:\Game\" before
        ' "CONTENT\T3\Textures" is appended.
        texturepath = texturepath.Remove(InStr(texturepath, "CONTENT\") - 1)
        texturepath &= "CONTENT\T3\Textures"
        If Not Directory.Exists(texturepath) Then
            WorkHorse.ReportProgress(0, "Textures directory doesn't seem to exist in T3 folder!")
            WorkHorse.CancelAsync()
        End If
        ' A file of three lines or fewer cannot hold a header, a material line and a closing
        ' brace.
        If UBound(lines) <= 2 Then Exit Sub
        Dim startline As Integer
        For i = 0 To UBound(lines)
            If Trim(lines(i)) = "MATERIALS{" Then
                startline = i
                Exit For
            End If
        Next
        Dim endline As Integer
        For i = startline To UBound(lines)
            If Trim(lines(i)) = "}" Then
                endline = i
                Exit For
            End If
        Next
        ' Fewer than two lines apart means no material lines lie between "MATERIALS{" and "}".
        If endline - startline < 2 Then Exit Sub
        ' startline keeps its default of 0 when no "MATERIALS{" line was found, so this also skips
        ' files without the block.
        If startline = 0 Then Exit Sub
        For i = startline + 1 To endline - 1
            Dim materialinfo() = Split(lines(i), ",")
            ' Only lines with at least three comma-separated fields are treated as material
            ' entries.
            If UBound(materialinfo) > 1 Then
                For j = 0 To UBound(materialinfo)
                    If InStr(materialinfo(j), ".bmp") > 0 Then
                        ' A field such as TMAP "wood01.bmp" becomes wood01.dds once the prefix and
                        ' quotes are removed and "bmp" is replaced.
                        fname = Replace(materialinfo(j), "TMAP ", "")
                        fname = Replace(fname, Chr(34), "")
                        fname = Replace(fname, "bmp", "dds")
                        retried = False
                        While True
                            Try
                                File.Copy(texturepath & "\" & fname, WorkingDir & "\" & fname)
                                ' Stored without its extension, because RenameFixRef and the .e
                                ' rewrite work on bare names.
                                fname = fname.Remove(fname.LastIndexOf("."))
                                TextureRefs.Add(fname)
                            Catch ex As UnauthorizedAccessException
                                WorkHorse.ReportProgress(0, "The program does not have permission to write to output folder. Please change this before proceeding.")
                                WorkHorse.CancelAsync()
                            Catch ex As IO.FileNotFoundException
                                ' A missing texture is skipped rather than cancelling the run; the
                                ' optMissing option only hides the message.
                                If Not optMissing.Checked Then WorkHorse.ReportProgress(0, "Could not find a texture file:" & vbNewLine & fname)
                                Exit While
                            Catch ex As IO.IOException
                                If Not retried Then
                                    File.Delete(WorkingDir & "\" & fname)
                                    retried = True
                                    Continue While
                                Else
                                    WorkHorse.ReportProgress(0, "Files already exist in output directory and cannot be deleted because:" & vbNewLine & ex.Message)
                                    WorkHorse.CancelAsync()
                                    Exit While
                                End If
                            End Try
                            Exit While
                        End While

                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Shortens a texture name longer than nine characters to its first seven, adding digits to
    ''' avoid clashes, then renames the copied .dds and rewrites the name in every .e file in the
    ''' startup folder.
    ''' </summary>
    Private Sub RenameFixRef(ByVal RefFileName As String, ByVal Index As Integer)
        If Len(RefFileName) <= 9 Then Exit Sub
        Dim NewName As String = Mid(RefFileName, 1, 7)
        Dim counter As Integer
again:
        For i = 0 To TextureRefs.Count - 1
            ' A match at another index forces a suffix: "stonewall01" becomes "stonewa", and if
            ' that is taken it becomes "stonewa0". The suffix is appended to the name built so
            ' far, so the next clash gives "stonewa01", and the scan restarts from the first entry
            ' each time.
            If TextureRefs(i) = NewName And Not i = Index Then
                NewName &= counter
                counter += 1
                ' Caps the suffix attempts at 100 so the GoTo loop always ends.
                If counter < 100 Then
                    GoTo again
                Else
                    WorkHorse.ReportProgress(0, "Too many textures with similar names! Try importing less files at once.")
                    WorkHorse.CancelAsync()
                    Exit Sub
                End If
            End If
        Next
        Try
            ' RenameFile takes only the new file name and keeps the file in WorkingDir.
            If NewName <> RefFileName Then My.Computer.FileSystem.RenameFile(WorkingDir & "\" & RefFileName & ".dds", NewName & ".dds")
        Catch ex As System.IO.IOException
            ' An IOException here is treated as the target name existing; the overwrite option
            ' deletes that file and renames again.
            If optOverwrite.Checked Then
                Try
                    File.Delete(WorkingDir & "\" & NewName & ".dds")
                    My.Computer.FileSystem.RenameFile(WorkingDir & "\" & RefFileName & ".dds", NewName & ".dds")
                Catch ex2 As Exception
                    WorkHorse.ReportProgress(0, "An unexpected error occured during smart truncation:" & vbNewLine & ex2.Message)
                End Try
            ElseIf System.IO.File.Exists(WorkingDir & "\" & RefFileName & ".dds") Then
                WorkHorse.ReportProgress(0, "Conflict in output dir: " & NewName & ".dds...")
            End If
        Catch ex As Exception
            WorkHorse.ReportProgress(0, "An unexpected error occured in smart truncation:" & vbNewLine & ex.Message)
            WorkHorse.CancelAsync()
        End Try
        For Each Efile As String In Directory.EnumerateFiles(Application.StartupPath)
            If (LCase(System.IO.Path.GetExtension(Efile)) = ".e") Then
                Dim filetext As String = System.IO.File.ReadAllText(Efile)
                ' A plain text replace, so every occurrence of the old name in the file changes,
                ' not just the texture reference.
                filetext = Replace(filetext, TextureRefs(Index), NewName)
                Try
                    System.IO.File.WriteAllText(Efile, filetext)
                Catch ex As System.IO.IOException
                    WorkHorse.ReportProgress(0, "Either your antivirus is really slow or something else is wrong." & vbNewLine & ex.Message)
                    WorkHorse.CancelAsync()
                Catch ex As Exception
                    WorkHorse.ReportProgress(0, "There was an unexpected error with the smart truncation feature: " & vbNewLine & ex.Message & vbNewLine & "Try running again with basix fix option selected.")
                    WorkHorse.CancelAsync()
                End Try
            End If
        Next
        ' Updated last so later calls compare their candidates against the shortened name.
        TextureRefs(Index) = NewName
    End Sub


    ''' <summary>
    ''' Runs in three phases that share the progress bar: conversion and texture copying fill 0-50,
    ''' renaming fills 50-60 and 3DS export fills 60-100. With four files, finishing the second
    ''' reports 50*2/4 = 25.
    ''' </summary>
    Private Sub WorkHorse_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles WorkHorse.DoWork
        Dim filename As String
        Dim period As Integer
        Try
            WorkHorse.ReportProgress(0, "Starting conversion for " & lstSelectedDirs.Count & " meshes...")
            For i = 0 To lstWork.Items.Count - 1
                If WorkHorse.CancellationPending Then Exit For
                ' Rebuilds the full path from the parallel folder list and the queued name.
                TimToE(lstSelectedDirs(i) & "\" & lstWork.Items(i))
                ' The .e name is the .tim name with the extension swapped; the case-insensitive
                ' compare also handles ".TIM".
                RetrieveTextures(Application.StartupPath & "\" & Replace(lstWork.Items(i), ".tim", ".e", Compare:=CompareMethod.Text))
                WorkHorse.ReportProgress(CInt(50 * (i + 1) / lstWork.Items.Count), "none")
            Next
            ' Renaming runs only in full mode, after every texture of every file has been
            ' collected, so clashes are checked across the whole batch.
            If OptFull.Checked Then
                For i = 0 To TextureRefs.Count - 1
                    If WorkHorse.CancellationPending Then Exit For
                    RenameFixRef(TextureRefs(i), i)
                    WorkHorse.ReportProgress(50 + CInt(10 * (i + 1) / (TextureRefs.Count)), "none") 'changed to textureref count because it's 'no. of textures'
                Next
            End If
            For i = 0 To lstWork.Items.Count - 1
                ' Takes the text before the last dot, so "crate.tim" gives "crate" and the .e path
                ' is built from it.
                period = lstWork.Items(i).ToString.LastIndexOf(".")
                filename = lstWork.Items(i).ToString.Remove(period)
                If File.Exists(Application.StartupPath & "\" & filename & ".e") Then
                    Eto3DS(Application.StartupPath & "\" & filename & ".e")
                Else
                    WorkHorse.ReportProgress(0, "Oops. There seems to be a problem with disappearing E files. Some stuff will not be converted.")
                End If
                WorkHorse.ReportProgress(60 + CInt(40 * (i + 1) / lstWork.Items.Count), "none")
            Next
            WorkHorse.ReportProgress(100, "Done!")
        Catch ex As Exception
            WorkHorse.ReportProgress(0, "CRITICAL unexpected error: " & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the .e file to Eto3DS.exe through ShellAndWait, deletes the .e, then moves the
    ''' resulting .3ds into WorkingDir.
    ''' </summary>
    Private Sub Eto3DS(ByVal filepath As String)
        Dim Etoconvparams As String
        Dim Eto3DS As udtShellAndWait
        ' With the no-fix option the arguments read " /ebmp crate.e"; otherwise, with TextFormat
        ' "dds", they read " /edds /t crate.e".
        If optNoFix.Checked Then Etoconvparams = " /ebmp " Else Etoconvparams = " /e" & TextFormat & " /t "
        Dim filename As String = Path.GetFileName(filepath)
        Eto3DS.sCommand = Application.StartupPath & "\Eto3DS.exe"
        Eto3DS.sArguments = Etoconvparams & filename
        Eto3DS.lMilliseconds = 20
        ShellAndWait(Eto3DS)
        File.Delete(filepath)
        filename = filename.Remove(filename.LastIndexOf("."))
        filename &= ".3ds"
        Try
            File.Move(Application.StartupPath & "\" & filename, WorkingDir & "\" & filename)
        Catch ex As IO.IOException When File.Exists(Application.StartupPath & "\" & filename)
            If optOverwrite.Checked Then
                WorkHorse.ReportProgress(0, "Overwriting 3DS file " & filename & "...")
                File.Delete(WorkingDir & "\" & filename)
                Try
                    File.Move(Application.StartupPath & "\" & filename, WorkingDir & "\" & filename)
                Catch ex2 As Exception
                    WorkHorse.ReportProgress(0, "An error occured writing 3DS file to output directory." & vbNewLine & ex2.Message)
                End Try
            Else
                WorkHorse.ReportProgress(0, "Conflict in output dir: " & filename & "...")
            End If
        Catch ex As Exception
            WorkHorse.ReportProgress(0, "An error occured writing 3DS file to output directory." & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        WorkHorse.CancelAsync()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A percentage of 0 carries only a message and leaves the bar
    ''' unchanged, "none" means there is no message, and 100 ends the run for the cancel button.
    ''' </summary>
    Private Sub WorkHorse_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles WorkHorse.ProgressChanged
        If e.ProgressPercentage > 0 Then progWork.Value = e.ProgressPercentage
        If e.UserState <> "none" Then DebugText.Text &= vbNewLine & e.UserState
        If e.ProgressPercentage = 100 Then cmdCancel.Enabled = False
    End Sub

    ''' <summary>
    ''' Resets any entry longer than five characters to "bmp", so TextFormat always holds at most
    ''' five characters.
    ''' </summary>
    Private Sub optFormat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFormat.TextChanged
        If optFormat.Text.Length > 5 Then
            MsgBox("Please enter the file extension - this shouldn't have more than 5 characters.", MsgBoxStyle.Exclamation, "SMImport")
            optFormat.Text = "bmp"
        End If
        TextFormat = optFormat.Text

    End Sub
End Class
