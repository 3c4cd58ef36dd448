Imports RequireClass

''' <summary>
''' Rent paid on to the owner (operation 9, FrmPardakhtEjare's list): the rent received that it
''' settles is picked; the owner is debited and the cashier credited (InsertPardakhtEjare).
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
        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
    End Sub

    Private Sub BtnDaryaftEjare_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDaryaftEjare.Click
        Dim S As SaveItem.PublicDaryaftEjareSaveItem = PickDaryaftEjare(txtDaryaftEjare, UserName, NewSalId)
        If S IsNot Nothing Then
            If (New FindItem).FindInSanadForDaryaft_PardakhtEjare(ConnStr, S.Id) Then
                DialogDescription.Show.InfoMsgBox("اين اجاره قبلا به مالك پرداخت شده است.")
                txtDaryaftEjare.Text = ""
                txtDaryaftEjare.Tag = Nothing
                Exit Sub
            End If
            txtMalek.Text = CStr(S.Malek.FN_LN)
            txtMalek.Tag = S.Malek
            UltraMskPrice.Text = S.PriceDaryafti.ToString
        End If
    End Sub

    Private Sub BtnMalek_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMalek.Click
        PickPersons(txtMalek, UserName, NewSalId)
    End Sub

    Private Sub BtnCashier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashier.Click
        PickCashier(txtCashier, UserName, NewSalId)
    End Sub

    Public Function AddData() As ResultBack.PublicResultBackProfessional
        Dim Daryaft As SaveItem.PublicDaryaftEjareSaveItem = txtDaryaftEjare.Tag
        Dim Desc As String = Trim(txtDesc.Text)
        If Desc = "" Then Desc = "پرداخت اجاره به " & txtMalek.Text
        Return ExecSanad(ConnStr, "InsertPardakhtEjare", UserName, NewSalId, True, _
            P("@DateSabt", SqlDbType.DateTime, New ClassDateTime().miladi(Trim(txtDate.Text))), _
            P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdCashier", SqlDbType.Decimal, txtCashier.Tag.Id), _
            P("@IdPersonForoshandeMoein", SqlDbType.Decimal, txtMalek.Tag.Id), _
            P("@IdPersonKharidarMoein", SqlDbType.Decimal, If(Daryaft Is Nothing, Nothing, Daryaft.Mostajer.Id)), _
            P("@IdRelationIdSanad", SqlDbType.Decimal, If(Daryaft Is Nothing, Nothing, CObj(Daryaft.Id))), _
            P("@IdOperation", SqlDbType.Decimal, OperationSoftWare.ArrOfOperationSoftWare(9).Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        If txtDaryaftEjare.Tag Is Nothing Or txtMalek.Tag Is Nothing Or txtCashier.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا اجاره دريافتي، مالك و صندوق را انتخاب كنيد.")
            Exit Sub
        End If
        If Not ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr) Then Exit Sub
        Dim Rs As ResultBack.PublicResultBackProfessional = AddData()
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            RefreshOwner(Lst, ConnStr)
            txtDaryaftEjare.Text = ""
            txtDaryaftEjare.Tag = Nothing
            txtMalek.Text = ""
            txtMalek.Tag = Nothing
            UltraMskPrice.Text = "0"
            txtDesc.Text = ""
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
