' Edits the path and display name of one tblPathSoftware row, chosen by GetSetId, which the caller
' must set before the form loads. Load reads the connection string into ConnStr, LoadData queries
' the row into a DataSet, and LoadForm copies it into the text boxes and enables the panel. The
' register button validates the inputs, asks for confirmation, then EditPic runs a parameterized
' UPDATE. LoadData and EditPic both use ConnStr, so neither can work before Load has run.
Imports DialogDescription
Imports WinCreatorComponent
Imports System.Data.SqlClient

Public Class frmEditProgram
    ''' <summary>
    ''' Key of the row being edited; it stays 0 until the caller sets GetSetId.
    ''' </summary>
    Private MyId As Decimal = 0
    Private MyRow As String = 0
    ''' <summary>
    ''' Filled in Load and read by LoadData and EditPic.
    ''' </summary>
    Private ConnStr As String

#Region "Private Events"

#Region "Button Click Events"
    Private Sub btnEllipse_Click(ByVal sender As System.Object, _
                                                                                        ByVal e As System.EventArgs) Handles btnEllipse.Click
        OpenFileDialog1.FileName = "Software"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            ' The full path goes to the path box and only the file name part becomes the default
            ' display name, so picking C:\Tools\app.exe gives the name app.exe.
            txtNewProgramPath.Text = OpenFileDialog1.FileName
            txtNewProgramName.Text = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            txtNewProgramName.Focus()
        End If

    End Sub

    Private Sub btnReturn_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnReturn.Click
        Me.Close()
    End Sub
    Private Sub btnNew_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs)
        ClearForm()
    End Sub
#End Region

#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Empties both boxes and moves focus to the browse button.
    ''' </summary>
    Private Sub ClearForm()
        txtNewProgramName.Clear()
        txtNewProgramPath.Clear()
        btnEllipse.Focus()

    End Sub
    ''' <summary>
    ''' Checks the path first and then the name, stopping at the first empty one with a message and
    ''' focus on that box. IsValid is never changed, so reaching the end means True.
    ''' </summary>
    Private Function CheckValidation() As Boolean
        Dim IsValid As Boolean = True
        ' The path and the name are both trimmed before they are compared.
        If txtNewProgramPath.Text.Trim = "" Then
            DialogDescription.Show.InfoMsgBox("لطفا مسير نرم افزار را انتخاب نماييد.")
            txtNewProgramPath.Focus()
            Return False
        End If

        If txtNewProgramName.Text.Trim = "" Then
            DialogDescription.Show.InfoMsgBox("لطفا نام نمايشي نرم افزار را وارد نماييد.")
            txtNewProgramName.Focus()
            Return False
        End If

        Return IsValid
    End Function
    ''' <summary>
    ''' Updates Path and Name where Id equals GetSetId. It returns True once ExecuteNonQuery
    ''' finishes, without checking how many rows changed. On any exception it shows the error and
    ''' returns False.
    ''' </summary>
    Private Function EditPic() As Boolean
        Dim Con As New SqlConnection
        Dim Com As New SqlCommand
        Try
            Con.ConnectionString = ConnStr
            Com.Connection = Con
            Com.CommandText = "Update tblPathSoftware Set " & _
                                " Path = @Path" & _
                                ", Name = @Name" & _
                                " Where Id = @Id"
            Com.Parameters.AddWithValue("@Path", txtNewProgramPath.Text.Trim)
            Com.Parameters.AddWithValue("@Name", txtNewProgramName.Text.Trim)
            Com.Parameters.AddWithValue("@Id", GetSetId)
            Con.Open()
            Com.ExecuteNonQuery()
            Con.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("" & Err.Number & ": " & Err.Description, True, "بروز خطا در هنگام ثبت اطلاعات.")
            Return False
        Finally
            ' Finally also runs after Return True, but by then the connection is already closed,
            ' so this only closes it after a failure.
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function

#End Region

#Region "Form Events"

