Imports RequireClass

''' <summary>
''' Rent paid on to the owner (operation 9, FrmPardakhtEjare's list): the owner's rent received that
''' it settles is picked; the owner is debited and the cashier credited (InsertPardakhtEjare).
''' </summary>
Public Class FrmNewPardakhtEjare
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private NewSalId As String = ""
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

    Private Sub FrmNewPardakhtEjare_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        ' Only the date is pre-filled; the owner, rent received and cashier must each be picked.
        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
    End Sub

    Private Sub BtnMalek_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMalek.Click
        ' The current owner object is kept so the picker's result can be compared with it by
        ' reference.
        Dim Before As Object = txtMalek.Tag
        PickPersons(txtMalek, UserName, NewSalId)
        ' A rent received belongs to one owner, so when the picker leaves a different object in
        ' the Tag, the chosen rent is dropped. If the Tag is unchanged, the rent stays.
        If txtMalek.Tag IsNot Before Then
            txtDaryaftEjare.Text = ""
            txtDaryaftEjare.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The owner's rent received and not yet paid on (FrmSanad_DaryaftPardakhtEjare sums each rent
    ''' received, operation 8, with the payments that settle it, operation 9); its rest is the amount.
    ''' </summary>
    Private Sub BtnDaryaftEjare_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDaryaftEjare.Click
        ' The lookup is filtered by owner, so an owner must be chosen first.
        If txtMalek.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا ابتدا مالك را انتخاب كنيد.")
            BtnMalek.Focus()
            Exit Sub
        End If
        Dim Frm As New FrmSanad_DaryaftPardakhtEjare
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.GetSetNewSalId = NewSalId
        ' The owner's Id is read late-bound from the Tag and converted with CDec.
        Frm.GetSetIdPersons = CDec(txtMalek.Tag.Id)
        Frm.GetSetIdOperationForms1 = OperationSoftWare.ArrOfOperationSoftWare(8).Id
        Frm.GetSetIdOperationForms2 = OperationSoftWare.ArrOfOperationSoftWare(9).Id
        ' The current choice is handed in; on a first pick the Tag is Nothing and so is the value
        ' passed.
        Frm.GetSetSV = CType(txtDaryaftEjare.Tag, SaveItem.PublicSanad_DaryaftPardakhtEjareSaveItem)
        Frm.ShowDialog()
        ' A Nothing Tag means the dialog gave no choice, and the form is left as it was.
        If Frm.Tag Is Nothing Then Exit Sub
        Dim ItemC As ListView.SelectedListViewItemCollection = CType(Frm.Tag, ListView.SelectedListViewItemCollection)
        If ItemC.Count = 0 Then Exit Sub
        ' Only the first selected row is used.
        Dim S As SaveItem.PublicSanad_DaryaftPardakhtEjareSaveItem = ItemC(0).Tag
        ' For example, type A, IdRelationIdSanad 15 and buyer B display as "A 15 - B".
        txtDaryaftEjare.Text = S.MoameleType & " " & CStr(S.IdRelationIdSanad) & " - " & CStr(S.PersonKharidarMoein.FN_LN)
        txtDaryaftEjare.Tag = S
        ' The amount is pre-filled with the remaining balance; the user may lower it, but
        ' BtnAccept rejects anything larger.
        UltraMskPrice.Text = CStr(S.Mandeh)
    End Sub

    Private Sub BtnCashier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashier.Click
        PickCashier(txtCashier, UserName, NewSalId)
    End Sub

    Public Function AddData() As ResultBack.PublicResultBackProfessional
        ' BtnAccept has already ensured this Tag is set before AddData runs.
        Dim Daryaft As SaveItem.PublicSanad_DaryaftPardakhtEjareSaveItem = txtDaryaftEjare.Tag
        Dim Desc As String = Trim(txtDesc.Text)
        If Desc = "" Then Desc = "پرداخت اجاره به " & txtMalek.Text
        ' The owner goes in as @IdPersonForoshandeMoein. The rent's KharidarMoein person and its
        ' IdRelationIdSanad come from the chosen rent, tying the payment to that rent received.
        Return ExecSanad(ConnStr, "InsertPardakhtEjare", UserName, NewSalId, True, _
            P("@DateSabt", SqlDbType.DateTime, New ClassDateTime().miladi(Trim(txtDate.Text))), _
            P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdCashier", SqlDbType.Decimal, txtCashier.Tag.Id), _
            P("@IdPersonForoshandeMoein", SqlDbType.Decimal, txtMalek.Tag.Id), _
            P("@IdPersonKharidarMoein", SqlDbType.Decimal, Daryaft.PersonKharidarMoein.Id), _
            P("@IdRelationIdSanad", SqlDbType.Decimal, Daryaft.IdRelationIdSanad), _
            P("@IdOperation", SqlDbType.Decimal, OperationSoftWare.ArrOfOperationSoftWare(9).Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        ' All three choices are required; Or evaluates every one of them.
        If txtDaryaftEjare.Tag Is Nothing Or txtMalek.Tag Is Nothing Or txtCashier.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا اجاره دريافتي، مالك و صندوق را انتخاب كنيد.")
            Exit Sub
        End If
        If Not ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr) Then Exit Sub
        ' For example, with Mandeh 5,000,000 a payment of 6,000,000 is refused and one of
        ' 5,000,000 is accepted.
        If PriceOf(UltraMskPrice) > CDec(txtDaryaftEjare.Tag.Mandeh) Then
            DialogDescription.Show.ErrorMsgBox("", False, "مبلغ پرداختي بايد كوچكتر يا مساوي مانده اجاره دريافتي باشد.")
            UltraMskPrice.Focus()
            Exit Sub
        End If
        Dim Rs As ResultBack.PublicResultBackProfessional = AddData()
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            RefreshOwner(Lst, ConnStr)
            ' Only the rent and the amount fields are cleared, so the next payment must pick a
            ' rent again and take its balance fresh from the lookup; the owner, cashier and date
            ' are kept.
            txtDaryaftEjare.Text = ""
            txtDaryaftEjare.Tag = Nothing
            UltraMskPrice.Text = "0"
            txtDesc.Text = ""
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
