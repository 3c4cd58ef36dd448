Imports RequireClass

''' <summary>Edits rent received from a tenant (UpdateDaryaftEjare rewrites the voucher's two rows).</summary>
Public Class FrmEditDaryaftEjare
    ''' <summary>
    ''' ConnStr stays empty until Load reads it from the configuration, so EditData and the close
    ''' handler rely on Load having run first.
    ''' </summary>
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private NewSalId As String = ""
    Private Radif As String = ""
    ''' <summary>
    ''' MyRs is Nothing until the caller assigns it. Load then leaves every box blank, and the close
    ''' handler skips clearing the editor mark.
    ''' </summary>
    Private MyRs As RequireClass.SaveItem.PublicDaryaftEjareSaveItem = Nothing
    Private MyItem As ListViewItem

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Unlike the sale forms, these setters store the value as given, without trimming, and
            ' it passes unchanged into the pickers, ValidDateAndPrice and ExecSanad.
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
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicDaryaftEjareSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicDaryaftEjareSaveItem)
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

    Private Sub FrmEditDaryaftEjare_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        ' The caption uses Radif before the record check, so it shows the row number even when no
        ' record was assigned.
        Me.Text = "ويرايش دريافت اجاره مربوط به رديف " & Radif
        If MyRs Is Nothing Then Exit Sub
        txtMostajer.Text = CStr(MyRs.Mostajer.FN_LN)
        ' Each box keeps the whole person object in its Tag. BtnAccept refuses to save while any
        ' Tag is Nothing, and EditData reads the Id from that Tag.
        txtMostajer.Tag = MyRs.Mostajer
        txtMalek.Text = CStr(MyRs.Malek.FN_LN)
        txtMalek.Tag = MyRs.Malek
        txtCashier.Text = CStr(MyRs.Cashier.FN_LN)
        txtCashier.Tag = MyRs.Cashier
        ' DateSabt is shown in the Persian calendar. EditData turns the text back with miladi
        ' before saving.
        txtDate.Text = New ClassDateTime().GetshamsiHistory(MyRs.DateSabt)
        UltraMskPrice.Text = MyRs.PriceDaryafti.ToString
        txtDesc.Text = MyRs.Description
    End Sub

    Private Sub FrmEditDaryaftEjare_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed follows every way of closing, whether Cancel, a successful save or the close
        ' box, so the record's editor mark is cleared on each exit once a record was given.
        If MyRs IsNot Nothing Then ClearUserEditor(ConnStr, MyRs.Id)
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

    Public Function EditData() As ResultBack.PublicResultBackProfessional
        Dim Desc As String = Trim(txtDesc.Text)
        ' An empty description is replaced by one built from the current text of the tenant and
        ' owner boxes.
        If Desc = "" Then Desc = "دريافت اجاره از " & txtMostajer.Text & " مستاجر " & txtMalek.Text
        ' The three person Ids are read late-bound from the Tag objects, which were set at load or
        ' by the pickers. The fifth argument False goes to ExecSanad unchanged.
        Return ExecSanad(ConnStr, "UpdateDaryaftEjare", UserName, NewSalId, False, _
            P("@Id", SqlDbType.Decimal, MyRs.Id), _
            P("@DateSabt", SqlDbType.DateTime, New ClassDateTime().miladi(Trim(txtDate.Text))), _
            P("@Description", SqlDbType.VarChar, Desc), _
            P("@PriceDaryafti", SqlDbType.Decimal, PriceOf(UltraMskPrice)), _
            P("@IdCashier", SqlDbType.Decimal, txtCashier.Tag.Id), _
            P("@IdPersonForoshandeMoein", SqlDbType.Decimal, txtMalek.Tag.Id), _
            P("@IdPersonKharidarMoein", SqlDbType.Decimal, txtMostajer.Tag.Id))
    End Function

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        ' Or evaluates all three tests. That is harmless here because each one only compares
        ' against Nothing.
        If txtMostajer.Tag Is Nothing Or txtMalek.Tag Is Nothing Or txtCashier.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مستاجر، مالك و صندوق را انتخاب كنيد.")
            Exit Sub
        End If
        ' The date and price are checked after the pickers, so a missing person is reported first.
        If Not ValidDateAndPrice(txtDate, UltraMskPrice, NewSalId, ConnStr) Then Exit Sub
        Dim Rs As ResultBack.PublicResultBackProfessional = EditData()
        ' Both flags must agree before the success message is shown. Otherwise the form stays open
        ' with the input intact, so the user can retry.
        If Rs.Result And Not Rs.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            ' The owning list is refreshed only when a row was handed in. Nothing else is touched
            ' if the form was opened without one.
            If MyItem IsNot Nothing Then RefreshOwner(MyItem.ListView, ConnStr)
            Me.Close()
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

End Class
