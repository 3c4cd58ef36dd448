Imports RequireClass

''' <summary>
''' Transfer between cashiers (operation 12, FrmJabejaea_Sandogh's list): the receiving cashier is
''' debited and the paying one credited (InsertJabejaeaSandogh).
''' </summary>
Public Class FrmNewJabejaea_Sandogh
    ''' <summary>
    ''' ConnStr is filled in Load, and AddData and the validation helper depend on it.
    ''' </summary>
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private NewSalId As String = ""
    Private Lst As ListView

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Unlike some setters, this value is stored exactly as given, without trimming.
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

    Private Sub FrmNewJabejaea_Sandogh_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        ' The date box starts at today's Shamsi date. AddData converts it back with miladi before
        ' saving.
        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
    End Sub

    Private Sub BtnCashierP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashierP.Click
        ' Both buttons use the same picker with the same user and year, so both boxes can end up
        ' holding one cashier. BtnAccept rejects that case.
        PickCashier(txtCashierP, UserName, NewSalId)
    End Sub

    Private Sub BtnCashierD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashierD.Click
        PickCashier(txtCashierD, UserName, NewSalId)
    End Sub

    Public Function AddData() As ResultBack.PublicResultBackProfessional
        Dim Desc As String = Trim(txtDesc.Text)
        ' An empty description is replaced by a text built from the shown names of the source
        ' cashier and the destination cashier.
        If Desc = "" Then Desc = "جابجايي وجه از صندوق " & txtCashierP.Text & " به صندوق " & txtCashierD.Text
        ' The operation id comes from entry 12 of the operation list, and the amount is read
        ' through PriceOf from UltraMskPrice.
        Return ExecSanad(ConnStr, "InsertJabejaeaSandogh", UserName, NewSalId, True, _
            P("@DateSabt", SqlDbType.DateTime, New ClassDateTime().miladi(Trim(txtDate.Text))), _
            P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdCashierP", SqlDbType.Decimal, txtCashierP.Tag.Id), _
            P("@IdCashierD", SqlDbType.Decimal, txtCashierD.Tag.Id), _
            P("@IdOperation", SqlDbType.Decimal, OperationSoftWare.ArrOfOperationSoftWare(12).Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        ' The Tags are checked before any Tag.Id is read. The late-bound reads below would fail on
        ' Nothing.
        If txtCashierP.Tag Is Nothing Or txtCashierD.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا هر دو صندوق را انتخاب كنيد.")
            Exit Sub
        End If
        ' Both Ids are converted to Decimal, so equal ids still match even if they are held as
        ' different numeric types.
        If CDec(txtCashierP.Tag.Id) = CDec(txtCashierD.Tag.Id) Then
            DialogDescription.Show.ErrorMsgBox("", False, "صندوق مبدا و مقصد نمي توانند يكي باشند.")
            Exit Sub
        End If
        ' The date and amount are checked together, against the working year in NewSalId.
        If Not ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr) Then Exit Sub
        Dim Rs As ResultBack.PublicResultBackProfessional = AddData()
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            RefreshOwner(Lst, ConnStr)
            ' The chosen cashiers and the date are kept, and only the amount and description
            ' reset, so several transfers can be entered in a row.
            UltraMskPrice.Text = "0"
            txtDesc.Text = ""
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
