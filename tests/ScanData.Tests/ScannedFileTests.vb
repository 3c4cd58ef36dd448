Imports System.IO
Imports Xunit
Imports RequireClass
Imports ScanData

' No code of the program drives a scanner: a scanned page reaches a listing as an image file, is stored with the
' listing (tblImageVideo), and is brought back and written to a view file when the listing's file list is opened.
Public Class ScannedFileTests
    <Fact>
    Public Sub ScannedPageOfAListingIsStoredAndBroughtBack()
        Dim Page() As Byte
        Using Bmp As New Bitmap(5, 7), Ms As New MemoryStream
            Bmp.Save(Ms, Imaging.ImageFormat.Png)
            Page = Ms.ToArray()
        End Using
        Dim IdHome As Decimal = 900000000D + New Random().Next(1000000)
        Dim ConnStr As String = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        Dim List As New InputData.FrmForosh With {.GetSetUserName = "admin", .GetSetNewSalId = "1405", .GetSetStrSearch = "Id = 0"}
        List.Show()
        Application.DoEvents()
        Try
            ' FrmForosh stores a listing's files through AddDataPic_Copy (InsertImageVideo).
            Dim Scan As New SaveItem.FileSaveItem With {.PIC = Page, .FSize = CStr(Page.Length), .FileType = "png", .MCDate = Now, .Description = "اسكن سند", .Name = "page1"}
            Assert.True(List.AddDataPic_Copy(Scan, IdHome, "admin").Result)

            Dim Back As SaveItem.FileSaveItem = CType(New FindItem().FindImageVideo(ConnStr, IdHome)(0), SaveItem.FileSaveItem)
            Assert.Equal(Page, CType(Back.PIC, Byte()))
            Assert.Equal("png", Back.FileType)

            ' Shown again as the listing forms do: written to ViewFile.<type>; CSSReg looks for the program registered
            ' for the type (none here, so the system's opener is used).
            Dim ViewFile As String = Path.Combine(Path.GetTempPath(), "ViewFile." & Back.FileType)
            Assert.True(New ClassFileOperation().SaveFile(ViewFile, Back.PIC))
            Assert.Equal(Page, File.ReadAllBytes(ViewFile))
            Assert.Equal("", New CSSReg().RetSof(Back.FileType))
            File.Delete(ViewFile)
        Finally
            List.Close()
            Using Cn As New SqlClient.SqlConnection(ConnStr), Cmd As New SqlClient.SqlCommand("DELETE FROM tblImageVideo WHERE IdFacilityHome = @Id", Cn)
                Cmd.Parameters.AddWithValue("@Id", IdHome)
                Cn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Try
    End Sub
End Class
