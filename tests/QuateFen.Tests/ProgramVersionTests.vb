Imports System.Reflection
Imports Xunit

' Find a new version (MnuFindNewVersion) gives CssUpdator the program's version, DesignClass.UpdatorVersion:
' Application.ProductVersion, which is the informational version of the program's assembly. The updater
' reads it as a Version to compare it with the published list's.
Public Class ProgramVersionTests
    <Fact>
    Public Sub ProductVersionIsThePlainVersion()
        Dim Program As Assembly = GetType(QuateFen.FrmMain).Assembly
        Dim ProductVersion As String = Program.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion
        Assert.Equal(Program.GetName().Version, New Version(ProductVersion))
    End Sub
End Class
