' Stand-in for Eto3DS.exe, the outside converter from .e files to .3ds, which can't be had.
' Eto3DS.exe /e<ext> [/t] <name>.e writes <name>.3ds in the current folder. Geometry is not
' converted: the file holds a material for each TMAP "<file>" field in the MATERIALS{ } block,
' whose texture map is <file> with its extension changed to <ext>, its base name cut to 8
' characters with /t.
Module Eto3DS
    Sub Main(ByVal args() As String)
        Dim ext As String = "bmp"
        Dim truncate As Boolean = False
        Dim efile As String = ""
        For Each arg As String In args
            If arg = "/t" Then
                truncate = True
            ElseIf arg.StartsWith("/e") Then
                ext = arg.Substring(2)
            Else
                efile = arg
            End If
        Next
        Dim materials As New List(Of Byte)
        Dim inblock As Boolean = False
        For Each line As String In File.ReadAllLines(efile)
            If line.Trim() = "}" And inblock Then Exit For
            If inblock Then
                For Each field As String In line.Split(","c)
                    If field.Trim().StartsWith("TMAP """) Then
                        Dim name As String = Path.GetFileNameWithoutExtension(field.Split(""""c)(1))
                        If truncate And name.Length > 8 Then name = name.Substring(0, 8)
                        Dim map() As Byte = Chunk(&HA200, Chunk(&HA300, Text(name & "." & ext)))
                        materials.AddRange(Chunk(&HAFFF, Chunk(&HA000, Text(name)).Concat(map).ToArray()))
                    End If
                Next
            End If
            If line.Trim() = "MATERIALS{" Then inblock = True
        Next
        File.WriteAllBytes(Path.ChangeExtension(efile, ".3ds"), Chunk(&H4D4D, Chunk(&H3D3D, materials.ToArray())))
    End Sub

    ''' <summary>A 3DS chunk: its id and its length, header included, little-endian, then the body.</summary>
    Function Chunk(ByVal id As UShort, ByVal body() As Byte) As Byte()
        Return BitConverter.GetBytes(id).Concat(BitConverter.GetBytes(body.Length + 6)).Concat(body).ToArray()
    End Function

    Function Text(ByVal value As String) As Byte()
        Return System.Text.Encoding.ASCII.GetBytes(value & vbNullChar)
    End Function
End Module
