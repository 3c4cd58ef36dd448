Imports System.IO
Imports Xunit
Imports Infragistics.Win.UltraWinExplorerBar
Imports RequireClass

' MenuItem052 program settings (WinSetting.FrmSetting): the explorer bar's look goes to the settings
' file and the main window; the backup folder and report footers to tblCustomize; all read back.
' MenuItem053 print settings (WinPrintShape.FrmPrintShape): the agency's print header and footer
' (tblCoPro) as the report grid reads them.
Public Class SettingTests

    <Fact>
    Public Sub ProgramSettingsAreSavedAndReadBack()
        ' The whole settings file and the lowest-Id tblCustomize row are saved first so Finally
        ' can put them back. Rows(0) throws when tblCustomize is empty, so the test needs at least
        ' one row there.
        Dim SettingsFile As String = WinAppXml.ProjectSecurity.ConfigConnection.SettingsFilePath()
        Dim OldFile As Byte() = File.ReadAllBytes(SettingsFile)
        Dim Old As DataRow = Nothing
        Using Cn As New SqlClient.SqlConnection(ConnStr)
            Using Da As New SqlClient.SqlDataAdapter("SELECT Id, RDownCenter, RDownLeft, RDownRight, SharePathToDefault FROM tblCustomize ORDER BY Id", Cn)
                Dim Dt As New DataTable
                Da.Fill(Dt)
                Old = Dt.Rows(0)
            End Using
        End Using
        Dim Footer As String = UniqueName("پاورقي ")
        Dim Main As QuateFen.FrmMain = LoggedIn(Session("admin"))
        Try
            Dim Chosen As String = ""
            Driving(Sub() MenuOf(Main, "MenuItem052").PerformClick(), "FrmSetting",
                    Sub(F)
                        Dim Cmb As ComboBox = CType(Find(F, "CmbViewStyle"), ComboBox)
                        ' The last style offered is chosen. Its text is kept to compare with what
                        ' the reopened form shows.
                        Cmb.SelectedIndex = Cmb.Items.Count - 1
                        Chosen = Cmb.Text
                        SetText(F, "txtPathToSave", "/tmp/adm-backup")
                        SetText(F, "txtRDownRight", Footer)
                        SetText(F, "txtRDownCenter", "وسط")
                        SetText(F, "txtRDownLeft", "چپ")
                        CType(Find(F, "BtnAccept"), Button).PerformClick()
                    End Sub)
            NoErrors()
            ' The last look offered (Office2003) is stored in the file and given to the main window's explorer bar.
            Dim Style As UltraExplorerBarViewStyle = UltraExplorerBarViewStyle.Office2003
            ' The file stores the enum's integer value as text (CStr of CInt). The same value must
            ' also have reached the explorer bar of the main window that is already open.
            Assert.Equal(CStr(CInt(Style)), New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings(WinSetting.FrmSetting.KeyExplorerBarViewStyle).Value)
            Assert.Equal(Style, CType(Find(Main, "InfraExplorerBar"), UltraExplorerBar).ViewStyle)
            ' Reads tblCustomize back through DesignClass, not through the form, so this checks
            ' what was actually written.
            Dim Item As SaveItem.PublicCustomizeSaveItem = New DesignClass().LoadEditableData(ConnStr)
            Assert.Equal(Footer, CStr(Item.RDownRight))
            Assert.Equal("/tmp/adm-backup", CStr(Item.SharePathToDefault))

            ' Opened again (the program starting anew reads the file: LoadXml), it shows what was saved.
            DesignClass.GetSetUltraExplorerBarViewStyle = UltraExplorerBarViewStyle.Default
            Dim Seen As String = "", SeenFooter As String = ""
            Driving(Sub() MenuOf(Main, "MenuItem052").PerformClick(), "FrmSetting",
                    Sub(F)
                        Seen = Find(F, "CmbViewStyle").Text
                        SeenFooter = Find(F, "txtRDownRight").Text
                        F.Close()
                    End Sub)
            NoErrors()
            Assert.Equal(Chosen, Seen)
            Assert.Equal(Footer, SeenFooter)
        Finally
            ' The file must be written back before LoadXml, so the shared settings are reloaded
            ' from the restored file and not from the test's file.
            File.WriteAllBytes(SettingsFile, OldFile)
            WinSetting.FrmSetting.LoadXml()
            ' The old values are restored as read. Exec turns a Nothing value into DBNull.
            Exec("UPDATE tblCustomize SET RDownCenter = @c, RDownLeft = @l, RDownRight = @r, SharePathToDefault = @p WHERE Id = @id",
                 "@c", Old("RDownCenter"), "@l", Old("RDownLeft"), "@r", Old("RDownRight"), "@p", Old("SharePathToDefault"), "@id", Old("Id"))
            Main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PrintSettingsAreSavedAndReadBackByTheReports()
        ' Set to agency 1, the same row the Finally block restores with Id = 1.
        DesignClass.GetSetIdCoPro = 1D
        ' The agency row is read before the change; Finally uses it to restore the row.
        Dim Before As SaveItem.PublicSaveCoPro = New CompanyManagement.ManageData(1D, ConnStr).LoadSaveItem(New CompanyManagement.ManageData(1D, ConnStr).FillDSMain())
        Dim Footer As String = UniqueName("امضا ")
        Dim Main As QuateFen.FrmMain = LoggedIn(Session("admin"))
        Try
            Dim ShownName As String = ""
            Driving(Sub() MenuOf(Main, "MenuItem053").PerformClick(), "FrmPrintShape",
                    Sub(F)
                        ShownName = Find(F, "txtCName").Text
                        SetText(F, "txtRDownLeft", Footer)
                        ' These are fixed values, not the opposites of Before. If the row already
                        ' held them, the test only shows that they are kept.
                        CType(Find(F, "ChkIsPCount"), CheckBox).Checked = False
                        CType(Find(F, "ChkIsDate"), CheckBox).Checked = True
                        CType(Find(F, "BtnAccept"), Button).PerformClick()
                    End Sub)
            NoErrors()
            ' The form opens showing the stored agency name.
            Assert.Equal(CStr(Before.CName), ShownName)
            ' The report grid's print document reads the agency's row through ManageData.
            Dim After As SaveItem.PublicSaveCoPro = New CompanyManagement.ManageData(1D, ConnStr).LoadSaveItem(New CompanyManagement.ManageData(1D, ConnStr).FillDSMain())
            Assert.Equal(Footer, CStr(After.RDownLeft))
            Assert.False(CBool(After.IsPCount))
            Assert.True(CBool(After.IsDate))
            ' The name was shown but not edited, so saving must leave it as it was.
            Assert.Equal(CStr(Before.CName), CStr(After.CName))
            Dim Seen As String = "", SeenCount As Boolean = True
            Driving(Sub() MenuOf(Main, "MenuItem053").PerformClick(), "FrmPrintShape",
                    Sub(F)
                        ' The reopened form must show the stored footer and the cleared page-count
                        ' box.
                        Seen = Find(F, "txtRDownLeft").Text
                        SeenCount = CType(Find(F, "ChkIsPCount"), CheckBox).Checked
                        F.Close()
                    End Sub)
            Assert.Equal(Footer, Seen)
            Assert.False(SeenCount)
        Finally
            ' Only the fields this test may have changed are restored. CName is left alone because
            ' it was never edited.
            Exec("UPDATE tblCoPro SET IsDate = @d, IsPCount = @p, RDownCenter = @c, RDownLeft = @l, RDownRight = @r WHERE Id = 1",
                 "@d", CBool(Before.IsDate), "@p", CBool(Before.IsPCount), "@c", CStr(Before.RDownCenter), "@l", CStr(Before.RDownLeft), "@r", CStr(Before.RDownRight))
            Main.Dispose()
        End Try
    End Sub
End Class
