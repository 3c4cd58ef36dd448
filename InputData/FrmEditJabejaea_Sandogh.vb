Imports RequireClass

''' <summary>Edits a transfer between cashiers (UpdateJabejaeaSandogh rewrites its two rows).</summary>
Public Class FrmEditJabejaea_Sandogh
    ''' <summary>
    ''' Set in Load and used by EditData, ValidDateAndPrice, RefreshOwner and ClearUserEditor.
    ''' </summary>
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private NewSalId As String = ""
    Private Radif As String = ""
    ''' <summary>
    ''' The voucher being edited. If it is Nothing, Load leaves the fields blank and FormClosed
    ''' skips clearing the editor mark.
    ''' </summary>
    Private MyRs As RequireClass.SaveItem.PublicJabejaeaSandoghSaveItem = Nothing
    Private MyItem As ListViewItem

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Unlike the other edit forms, these setters do not trim the value.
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

    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = value
        End Set
    End Property

    ''' <summary>The voucher being edited (the Tag of its list row).</summary>
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicJabejaeaSandoghSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicJabejaeaSandoghSaveItem)
            MyRs = value
        End Set
    End Property

    ''' <summary>The list row being edited; its list is refreshed after the save.</summary>
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            MyItem = value
        End Set
    End Property

    Private Sub FrmEditJabejaea_Sandogh_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        Me.Text = "ويرايش جابجايي وجه صندوق مربوط به رديف " & Radif
        ' Without a voucher there is nothing to show, so all the fields stay empty.
        If MyRs Is Nothing Then Exit Sub
        txtCashierP.Text = CStr(MyRs.CashierP.FN_LN)
        ' Each cashier object is kept in its text box's Tag. BtnAccept and EditData read the Tags'
        ' Id, not the text.
        txtCashierP.Tag = MyRs.CashierP
        txtCashierD.Text = CStr(MyRs.CashierD.FN_LN)
        txtCashierD.Tag = MyRs.CashierD
        ' The stored date is shown in Shamsi form. EditData converts it back with miladi.
        txtDate.Text = New ClassDateTime().GetshamsiHistory(MyRs.DateSabt)
        UltraMskPrice.Text = CStr(MyRs.PriceDaryafti)
        txtDesc.Text = CStr(MyRs.Description)
    End Sub

    Private Sub FrmEditJabejaea_Sandogh_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the editor mark for this voucher once the form has closed, whatever way it was
        ' closed.
        If MyRs IsNot Nothing Then ClearUserEditor(ConnStr, MyRs.Id)
    End Sub

    Private Sub BtnCashierP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashierP.Click
        ' Replaces the source cashier in txtCashierP. The same picker fills the destination box.
        PickCashier(txtCashierP, UserName, NewSalId)
    End Sub

    Private Sub BtnCashierD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCashierD.Click
        PickCashier(txtCashierD, UserName, NewSalId)
    End Sub

    Public Function EditData() As ResultBack.PublicResultBackProfessional
        Dim Desc As String = Trim(txtDesc.Text)
        ' A blank description is replaced by one built from the two cashier names. With source "A"
        ' and destination "B" it reads "جابجايي وجه از صندوق A به صندوق B".
        If Desc = "" Then Desc = "جابجايي وجه از صندوق " & txtCashierP.Text & " به صندوق " & txtCashierD.Text
        ' All six values go to UpdateJabejaeaSandogh through ExecSanad. What it returns is what
        ' BtnAccept checks.
        Return ExecSanad(ConnStr, "UpdateJabejaeaSandogh", UserName, NewSalId, False, _
            P("@Id", SqlDbType.Decimal, MyRs.Id), _
            P("@DateSabt", SqlDbType.DateTime, New ClassDateTime().miladi(Trim(txtDate.Text))), _
            P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdCashierP", SqlDbType.Decimal, txtCashierP.Tag.Id), _
            P("@IdCashierD", SqlDbType.Decimal, txtCashierD.Tag.Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        ' Or evaluates both sides. Either Tag being Nothing stops the save before any Tag.Id is
        ' read below.
        If txtCashierP.Tag Is Nothing Or txtCashierD.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا هر دو صندوق را انتخاب كنيد.")
            Exit Sub
        End If
        ' The Ids are compared as decimals, so a transfer from a cashier to itself is refused.
        If CDec(txtCashierP.Tag.Id) = CDec(txtCashierD.Tag.Id) Then
            DialogDescription.Show.ErrorMsgBox("", False, "صندوق مبدا و مقصد نمي توانند يكي باشند.")
            Exit Sub
        End If
        ' The date and the amount are checked last, after both cashiers are known to be set and
        ' different.
        If Not ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr) Then Exit Sub
        Dim Rs As ResultBack.PublicResultBackProfessional = EditData()
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            ' The whole owning list is refreshed, not just the one row, because the procedure
            ' rewrites the voucher's two rows.
            If MyItem IsNot Nothing Then RefreshOwner(MyItem.ListView, ConnStr)
            Me.Close()
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
