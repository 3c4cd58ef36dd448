Imports RequireClass
Imports RequireClass.SaveItem

''' <summary>
''' Adds an expert (FrmKarshenas' new item): saves through InsertKarshenas, puts the new row at the end
''' of the caller's list (GetSetLst) and clears the fields for the next entry.
''' </summary>
Public Class FrmNewKarshenas
    ''' <summary>
    ''' Filled in Load and used by AddData.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' If this was never set, AddDirectItem fails into its catch. The expert is still saved but
    ''' does not appear in the list.
    ''' </summary>
    Private Lst As ListView
    Private UserName As String = ""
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
            UserName = Trim(value)
        End Set
    End Property

    Private Sub FrmNewKarshenas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
    End Sub

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟") = Windows.Forms.DialogResult.OK Then
                Dim Result As ResultBack.PublicResultBackProfessional = AddData()
                If Result.Result = True And Result.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' AddDirectItem reads the text boxes, so it has to run before Cleardata
                    ' empties them.
                    AddDirectItem(Result.Obj)
                    Cleardata()
                End If
            End If
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Public Sub Cleardata()
        ' Clears all eight fields and returns focus to the name box for the next entry.
        For Each Txt As Control In New Control() {txtname, txtFamily, txtPhon1, txtPhon2, TxtFax, txtMobil, txtAddress, txtDescription}
            Txt.Text = ""
        Next
        txtname.Focus()
    End Sub

    ''' <summary>Name, family, one phone number and the address are required; the first missing one is reported.</summary>
    Public Function DataValidation() As Boolean
        Dim ReturnParam As Boolean = True
        If (Trim(txtname.Text) = "") Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            ReturnParam = False
        ElseIf (Trim(txtFamily.Text) = "") Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام خانوادگي را به طور كامل وارد كنيد.")
            txtFamily.Focus()
            ReturnParam = False
        ElseIf (Trim(txtPhon1.Text) = "" And Trim(txtPhon2.Text) = "" And Trim(TxtFax.Text) = "" And Trim(txtMobil.Text) = "") Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تلفن تماس را وارد كنيد.")
            txtPhon1.Focus()
            ReturnParam = False
        ElseIf (Trim(txtAddress.Text) = "") Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا آدرس را به طور كامل وارد كنيد.")
            txtAddress.Focus()
            ReturnParam = False
        End If
        Return ReturnParam
    End Function

    ''' <summary>Obj holds the new row's Id.</summary>
    Public Function AddData() As ResultBack.PublicResultBackProfessional
        Dim Result As New ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Conn As New SqlClient.SqlConnection
        Try
            Conn.ConnectionString = ConnStr
            Cmd.Connection = Conn
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "InsertKarshenas"
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 50).Value = Trim(txtname.Text)
            Cmd.Parameters.Add("@Family", SqlDbType.VarChar, 50).Value = Trim(txtFamily.Text)
            Cmd.Parameters.Add("@TelNumber1", SqlDbType.VarChar, 20).Value = Trim(txtPhon1.Text)
            Cmd.Parameters.Add("@TelNumber2", SqlDbType.VarChar, 20).Value = Trim(txtPhon2.Text)
            Cmd.Parameters.Add("@FaxNumber", SqlDbType.VarChar, 20).Value = Trim(TxtFax.Text)
            Cmd.Parameters.Add("@Mobil", SqlDbType.VarChar, 20).Value = Trim(txtMobil.Text)
            Cmd.Parameters.Add("@Address", SqlDbType.VarChar, 200).Value = Trim(txtAddress.Text)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 300).Value = Trim(txtDescription.Text)
            ' Only today's date goes in, since the time is dropped. The string becomes a DateTime
            ' when the command runs.
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime).Value = Date.Now.ToShortDateString
            ' Computed from the @MDate value, so the order of these two lines matters.
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10).Value = New ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50).Value = GetSetUserName
            Conn.Open()
            ' The first column of the procedure's first result row is taken as the new Id. It is
            ' Nothing when no row comes back.
            Result.Obj = Cmd.ExecuteScalar
            Result.Result = True
            Result.ResultError = False
        Catch ex As Exception
            ' The error is shown here, so the caller only has to check the flags.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try
        Return Result
    End Function

    ''' <summary>Adds the saved expert to the caller's list with the columns of FrmKarshenas.</summary>
    Public Function AddDirectItem(ByVal Id As Object) As Boolean
        Try
            Dim Sv As New PublicKarshenasSaveItem
            Sv.Id = Id
            Sv.Name = Trim(txtname.Text)
            Sv.Family = Trim(txtFamily.Text)
            Sv.TelNumber1 = Trim(txtPhon1.Text)
            Sv.TelNumber2 = Trim(txtPhon2.Text)
            Sv.Mobil = Trim(txtMobil.Text)
            Sv.FaxNumber = Trim(TxtFax.Text)
            Sv.Address = Trim(txtAddress.Text)
            Sv.Description = Trim(txtDescription.Text)
            ' Joins the two parts with a single space; Name X and Family Y give "X Y".
            Sv.FN_LN = Sv.Name + " " + Sv.Family
            Dim Lvi As New ListViewItem
            Lvi.Tag = Sv
            ' Padded to the digits of the new count. The tenth row gets D2, so it shows as 10.
            Lvi.Text = String.Format("{0:D" & CStr(CStr(Lst.Items.Count + 1).Length) & "}", Lst.Items.Count + 1)
            ' Subitems follow this order: name, family, both phones, mobile, fax, address,
            ' description. The mobile comes before the fax here.
            Lvi.SubItems.Add(Sv.Name)
            Lvi.SubItems.Add(Sv.Family)
            Lvi.SubItems.Add(Sv.TelNumber1)
            Lvi.SubItems.Add(Sv.TelNumber2)
            Lvi.SubItems.Add(Sv.Mobil)
            Lvi.SubItems.Add(Sv.FaxNumber)
            Lvi.SubItems.Add(Sv.Address)
            Lvi.SubItems.Add(Sv.Description)
            Lvi.StateImageIndex = 0
            Lst.Items.Add(Lvi)
            Lvi.Focused = True
            Lvi.EnsureVisible()
            Lvi.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lvi.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, txtFamily.KeyPress, txtPhon1.KeyPress, txtPhon2.KeyPress, TxtFax.KeyPress, txtMobil.KeyPress, txtAddress.KeyPress, txtDescription.KeyPress
        ' Chr(13) is the Enter key. It moves focus to the next control in tab order.
        If (e.KeyChar = Chr(13)) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
End Class
