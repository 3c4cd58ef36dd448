Imports RequireClass
Imports System.Collections.ObjectModel

''' <summary>
''' One more expert of a deal beside its main expert: the expert, his commission by rate (the
''' rate's percent of the agency's whole commission, seller's plus buyer's) and his fixed
''' commission. The deal forms hold three of these in UltraGroupBoxKarshenas; the Shared members
''' work on all the panels of such a group at once.
''' </summary>
Public Class UcKarshenasCalc

    Private PriceKolForoshande As Control
    Private PriceKolKharidar As Control
    Private ConnStr As String = ""
    Private UserName As String = ""
    Private SalId As String = ""

    ''' <summary>True when the panel's expert takes part in the deal.</summary>
    Public Property AllowUC() As Boolean
        Get
            Return CheckAllowUC.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckAllowUC.Checked = value
        End Set
    End Property

#Region "Shared members for a group of panels"
    ''' <summary>The panels of the group in their tab order.</summary>
    Private Shared Function AllUc(ByVal Group As Control) As Collection(Of UcKarshenasCalc)
        ' Only direct children of Group are collected, so a panel placed inside a nested container
        ' of the group is not found.
        Dim L As New List(Of UcKarshenasCalc)
        For Each C As Control In Group.Controls
            If TypeOf C Is UcKarshenasCalc Then L.Add(CType(C, UcKarshenasCalc))
        Next
        ' Sorting by TabIndex fixes which panel gets which saved item: ArrOfSV(0) goes to the
        ' lowest TabIndex. List.Sort is not stable, so panels sharing a TabIndex have no fixed
        ' order.
        L.Sort(Function(A, B) A.TabIndex.CompareTo(B.TabIndex))
        Return New Collection(Of UcKarshenasCalc)(L)
    End Function

    ''' <summary>
    ''' Prepares every panel of the group: the user, the working year, the connection and the two
    ''' commission totals the rate applies to; fills the panels from ArrOfSV in order (Nothing or
    ''' fewer items leave the rest empty). Obj is the Collection(Of UcKarshenasCalc).
    ''' </summary>
    Public Shared Function ExecAllUc(ByVal Group As Control, ByVal UserName As String, ByVal SalId As String, _
                                     ByVal PriceKolForoshande As Control, ByVal PriceKolKharidar As Control, _
                                     ByVal ArrOfSV As Collection(Of SaveItem.PublicSVKarshenasCalc), ByVal ConnStr As String) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Try
            Dim Arr As Collection(Of UcKarshenasCalc) = AllUc(Group)
            For I As Integer = 0 To Arr.Count - 1
                ' SetSource must come before LoadSV, because LoadSV's ReadNerkh opens ConnStr and
                ' the rate amount depends on the two total boxes.
                Arr(I).SetSource(UserName, SalId, PriceKolForoshande, PriceKolKharidar, ConnStr)
                ' Example: three panels and two saved experts give panels 0 and 1 loaded and panel
                ' 2 cleared; with ArrOfSV Nothing, all three are cleared.
                If ArrOfSV IsNot Nothing AndAlso I < ArrOfSV.Count Then
                    Arr(I).LoadSV(ArrOfSV(I))
                Else
                    Arr(I).ClearUc()
                End If
            Next
            ' On success Obj carries the ordered panels, so the caller can reach them without
            ' searching the group again.
            R.Obj = Arr
            R.Result = True
            R.ResultError = False
        Catch ex As Exception
            R.Obj = ex.Message
            R.Result = False
            R.ResultError = True
        End Try
        Return R
    End Function

    ''' <summary>
    ''' The experts of the group's panels as a Collection(Of PublicSVKarshenasCalc), only the panels
    ''' with AllowUC set when OnlyAllowUC. A panel left incomplete (no expert, a rate box ticked
    ''' without a rate) gives ResultError with its message in Obj.
    ''' </summary>
    Public Shared Function ReArrOfSVKarshenasCalc(ByVal Group As Control, ByVal OnlyAllowUC As Boolean) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Try
            Dim Coll As New Collection(Of SaveItem.PublicSVKarshenasCalc)
            For Each Uc As UcKarshenasCalc In AllUc(Group)
                ' When OnlyAllowUC is False, an unused empty panel is validated too and fails for
                ' its missing expert.
                If Uc.AllowUC OrElse Not OnlyAllowUC Then
                    ' The first incomplete panel in tab order stops the loop, and the experts
                    ' collected so far are dropped.
                    Dim Msg As String = Uc.ValidateUc()
                    If Msg <> "" Then
                        R.Obj = Msg
                        R.Result = False
                        R.ResultError = True
                        Return R
                    End If
                    Coll.Add(Uc.GetSV())
                End If
            Next
            R.Obj = Coll
            R.Result = True
            R.ResultError = False
        Catch ex As Exception
            R.Obj = ex.Message
            R.Result = False
            R.ResultError = True
        End Try
        Return R
    End Function

    ''' <summary>
    ''' As ReArrOfSVKarshenasCalc, and no expert may stand twice: neither the main expert
    ''' (IdKarshenasMain) nor one panel's expert in another. A failure is shown to the user
    ''' (when ShowMessage) and returns Result False.
    ''' </summary>
    Public Shared Function ReValidateArrOfSVKarshenasCalcMustBeUnique(ByVal Group As Control, ByVal IdKarshenasMain As Decimal, ByVal ShowMessage As Boolean) As ResultBack.PublicResultBackProfessional
        ' Only the panels in use are checked. A validation failure keeps ResultError True with its
        ' message in Obj.
        Dim R As ResultBack.PublicResultBackProfessional = ReArrOfSVKarshenasCalc(Group, True)
        If R.ResultError Then
            If ShowMessage Then DialogDescription.Show.ErrorMsgBox(CStr(R.Obj), False, "بروز خطا در هنگام ارزيابي اطلاعات كارشناس .")
            Return R
        End If
        Dim Seen As New List(Of Decimal)
        ' Seeding Seen with the main expert rejects him in any panel. Example: main 5 and panels 7
        ' then 5 give a failure naming the second panel's expert.
        Seen.Add(IdKarshenasMain)
        For Each Sv As SaveItem.PublicSVKarshenasCalc In CType(R.Obj, Collection(Of SaveItem.PublicSVKarshenasCalc))
            If Seen.Contains(Sv.IdKarshenas) Then
                If ShowMessage Then DialogDescription.Show.ErrorMsgBox("", False, "كارشناس " & Sv.KarshenasName & " بيش از يك بار انتخاب شده است.")
                ' A duplicate gives Result False but ResultError False, so callers must test
                ' Result, not only ResultError.
                R.Result = False
                R.ResultError = False
                Return R
            End If
            Seen.Add(Sv.IdKarshenas)
        Next
        ' On success Obj still holds the collection from ReArrOfSVKarshenasCalc.
        R.Result = True
        R.ResultError = False
        Return R
    End Function
#End Region

#Region "One panel"
    Private Sub SetSource(ByVal UserName As String, ByVal SalId As String, ByVal PriceKolForoshande As Control, ByVal PriceKolKharidar As Control, ByVal ConnStr As String)
        Me.UserName = UserName
        Me.SalId = SalId
        Me.ConnStr = ConnStr
        ' Handlers move only when a different box is passed. Repeated ExecAllUc calls with the
        ' same boxes therefore never attach a second handler, which would run CalcNerkh twice per
        ' keystroke.
        If Me.PriceKolForoshande IsNot PriceKolForoshande Then
            If Me.PriceKolForoshande IsNot Nothing Then RemoveHandler Me.PriceKolForoshande.TextChanged, AddressOf PriceKol_TextChanged
            Me.PriceKolForoshande = PriceKolForoshande
            If PriceKolForoshande IsNot Nothing Then AddHandler PriceKolForoshande.TextChanged, AddressOf PriceKol_TextChanged
        End If
        If Me.PriceKolKharidar IsNot PriceKolKharidar Then
            If Me.PriceKolKharidar IsNot Nothing Then RemoveHandler Me.PriceKolKharidar.TextChanged, AddressOf PriceKol_TextChanged
            Me.PriceKolKharidar = PriceKolKharidar
            If PriceKolKharidar IsNot Nothing Then AddHandler PriceKolKharidar.TextChanged, AddressOf PriceKol_TextChanged
        End If
    End Sub

    Public Sub ClearUc()
        ' Setting AllowUC False fires CheckAllowUC_CheckedChanged, which disables the panel;
        ' unticking the two boxes fires their handlers, which recalculate before the amounts below
        ' are reset.
        AllowUC = False
        txtKarshenas.Text = ""
        txtKarshenas.Tag = Nothing
        CheckKarshenasNerkh.Checked = False
        CheckKarshenasSabet.Checked = False
        txtNerkhKarshenas.Text = ""
        txtNerkhKarshenas.Tag = Nothing
        UltraMskPriceNerkhKarshenas.Text = "0"
        UltraMskSabetKarshenas.Text = "0"
        UltraMskPriceKolKarshenas.Text = "0"
    End Sub

    ''' <summary>Shows a saved expert of the deal; the rate's percent is read from tblNerkhKarshenas.</summary>
    Public Sub LoadSV(ByVal Sv As SaveItem.PublicSVKarshenasCalc)
        ' Clearing first keeps values from a previously shown deal out of this panel.
        ClearUc()
        AllowUC = True
        Dim K As New SaveItem.PublicKarshenasSaveItem
        K.Id = Sv.IdKarshenas
        K.FN_LN = Sv.KarshenasName
        txtKarshenas.Text = Sv.KarshenasName
        txtKarshenas.Tag = K
        ' An IdNerkhKarshenas of 0 means no rate was used. The saved item carries only the rate's
        ' Id, so its name (the percent) is read back from the table.
        If Sv.IdNerkhKarshenas <> 0 Then
            Dim N As New SaveItem.PublicNerkhKarshenasSaveItem
            N.Id = Sv.IdNerkhKarshenas
            N.Name = ReadNerkh(Sv.IdNerkhKarshenas)
            ' Ticking here runs CalcNerkh while the rate Tag is still Nothing, which writes "0";
            ' the line that sets the saved amount then overwrites it.
            CheckKarshenasNerkh.Checked = True
            txtNerkhKarshenas.Text = CStr(N.Name)
            txtNerkhKarshenas.Tag = N
        End If
        ' The saved amount is shown as stored, not recomputed from the current totals. It changes
        ' only when a total box changes or a rate is picked.
        UltraMskPriceNerkhKarshenas.Text = Sv.PriceNerkhKarshenas.ToString
        ' A nonzero fixed amount ticks the fixed box, which enables its amount box.
        If Sv.PriceNerkhSabetKarshenas <> 0 Then CheckKarshenasSabet.Checked = True
        UltraMskSabetKarshenas.Text = Sv.PriceNerkhSabetKarshenas.ToString
        SumKol()
    End Sub

    Private Function ReadNerkh(ByVal Id As Decimal) As Object
        ' A connection is opened per call. No row or a NULL name gives "", and database errors are
        ' not caught here.
        Using Cn As New SqlClient.SqlConnection(ConnStr)
            Dim Cmd As New SqlClient.SqlCommand("SELECT Name FROM tblNerkhKarshenas WHERE Id = @Id", Cn)
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = Id
            Cn.Open()
            Dim V As Object = Cmd.ExecuteScalar()
            If V Is Nothing OrElse V Is DBNull.Value Then Return ""
            Return V
        End Using
    End Function

    ''' <summary>"" when the panel is complete, else the message saying what is missing.</summary>
    Private Function ValidateUc() As String
        ' The checks run in this order, and only the first missing item is reported.
        If txtKarshenas.Tag Is Nothing Then Return "لطفا كارشناس را انتخاب كنيد."
        If CheckKarshenasNerkh.Checked AndAlso txtNerkhKarshenas.Tag Is Nothing Then Return "لطفا نرخ كميسيون كارشناس " & txtKarshenas.Text & " را انتخاب كنيد."
        If CheckKarshenasSabet.Checked AndAlso ToDec(UltraMskSabetKarshenas.Text) <= 0 Then Return "لطفا مبلغ كميسيون ثابت براي كارشناس " & txtKarshenas.Text & " را به طور صحيح وارد كنيد."
        ' At least one of rate or fixed commission must be chosen; both together are allowed.
        If Not CheckKarshenasNerkh.Checked AndAlso Not CheckKarshenasSabet.Checked Then Return "براي كارشناس " & txtKarshenas.Text & " نرخ كميسيون يا كميسيون ثابت را انتخاب كنيد."
        Return ""
    End Function

    Private Function GetSV() As SaveItem.PublicSVKarshenasCalc
        Dim Sv As New SaveItem.PublicSVKarshenasCalc
        ' Tag.Id is resolved late-bound. ValidateUc has already ensured the expert Tag is set
        ' before this is called.
        Sv.IdKarshenas = CDec(txtKarshenas.Tag.Id)
        Sv.KarshenasName = txtKarshenas.Text
        ' An unticked part keeps the save item's default value.
        If CheckKarshenasNerkh.Checked Then
            Sv.IdNerkhKarshenas = CDec(txtNerkhKarshenas.Tag.Id)
            Sv.PriceNerkhKarshenas = ToDec(UltraMskPriceNerkhKarshenas.Text)
        End If
        If CheckKarshenasSabet.Checked Then Sv.PriceNerkhSabetKarshenas = ToDec(UltraMskSabetKarshenas.Text)
        Return Sv
    End Function

    Private Shared Function ToDec(ByVal S As String) As Decimal
        ' Thousands separators are stripped: "1,250,000" gives 1250000, while empty or non-numeric
        ' text gives 0 instead of an error.
        S = Trim(Replace(S, ",", ""))
        If S = "" OrElse Not IsNumeric(S) Then Return 0
        Return CDec(S)
    End Function

    ''' <summary>The rate's amount: percent of the seller's and the buyer's commission together.</summary>
    Private Sub CalcNerkh()
        If CheckKarshenasNerkh.Checked AndAlso txtNerkhKarshenas.Tag IsNot Nothing Then
            Dim Kol As Decimal = 0
            If PriceKolForoshande IsNot Nothing Then Kol += ToDec(PriceKolForoshande.Text)
            If PriceKolKharidar IsNot Nothing Then Kol += ToDec(PriceKolKharidar.Text)
            ' The rate's name holds its percent as text. Example: name "10", seller 2,000,000 and
            ' buyer 1,000,000 give 10 × 3,000,000 / 100 = 300,000. A non-numeric name yields 0.
            UltraMskPriceNerkhKarshenas.Text = (ToDec(CStr(txtNerkhKarshenas.Tag.Name)) * Kol / 100).ToString
        Else
            UltraMskPriceNerkhKarshenas.Text = "0"
        End If
        ' Every rate change refreshes the panel total so it never lags behind the rate amount.
        SumKol()
    End Sub

    Private Sub SumKol()
        ' Total is rate amount plus fixed amount, e.g. 300,000 + 50,000 = 350,000.
        UltraMskPriceKolKarshenas.Text = (ToDec(UltraMskPriceNerkhKarshenas.Text) + ToDec(UltraMskSabetKarshenas.Text)).ToString
    End Sub

    Private Sub PriceKol_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' A panel not in use ignores total changes, so its rate amount stays as last set.
        If AllowUC Then CalcNerkh()
    End Sub
#End Region

#Region "Events"
    Private Sub CheckAllowUC_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckAllowUC.CheckedChanged
        Dim Allowed As Boolean = CheckAllowUC.Checked
        txtKarshenas.Enabled = Allowed
        BtnKarshenas.Enabled = Allowed
        CheckKarshenasNerkh.Enabled = Allowed
        CheckKarshenasSabet.Enabled = Allowed
        ' Unticking the two boxes fires their handlers, which zero the rate amount and the fixed
        ' amount, so a dropped expert adds nothing.
        If Not Allowed Then
            txtKarshenas.Text = ""
            txtKarshenas.Tag = Nothing
            CheckKarshenasNerkh.Checked = False
            CheckKarshenasSabet.Checked = False
        End If
    End Sub

    Private Sub CheckKarshenasNerkh_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckKarshenasNerkh.CheckedChanged
        BtnNerkhKarshenas.Enabled = CheckKarshenasNerkh.Checked
        txtNerkhKarshenas.Enabled = CheckKarshenasNerkh.Checked
        If Not CheckKarshenasNerkh.Checked Then
            txtNerkhKarshenas.Text = ""
            txtNerkhKarshenas.Tag = Nothing
        End If
        CalcNerkh()
    End Sub

    Private Sub CheckKarshenasSabet_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckKarshenasSabet.CheckedChanged
        UltraMskSabetKarshenas.Enabled = CheckKarshenasSabet.Checked
        ' The fixed amount is zeroed when unticked so SumKol no longer counts it.
        If Not CheckKarshenasSabet.Checked Then UltraMskSabetKarshenas.Text = "0"
        SumKol()
    End Sub

    Private Sub UltraMskSabetKarshenas_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UltraMskSabetKarshenas.KeyUp
        ' KeyUp fires only on typing, so code that sets this box's text calls SumKol itself.
        SumKol()
    End Sub

    Private Sub BtnKarshenas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnKarshenas.Click
        Try
            Dim FrmS As New BasicData.FrmKarshenas
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = UserName
            FrmS.GetSetNewSalId = SalId
            FrmS.GetSetSV = CType(txtKarshenas.Tag, SaveItem.PublicKarshenasSaveItem)
            FrmS.ShowDialog()
            ' A closed picker with no Tag or an empty selection leaves the current expert
            ' unchanged.
            If FrmS.Tag IsNot Nothing Then
                Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
                If ItemC.Count > 0 Then
                    Dim S As SaveItem.PublicKarshenasSaveItem = CType(ItemC(0).Tag, SaveItem.PublicKarshenasSaveItem)
                    ' FN_LN is used as given here, so the box shows whatever the list form put
                    ' there.
                    txtKarshenas.Text = S.FN_LN
                    txtKarshenas.Tag = S
                End If
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انتخاب كارشناس.")
        End Try
    End Sub

    Private Sub BtnNerkhKarshenas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnNerkhKarshenas.Click
        Try
            Dim FrmS As New BasicData.FrmNerkhKarshenas
            FrmS.ISDoubleClickOrEnter = True
            FrmS.GetSetUserName = UserName
            FrmS.GetSetNewSalId = SalId
            FrmS.GetSetSV = CType(txtNerkhKarshenas.Tag, SaveItem.PublicNerkhKarshenasSaveItem)
            FrmS.ShowDialog()
            If FrmS.Tag IsNot Nothing Then
                Dim ItemC As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
                If ItemC.Count > 0 Then
                    Dim S As SaveItem.PublicNerkhKarshenasSaveItem = CType(ItemC(0).Tag, SaveItem.PublicNerkhKarshenasSaveItem)
                    txtNerkhKarshenas.Text = CStr(S.Name)
                    txtNerkhKarshenas.Tag = S
                End If
            End If
            ' The rate amount is recalculated even when the picker was closed without a choice,
            ' refreshing it from the current totals.
            CalcNerkh()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام انتخاب نرخ كميسيون كارشناس.")
        End Try
    End Sub
#End Region

End Class
