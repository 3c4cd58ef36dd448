Imports RequireClass

''' <summary>
''' Rent received from a tenant (operation 8, FrmDaryaftEjare's list): the cashier is debited and
''' the tenant credited (InsertDaryaftEjare); the owner is kept with the voucher for the payment on.
''' </summary>
Public Class FrmNewDaryaftEjare
    ''' <summary>
    ''' Read from the application settings in Load. Every later database call here uses it, so
    ''' nothing may query before the form has loaded.
    ''' </summary>
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private NewSalId As String = ""
    ''' <summary>
    ''' Handed to RefreshOwner after each successful save, so the opener's list shows the new
    ''' receipt.
    ''' </summary>
    Private Lst As ListView

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = value
        End Set
    End Property

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = value
        End Set
    End Property

    ''' <summary>The list of the form that opened this one; it is refreshed after each save.</summary>
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property

    Private Sub FrmNewDaryaftEjare_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        ' The date starts at today's date in Shamsi form. It is not reset after a save, so several
        ' receipts in a row can share one date.
        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
    End Sub

    Private Sub BtnMostajer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMostajer.Click
        PickPersons(txtMostajer, UserName, NewSalId)
    End Sub

    Private Sub BtnMalek_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMalek.Click
        PickPersons(txtMalek, UserName, NewSalId)
    End Sub

    Private Sub BtnCashier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashier.Click
        PickCashier(txtCashier, UserName, NewSalId)
    End Sub

    ''' <summary>
    ''' Checks run tenant, owner, cashier, then date and price. The first failure shows its message,
    ''' focuses the matching picker button and stops, so only one problem is reported at a time. A
    ''' picker counts as chosen only when its box's Tag is set, because AddData reads Tag.Id from
    ''' each.
    ''' </summary>
    Private Function DataValidation() As Boolean
        If txtMostajer.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مستاجر را انتخاب كنيد.")
            BtnMostajer.Focus()
            Return False
        End If
        If txtMalek.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مالك را انتخاب كنيد.")
            BtnMalek.Focus()
            Return False
        End If
        If txtCashier.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا صندوق را انتخاب كنيد.")
            BtnCashier.Focus()
            Return False
        End If
        Return ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr)
    End Function

    ''' <summary>Saves the rent received; Result True with the voucher Id in Obj.</summary>
    Public Function AddData() As ResultBack.PublicResultBackProfessional
        ' With no description typed, one is built from the tenant's and owner's names as they
        ' appear in their boxes.
        Dim Desc As String = Trim(txtDesc.Text)
        If Desc = "" Then Desc = "دريافت اجاره از " & txtMostajer.Text & " مستاجر " & txtMalek.Text
        ' The cashier, owner and tenant Ids come from the Tags the pickers set. The owner goes in
        ' as the seller-side person and the tenant as the buyer-side one. The operation code is
        ' read from entry 8 of ArrOfOperationSoftWare rather than written as a fixed number.
        Return ExecSanad(ConnStr, "InsertDaryaftEjare", UserName, NewSalId, True, _
            P("@DateSabt", SqlDbType.DateTime, New ClassDateTime().miladi(Trim(txtDate.Text))), _
            P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdCashier", SqlDbType.Decimal, txtCashier.Tag.Id), _
            P("@IdPersonForoshandeMoein", SqlDbType.Decimal, txtMalek.Tag.Id), _
            P("@IdPersonKharidarMoein", SqlDbType.Decimal, txtMostajer.Tag.Id), _
            P("@IdOperation", SqlDbType.Decimal, OperationSoftWare.ArrOfOperationSoftWare(8).Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        If Not DataValidation() Then Exit Sub
        Dim Rs As ResultBack.PublicResultBackProfessional = AddData()
        ' A save counts only when Result is True and ResultError is False. On any other outcome
        ' the entered data stays on the form.
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            RefreshOwner(Lst, ConnStr)
            ' Tenant, owner, amount and description are cleared for the next receipt. The cashier
            ' and date stay, so a run of receipts into one cashier needs no re-picking.
            txtMostajer.Text = ""
            txtMostajer.Tag = Nothing
            txtMalek.Text = ""
            txtMalek.Tag = Nothing
            UltraMskPrice.Text = "0"
            txtDesc.Text = ""
            BtnMostajer.Focus()
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
