''' <summary>
''' Checks that the shown main window has its title prefix and an icon.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithTitleAndIcon()
        Dim form As frmMain = OpenForm()
        Assert.StartsWith("Static Mesh Importer (", form.Text)
        Assert.NotNull(form.Icon)
        form.Close()
    End Sub
End Class
