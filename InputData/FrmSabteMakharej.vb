Imports RequireClass

''' <summary>
''' The expenses of the working year (operation 11): list, new, edit and delete. Each expense is a
''' voucher whose expense heading (Kol 103) is debited and whose cashier (Kol 100) is credited.
''' </summary>
Public Class FrmSabteMakharej
    Private ConnStr As String = ""
    Private UserName As String = ""
    ''' <summary>
    ''' Set by the caller before the form is shown: Load lists right away, filtered to this working
    ''' year (IdSal), and the same value is passed on to FrmNewMakharej and ExecSanad.
    ''' </summary>
    Private NewSalId As String = ""
    ''' <summary>
    ''' The search text is kept across refreshes, so after a delete the list stays filtered the same
    ''' way; ToolStripMenuItem1 resets it.
    ''' </summary>
    Private StrSearch As String = ""

    ''' <summary>One expense as the list keeps it in a row's Tag.</summary>
    Public Class MakharejSaveItem
        Public Property Id As Decimal
        ''' <summary>
        ''' These members are Object so raw row values can be stored; RefreshData turns a null
        ''' Description into "", but UserEditor can still hold DBNull.
        ''' </summary>
        Public Property DateSabt As Object
        Public Property Hazine As New SaveItem.PublicHazineSaveItem
        Public Property Cashier As New SaveItem.PublicCashierSaveItem
        Public Property Price As Decimal
        Public Property Description As Object
        Public Property UserEditor As Object
    End Class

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

    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property

    Private Sub FrmSabteMakharej_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The connection string is read before RefreshData because the query needs it.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        RefreshData(StrSearch)
    End Sub

    ''' <summary>Lists the working year's expenses, newest last.</summary>
    Public Function RefreshData(ByVal StrSearch As String) As Boolean
        Try
            Dim Dt As New DataTable
            ' Each voucher is joined twice to tblSanadDetails, once for its Kol 103 line and once
            ' for its Kol 100 line. A voucher that lacks either line is left out, and one with
            ' several lines on a Kol gives one row for each pair.
            Using Da As New SqlClient.SqlDataAdapter("SELECT s.Id, s.SanadDate, s.Description, s.UserEditor, h.IdHazine, hz.Name AS Hazine, h.Bedehkar AS Price, " & _
                    "c.IdCashier, ca.Name AS NameCashier, ca.Family AS FamilyCashier " & _
                    "FROM tblSanad s JOIN tblSanadDetails h ON h.IdSanad = s.Id AND h.IdKol = 103 " & _
                    "JOIN tblSanadDetails c ON c.IdSanad = s.Id AND c.IdKol = 100 " & _
                    "LEFT JOIN tblHazine hz ON hz.Id = h.IdHazine LEFT JOIN tblCashier ca ON ca.Id = c.IdCashier " & _
                    "WHERE s.IdOperation = @IdOperation AND s.IdSal = @IdSal ORDER BY s.SanadDate, s.Id", ConnStr)
                ' The operation id is taken from entry 11 of ArrOfOperationSoftWare, so only
                ' vouchers of that operation are listed.
                Da.SelectCommand.Parameters.Add("@IdOperation", SqlDbType.Decimal).Value = OperationSoftWare.ArrOfOperationSoftWare(11).Id
                Da.SelectCommand.Parameters.Add("@IdSal", SqlDbType.VarChar, 50).Value = NewSalId
                Da.Fill(Dt)
            End Using
            LVData.Items.Clear()
            For Each Row As DataRow In Dt.Rows
                Dim Sv As New MakharejSaveItem
                Sv.Id = CDec(Row("Id"))
                Sv.DateSabt = Row("SanadDate")
                Sv.Hazine.Id = Row("IdHazine")
                ' A missing heading name becomes "", so the CStr calls and the search text below
                ' can use it.
                Sv.Hazine.Name = If(Row("Hazine") Is DBNull.Value, "", Row("Hazine"))
                Sv.Cashier.Id = Row("IdCashier")
                Sv.Cashier.FN_LN = (If(Row("NameCashier") Is DBNull.Value, "", CStr(Row("NameCashier"))) & " " & If(Row("FamilyCashier") Is DBNull.Value, "", CStr(Row("FamilyCashier")))).Trim
                Sv.Price = CDec(Row("Price"))
                Sv.Description = If(Row("Description") Is DBNull.Value, "", Row("Description"))
                Sv.UserEditor = Row("UserEditor")
                ' The filter runs on the client after the whole year has been read. A row is kept
                ' only when StrSearch occurs in the heading name, a space and the description
                ' joined together.
                If StrSearch <> "" AndAlso InStr(CStr(Sv.Hazine.Name) & " " & CStr(Sv.Description), StrSearch) = 0 Then Continue For
                ' The row number counts only the rows shown so far. For example, the third match
                ' is numbered 3 even if rows before it were filtered out.
                Dim Itm As New ListViewItem(CStr(LVData.Items.Count + 1))
                Itm.SubItems.Add(CStr(Sv.Id))
                Itm.SubItems.Add(New ClassDateTime().GetshamsiHistory(Sv.DateSabt))
                Itm.SubItems.Add(CStr(Sv.Hazine.Name))
                Itm.SubItems.Add(CStr(Sv.Cashier.FN_LN))
                Itm.SubItems.Add(Format(Sv.Price, "#,##0"))
                Itm.SubItems.Add(CStr(Sv.Description))
                Itm.SubItems.Add(If(Sv.UserEditor Is DBNull.Value, "", CStr(Sv.UserEditor)))
                ' The edit and delete menus read the MakharejSaveItem back from Tag instead of
                ' querying again.
                Itm.Tag = Sv
                LVData.Items.Add(Itm)
            Next
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بار گزاري هزينه ها.")
            Return False
        End Try
    End Function

    ''' <summary>Marks the expense as being edited by this user; False when another user holds it.</summary>
    Private Function ActiveUserEditor(ByVal Sv As MakharejSaveItem) As Boolean
        Using Cn As New SqlClient.SqlConnection(ConnStr)
            ' The update works as a compare-and-set: it writes only when no one holds the voucher
            ' or this user already does. Otherwise it changes no row.
            Dim Cmd As New SqlClient.SqlCommand("UPDATE tblSanad SET UserEditor = @UserEditor WHERE Id = @Id AND (UserEditor IS NULL OR UserEditor = @UserEditor)", Cn)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50).Value = UserName
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = Sv.Id
            Cn.Open()
            Cmd.ExecuteNonQuery()
            ' The holder is read back after the update so the result shows who really holds the
            ' voucher. For example, if user A holds it and B calls, the update does nothing, the
            ' read returns A and the method returns False.
            Dim Chk As New SqlClient.SqlCommand("SELECT UserEditor FROM tblSanad WHERE Id = @Id", Cn)
            Chk.Parameters.Add("@Id", SqlDbType.Decimal).Value = Sv.Id
            Dim Editor As Object = Chk.ExecuteScalar()
            ' The holder is stored on Sv so the caller's message can name them.
            Sv.UserEditor = Editor
            Return Editor IsNot Nothing AndAlso Editor IsNot DBNull.Value AndAlso CStr(Editor) = UserName
        End Using
    End Function

    ''' <summary>True when the date is on or before the final (ghati) date.</summary>
    Private Function IsGhati(ByVal DateSabt As Object, ByRef DateGhati As String) As Boolean
        ' When the lookup fails or reports an error, DateGhati stays unset and the method returns
        ' False, so nothing is locked.
        Dim Rs As ResultBack.PublicResultBackProfessional = (New FindItem).FindUserEditorForDateGhati(ConnStr)
        DateGhati = ""
        If Rs.Result And Not Rs.ResultError Then DateGhati = CStr(Rs.Obj.DateGhati)
        ' The two dates are compared as strings. The expense is locked when the final date sorts
        ' equal to or after the expense's converted date, so both must use the same fixed-width
        ' format.
        Return DateGhati <> "" AndAlso Not DateGhati < New ClassDateTime().GetshamsiHistory(DateSabt)
    End Function

    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        ' The search is cleared and the whole year is listed again.
        StrSearch = ""
        RefreshData(StrSearch)
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim Frm As New FrmNewMakharej
        Frm.GetSetUserName = UserName
        Frm.GetSetNewSalId = NewSalId
        ' The list control itself is passed to the new form.
        Frm.GetSetLst = LVData
        Frm.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem3.Click
        For Each Itm As ListViewItem In LVData.SelectedItems
            Dim Sv As MakharejSaveItem = Itm.Tag
            Dim DateGhati As String = ""
            ' Each selected row is checked in order, and a locked row only shows a message. Exit
            ' For means only the first selected row that passes both checks is opened.
            If IsGhati(Sv.DateSabt, DateGhati) Then
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            ElseIf Not ActiveUserEditor(Sv) Then
                DialogDescription.Show.InfoMsgBox(" ركورد رديف " & Itm.Text & " توسط كاربر " & CStr(Sv.UserEditor) & " درحال ويرايش است ")
            Else
                Dim Frm As New FrmNewMakharej
                Frm.GetSetUserName = UserName
                Frm.GetSetNewSalId = NewSalId
                Frm.GetSetLst = LVData
                Frm.GetSetProperties = Sv
                Frm.ShowDialog()
                Exit For
            End If
        Next
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem4.Click
        ' With nothing selected, the method returns before the confirmation question.
        If LVData.SelectedItems.Count = 0 Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات انتخاب شده را حذف نماييد؟", False) <> Windows.Forms.DialogResult.OK Then Exit Sub
        For Each Itm As ListViewItem In LVData.SelectedItems
            Dim Sv As MakharejSaveItem = Itm.Tag
            Dim DateGhati As String = ""
            ' Rows up to the final date are skipped with a message, while the other selected rows
            ' are deleted one at a time.
            If IsGhati(Sv.DateSabt, DateGhati) Then
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" & DateGhati & "قطعي شده اند.")
            Else
                ' The voucher id is the only parameter passed to DeleteMakharej.
                ExecSanad(ConnStr, "DeleteMakharej", UserName, NewSalId, False, P("@IdSanad", SqlDbType.Decimal, Sv.Id))
            End If
        Next
        ' The list is refreshed once after all deletions, keeping the current search text.
        RefreshData(StrSearch)
    End Sub

End Class
