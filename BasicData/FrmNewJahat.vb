' A form that records a new Jahat entry by name. On load it reads the connection string from
' configuration. Accepting validates the name, asks for confirmation and runs the InsertJahat
' stored procedure. On success it appends a numbered row to the ListView given through GetSetLst,
' then clears the box for the next entry. GetSetLst must be set before a save succeeds, or
' AddDirectItem returns False and no row appears. The name set through GetSetUserName is sent with
' each insert.
Imports Microsoft.VisualBasic.ControlChars
#Region "Imports"
Imports DialogDescription
Imports System.Data.SqlClient
Imports RequireClass.ClassEncryption
Imports RequireClass.SecurityClass
Imports RequireClass.DesignClass
Imports RequireClass.ResultBack
Imports WinAppXml.ProjectSecurity
Imports WinCreatorComponent.BravotroTextBox
#End Region
Public Class FrmNewJahat

#Region "Members"
    Private ConnStr As String = ""
    Private Lst As ListView
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Private UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' The value is trimmed, so the user name sent to the procedure has no surrounding
            ' spaces.
            UserName = Trim(value)
        End Set
    End Property
#End Region

#Region "Save & Accept Data"
    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = DialogResult.OK Then
                Dim Res As PublicResultBackProfessional
                Res = AddData()
                ' The row is added only when AddData reached its success path, the only place that
                ' sets Result True and ResultError False.
                If Res.Result = True And Res.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' Res.Obj holds whatever scalar the stored procedure returned, and it becomes
                    ' the new item's Id.
                    AddDirectItem(Res.Obj, Trim(txtname.Text))
                    Cleardata()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Add data"
    Public Sub Cleardata()
        txtname.Clear()
        txtname.Focus()
    End Sub
    Public Function DataValidation() As Boolean
        ' This defaults to True. Only a blank or whitespace-only name returns False, after showing
        ' an error and refocusing the box.
        DataValidation = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            Return False
        End If
    End Function

    Public Function AddData() As PublicResultBackProfessional
        Dim R As New PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Con As New SqlConnection
        Try
            Con.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Con
            Cmd.CommandText = "InsertJahat"
            Cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters("@Name").Value = Trim(txtname.Text)
            ' MDate receives today's short date string, which the DateTime parameter converts. The
            ' same value is passed to GetshamsiHistory to fill the 10-character SDate.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString())
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            Con.Open()
            ' ExecuteScalar returns the first column of the first row the procedure yields, or
            ' Nothing if it yields no rows.
            R.Obj = Cmd.ExecuteScalar
            R.Result = True
            R.ResultError = False
            Con.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            R.Obj = Nothing
            R.Result = False
            R.ResultError = True
        Finally
            ' The result is set in Finally so both paths return R. The Close here handles an
            ' exception thrown after Open.
            AddData = R
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function
#End Region

#Region "Load Form Info"
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim ConnectionName = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings()
        ' ConnStr stays empty until Load runs, and AddData depends on it.
        ConnStr = ConnectionName.AppSettings.ConnectionString.Value
    End Sub
#End Region

#Region "Cancel Button Form"
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "Insert Direct Item"
    Function AddDirectItem(ByVal Id As Object, ByVal Name As String) As Boolean
        Try
            Dim Lvi As New ListViewItem
            Dim Itm As New RequireClass.SaveItem.PublicJahatSaveItem
            Itm.Id = Id
            Itm.Name = Name
            Lvi.Tag = Itm
            ' The pad width is the digit count of the number itself, so no zeros are ever added.
            ' With 9 items, for example, the number is 10, the format becomes "{0:D2}", and the
            ' text is "10".
            Lvi.Text = String.Format("{0:D" & CStr((Lst.Items.Count + 1).ToString.Length) & "}", Lst.Items.Count + 1)
            Lvi.SubItems.Add(Itm.Name)
            Lvi.StateImageIndex = 0
            Lst.Items.Add(Lvi)
            Lvi.Focused = True
            Lvi.EnsureVisible()
            ' These colours mark the newly inserted row so it stands out from the existing ones.
            Lvi.BackColor = BackColorForSelectItemOnListViewWhenInsert
            Lvi.ForeColor = ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region


    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter (character 13) moves focus to the next control in tab order, wrapping around at
        ' the end.
        If e.KeyChar = Chr(13) Then
            SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
End Class
