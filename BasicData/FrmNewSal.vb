' Provides a dialog that adds a new record through the stored procedure InsertSal and appends a
' matching row to a ListView owned by the caller. On load it reads the connection string and
' proposes the number after GetSetIdLast in NuId. Accept asks for confirmation, then AddData
' inserts the record using NuId as Id. Only on success does AddDirectItem add the row. GetSetLst
' must be assigned before Accept is used, otherwise no row can be added.
Imports RequireClass.DateAndTimeType.Validation
Imports DialogDescription
Imports RequireClass

Public Class FrmNewSal
    ''' <summary>
    ''' Filled in the Load handler. AddData connects with it, so the form must be loaded before that
    ''' call.
    ''' </summary>
    Private ConnStr As String = ""

    ''' <summary>
    ''' Supplied by the caller through GetSetLst. If it is Nothing, AddDirectItem catches the error
    ''' and returns False.
    ''' </summary>
    Private Lst As ListView

    Public Property GetSetLst() As ListView
        Set(ByVal value As ListView)
            Lst = value
        End Set
        Get
            Return Lst
        End Get
    End Property
    ''' <summary>
    ''' Text read in the Load handler to choose the proposed Id.
    ''' </summary>
    Private IdLast As String

    Public Property GetSetIdLast() As String
        Set(ByVal value As String)
            IdLast = value
        End Set
        Get
            Return IdLast
        End Get
    End Property

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim i As Integer = NuId.Value
                Dim resultBack As RequireClass.ResultBack.PublicResultBackProfessional = AddData(NuId.Value)
                ' The row is added only when the insert reported success. IsActive is passed True
                ' to match the @IsActive bit of 1 written in AddData.
                If resultBack.ResultError = False And resultBack.Result = True Then
                    AddDirectItem(NuId.Value, True)
                End If
                ' The Id advances even after a failed or cancelled-by-error insert. If the new
                ' value is rejected, it is clamped to NuId.Maximum.
                Try
                    NuId.Value = NuId.Value + 1
                Catch ex As Exception
                    NuId.Value = NuId.Maximum
                End Try
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
        End If
    End Sub
    ''' <summary>
    ''' Always returns True, so the error branch in BtnAccept_Click is not reached.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Return True
    End Function

    Public Function AddData(ByVal Id As String) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim PublicResultBackProfessional1 As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnnct As New SqlClient.SqlConnection
        Try
            Cnnct.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure


            Cmd.Connection = Cnnct
            Cmd.CommandText = "InsertSal"

            Cmd.Parameters.Add("@Id", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@StartDay", SqlDbType.DateTime)
            Cmd.Parameters.Add("@EndDay", SqlDbType.DateTime)
            Cmd.Parameters.Add("@IsActive", SqlDbType.Bit)

            Cmd.Parameters("@Id").Value = Id
            Dim ClassDate As New RequireClass.ClassDateTime
            ' Builds the start date string as Id followed by \01\01, so Id must be usable as the
            ' year part.
            Cmd.Parameters("@StartDay").Value = ClassDate.miladi(Id & "\01\01")
            ' The last day depends on IsKabese(Id): with Id 1387, the string passed to miladi is
            ' 1387\12\30 when IsKabese is true and 1387\12\29 otherwise.
            If ClassDate.IsKabese(Id) Then
                Cmd.Parameters("@EndDay").Value = ClassDate.miladi(Id & "\12\30")
            Else
                Cmd.Parameters("@EndDay").Value = ClassDate.miladi(Id & "\12\29")
            End If
            Cmd.Parameters("@IsActive").Value = 1

            Cnnct.Open()
            Cmd.ExecuteNonQuery()
            Cnnct.Close()

            PublicResultBackProfessional1.Result = True
            PublicResultBackProfessional1.ResultError = False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            PublicResultBackProfessional1.Result = False
            PublicResultBackProfessional1.ResultError = True
        Finally
            ' Runs on success and on failure, so the connection is never left open and the result
            ' is always assigned.
            If Cnnct.State = ConnectionState.Open Then Cnnct.Close()
            AddData = PublicResultBackProfessional1
        End Try

    End Function

    Public Function AddDirectItem(ByVal Id As Object, ByVal IsActive As Boolean) As Boolean
        Try
            Dim i As New ListViewItem
            i.Tag = Trim(Id)
            ' The row number is padded to its own digit count. With 9 items the next number is 10,
            ' so the format is {0:D2} and the text is "10".
            i.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", Lst.Items.Count + 1)
            i.SubItems.Add(Id)

            If IsActive = True Then
                i.SubItems.Add("باز")
            Else
                i.SubItems.Add("بسته")
            End If
            i.StateImageIndex = 0
            Lst.Items.Add(i)

            Lst.Items(Lst.Items.Count - 1).Focused = True
            Lst.Items(Lst.Items.Count - 1).EnsureVisible()
            Lst.Items(Lst.Items.Count - 1).BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lst.Items(Lst.Items.Count - 1).ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        Try
            ' If IdLast is empty or not numeric, or NuId rejects the value, the Id defaults to
            ' 1387.
            NuId.Value = CDec(GetSetIdLast) + 1
        Catch exp As Exception
            NuId.Value = 1387

        End Try
    End Sub
End Class
