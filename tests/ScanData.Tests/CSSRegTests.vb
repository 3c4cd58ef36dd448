Imports Xunit
Imports ScanData

' The scanned-files job stores a file under its directory and name, and opens it by its extension.
Public Class CSSRegTests

    <Fact>
    Public Sub SplitsAScannedFilePathIntoDirectoryNameAndFormat()
        Dim reg As New CSSReg
        Dim path As String = "C:\Scans\Forosh\12.page.tif"
        Dim name As String = reg.RetFileName(path)
        Assert.Equal("12.page.tif", name)
        Assert.Equal("C:\Scans\Forosh", reg.RetDirectory(path, name))
        Assert.Equal("tif", reg.RetFormat(name))
    End Sub

    <Fact>
    Public Sub NamesWithoutSeparatorOrDotFallBackToWholeNameOrEmpty()
        Dim reg As New CSSReg
        Assert.Equal("scan", reg.RetFileName("  scan  "))
        Assert.Equal("", reg.RetFormat("scan"))
        Assert.Equal("", reg.RetFormat(""))
        Assert.Equal("", reg.RetDirectory("a.tif", "a.tif"))
        Assert.Equal("", reg.RetFileName(""))
    End Sub

End Class
