Imports System.Data.SqlClient
Imports Xunit

' An agency works in its own database: logged in to agency N (MenuItem060 made it, the log-in lists
' it), the forms read and write Amlak<N> and the session names it (DesignClass); the settings file
' keeps naming Amlak, and logging in to agency 1 again works in Amlak.
Public Class AgencyDatabaseTests

    ''' <summary>
    ''' Logs in as admin/admin and picks the agency whose combo item Tag equals IdCompany. First
    ''' throws when no item carries that Tag, so the agency must already be listed before this is
    ''' called. The form is shown inside Answering, and DoEvents lets its Load fill the combo before
    ''' the fields are set. The result is the session frmLogin leaves in its Tag, or Nothing when
    ''' the log-in is refused.
    ''' </summary>
    Private Shared Function LogInTo(ByVal IdCompany As Decimal) As QuateFen.UserSession
        Using Frm As New QuateFen.frmLogin
            Answering(Sub()
                          Frm.Show()
                          Application.DoEvents()
                      End Sub)
            SetText(Frm, "txtUserName", "admin")
            SetText(Frm, "txtPassword", "admin")
            Dim Cmb As ComboBox = CType(Find(Frm, "cmbCompany"), ComboBox)
            ' Every item's Tag must convert to Decimal, or CDec throws before a match is found.
            Cmb.SelectedItem = Cmb.Items.Cast(Of Object).First(Function(I) CDec(I.Tag) = IdCompany)
            Raise(Frm, "BtnOk_Click")
            Return TryCast(Frm.Tag, QuateFen.UserSession)
        End Using
    End Function

    ''' <summary>
    ''' Opens the province list FrmOstan. When Add is true, the list's menu item drives FrmNewOstan
    ''' to add Ostan first. The result is true when column 1 of the list view holds Ostan, so with
    ''' Add false it only reports whether the current database already has that province.
    ''' </summary>
    Private Shared Function ProvinceList(ByVal Ostan As String, ByVal Add As Boolean) As Boolean
        Using List As New BasicData.FrmOstan With {.GetSetUserName = "admin"}
            Answering(Sub() Open(List))
            If Add Then Driving(Sub() Invoke(List, "ToolStripMenuItem2_Click", List, EventArgs.Empty), "FrmNewOstan",
                                Sub(F)
                                    SetText(F, "txtname", Ostan)
                                    CType(Find(F, "BtnAccept"), Button).PerformClick()
                                    F.Close()
                                End Sub)
            Return Row(Lv(List), 1, Ostan) IsNot Nothing
        End Using
    End Function

    <Fact>
    Public Sub LoggedInToAnAgencyTheFormsWorkInItsDatabase()
        ' Read before anything changes, so the last check of the first part can show that logging
        ' in to another agency leaves the settings file byte-for-byte the same.
        Dim Settings As String = IO.File.ReadAllText(WinAppXml.ProjectSecurity.ConfigConnection.SettingsFilePath())
        Dim Ostan As String = UniqueName("استان ")
        Dim Id As Decimal = 0
        Dim Main As QuateFen.FrmMain = LoggedIn(Session("admin"))
        Try
            Driving(Sub() MenuOf(Main, "MenuItem060").PerformClick(), "frmCreateCompany",
                    Sub(F)
                        SetText(F, "txtName", UniqueName("آژانس "))
                        CType(Find(F, "BtnAccept"), Button).PerformClick()
                        ' The new agency's Id comes back in the form's Tag. Id stays 0 when no Tag
                        ' is set, and 1 is the default agency (Session uses IdCompany 1), so only
                        ' Id > 1 proves a new agency was made.
                        If F.Tag IsNot Nothing Then Id = CDec(F.Tag)
                    End Sub)
            Assert.True(Id > 1, "no agency was made: " & String.Join(" | ", Messages))

            Assert.NotNull(LogInTo(Id))
            Assert.Equal("Amlak" & Id, RequireClass.DesignClass.GetSetDBNameWithCompany)
            Assert.Equal("Amlak" & Id, New SqlConnectionStringBuilder(RequireClass.DesignClass.ConnStrLogin).InitialCatalog)
            Assert.True(ProvinceList(Ostan, True))
            NoErrors()
            ' Counted while the session is on agency Id, right after the list reported the
            ' province there.
            Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM tblOstan WHERE Name = @n", "@n", Ostan)))
            Assert.Equal(Settings, IO.File.ReadAllText(WinAppXml.ProjectSecurity.ConfigConnection.SettingsFilePath()))

            ' Agency 1 again: Amlak, which has no such province.
            Assert.NotNull(LogInTo(1))
            Assert.Equal("Amlak", RequireClass.DesignClass.GetSetDBNameWithCompany)
            Assert.False(ProvinceList(Ostan, False))
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblOstan WHERE Name = @n", "@n", Ostan)))
        Finally
            ' Agency 1 is restored first so later tests work in Amlak. ClearAllPools then closes
            ' the pooled connections to Amlak<Id>, which would otherwise keep the DROP DATABASE
            ' from running. Deleting the tblCoPro row takes the agency off the list.
            If RequireClass.DesignClass.GetSetDBNameWithCompany <> "Amlak" Then LogInTo(1)
            If Id > 1 Then
                SqlConnection.ClearAllPools()
                Exec("DROP DATABASE IF EXISTS [Amlak" & Id & "]")
                Exec("DELETE FROM tblCoPro WHERE Id = @id", "@id", Id)
            End If
            Main.Dispose()
        End Try
    End Sub
End Class
