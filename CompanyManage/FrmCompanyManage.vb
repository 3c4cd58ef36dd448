Imports CreateCompanyDB

''' <summary>
''' The list of agencies (CreateCompanyDB.CompanyStore): each with its code and database; renames the
''' selected one (in the list and in its own database) and opens the new-agency dialog.
''' </summary>
Public Class FrmCompanyManage

    ''' <summary>
    ''' Holds the name with surrounding spaces removed, because the setter trims whatever it is
    ''' given.
    ''' </summary>
    Private UserName As String = ""

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    Private Sub FrmCompanyManage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        RefreshData(Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from CompanyStore.LoadCompanies in Id order. SelectId is an agency Id or
    ''' Nothing: the matching row is selected, and otherwise the first row is.
    ''' </summary>
    Private Sub RefreshData(ByVal SelectId As Object)
        Try
            LVData.Items.Clear()
            Dim Dt As DataTable = CompanyStore.LoadCompanies()
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dim Id As Decimal = CDec(Dt.Rows(i)("Id"))
                ' The row number is zero-padded to the digit count of the row total. For example,
                ' with 12 rows the format is "{0:D2}", giving "01" to "12".
                Dim Itm As New ListViewItem(String.Format("{0:D" & CStr(Dt.Rows.Count).Length & "}", i + 1))
                Itm.SubItems.Add(CStr(Id))
                ' A null CName shows as an empty name instead of failing the conversion.
                Itm.SubItems.Add(If(IsDBNull(Dt.Rows(i)("CName")), "", CStr(Dt.Rows(i)("CName"))))
                ' The database column is computed from the Id by CompanyStore.DatabaseName, not
                ' read from tblCoPro.
                Itm.SubItems.Add(CompanyStore.DatabaseName(Id))
                ' The Decimal Id in Tag is what BtnEdit_Click and BtnRefresh_Click read back.
                Itm.Tag = Id
                LVData.Items.Add(Itm)
                If SelectId IsNot Nothing AndAlso CDec(SelectId) = Id Then Itm.Selected = True
            Next
            ' Selecting a row raises SelectedIndexChanged, which copies its name into txtName.
            If LVData.SelectedItems.Count = 0 AndAlso LVData.Items.Count > 0 Then LVData.Items(0).Selected = True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري فهرست آژانس ها.")
        End Try
    End Sub

    Private Sub LVData_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LVData.SelectedIndexChanged
        ' Sub-item 2 is the name column (0 is the row number, 1 the Id, 2 the name and 3 the
        ' database).
        txtName.Text = If(LVData.SelectedItems.Count > 0, LVData.SelectedItems(0).SubItems(2).Text, "")
    End Sub

    Private Sub BtnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEdit.Click
        If LVData.SelectedItems.Count = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا آژانس را انتخاب كنيد.")
            Exit Sub
        End If
        If Trim(txtName.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام آژانس را وارد كنيد.")
            txtName.Focus()
            Exit Sub
        End If
        ' QuestionMsgBox returns OK for a yes answer, so any other answer leaves the name
        ' unchanged.
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> DialogResult.OK Then Exit Sub
        Dim Id As Decimal = CDec(LVData.SelectedItems(0).Tag)
        Try
            Dim Main As String = CompanyStore.MainConnStr()
            ' The main list is renamed first. If the second update throws, the main list already
            ' holds the new name.
            CompanyStore.Rename(Main, Id, Trim(txtName.Text))
            ' Agency 1 works in the main database itself, so its one row was already renamed. Any
            ' other Id also has its own row in DatabaseName(Id), for example DBName & "3" for Id
            ' 3.
            If Id <> 1 Then CompanyStore.Rename(CompanyStore.ConnStrFor(Main, CompanyStore.DatabaseName(Id)), Id, Trim(txtName.Text))
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        End Try
        ' Runs after failures too, and reselects the edited agency.
        RefreshData(Id)
    End Sub

    Private Sub BtnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnNew.Click
        Using Frm As New frmCreateCompany
            If Frm.ShowDialog(Me) = DialogResult.OK Then
                ' On OK the dialog's Tag holds the new Id. It is read before Using disposes the
                ' form.
                RefreshData(Frm.Tag)
            End If
        End Using
    End Sub

    Private Sub BtnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnRefresh.Click
        ' Reloads while keeping the current selection.
        RefreshData(If(LVData.SelectedItems.Count > 0, LVData.SelectedItems(0).Tag, Nothing))
    End Sub
End Class
