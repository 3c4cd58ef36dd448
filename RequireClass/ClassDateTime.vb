Imports System.Globalization

''' <summary>
''' Shamsi (Persian calendar) dates. The forms show and compare Shamsi dates as text in the form
''' yyyy/MM/dd (for instance 1402/07/15); the database keeps Gregorian dates, which miladi writes
''' as yyyy/MM/dd too (for instance 2023/10/07).
''' </summary>
Public Class ClassDateTime

    Private Shared ReadOnly Pc As New PersianCalendar

    ''' <summary>The Shamsi date (yyyy/MM/dd) of a Gregorian date given as a Date or as text.</summary>
    Public Function GetshamsiHistory(ByVal MiladiDate As Object) As String
        If MiladiDate Is Nothing OrElse MiladiDate Is DBNull.Value Then Return ""
        Dim D As Date
        If TypeOf MiladiDate Is Date Then
            D = CDate(MiladiDate)
        Else
            Dim S As String = CStr(MiladiDate).Trim
            If S = "" Then Return ""
            If Not Date.TryParse(S, CultureInfo.CurrentCulture, DateTimeStyles.None, D) AndAlso
               Not Date.TryParse(S, CultureInfo.InvariantCulture, DateTimeStyles.None, D) Then
                Return S
            End If
        End If
        If D.Year < 1700 Then Return Format(D.Year, "0000") & "/" & Format(D.Month, "00") & "/" & Format(D.Day, "00")
        Return Format(Pc.GetYear(D), "0000") & "/" & Format(Pc.GetMonth(D), "00") & "/" & Format(Pc.GetDayOfMonth(D), "00")
    End Function

    ''' <summary>
    ''' The Gregorian date (yyyy/MM/dd) of a Shamsi date written yyyy/MM/dd (or with \ or -).
    ''' Returns "" when the text is not a Shamsi date.
    ''' </summary>
    Public Function miladi(ByVal ShamsiDate As Object) As String
        Dim D As Date
        If Not TryShamsiToDate(ShamsiDate, D) Then Return ""
        Return D.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>yyyy/MM/dd turned round into dd/MM/yyyy, the way the report headers read it.</summary>
    Public Function MakoseTarikheShamsi(ByVal ShamsiDate As String) As String
        Dim Parts() As String = SplitDate(ShamsiDate)
        If Parts Is Nothing Then Return Trim(ShamsiDate)
        Return Parts(2) & "/" & Parts(1) & "/" & Parts(0)
    End Function

    ''' <summary>True when the Shamsi year is a leap year (its month 12 has 30 days).</summary>
    Public Function IsKabese(ByVal Year As Object) As Boolean
        Return Pc.IsLeapYear(CInt(Year))
    End Function

    ''' <summary>The first day of a month of a Shamsi year; MonthIndex 0 is Farvardin.</summary>
    Public Function CreateDateByMonthMinimum(ByVal Year As Object, ByVal MonthIndex As Integer) As String
        Return Format(CInt(Year), "0000") & "/" & Format(MonthIndex + 1, "00") & "/01"
    End Function

    ''' <summary>The last day of a month of a Shamsi year; MonthIndex 0 is Farvardin.</summary>
    Public Function CreateDateByMonthMaximum(ByVal Year As Object, ByVal MonthIndex As Integer) As String
        Dim Days As Integer = Pc.GetDaysInMonth(CInt(Year), MonthIndex + 1)
        Return Format(CInt(Year), "0000") & "/" & Format(MonthIndex + 1, "00") & "/" & Format(Days, "00")
    End Function

    ''' <summary>The database server's date and time in Obj.</summary>
    Public Shared Function GetServerDate(ByVal ConnStr As String) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Try
            R.Obj = CDate(Scalar(ConnStr, "SELECT GETDATE()"))
            R.Result = True
            R.ResultError = False
        Catch ex As Exception
            R.Result = False
            R.ResultError = True
            R.Obj_Other = ex.Message
        End Try
        Return R
    End Function

    ''' <summary>Year, month and day of a Shamsi date text, or Nothing.</summary>
    Friend Shared Function SplitDate(ByVal ShamsiDate As Object) As String()
        If ShamsiDate Is Nothing OrElse ShamsiDate Is DBNull.Value Then Return Nothing
        Dim S As String = CStr(ShamsiDate).Trim.Replace("\", "/").Replace("-", "/")
        Dim Parts() As String = S.Split("/"c)
        If Parts.Length <> 3 Then Return Nothing
        Dim Y, M, D As Integer
        If Not Integer.TryParse(Parts(0).Trim, Y) OrElse Not Integer.TryParse(Parts(1).Trim, M) OrElse Not Integer.TryParse(Parts(2).Trim, D) Then Return Nothing
        Return New String() {Format(Y, "0000"), Format(M, "00"), Format(D, "00")}
    End Function

    Friend Shared Function TryShamsiToDate(ByVal ShamsiDate As Object, ByRef Result As Date) As Boolean
        Dim Parts() As String = SplitDate(ShamsiDate)
        If Parts Is Nothing Then Return False
        Dim Y As Integer = CInt(Parts(0)), M As Integer = CInt(Parts(1)), D As Integer = CInt(Parts(2))
        If Y < 1 OrElse Y > 9378 OrElse M < 1 OrElse M > 12 Then Return False
        If D < 1 OrElse D > Pc.GetDaysInMonth(Y, M) Then Return False
        Result = Pc.ToDateTime(Y, M, D, 0, 0, 0, 0)
        Return True
    End Function

End Class

''' <summary>Checks of what the user typed.</summary>
Public Class ValidationData

    ''' <summary>The earliest Shamsi date the program accepts.</summary>
    Public ReadOnly Property MinYearMD As String = "1300/01/01"

    ''' <summary>The latest Shamsi date the program accepts.</summary>
    Public ReadOnly Property MaxYearMD As String = "1499/12/29"

    ''' <summary>True when the text is a real Shamsi date (yyyy/MM/dd) between MinYearMD and MaxYearMD.</summary>
    Public Function ValidData(ByVal ShamsiDate As Object) As Boolean
        Dim D As Date
        If Not ClassDateTime.TryShamsiToDate(ShamsiDate, D) Then Return False
        Dim Parts() As String = ClassDateTime.SplitDate(ShamsiDate)
        Dim S As String = Parts(0) & "/" & Parts(1) & "/" & Parts(2)
        Return String.CompareOrdinal(S, MinYearMD) >= 0 AndAlso String.CompareOrdinal(S, MaxYearMD) <= 0
    End Function

End Class
