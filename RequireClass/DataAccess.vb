Imports System.Data.SqlClient

''' <summary>
''' The few ways the shared classes reach the database: every value goes in as a parameter.
''' </summary>
Friend Module DataAccess

    ''' <summary>Runs a query and returns its rows in a new table.</summary>
    Friend Function GetTable(ByVal ConnStr As String, ByVal Sql As String, ByVal ParamArray Params() As SqlParameter) As DataTable
        Dim Dt As New DataTable
        Using Con As New SqlConnection(ConnStr)
            Using Cmd As New SqlCommand(Sql, Con)
                For Each P As SqlParameter In Params
                    Cmd.Parameters.Add(P)
                Next
                Using Da As New SqlDataAdapter(Cmd)
                    Da.Fill(Dt)
                End Using
            End Using
        End Using
        Return Dt
    End Function

    ''' <summary>
    ''' Fills a DataSet the way the list forms read it: an empty table first, the rows in Tables(1).
    ''' </summary>
    Friend Function GetListDataSet(ByVal ConnStr As String, ByVal Sql As String, ByVal ParamArray Params() As SqlParameter) As DataSet
        Dim Ds As New DataSet
        Ds.Tables.Add(New DataTable)
        Using Con As New SqlConnection(ConnStr)
            Using Cmd As New SqlCommand(Sql, Con)
                For Each P As SqlParameter In Params
                    Cmd.Parameters.Add(P)
                Next
                Using Da As New SqlDataAdapter(Cmd)
                    Da.Fill(Ds, "Table")
                End Using
            End Using
        End Using
        Return Ds
    End Function

    Friend Function Execute(ByVal ConnStr As String, ByVal Sql As String, ByVal ParamArray Params() As SqlParameter) As Integer
        Using Con As New SqlConnection(ConnStr)
            Using Cmd As New SqlCommand(Sql, Con)
                For Each P As SqlParameter In Params
                    Cmd.Parameters.Add(P)
                Next
                Con.Open()
                Return Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Friend Function Scalar(ByVal ConnStr As String, ByVal Sql As String, ByVal ParamArray Params() As SqlParameter) As Object
        Using Con As New SqlConnection(ConnStr)
            Using Cmd As New SqlCommand(Sql, Con)
                For Each P As SqlParameter In Params
                    Cmd.Parameters.Add(P)
                Next
                Con.Open()
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Friend Function P(ByVal Name As String, ByVal Value As Object) As SqlParameter
        Return New SqlParameter(Name, If(Value Is Nothing, DBNull.Value, Value))
    End Function

    ''' <summary>"Select * from (inner) T where (search) order by ..." with the optional parts left out when empty.</summary>
    Friend Function Wrap(ByVal Inner As String, ByVal Search As String, Optional ByVal OrderBy As String = "") As String
        Dim Sql As String = "SELECT * FROM (" & Inner & ") T"
        If Search IsNot Nothing AndAlso Search.Trim <> "" Then Sql &= " WHERE (" & Search & ")"
        If OrderBy IsNot Nothing AndAlso OrderBy.Trim <> "" Then Sql &= " ORDER BY " & OrderBy
        Return Sql
    End Function

    Friend Function NzStr(ByVal Value As Object) As String
        If Value Is Nothing OrElse Value Is DBNull.Value Then Return ""
        Return CStr(Value)
    End Function

    ''' <summary>Fills the public properties of an item from the row's columns of the same names.</summary>
    Friend Sub FillFromRow(ByVal Item As Object, ByVal Row As DataRow)
        For Each Prop As Reflection.PropertyInfo In Item.GetType().GetProperties()
            If Not Prop.CanWrite OrElse Not Row.Table.Columns.Contains(Prop.Name) Then Continue For
            Dim V As Object = Row(Prop.Name)
            If Prop.PropertyType Is GetType(Object) Then
                Prop.SetValue(Item, V, Nothing)
            ElseIf V IsNot DBNull.Value Then
                If Prop.PropertyType Is GetType(String) AndAlso TypeOf V Is Date Then
                    Prop.SetValue(Item, New ClassDateTime().GetshamsiHistory(V), Nothing)
                Else
                    Prop.SetValue(Item, Convert.ChangeType(V, Prop.PropertyType), Nothing)
                End If
            End If
        Next
    End Sub

End Module
