Imports RequireClass

''' <summary>
''' Payment to an expert (operation 10, FrmPardakhtKarshenas's list): the expert's account is
''' debited and the cashier credited (InsertPardakhtKarshenas).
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
        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
    End Sub

    Private Sub BtnKarshenas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnKarshenas.Click
        PickKarshenas(txtKarshenas, UserName, NewSalId)
    End Sub

    Private Sub BtnCashier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashier.Click
        PickCashier(txtCashier, UserName, NewSalId)
    End Sub

    Public Function AddData() As ResultBack.PublicResultBackProfessional
        Dim Desc As String = Trim(txtDesc.Text)
        If Desc = "" Then Desc = "پرداخت به كارشناس " & txtKarshenas.Text
        Return ExecSanad(ConnStr, "InsertPardakhtKarshenas", UserName, NewSalId, True, _
            P("@DateSabt", SqlDbType.DateTime, New ClassDateTime().miladi(Trim(txtDate.Text))), _
            P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdCashier", SqlDbType.Decimal, txtCashier.Tag.Id), _
            P("@IdKarshenas", SqlDbType.Decimal, txtKarshenas.Tag.Id), _
            P("@IdOperation", SqlDbType.Decimal, OperationSoftWare.ArrOfOperationSoftWare(10).Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        If txtKarshenas.Tag Is Nothing Or txtCashier.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا كارشناس و صندوق را انتخاب كنيد.")
            Exit Sub
        End If
        If Not ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr) Then Exit Sub
        Dim Rs As ResultBack.PublicResultBackProfessional = AddData()
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            RefreshOwner(Lst, ConnStr)
            txtKarshenas.Text = ""
            txtKarshenas.Tag = Nothing
            UltraMskPrice.Text = "0"
            txtDesc.Text = ""
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
