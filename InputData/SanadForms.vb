Imports RequireClass

''' <summary>
''' What the small accounting entry forms (rent received and paid, payment to an expert, transfer
''' between cashiers, final date) share: picking a cashier, person or expert from its list form,
''' running a voucher procedure, and refreshing the list form that opened the entry form.
''' </summary>
Friend Module SanadForms

    ''' <summary>The first chosen row's Tag of a picker list form (its Tag holds the selected items), or Nothing.</summary>
    Private Function Picked(ByVal Frm As Form) As Object
        Frm.ShowDialog()
        If Frm.Tag Is Nothing Then Return Nothing
        Dim ItemC As ListView.SelectedListViewItemCollection = CType(Frm.Tag, ListView.SelectedListViewItemCollection)
        If ItemC.Count = 0 Then Return Nothing
        Return ItemC(0).Tag
    End Function

    ''' <summary>FN_LN, or Name and Family when the list left FN_LN empty.</summary>
    Private Function FullName(ByVal S As Object) As String
        Dim N As String = If(S.FN_LN Is Nothing OrElse S.FN_LN Is DBNull.Value, "", CStr(S.FN_LN)).Trim
        If N = "" Then N = (If(S.Name Is Nothing OrElse S.Name Is DBNull.Value, "", CStr(S.Name)) & " " & If(S.Family Is Nothing OrElse S.Family Is DBNull.Value, "", CStr(S.Family))).Trim
        S.FN_LN = N
        Return N
    End Function

    Public Sub PickCashier(ByVal Txt As Control, ByVal UserName As String, ByVal SalId As String)
        Dim Frm As New BasicData.FrmCashier
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.GetSetNewSalId = SalId
        Frm.GetSetSV = CType(Txt.Tag, SaveItem.PublicCashierSaveItem)
        Dim S As SaveItem.PublicCashierSaveItem = Picked(Frm)
        If S IsNot Nothing Then
            Txt.Text = FullName(S)
            Txt.Tag = S
        End If
    End Sub

    Public Sub PickPersons(ByVal Txt As Control, ByVal UserName As String, ByVal SalId As String)
        Dim Frm As New BasicData.FrmPersons
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.GetSetNewSalId = SalId
        Frm.GetSetSV = CType(Txt.Tag, SaveItem.PublicPersonsSaveItem)
        Dim S As SaveItem.PublicPersonsSaveItem = Picked(Frm)
        If S IsNot Nothing Then
            Txt.Text = FullName(S)
            Txt.Tag = S
        End If
    End Sub

    Public Sub PickKarshenas(ByVal Txt As Control, ByVal UserName As String, ByVal SalId As String)
        Dim Frm As New BasicData.FrmKarshenas
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.GetSetNewSalId = SalId
        Frm.GetSetSV = CType(Txt.Tag, SaveItem.PublicKarshenasSaveItem)
        Dim S As SaveItem.PublicKarshenasSaveItem = Picked(Frm)
        If S IsNot Nothing Then
            Txt.Text = FullName(S)
            Txt.Tag = S
        End If
    End Sub

    Public Sub PickHazine(ByVal Txt As Control, ByVal UserName As String, ByVal SalId As String)
        Dim Frm As New BasicData.FrmHazine
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.GetSetNewSalId = SalId
        Frm.GetSetSV = CType(Txt.Tag, SaveItem.PublicHazineSaveItem)
        Dim S As SaveItem.PublicHazineSaveItem = Picked(Frm)
        If S IsNot Nothing Then
            Txt.Text = CStr(S.Name)
            Txt.Tag = S
        End If
    End Sub

    ''' <summary>The number in a price box (0 when empty).</summary>
    Public Function PriceOf(ByVal Txt As Control) As Decimal
        Dim S As String = Trim(Replace(Txt.Text, ",", ""))
        If S = "" OrElse Not IsNumeric(S) Then Return 0
        Return CDec(S)
    End Function

    ''' <summary>
    ''' Checks the voucher date (filled in, valid, in the working year SalId, after the final date)
    ''' and the amount (above 0); shows the first failure and returns False.
    ''' </summary>
    Public Function ValidDateAndPrice(ByVal TxtDate As Control, ByVal TxtPrice As Control, ByVal SalId As String, ByVal ConnStr As String) As Boolean
        Dim D As String = Trim(TxtDate.Text)
        Dim ClsValid As New ValidationData
        If D.Replace("/", "").Trim = "" OrElse Not ClsValid.ValidData(D) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ را به شكل صحيح وارد نماييد. محدوده تاريخ بين " & ClsValid.MinYearMD & " و " & ClsValid.MaxYearMD & " ميباشد.")
            TxtDate.Focus()
            Return False
        End If
        Dim Rs As ResultBack.PublicResultBackProfessional = (New LoadClass.LoadComboSal).LoadOneSal(SalId, ConnStr)
        If Rs.Result And Not Rs.ResultError Then
            Dim Sal As SaveItem.PublicSalSaveItem = Rs.Obj
            If D < Sal.StartDay Or D > Sal.EndDay Then
                DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & Sal.StartDay & " تا " & Sal.EndDay & " مي باشد.")
                TxtDate.Focus()
                Return False
            End If
        End If
        Dim RsGhati As ResultBack.PublicResultBackProfessional = (New FindItem).FindUserEditorForDateGhati(ConnStr)
        If RsGhati.Result And Not RsGhati.ResultError AndAlso CStr(RsGhati.Obj.DateGhati) <> "" AndAlso Not CStr(RsGhati.Obj.DateGhati) < D Then
            DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & RsGhati.Obj.DateGhati & "قطعي شده اند.")
            TxtDate.Focus()
            Return False
        End If
        If PriceOf(TxtPrice) <= 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  مبلغ را به طور صحيح وارد كنيد.")
            TxtPrice.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>A parameter for ExecSanad (Nothing is sent as NULL).</summary>
    Public Function P(ByVal Name As String, ByVal Type As SqlDbType, ByVal Value As Object) As SqlClient.SqlParameter
        Dim Prm As New SqlClient.SqlParameter(Name, Type)
        Prm.Value = If(Value, DBNull.Value)
        Return Prm
    End Function

    ''' <summary>
    ''' Runs a voucher procedure with the parameters given and the usual ones (@IdSal, @MDate,
    ''' @SDate, @UserName); a procedure that makes a voucher returns its Id in @IdSanadOut.
    ''' Result True with the voucher Id in Obj, or an error box and Result False.
    ''' </summary>
    Public Function ExecSanad(ByVal ConnStr As String, ByVal Procedure As String, ByVal UserName As String, ByVal SalId As String, ByVal WithOut As Boolean, ByVal ParamArray Prms() As SqlClient.SqlParameter) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Dim Cn As New SqlClient.SqlConnection(ConnStr)
        Try
            Dim Cmd As New SqlClient.SqlCommand(Procedure, Cn)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.AddRange(Prms)
            If Not Procedure.StartsWith("Delete") Then
                Cmd.Parameters.Add("@IdSal", SqlDbType.VarChar, 50).Value = SalId
                Cmd.Parameters.Add("@MDate", SqlDbType.DateTime).Value = Date.Now.Date
                Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10).Value = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
                Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50).Value = UserName
            End If
            Dim Out As New SqlClient.SqlParameter("@IdSanadOut", SqlDbType.Decimal)
            Out.Direction = ParameterDirection.InputOutput
            Out.Value = 0
            If WithOut Then Cmd.Parameters.Add(Out)
            Cn.Open()
            Cmd.ExecuteNonQuery()
            R.Obj = If(WithOut, Out.Value, Nothing)
            R.Result = True
            R.ResultError = False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            R.Obj = ex.Message
            R.Result = False
            R.ResultError = True
        Finally
            If Cn.State = ConnectionState.Open Then Cn.Close()
        End Try
        Return R
    End Function

    ''' <summary>Clears the "being edited by" mark of a voucher (set by the list form's ActiveUserEditor).</summary>
    Public Sub ClearUserEditor(ByVal ConnStr As String, ByVal IdSanad As Object)
        Try
            Using Cn As New SqlClient.SqlConnection(ConnStr)
                Dim Cmd As New SqlClient.SqlCommand("UPDATE tblSanad SET UserEditor = NULL WHERE Id = @Id", Cn)
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = IdSanad
                Cn.Open()
                Cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Refreshes the list form holding Lst (its RefreshData with its own search strings).</summary>
    Public Sub RefreshOwner(ByVal Lst As Control, ByVal ConnStr As String)
        If Lst Is Nothing Then Exit Sub
        Dim Owner As Object = Lst.FindForm()
        If Owner Is Nothing Then Exit Sub
        Try
            Owner.RefreshData(ConnStr, Owner.GetSetStrSearch, Owner.GetSetStrSearch2)
        Catch ex As MissingMemberException
            Try
                Owner.RefreshData(Owner.GetSetStrSearch)
            Catch ex2 As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

End Module