#Region "Button Click Events"
    Private Sub btnRegister_Click(ByVal sender As System.Object, _
                                                                                        ByVal e As System.EventArgs) Handles btnRegister.Click
        If CheckValidation() = False Then Exit Sub
        ' The update runs only when the question box returns OK.
        If DialogDescription.Show.QuestionMsgBox("آيا مطمئن هستيد؟", False) = DialogResult.OK Then
            If EditPic() Then
                DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت انجام شد.")
            End If
        End If
    End Sub
#End Region

#Region "Form Load"
    Private Sub frmEditProgram_Load(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ويرايش نرم افزار مربوط به رديف " & GetSetRow
        ' The connection string must be set here, before LoadData runs on the next line.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        ' The panel stays disabled unless LoadForm returns True.
        Me.Panel1.Enabled = LoadForm(LoadData(GetSetId))
    End Sub
    Private Function LoadForm(ByVal ds As DataSet) As Boolean
        Try
            ' The result is False when the query failed or returned no row. The panel stays disabled
            ' in that case.
            LoadForm = True
            ' LoadData adds a column-only table first, so the query result lands in a second table
            ' at index 1. A failed query leaves just one table, and a missing row leaves that
            ' table empty.
            If ds.Tables.Count < 2 OrElse ds.Tables(1).Rows.Count = 0 Then
                LoadForm = False

            Else
                Me.Panel1.Enabled = True
                ' Only the first returned row is read.
                txtNewProgramPath.Text = ds.Tables(1).Rows(0)("Path")
                txtNewProgramName.Text = ds.Tables(1).Rows(0)("Name")

            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("" & Err.Number & ": " & Err.Description, True, "بروز خطا در هنگام بارگزاري اطلاعات.")
            LoadForm = False
        End Try
    End Function
    ''' <summary>
    ''' Returns the DataSet even when the query fails, so LoadForm can detect the failure by
    ''' counting tables.
    ''' </summary>
    Private Function LoadData(ByVal Id As Decimal) As DataSet
        Dim Com As New SqlCommand
        Dim Con As New SqlConnection
        Dim AD As New SqlDataAdapter
        Dim DS As New DataSet
        Dim Dt As New DataTable
        Try
            Con.ConnectionString = ConnStr
            Com.CommandText = "Select Id,Path,Name From tblPathSoftware Where Id = @Id"
            Com.Parameters.AddWithValue("@Id", GetSetId)
            Com.Connection = Con
            AD.SelectCommand = Com
            Dt.Columns.Add("Id")
            Dt.Columns.Add("Path")
            Dt.Columns.Add("Name")
            Dt.Columns.Add("Gif")
            Dt.Columns.Add("Tif")
            Dt.Columns.Add("Jpg")
            Dt.Columns.Add("Png")
            Dt.Columns.Add("Bmp")
            Dt.Columns.Add("Psd")
            Dt.Columns.Add("Raw")
            Dt.Columns.Add("Cdr")
            Dt.Columns.Add("AllFormat")
            ' This table takes index 0, which pushes the filled result to index 1.
            DS.Tables.Add(Dt)
            Con.Open()
            AD.Fill(DS)
            Con.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("" & Err.Number & ": " & Err.Description, True, "بروز خطا در هنگام بارگزاري اطلاعات.")
        Finally
            ' Assigning in Finally makes sure the DataSet is returned after an exception too.
            LoadData = DS
            If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function
#End Region

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Must be set before the form is shown, because Load queries with it.
    ''' </summary>
    Public Property GetSetId() As Decimal
        Get
            Return MyId
        End Get
        Set(ByVal value As Decimal)
            MyId = value

        End Set
    End Property
    ''' <summary>
    ''' Used only in the form caption.
    ''' </summary>
    Public Property GetSetRow() As String
        Get
            Return MyRow
        End Get
        Set(ByVal value As String)
            MyRow = value
        End Set
    End Property
#End Region

End Class
