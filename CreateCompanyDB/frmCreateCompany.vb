''' <summary>
''' Creates a new agency (CompanyStore.CreateCompany): its row in the list of agencies and its own
''' database made from the program's Database scripts. IdCompanyLast is the agency the user works
''' in now. On success Tag holds the new agency's Id.
''' </summary>
Public Class frmCreateCompany

    ''' <summary>
    ''' Only shown in the status label when the form loads.
    ''' </summary>
    Private mIdCompanyLast As Object

    Public Property IdCompanyLast() As Object
        Get
            Return mIdCompanyLast
        End Get
        Set(ByVal value As Object)
            mIdCompanyLast = value
        End Set
    End Property

    Private Sub frmCreateCompany_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Cleared so that a cancelled dialog hands its caller Nothing.
        Tag = Nothing
        Try
            ' Uses the same rule as CreateCompany, at least 2, because agency 1 is the main
            ' database. An empty tblCoPro gives 1, shown as 2, and a largest Id of 4 gives 5. This
            ' is only a preview, since CreateCompany computes the Id again.
            Dim Id As Decimal = Math.Max(CompanyStore.NextId(), 2D)
            lblDbName.Text = "بانك اطلاعاتي آژانس جديد : " & CompanyStore.DatabaseName(Id)
            If mIdCompanyLast IsNot Nothing Then
                lblStatus.Text = "كد آژانس جاري : " & CStr(mIdCompanyLast)
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در خواندن فهرست آژانس ها.")
        End Try
    End Sub

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        If Trim(txtName.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام آژانس را وارد كنيد.")
            txtName.Focus()
            Exit Sub
        End If
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد آژانس جديد ايجاد شود؟", False) <> DialogResult.OK Then Exit Sub
        Cursor = Cursors.WaitCursor
        BtnAccept.Enabled = False
        lblStatus.Text = "در حال ساختن بانك اطلاعاتي ..."
        ' Refresh paints the status before the long blocking call, which runs on the UI thread.
        lblStatus.Refresh()
        Try
            Dim Id As Decimal = CompanyStore.CreateCompany(Trim(txtName.Text))
            ' Set before DialogResult so that FrmCompanyManage finds the Id when the dialog
            ' closes.
            Tag = Id
            lblStatus.Text = ""
            Cursor = Cursors.Default
            DialogDescription.Show.InfoMsgBox("آژانس " & Trim(txtName.Text) & " با كد " & Id & " و بانك اطلاعاتي " &
                                              CompanyStore.DatabaseName(Id) & " ايجاد گرديد.")
            ' Setting DialogResult closes the modal dialog.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            Cursor = Cursors.Default
            lblStatus.Text = ""
            ' Re-enabled so the user can try again after the failure.
            BtnAccept.Enabled = True
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ايجاد آژانس جديد با شكست روبه رو گرديد.")
        End Try
    End Sub
End Class
