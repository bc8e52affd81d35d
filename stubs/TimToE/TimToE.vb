' Stand-in for TimToE.exe, the outside converter from .tim meshes to .e files, which can't be had.
' The TIM mesh format is not decoded: the .tim is read as text already in the .e shape, and its
' lines are written to <name>.e in the current folder, joined with CRLF as frmMain splits them.
Module TimToE
    Sub Main(ByVal args() As String)
        Dim timfile As String = args(0)
        File.WriteAllText(Path.ChangeExtension(timfile, ".e"), String.Join(vbCrLf, File.ReadAllLines(timfile)))
    End Sub
End Module
