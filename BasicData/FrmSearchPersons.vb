''' <summary>
''' Builds a SQL filter condition from a person search form and hands it back through the form's Tag
''' when the user accepts. StrSearch checks eight text boxes in a fixed order: name, family, phone
''' 1, phone 2, mobile, fax, address and description. Each non-empty box adds one condition, and the
''' matching checkbox chooses between an exact match and a contains match. SqlText doubles single
''' quotes in every value before it is placed in the text. On load the form reads a connection
''' string, and pressing Enter in most boxes moves focus to the next control.
''' </summary>
Public Class FrmSearchPersons
    ''' <summary>
    ''' Set in FrmNew_Load; nothing else in this class reads it.
    ''' </summary>
    Dim ConnStr As String = ""
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click

        ' The caller gets the result from Tag. It is an empty string when every search box is
        ' blank.
        Me.Tag = StrSearch()
    End Sub

    ''' <summary>
    ''' Empties all eight search boxes and puts focus back on the name box. The Like checkboxes keep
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
        Me.txtname.Focus()
    End Sub

    Private Function SqlText(ByVal value As String) As String
        ' A Nothing value becomes an empty string, so the concatenations below never fail.
        If value Is Nothing Then Return ""
        ' Doubling quotes keeps the value inside its SQL string literal. For example, O'Neil
        ' becomes O''Neil.
        Return value.Replace("'", "''")
    End Function

    Public Function StrSearch() As String
        Dim str As String = ""
        ' Every field below uses the same pattern. An empty box adds nothing. If str already holds
        ' a condition, the new one is joined with " And ". Otherwise it starts the string.
        If txtname.Text <> "" Then
            If ChkLikeName.Checked = False Then
                str = " ( Name = '" & SqlText(txtname.Text) & "')"
            Else
                ' With Like checked and the value x, this gives " ( Name Like '%x%' )", which
                ' matches any name containing x.
                str = " ( Name Like '%" & SqlText(txtname.Text) & "%' )"
            End If
        End If
        If txtFamily.Text <> "" Then
            If str <> "" Then
                If ChkLikeFamily.Checked = False Then
                    ' With an exact name x and an exact family y, str becomes " ( Name = 'x') And
                    ' ( Family = 'y' )".
                    str = str & " And ( Family = '" & SqlText(txtFamily.Text) & "' )"
                Else
                    str = str & " And ( Family Like '%" & SqlText(txtFamily.Text) & "%' )"
                End If
            Else
                If ChkLikeFamily.Checked = False Then
                    str = " ( Family = '" & SqlText(txtFamily.Text) & "' )"
                Else
                    str = " ( Family Like '%" & SqlText(txtFamily.Text) & "%' )"
                End If

            End If
        End If
        If txtPhon1.Text <> "" Then
            If str <> "" Then
                If ChkLikePhon1.Checked = False Then
                    str = str & " And ( TelNumber1 = '" & SqlText(txtPhon1.Text) & "' )"
                Else
                    str = str & " And ( TelNumber1 Like '%" & SqlText(txtPhon1.Text) & "%' )"
                End If
            Else
                If ChkLikePhon1.Checked = False Then
                    str = " ( TelNumber1 = '" & SqlText(txtPhon1.Text) & "' )"
                Else
                    str = " ( TelNumber1 Like '%" & SqlText(txtPhon1.Text) & "%' )"
                End If
            End If
        End If

        If txtPhon2.Text <> "" Then
            If str <> "" Then
                If ChkLikePhon2.Checked = False Then
                    str = str & " And ( TelNumber2 = '" & SqlText(txtPhon2.Text) & "' )"
                Else
                    str = str & " And ( TelNumber2 Like '%" & SqlText(txtPhon2.Text) & "%' )"
                End If
            Else
                If ChkLikePhon2.Checked = False Then
                    str = " ( TelNumber2 = '" & SqlText(txtPhon2.Text) & "' )"
                Else
                    str = " ( TelNumber2 Like '%" & SqlText(txtPhon2.Text) & "%' )"
                End If
            End If
        End If

        If txtMobil.Text <> "" Then
            If str <> "" Then
                If ChkLikeMobil.Checked = False Then
                    str = str & " And ( Mobil = '" & SqlText(txtMobil.Text) & "' )"
                Else
                    str = str & " And ( mobil Like '%" & SqlText(txtMobil.Text) & "%' )"
                End If
            Else
                If ChkLikeMobil.Checked = False Then
                    str = " ( Mobil = '" & SqlText(txtMobil.Text) & "' )"
                Else
                    str = " ( Mobil Like '%" & SqlText(txtMobil.Text) & "%' )"
                End If
            End If
        End If

        If TxtFax.Text <> "" Then
            If str <> "" Then
                If ChkLikeFax.Checked = False Then
                    str = str & " And ( FaxNumber = '" & SqlText(TxtFax.Text) & "' )"
                Else
                    str = str & " And ( FaxNumber Like '%" & SqlText(TxtFax.Text) & "%' )"
                End If
            Else
                If ChkLikeFax.Checked = False Then
                    str = " ( FaxNumber = '" & SqlText(TxtFax.Text) & "' )"
                Else
                    str = " ( FaxNumber Like '%" & SqlText(TxtFax.Text) & "%' )"
                End If
            End If
        End If

        If txtAddress.Text <> "" Then
            If str <> "" Then
                If ChkLikeAddress.Checked = False Then
                    ' Here the joining "and" has no surrounding spaces. The previous clause always
                    ' ends in ")", so " ( Name = 'x')and (Address='y')" still separates the
                    ' tokens.
                    str = str & "and (Address='" & SqlText(txtAddress.Text) & "')"
                Else
                    str = str & "and (Address like '%" & SqlText(txtAddress.Text) & "%')"
                End If
            Else
                If ChkLikeAddress.Checked = False Then
                    str = "(Address='" & SqlText(txtAddress.Text) & "')"
                Else
                    str = "(Address like '%" & SqlText(txtAddress.Text) & "%')"
                End If
            End If
        End If

        If txtDescription.Text <> "" Then
            If str <> "" Then
                If ChkLikeDescription.Checked = False Then
                    str = str & " And ( Description = '" & SqlText(txtDescription.Text) & "' )"
                Else
                    str = str & " And ( Description Like '%" & SqlText(txtDescription.Text) & "%' )"
                End If
            Else
                If ChkLikeDescription.Checked = False Then
                    str = " ( Description = '" & SqlText(txtDescription.Text) & "' )"
                Else
                    str = " ( Description Like '%" & SqlText(txtDescription.Text) & "%' )"
                End If
            End If
        End If

        ' The result has no WHERE keyword. Only the conditions are returned, ready to be placed
        ' after one.
        Return str
    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only kept in ConnStr; the search itself does not use a connection.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
    End Sub

    ''' <summary>
    ''' The address and description boxes are not in this list, so Enter does not move focus out of
    ''' them.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
       txtname.KeyPress, txtFamily.KeyPress, txtMobil.KeyPress, _
       TxtFax.KeyPress, txtPhon1.KeyPress, txtPhon2.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter (character 13) moves focus forward to the next tab-stop control, including
            ' nested ones, and wraps around after the last control.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
End Class
