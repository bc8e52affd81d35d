Module modShellAndWait
    Structure udtShellAndWait
        Dim sCommand As String
        Dim sArguments As String
        Dim lMilliseconds As Integer
    End Structure

    ''' <summary>
    ''' This runs sCommand with sArguments in the startup folder, where frmMain leaves the files the
    ''' converters read and write, and returns once the process has exited, checking every
    ''' lMilliseconds.
    ''' </summary>
    Sub ShellAndWait(ByVal Shell As udtShellAndWait)
        Dim info As New ProcessStartInfo(Shell.sCommand, Shell.sArguments)
        info.WorkingDirectory = Application.StartupPath
        info.UseShellExecute = False
        Using proc As Process = Process.Start(info)
            Do Until proc.WaitForExit(Shell.lMilliseconds)
            Loop
        End Using
    End Sub
End Module
