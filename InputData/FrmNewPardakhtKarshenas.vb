Imports RequireClass

''' <summary>
''' Payment to an expert (operation 10, FrmPardakhtKarshenas's list) of his share of a deal: the
''' expert's account is debited for the deal and the cashier credited (InsertPardakhtKarshenas).
''' </summary>
Public Class FrmNewPardakhtKarshenas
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

    Private Sub FrmNewPardakhtKarshenas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        ' Only the date is pre-filled; the expert, deal share and cashier must each be picked.
        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
    End Sub

    Private Sub BtnKarshenas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnKarshenas.Click
        ' The current expert object is kept so the picker's result can be compared with it by
        ' reference.
        Dim Before As Object = txtKarshenas.Tag
        PickKarshenas(txtKarshenas, UserName, NewSalId)
        ' A share belongs to one expert, so a different object in the Tag drops the chosen deal;
        ' an unchanged Tag keeps it.
        If txtKarshenas.Tag IsNot Before Then
            txtMoameleh.Text = ""
            txtMoameleh.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The deal whose share the expert is paid: FrmSanad_PardakhtKarshenas lists his shares of the
    ''' deals (Kol 102) with what is left of each; the rest is the amount.
    ''' </summary>
    Private Sub BtnMoameleh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMoameleh.Click
        ' The share lookup is filtered by expert, so an expert must be chosen first.
        If txtKarshenas.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا ابتدا كارشناس را انتخاب كنيد.")
            BtnKarshenas.Focus()
            Exit Sub
        End If
        Dim Frm As New FrmSanad_PardakhtKarshenas
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.GetSetNewSalId = NewSalId
        ' The expert's Id is read late-bound from the Tag and converted with CDec.
        Frm.GetSetIdPersons = CDec(txtKarshenas.Tag.Id)
        ' The current share is handed in; it is Nothing on a first pick.
        Frm.GetSetSV = CType(txtMoameleh.Tag, SaveItem.PublicSanad_PardakhtKarshenasSaveItem)
        Frm.ShowDialog()
        ' A Nothing Tag means the dialog gave no choice, and the form is left as it was.
        If Frm.Tag Is Nothing Then Exit Sub
        Dim ItemC As ListView.SelectedListViewItemCollection = CType(Frm.Tag, ListView.SelectedListViewItemCollection)
        If ItemC.Count = 0 Then Exit Sub
        Dim S As SaveItem.PublicSanad_PardakhtKarshenasSaveItem = ItemC(0).Tag
        ' For example, a deal of type X with MoameleId 42 displays as "X 42".
        txtMoameleh.Text = S.MoameleType & " " & CStr(S.MoameleId)
        txtMoameleh.Tag = S
        ' The amount is pre-filled with what is left of the expert's share; BtnAccept rejects any
        ' larger amount.
        UltraMskPrice.Text = CStr(S.Mandeh)
    End Sub

    ''' <summary>A deal id of the share, Nothing for the deal kinds it is not (they hold 0).</summary>
    Private Shared Function DealId(ByVal Id As Object) As Object
        ' OrElse stops before Val, so Val only ever sees a value that is neither Nothing nor
        ' DBNull. For example, a share holding IdSabtePhone 42 and 0 in the other six fields gives
        ' 42 for the phone parameter and Nothing for the rest.
        If Id Is Nothing OrElse Id Is DBNull.Value OrElse Val(Id) = 0 Then Return Nothing
        Return Id
    End Function

    Private Sub BtnCashier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashier.Click
        PickCashier(txtCashier, UserName, NewSalId)
    End Sub

    Public Function AddData() As ResultBack.PublicResultBackProfessional
        ' BtnAccept has already ensured this Tag is set before AddData runs.
        Dim Share As SaveItem.PublicSanad_PardakhtKarshenasSaveItem = txtMoameleh.Tag
        Dim Desc As String = Trim(txtDesc.Text)
        ' An empty description is built from a fixed phrase, the expert's name and the deal's
        ' display text.
        If Desc = "" Then Desc = "پرداخت به كارشناس " & txtKarshenas.Text & " بابت " & txtMoameleh.Text
        ' Each of the seven deal-kind parameters passes through DealId, so only the kinds the
        ' share actually holds carry an id.
        Return ExecSanad(ConnStr, "InsertPardakhtKarshenas", UserName, NewSalId, True, _
            P("@DateSabt", SqlDbType.DateTime, New ClassDateTime().miladi(Trim(txtDate.Text))), _
            P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdCashier", SqlDbType.Decimal, txtCashier.Tag.Id), _
            P("@IdKarshenas", SqlDbType.Decimal, txtKarshenas.Tag.Id), _
            P("@IdSabteMelk", SqlDbType.Decimal, DealId(Share.IdSabteMelk)), P("@IdSabteChangeMelk", SqlDbType.Decimal, DealId(Share.IdSabteChangeMelk)), _
            P("@IdSabtePhone", SqlDbType.Decimal, DealId(Share.IdSabtePhone)), P("@IdSabteVam", SqlDbType.Decimal, DealId(Share.IdSabteVam)), _
            P("@IdSabteSarGhofli", SqlDbType.Decimal, DealId(Share.IdSabteSarGhofli)), P("@IdSabtePishForoosh", SqlDbType.Decimal, DealId(Share.IdSabtePishForoosh)), _
            P("@IdSabteRahnEjare", SqlDbType.Decimal, DealId(Share.IdSabteRahnEjare)), _
            P("@IdOperation", SqlDbType.Decimal, OperationSoftWare.ArrOfOperationSoftWare(10).Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        ' The expert, deal and cashier are all required; Or evaluates each one.
        If txtKarshenas.Tag Is Nothing Or txtMoameleh.Tag Is Nothing Or txtCashier.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا كارشناس، معامله و صندوق را انتخاب كنيد.")
            Exit Sub
        End If
        If Not ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr) Then Exit Sub
        ' For example, with Mandeh 3,000,000 a payment of 3,500,000 is refused and one of
        ' 3,000,000 is accepted.
        If PriceOf(UltraMskPrice) > CDec(txtMoameleh.Tag.Mandeh) Then
            DialogDescription.Show.ErrorMsgBox("", False, "مبلغ پرداختي بايد كوچكتر يا مساوي مانده سهم كارشناس از اين معامله باشد.")
            UltraMskPrice.Focus()
            Exit Sub
        End If
        Dim Rs As ResultBack.PublicResultBackProfessional = AddData()
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            RefreshOwner(Lst, ConnStr)
            ' Only the deal and the amount fields are cleared, so the next payment must pick a
            ' share again and take its balance fresh from the lookup; the expert, cashier and date
            ' are kept.
            txtMoameleh.Text = ""
            txtMoameleh.Tag = Nothing
            UltraMskPrice.Text = "0"
            txtDesc.Text = ""
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
