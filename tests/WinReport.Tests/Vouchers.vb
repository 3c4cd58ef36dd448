Imports System.Data.SqlClient

''' <summary>
''' Enters accounting vouchers the way the deal and accounting jobs store them (tblSanad with its
''' tblSanadDetails rows; IdKol 100 cashiers, 101 persons, 102 experts, 103 expenses, 105 income),
''' for parties of the test's own (a new expense heading, income heading, person, expert, cashier),
''' in the working year 1405; Dispose removes everything it entered.
''' </summary>
Public NotInheritable Class Vouchers
    Implements IDisposable

    Public Const IdSal As String = "1405"
    ''' <summary>
    ''' A six-character piece of a new GUID follows a fixed prefix. It is unique for each instance,
    ''' and every party name built from it can be told apart from other data in the database.
    ''' </summary>
    Public ReadOnly Tag As String = "آزمون" & Guid.NewGuid().ToString("N").Substring(0, 6)
    ''' <summary>
    ''' Read from the settings that ConfigConnection returns, so the test vouchers go into the
    ''' database configured there.
    ''' </summary>
    Private ReadOnly ConnStr As String = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    ''' <summary>
    ''' Ids of the vouchers entered so far. Dispose removes their detail rows and headers before any
    ''' party rows.
    ''' </summary>
    Private ReadOnly Sanads As New List(Of Long)
    ''' <summary>
    ''' Table and id of each party or year row. New entries go to the front, so Dispose walks them
    ''' from newest to oldest.
    ''' </summary>
    Private ReadOnly Created As New List(Of KeyValuePair(Of String, Long))

    ''' <summary>
    ''' Opens a fresh connection for each statement with no surrounding transaction, so each
    ''' statement stands on its own. Returns the first column of the first row, or Nothing when no
    ''' rows come back.
    ''' </summary>
    Private Function Scalar(ByVal Sql As String, ByVal ParamArray Params As SqlParameter()) As Object
        Using Cn As New SqlConnection(ConnStr)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                Cmd.Parameters.AddRange(Params)
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Appends SELECT SCOPE_IDENTITY() to the same batch to get the identity the insert generated,
    ''' then records the row for deletion.
    ''' </summary>
    Private Function Insert(ByVal Table As String, ByVal Sql As String, ByVal ParamArray Params As SqlParameter()) As Long
        Dim Id As Long = CLng(Scalar(Sql & "; SELECT SCOPE_IDENTITY()", Params))
        Created.Insert(0, New KeyValuePair(Of String, Long)(Table, Id))
        Return Id
    End Function

    Public Function NewHazine(ByVal Name As String) As Long
        Return Insert("tblHazine", "INSERT INTO tblHazine (Name) VALUES (@Name)", New SqlParameter("@Name", Name))
    End Function

    Public Function NewMoeinDaramad(ByVal Name As String) As Long
        ' tblMoein rows are inserted with an explicit Id, so the next free one is computed as the
        ' largest Id plus 1, or 1 on an empty table, before the insert.
        Dim Id As Long = CLng(Scalar("SELECT ISNULL(MAX(Id), 0) + 1 FROM tblMoein"))
        Scalar("INSERT INTO tblMoein (Id, IdKol, Name) VALUES (@Id, 105, @Name)", New SqlParameter("@Id", Id), New SqlParameter("@Name", Name))
        Created.Insert(0, New KeyValuePair(Of String, Long)("tblMoein", Id))
        Return Id
    End Function

    Public Function NewPerson(ByVal Name As String, ByVal Family As String) As Long
        Return Insert("tblPersons", "INSERT INTO tblPersons (Name, Family) VALUES (@Name, @Family)", New SqlParameter("@Name", Name), New SqlParameter("@Family", Family))
    End Function

    Public Function NewKarshenas(ByVal Name As String, ByVal Family As String) As Long
        Return Insert("tblKarshenas", "INSERT INTO tblKarshenas (Name, Family) VALUES (@Name, @Family)", New SqlParameter("@Name", Name), New SqlParameter("@Family", Family))
    End Function

    Public Function NewCashier(ByVal Name As String, ByVal Family As String) As Long
        Return Insert("tblCashier", "INSERT INTO tblCashier (Name, Family) VALUES (@Name, @Family)", New SqlParameter("@Name", Name), New SqlParameter("@Family", Family))
    End Function

    ''' <summary>A voucher dated SanadDate; each line is (IdKol, Bedehkar, Bestankar, party columns...).</summary>
    ''' <summary>A past working year beside the working year 1405, not the active one.</summary>
    Public Sub NewSal(ByVal Id As Long, ByVal StartDay As Date, ByVal EndDay As Date)
        ' IsActive 0 keeps the added year from being the active one. The Id goes in as a string,
        ' and the row is recorded for Dispose.
        Scalar("INSERT INTO tblSal (Id, StartDay, EndDay, IsActive) VALUES (@Id, @StartDay, @EndDay, 0)",
               New SqlParameter("@Id", CStr(Id)), New SqlParameter("@StartDay", StartDay), New SqlParameter("@EndDay", EndDay))
        Created.Insert(0, New KeyValuePair(Of String, Long)("tblSal", Id))
    End Sub

    Public Function NewSanad(ByVal SanadDate As Date, ByVal Description As String, ByVal ParamArray Lines As Line()) As Long
        ' The header row of the voucher. Its Description is reused for every detail line.
        Dim IdSanad As Long = CLng(Scalar("INSERT INTO tblSanad (SanadDate, IdSal, Description, UserName) VALUES (@SanadDate, @IdSal, @Description, 'test'); SELECT SCOPE_IDENTITY()",
                                         New SqlParameter("@SanadDate", SanadDate), New SqlParameter("@IdSal", IdSal), New SqlParameter("@Description", Description)))
        Sanads.Add(IdSanad)
        ' Each Line becomes one tblSanadDetails row, with zero ids stored as NULL. The owner and
        ' tenant ids go into IdPersonForoshandeMoein and IdPersonKharidarMoein.
        For Each L As Line In Lines
            Scalar("INSERT INTO tblSanadDetails (IdSanad, IdKol, IdMoein, Bedehkar, Bestankar, Description, IdPersons, IdKarshenas, IdCashier, IdHazine, IdPersonForoshandeMoein, IdPersonKharidarMoein) " &
                   "VALUES (@IdSanad, @IdKol, @IdMoein, @Bedehkar, @Bestankar, @Description, @IdPersons, @IdKarshenas, @IdCashier, @IdHazine, @IdMalek, @IdMostajer)",
                   New SqlParameter("@IdSanad", IdSanad), New SqlParameter("@IdKol", L.IdKol), Nullable("@IdMoein", L.IdMoein),
                   New SqlParameter("@Bedehkar", L.Bedehkar), New SqlParameter("@Bestankar", L.Bestankar), New SqlParameter("@Description", Description),
                   Nullable("@IdPersons", L.IdPersons), Nullable("@IdKarshenas", L.IdKarshenas), Nullable("@IdCashier", L.IdCashier),
                   Nullable("@IdHazine", L.IdHazine), Nullable("@IdMalek", L.IdMalek), Nullable("@IdMostajer", L.IdMostajer))
        Next
        Return IdSanad
    End Function

    ''' <summary>
    ''' Zero stands for "no party" and becomes DBNull. The BigInt type gives the parameter a type
    ''' even when its value is NULL.
    ''' </summary>
    Private Shared Function Nullable(ByVal Name As String, ByVal Value As Long) As SqlParameter
        Dim P As New SqlParameter(Name, SqlDbType.BigInt)
        P.Value = If(Value = 0, CObj(DBNull.Value), Value)
        Return P
    End Function

    ''' <summary>
    ''' For each voucher, the detail rows are deleted before the header. The vouchers go before the
    ''' parties they point to, and those go newest first: after NewHazine then NewCashier, the
    ''' tblCashier row is deleted before the tblHazine row.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Id As Long In Sanads
            Scalar("DELETE FROM tblSanadDetails WHERE IdSanad = @Id", New SqlParameter("@Id", Id))
            Scalar("DELETE FROM tblSanad WHERE Id = @Id", New SqlParameter("@Id", Id))
        Next
        For Each C As KeyValuePair(Of String, Long) In Created
            Scalar("DELETE FROM " & C.Key & " WHERE Id = @Id", New SqlParameter("@Id", C.Value))
        Next
    End Sub

    ''' <summary>
    ''' One detail line of a voucher. Unset ids stay 0 and are written as NULL; unset amounts stay
    ''' 0.
    ''' </summary>
    Public Class Line
        Public IdKol As Long
        Public Bedehkar As Decimal
        Public Bestankar As Decimal
        Public IdMoein As Long
        Public IdPersons As Long
        Public IdKarshenas As Long
        Public IdCashier As Long
        Public IdHazine As Long
        Public IdMalek As Long
        Public IdMostajer As Long
    End Class

    ''' <summary>
    ''' Each helper fixes the IdKol for its kind of line: 100 cashier, 101 person, 102 expert, 103
    ''' expense, 105 income.
    ''' </summary>
    Public Shared Function Cashier(ByVal Id As Long, ByVal Bedehkar As Decimal, ByVal Bestankar As Decimal) As Line
        Return New Line With {.IdKol = 100, .IdCashier = Id, .Bedehkar = Bedehkar, .Bestankar = Bestankar}
    End Function
    Public Shared Function Person(ByVal Id As Long, ByVal Bedehkar As Decimal, ByVal Bestankar As Decimal) As Line
        Return New Line With {.IdKol = 101, .IdPersons = Id, .Bedehkar = Bedehkar, .Bestankar = Bestankar}
    End Function
    ''' <summary>
    ''' A rent line is a person line (IdKol 101) whose person is the owner, so it also counts toward
    ''' the owner's balance as a person.
    ''' </summary>
    Public Shared Function Rent(ByVal IdMalek As Long, ByVal IdMostajer As Long, ByVal Bedehkar As Decimal, ByVal Bestankar As Decimal) As Line
        Return New Line With {.IdKol = 101, .IdPersons = IdMalek, .IdMalek = IdMalek, .IdMostajer = IdMostajer, .Bedehkar = Bedehkar, .Bestankar = Bestankar}
    End Function
    Public Shared Function Karshenas(ByVal Id As Long, ByVal Bedehkar As Decimal, ByVal Bestankar As Decimal) As Line
        Return New Line With {.IdKol = 102, .IdKarshenas = Id, .Bedehkar = Bedehkar, .Bestankar = Bestankar}
    End Function
    ''' <summary>
    ''' Expense lines are debit only and income lines are credit only; the other side stays 0.
    ''' </summary>
    Public Shared Function Hazine(ByVal Id As Long, ByVal Bedehkar As Decimal) As Line
        Return New Line With {.IdKol = 103, .IdHazine = Id, .Bedehkar = Bedehkar}
    End Function
    Public Shared Function Daramad(ByVal IdMoein As Long, ByVal Bestankar As Decimal) As Line
        Return New Line With {.IdKol = 105, .IdMoein = IdMoein, .Bestankar = Bestankar}
    End Function
End Class
