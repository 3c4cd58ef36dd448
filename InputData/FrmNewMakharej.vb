Imports RequireClass

''' <summary>
''' One expense (operation 11), new or edited (GetSetProperties set): the expense heading is debited
''' and the cashier credited (InsertMakharej / UpdateMakharej); the expense reports read it.
''' </summary>
Public Class FrmNewMakharej
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private NewSalId As String = ""
    Private Lst As ListView
    Private MyRs As FrmSabteMakharej.MakharejSaveItem = Nothing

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

    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property

    ''' <summary>The expense being edited; Nothing for a new one.</summary>
    Public Property GetSetProperties() As FrmSabteMakharej.MakharejSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As FrmSabteMakharej.MakharejSaveItem)
            MyRs = value
        End Set
    End Property

    Private Sub FrmNewMakharej_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        ' For a new expense only the date is filled in. The heading and cashier boxes start with
        ' no Tag, so BtnAccept refuses to save until both are picked.
        If MyRs Is Nothing Then
            txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
        Else
            Me.Text = "ويرايش هزينه"
            txtHazine.Text = CStr(MyRs.Hazine.Name)
            ' The Tags hold the edited record's heading and cashier objects, the same slots the
            ' pickers fill. SaveData can therefore read .Id whether or not the user picks again.
            txtHazine.Tag = MyRs.Hazine
            txtCashier.Text = CStr(MyRs.Cashier.FN_LN)
            txtCashier.Tag = MyRs.Cashier
            ' DateSabt is shown as Shamsi text; SaveData turns it back into a Gregorian date with
            ' miladi.
            txtDate.Text = New ClassDateTime().GetshamsiHistory(MyRs.DateSabt)
            UltraMskPrice.Text = CStr(MyRs.Price)
            txtDesc.Text = CStr(MyRs.Description)
        End If
    End Sub

    Private Sub FrmNewMakharej_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Every close of an edit, saved or cancelled, calls ClearUserEditor with the record's Id;
        ' new expenses skip this.
        If MyRs IsNot Nothing Then ClearUserEditor(ConnStr, MyRs.Id)
    End Sub

    Private Sub BtnHazine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnHazine.Click
        PickHazine(txtHazine, UserName, NewSalId)
    End Sub

    Private Sub BtnCashier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashier.Click
        PickCashier(txtCashier, UserName, NewSalId)
    End Sub

    ''' <summary>Saves the expense; Result True on success.</summary>
    Public Function SaveData() As ResultBack.PublicResultBackProfessional
        Dim Desc As String = Trim(txtDesc.Text)
        ' An empty description falls back to a fixed word followed by the chosen heading's text.
        If Desc = "" Then Desc = "هزينه " & txtHazine.Text
        ' The date is converted once and shared by both the insert and the update.
        Dim D As Object = New ClassDateTime().miladi(Trim(txtDate.Text))
        If MyRs Is Nothing Then
            ' The insert and the update send the same fields, except that the insert adds
            ' @IdOperation from entry 11 of ArrOfOperationSoftWare and the update adds @Id
            ' instead.
            Return ExecSanad(ConnStr, "InsertMakharej", UserName, NewSalId, True, _
                P("@DateSabt", SqlDbType.DateTime, D), P("@Description", SqlDbType.VarChar, Desc), _
                P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
                P("@IdHazine", SqlDbType.Decimal, txtHazine.Tag.Id), P("@IdCashier", SqlDbType.Decimal, txtCashier.Tag.Id), _
                P("@IdOperation", SqlDbType.Decimal, OperationSoftWare.ArrOfOperationSoftWare(11).Id))
        End If
        Return ExecSanad(ConnStr, "UpdateMakharej", UserName, NewSalId, False, _
            P("@Id", SqlDbType.Decimal, MyRs.Id), _
            P("@DateSabt", SqlDbType.DateTime, D), P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdHazine", SqlDbType.Decimal, txtHazine.Tag.Id), P("@IdCashier", SqlDbType.Decimal, txtCashier.Tag.Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        ' Or evaluates both sides, and the save needs both a heading and a cashier.
        If txtHazine.Tag Is Nothing Or txtCashier.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا سرفصل هزينه و صندوق را انتخاب كنيد.")
            Exit Sub
        End If
        ' ValidDateAndPrice checks the date against the working year and checks the price; if
        ' either fails, nothing is written.
        If Not ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr) Then Exit Sub
        Dim Rs As ResultBack.PublicResultBackProfessional = SaveData()
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            ' RefreshOwner is given the opener's ListView, which may be Nothing.
            RefreshOwner(Lst, ConnStr)
            ' An edit closes the form, which also runs FormClosed and ClearUserEditor. A new entry
            ' keeps the heading, cashier and date and resets only the price and description for
            ' the next expense.
            If MyRs IsNot Nothing Then
                Me.Close()
            Else
                UltraMskPrice.Text = "0"
                txtDesc.Text = ""
            End If
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
