''' <summary>
''' A search dialog that builds a SQL WHERE-clause fragment from whichever search boxes the user
''' filled in. Pressing Accept stores the result of StrSearch in the form's Tag, where the opener
''' can read it after the dialog closes. Each non-empty box adds one condition, and its paired
''' checkbox chooses between an exact equality match and a substring Like match. Conditions are
''' chained with And, so a row must satisfy every filled field. Loading the form reads a connection
''' string from the configuration, and pressing Enter in most boxes moves focus forward.
''' </summary>
Public Class FrmSearchKarshenas
    ''' <summary>
    ''' Set once in the Load handler from the configuration's app settings.
    ''' </summary>
    Dim ConnStr As String = ""

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click

        ' Tag receives an empty string when every search box is blank.
        Me.Tag = StrSearch()
    End Sub

    ''' <summary>
    ''' Empties every search box and puts the cursor back in the name box; the Like checkboxes keep
    ''' their current state.
    ''' </summary>
    Public Sub Cleardata()
        txtname.Text = ""
        txtFamily.Clear()
        txtAddress.Clear()
        txtDescription.Clear()


        TxtFax.Clear()
        txtMobil.Clear()

        txtPhon1.Clear()
        txtPhon2.Clear()
        txtname.Focus()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so typed text stays inside the quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil; Nothing yields an empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fields are tested in a fixed order: name, family, phone 1, phone 2, mobile, fax, address,
    ''' description. The first non-empty field assigns Str and each later one appends " And ...".
    ''' Example: name "Ali" with exact match and family "Rez" with Like checked gives " ( Name =
    ''' 'Ali') And ( Family Like '%Rez%' )".
    ''' </summary>
    Public Function StrSearch() As String
        Dim Str As String = ""

        ' Only an empty box is skipped, so a box holding just spaces still produces a condition.
        If txtname.Text <> "" Then
            If ChkLikeName.Checked = False Then
                Str = " ( Name = '" & SqlText(txtname.Text) & "')"
            Else
                Str = " ( Name Like '%" & SqlText(txtname.Text) & "%' )"
            End If
        End If

        If txtFamily.Text <> "" Then
            If Str <> "" Then
                If ChkLikeFamily.Checked = False Then
                    Str += " And ( Family = '" & SqlText(txtFamily.Text) & "' )"
                Else
                    Str += " And ( Family Like '%" & SqlText(txtFamily.Text) & "%' )"
                End If
            Else
                If ChkLikeFamily.Checked = False Then
                    Str = " ( Family = '" & SqlText(txtFamily.Text) & "' )"
                Else
                    Str = " ( Family Like '%" & SqlText(txtFamily.Text) & "%' )"
                End If
            End If

        End If


        If txtPhon1.Text <> "" Then
            If Str <> "" Then
                If ChkLikePhon1.Checked = False Then
                    Str += " And ( TelNumber1 = '" & SqlText(txtPhon1.Text) & "' )"
                Else
                    Str += " And ( TelNumber1 Like '%" & SqlText(txtPhon1.Text) & "%' )"
                End If
            Else
                If ChkLikePhon1.Checked = False Then
                    Str = " ( TelNumber1 = '" & SqlText(txtPhon1.Text) & "' )"
                Else
                    Str = " ( TelNumber1 Like '%" & SqlText(txtPhon1.Text) & "%' )"
                End If
            End If
        End If

        If txtPhon2.Text <> "" Then
            If Str <> "" Then
                If ChkLikePhon2.Checked = False Then
                    Str += " And ( TelNumber2 = '" & SqlText(txtPhon2.Text) & "' )"
                Else
                    Str += " And ( TelNumber2 Like '%" & SqlText(txtPhon2.Text) & "%' )"
                End If
            Else
                If ChkLikePhon2.Checked = False Then
                    Str = " ( TelNumber2 = '" & SqlText(txtPhon2.Text) & "' )"
                Else
                    Str = " ( TelNumber2 Like '%" & SqlText(txtPhon2.Text) & "%' )"
                End If
            End If
        End If

        If txtMobil.Text <> "" Then
            If Str <> "" Then
                If ChkLikeMobil.Checked = False Then
                    Str += " And ( Mobil = '" & SqlText(txtMobil.Text) & "' )"
                Else
                    Str += " And ( mobil Like '%" & SqlText(txtMobil.Text) & "%' )"
                End If
            Else
                If ChkLikeMobil.Checked = False Then
                    Str = " ( Mobil = '" & SqlText(txtMobil.Text) & "' )"
                Else
                    Str = " ( Mobil Like '%" & SqlText(txtMobil.Text) & "%' )"
                End If
            End If
        End If

        If TxtFax.Text <> "" Then
            If Str <> "" Then
                If ChkLikeFax.Checked = False Then
                    Str += " And ( FaxNumber = '" & SqlText(TxtFax.Text) & "' )"
                Else
                    Str += " And ( FaxNumber Like '%" & SqlText(TxtFax.Text) & "%' )"
                End If
            Else
                If ChkLikeFax.Checked = False Then
                    Str = " ( FaxNumber = '" & SqlText(TxtFax.Text) & "' )"
                Else
                    Str = " ( FaxNumber Like '%" & SqlText(TxtFax.Text) & "%' )"
                End If
            End If
        End If
        ' This clause has no spaces around "and" and Address. It still joins correctly, because
        ' the previous clause always ends with ")" and SQL keywords ignore case.
        If txtAddress.Text <> "" Then
            If Str <> "" Then
                If ChkLikeAddress.Checked = False Then
                    Str += "and (Address='" & SqlText(txtAddress.Text) & "')"
                Else
                    Str += "and (Address like '%" & SqlText(txtAddress.Text) & "%')"
                End If
            Else
                If ChkLikeAddress.Checked = False Then
                    Str = "(Address='" & SqlText(txtAddress.Text) & "')"
                Else
                    Str = "(Address like '%" & SqlText(txtAddress.Text) & "%')"
                End If
            End If

        End If

        If txtDescription.Text <> "" Then
            If Str <> "" Then
                If ChkLikeDescription.Checked = False Then
                    Str += " And ( Description = '" & SqlText(txtDescription.Text) & "' )"
                Else
                    Str += " And ( Description Like '%" & SqlText(txtDescription.Text) & "%' )"
                End If
            Else
                If ChkLikeDescription.Checked = False Then
                    Str = " ( Description = '" & SqlText(txtDescription.Text) & "' )"
                Else
                    Str = " ( Description Like '%" & SqlText(txtDescription.Text) & "%' )"
                End If
            End If

        End If

        ' An empty result means no field was filled, not a condition that matches everything.
        Return Str

    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Supplies the application settings whose connection string is copied into ConnStr.
        Dim sec As New WinAppXml.ProjectSecurity.ConfigConnection()

        ConnStr = sec.GetSettings().AppSettings.ConnectionString.Value
    End Sub

    ''' <summary>
    ''' Handles KeyPress for the single-line boxes only; txtAddress and txtDescription are not in
    ''' the list, so Enter keeps its normal behaviour there.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, txtPhon2.KeyPress, txtPhon1.KeyPress, txtMobil.KeyPress, txtFamily.KeyPress, TxtFax.KeyPress

        If e.KeyChar = Chr(13) Then
            ' The arguments mean forward order, tab stops only, include nested controls, and wrap
            ' from the last control back to the first.
            Me.SelectNextControl(DirectCast(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
End Class
