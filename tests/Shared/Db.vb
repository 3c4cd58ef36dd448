Imports System.Data.SqlClient

' Shared by the test projects (linked into each, see their .vbproj): the program's own connection
' string and one-value queries with parameters given as name, value pairs (Nothing is sent as NULL).
Public Module Db
    Public ReadOnly Property ConnStr As String
        Get
            Return New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        End Get
    End Property

    Public Function Scalar(ByVal Sql As String, ByVal ParamArray NameValue() As Object) As Object
        Using Cn As New SqlConnection(ConnStr)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                For I As Integer = 0 To NameValue.Length - 1 Step 2
                    Cmd.Parameters.AddWithValue(CStr(NameValue(I)), If(NameValue(I + 1), DBNull.Value))
                Next
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
