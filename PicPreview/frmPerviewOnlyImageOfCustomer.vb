' Opens a stored customer file in a viewer program that the user picks. On load, the form reads
' the connection string and keeps the file object in btnEllipse.Tag. It then fills the combo with
' the user's rows from tblPathSoftware. The edit button writes the bytes to Temp\ViewFile.POU and
' runs FileWorker on BackgroundWorker1 with a quoted command line, disabling the form. Completion
' deletes that file and re-enables the form. The chosen combo index is saved as a user setting and
' restored as the default on the next fill.
Imports System.IO
Imports PicPreview.frmEditProgram
Imports System.Data.SqlClient

Public Class frmPerviewOnlyImageOfCustomer
    Private MyRow As String = 0
    Private MyFile As Object
    Private MyUser As String = 0
    Dim ConnStr As String = ""
    Property GetSetRow() As String
        Get
            Return MyRow
        End Get
        Set(ByVal Value As String)
            MyRow = Value
        End Set
    End Property
    Property GetSetUserName() As String
        Get
            Return MyUser
        End Get
        Set(ByVal Value As String)
            MyUser = Value
        End Set
    End Property
    ''' <summary>
    ''' btnEdit_Click assigns this value, through btnEllipse.Tag, to a Byte array, so it must hold
    ''' the file's bytes.
    ''' </summary>
    Property GetSetFile() As Object
        Get
            Return MyFile
        End Get
        Set(ByVal value As Object)
            MyFile = value
        End Set
    End Property
    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fails only when no viewer text is in the combo, and moves focus there so the user can pick
    ''' one.
    ''' </summary>
    Private Function CheckValidation() As Boolean
        Dim Valid As Boolean = True
        If CmbSoftware.Text.Trim = "" Then
            DialogDescription.Show.InfoMsgBox("لطفا نرم افزار نمايشگر را انتخاب نماييد.")
            CmbSoftware.Focus()
            Return False
        Else
        End If

        Return Valid
    End Function

    Private Sub frmEditProgram_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before RefreshCombo, because LoadDataOfCombo connects with ConnStr.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        Me.Text = "نمايش مشخصات فايل رديف " & GetSetRow
        Panel1.Enabled = LoadForm(GetSetFile)
        RefreshCombo()
    End Sub

    Private Function LoadForm(ByVal MFile As Object) As Boolean
        Dim Bl As Boolean = True
        Try
            Panel1.Enabled = True
            ' The button's Tag carries the file to btnEdit_Click, which writes it to disk.
            btnEllipse.Tag = MFile
        Catch ex As Exception
            Bl = False
        End Try
        Return Bl
    End Function

    Private Sub btnEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEllipse.Click
        Dim F As New frmListProgram
        F.GetSetUserName = GetSetUserName
        F.ShowDialog()
        ' Reloads after the modal dialog closes, so viewer entries the dialog changed show up at
        ' once.
        RefreshCombo()
    End Sub

    Private Sub RefreshCombo()
        FillCombo(LoadDataOfCombo(GetSetUserName))
    End Sub

    Private Sub FillCombo(ByVal ds As DataSet)
        Try
            CmbSoftware.Items.Clear()
            ' Tables(0) is the pre-added unnamed table, which gets the default name Table1. Fill
            ' targets a table named Table, so the query rows land in a new Tables(1). If the load
            ' failed, Tables(1) does not exist, and the Catch clears the selection.
            For I As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim li As New ListItem
                li.Path = ds.Tables(1).Rows(I).Item("Path")
                li.Text = ds.Tables(1).Rows(I).Item("Name")
                CmbSoftware.Items.Add(li)
            Next
            If CmbSoftware.Items.Count > 0 Then
                ' A saved index outside the list throws and falls to the Catch. For example, a
                ' saved 5 with three items gives -1.
                CmbSoftware.SelectedIndex = LoadRegDefault()
            End If
        Catch ex As Exception
            CmbSoftware.SelectedIndex = -1
        End Try
    End Sub

    Private Function LoadDataOfCombo(ByVal Username As String) As DataSet
        Dim cmd As New SqlCommand
        Dim cnn As New SqlConnection
        Dim adp As New SqlDataAdapter
        Dim ds As New DataSet
        Dim sourceTable As New DataTable
        Try
            cnn.ConnectionString = (ConnStr)
            cmd.Connection = cnn
            cmd.CommandText = "Select Name,Path From tblPathSoftware Where UserName = @UserName Order By Name"
            ' A Nothing user name is sent as an empty string, so the parameter always carries a
            ' value.
            cmd.Parameters.AddWithValue("@UserName", If(Username, String.Empty))
            adp.SelectCommand = cmd
            sourceTable.Columns.Add("Name")
            sourceTable.Columns.Add("Path")
            ds.Tables.Add(sourceTable)
            cnn.Open()
            adp.Fill(ds)
            cnn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("" & Err.Number & ": " & Err.Description, True, "بروز خطا در هنگام بارگزاري اطلاعات.")
        Finally
            ' Closes the connection when an exception left it open after Open succeeded.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
        Return ds
    End Function

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            If CheckValidation() Then
                ' FileMode.Create overwrites any earlier copy, and the Temp folder must already
                ' exist.
                Dim FilePath As String = Path.Combine(Application.StartupPath, "Temp", "ViewFile.POU")
                Using fs As New FileStream(FilePath, FileMode.Create)
                    Dim B() As Byte = btnEllipse.Tag
                    fs.Write(B, 0, B.Length)
                    fs.Close()
                End Using
                ' Both paths are wrapped in quotes so spaces survive. C:\My Apps\v.exe plus the
                ' temp path becomes "C:\My Apps\v.exe" "…\Temp\ViewFile.POU".
                Dim jobWorker As FileWorker = New FileWorker("""" & CmbSoftware.SelectedItem.Path & """" & " " & """" & FilePath & """")
                BackgroundWorker1.RunWorkerAsync(jobWorker)
                ' The form stays disabled until RunWorkerCompleted re-enables it.
                Me.Enabled = False
                ' The index is saved only after the worker has started, so a failed file write
                ' leaves the old default.
                RegDefaultIndex(CmbSoftware.SelectedIndex)
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام تشكيل فايل.")
        End Try
    End Sub

    Sub RegDefaultIndex(ByVal Index As Integer)
        SaveSetting("Dabirkhaneh", "Default", "DefaultIndexPic", Index)
    End Sub

    Function LoadRegDefault() As Integer
        Try
            Dim MyDefaultSave As String = ""
            MyDefaultSave = GetSetting("Dabirkhaneh", "Default", "DefaultIndexPic", "")
            ' An empty or non-numeric setting makes the conversion throw, which yields -1, meaning
            ' no selection.
            Return CType(MyDefaultSave, Integer)
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If Not (e.Error Is Nothing) Then
                ' On error, the temp file is left in place and only the form is re-enabled.
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات Thread.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
            Else
                Try
                    ' The delete runs after the viewer exits, because FileWorker's Shell call
                    ' waits for it.
                    File.Delete(Application.StartupPath & "\Temp\ViewFile.POU")
                Catch ex As Exception
                    DialogDescription.Show.ErrorMsgBox("Error: " & ex.Message, True, "بروز خطا در هنگام تكميل عمليات Thread و حذف فايل.")
                End Try
                Me.Enabled = True
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("Error: " & ex.Message, True, "بروز خطا در هنگام تكميل عمليات Thread.")
            Me.Enabled = True
        End Try

        Me.Focus()

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so it touches no controls and only forwards the FileWorker passed
    ''' to RunWorkerAsync.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork        ' Do a time-consuming work on this thread.

        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim t As FileWorker = CType(e.Argument, FileWorker)
        ' Blocks this thread until the viewer closes and the one-second pause ends.
        t.CountWords(worker, e)
    End Sub

End Class
