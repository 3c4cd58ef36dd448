Imports System.Data.SqlClient

''' <summary>
''' The list of programs (tblPathSoftware) that the user opens a customer's files with: add, edit and delete.
''' </summary>
Public Class frmListProgram
    ''' <summary>
    ''' Load sets this before RefreshList runs, and both RefreshList and Execute read it.
    ''' </summary>
    Private ConnStr As String
    ''' <summary>
    ''' The caller sets this through GetSetUserName before showing the form. It filters the list and
    ''' is stored on each added row. Left empty, only rows with an empty UserName are listed.
    ''' </summary>
    Private MyUserName As String = ""

    Public Property GetSetUserName() As String
        Get
            Return MyUserName
        End Get
        Set(ByVal value As String)
            MyUserName = value
        End Set
    End Property

    Private Sub frmListProgram_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        RefreshList()
    End Sub

    Private Sub RefreshList()
        Dim Con As New SqlConnection(ConnStr)
        ' The filter and the Name order are the same as the viewer form's combo, so a program's
        ' position here matches its position there.
        Dim AD As New SqlDataAdapter("Select Id,Name,Path From tblPathSoftware Where UserName = @UserName Order By Name", Con)
        Dim Dt As New DataTable
        Try
            AD.SelectCommand.Parameters.AddWithValue("@UserName", MyUserName)
            AD.Fill(Dt)
            ' Items are cleared only after Fill succeeds, so a failed query leaves the previous
            ' list on screen.
            LVData.Items.Clear()
            For I As Integer = 0 To Dt.Rows.Count - 1
                ' The first column is a 1-based row number: the third row shows "3". It becomes
                ' the edit form's title label, while Tag carries the row's Id.
                Dim Lvi As New ListViewItem(CStr(I + 1))
                Lvi.SubItems.Add(CStr(Dt.Rows(I)("Name")))
                Lvi.SubItems.Add(CStr(Dt.Rows(I)("Path")))
                Lvi.Tag = CDec(Dt.Rows(I)("Id"))
                LVData.Items.Add(Lvi)
            Next
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("" & Err.Number & ": " & Err.Description, True, "بروز خطا در هنگام بارگزاري اطلاعات.")
        End Try
    End Sub

    Private Function Execute(ByVal Sql As String, ByVal ParamArray Values() As Object) As Boolean
        Dim Con As New SqlConnection(ConnStr)
        Dim Com As New SqlCommand(Sql, Con)
        Try
            For I As Integer = 0 To Values.Length - 1 Step 2
                Com.Parameters.AddWithValue(CStr(Values(I)), Values(I + 1))
            Next
            Con.Open()
            Com.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("" & Err.Number & ": " & Err.Description, True, "بروز خطا در هنگام ثبت اطلاعات.")
            Return False
        Finally
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Cancelling adds nothing. The display name is the file name with its extension.
        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then Exit Sub
        Execute("Insert Into tblPathSoftware (Name, Path, UserName) Values (@Name, @Path, @UserName)", _
                "@Name", System.IO.Path.GetFileName(OpenFileDialog1.FileName), "@Path", OpenFileDialog1.FileName, "@UserName", MyUserName)
        ' The list is reloaded whether or not the insert succeeded.
        RefreshList()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If LVData.SelectedItems.Count = 0 Then Exit Sub
        Dim F As New frmEditProgram
        ' GetSetId must be set before ShowDialog, because the edit form's Load reads it to fetch
        ' the row.
        F.GetSetId = CDec(LVData.SelectedItems(0).Tag)
        F.GetSetRow = LVData.SelectedItems(0).Text
        F.ShowDialog()
        ' Runs after the modal edit form closes, so saved changes show up.
        RefreshList()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If LVData.SelectedItems.Count = 0 Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا مطمئن هستيد؟", False) = DialogResult.OK Then
            ' Only the first selected item is deleted, by the Id held in its Tag.
            Execute("Delete From tblPathSoftware Where Id = @Id", "@Id", CDec(LVData.SelectedItems(0).Tag))
            RefreshList()
        End If
    End Sub

    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        Me.Close()
    End Sub
End Class
