' Windows Forms dialog that inserts one named record through the InsertTypekarbari stored
' procedure and appends the result to a ListView supplied by the caller. Load reads the connection
' string. Accept checks that the name is not blank, asks for confirmation, then calls AddData. On
' success, AddDirectItem adds a row to the caller's list and the form clears for the next entry.
' The caller must assign GetSetLst before accepting, because AddDirectItem writes to that list.
Imports System
Imports System.windows.Forms
Imports System.Data.SqlClient
Imports System.Object
Public Class FrmNewkarbari
    Dim ConnStr As String = ""
    Dim Lst As ListView
    Dim UserName As String = ""
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' The trimmed value is what AddData later sends as @UserName.
            UserName = Trim(value)
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim _Item = AddData()
                ' AddData always sets Result and ResultError as opposite values, so the list is
                ' updated only after a successful insert.
                If _Item.Result = True And _Item.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(_Item.Obj, Trim(txtname.Text))
                    ' The dialog stays open after a save so several names can be entered in a row.
                    Cleardata()
                End If
            End If
        End If
    End Sub
    Sub Cleardata()
        txtname.Clear()
        txtname.Focus()
    End Sub
    Function DataValidation() As Boolean
        ' The result defaults to True, and the only path to False is a name that is empty after
        ' trimming, so whitespace-only names are rejected.
        DataValidation = True

        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            Return False
        End If

    End Function
    Function AddData() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim _ResultBack As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim cmd As New SqlClient.SqlCommand
        Dim cn As New SqlClient.SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cn

            ' نوشتن نام استور پروسيجر
            cmd.CommandText = "InsertTypekarbari"

            ' ساخت پارامترها
            cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)

            cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            'انتصاب مقادير
            cmd.Parameters("@Name").Value = Trim(txtname.Text)
            ' Only the short date string is used, so the time of day is not sent.
            cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' This is computed from @MDate's assigned value, so it must come after the previous
            ' line.
            cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(cmd.Parameters("@MDate").Value)
            cmd.Parameters("@UserName").Value = GetSetUserName

            cn.Open()
            ' ExecuteScalar returns the first column of the procedure's first result row, and this
            ' value becomes the list item's Id.
            _ResultBack.Obj = cmd.ExecuteScalar
            _ResultBack.Result = True
            _ResultBack.ResultError = False
            cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            _ResultBack.Obj = Nothing
            _ResultBack.Result = False
            _ResultBack.ResultError = True
        Finally
            ' Setting the return value in Finally returns the result on both paths, and the close
            ' here also covers a failure after Open.
            AddData = _ResultBack
            If cn.State = System.Data.ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' ConnStr stays empty until this handler runs, and AddData depends on it.
    ''' </summary>
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '/============================================
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    Function AddDirectItem(ByVal Id As Object, ByVal Name As String) As Boolean
        Try
            Dim _Item As New System.Windows.Forms.ListViewItem
            Dim _KarbariItem As New RequireClass.SaveItem.PublicKarbariSaveItem
            '/============================================
            _KarbariItem.Id = Id
            _KarbariItem.Name = Name
            _Item.Tag = _KarbariItem
            '/============================================
            _Item.Text = String.Format("{0:D" & (Lst.Items.Count + 1).ToString.Length & "}", (Lst.Items.Count + 1))
            _Item.SubItems.Add(_KarbariItem.Name)
            _Item.StateImageIndex = 0
            Lst.Items.Add(_Item)
            _Item.Focused = True
            _Item.EnsureVisible()
            _Item.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            _Item.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            AddDirectItem = True
        Catch ex As Exception
            ' Any exception, including an unset Lst, returns False, and BtnAccept_Click ignores
            ' that result.
            AddDirectItem = False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next tab-order control, wrapping at the end, instead of saving.
        If Asc(e.KeyChar) = Keys.Enter Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
