Imports Xunit
Imports RequireClass.SaveItem

' The basic data a listing needs, made for each test through plain SQL: an owner or applicant (a person
' of its own, so a search by person finds exactly this test's rows), a street with its bolvar, region,
' city and province, and one row in each lookup table the entry forms offer.
Public Class Seed
    Public Person As New PublicPersonsSaveItem
    Public Street As New PublicStreetSaveItem
    ''' <summary>A facility with a list of details (one test facility shared by all runs) and its detail.</summary>
    Public Const Facility As String = "پاركينگ آزمون"
    Public Const FacilityDetail As String = "مسقف"

    Public Sub New()
        Dim Family As String = UniqueName("آزمون")
        Scalar("INSERT INTO tblPersons (Name, Family, TelNumber1, TelNumber2, FaxNumber, Mobil, Address) VALUES ('علي', @f, '021111', '', '', '0912', 'تهران')", "@f", Family)
        Person.Id = CDec(Scalar("SELECT Id FROM tblPersons WHERE Family = @f", "@f", Family))
        Person.Name = "علي"
        Person.Family = Family
        Person.FN_LN = "علي " & Family
        Person.TelNumber1 = "021111"
        Person.TelNumber2 = ""
        Person.FaxNumber = ""
        Person.Mobil = "0912"
        Person.Address = "تهران"

        Dim IdOstan = Add("tblOstan", UniqueName("استان"))
        Dim IdShahr = Add("tblShahr", "تهران", "IdOstan", IdOstan)
        Dim IdMantaghe = Add("tblMantaghe", "يك", "IdShahr", IdShahr)
        Dim IdBolvar = Add("tblBolvar", "وليعصر", "IdMantaghe", IdMantaghe)
        Street.Id = Add("tblStreet", "بهار", "IdBolvar", IdBolvar)
        Street.Name = "بهار"
        Street.Bolvar.Id = IdBolvar
        Street.Bolvar.Name = "وليعصر"
        Street.Bolvar.Mantaghe.Id = IdMantaghe
        Street.Bolvar.Mantaghe.Name = "يك"
        Street.Bolvar.Mantaghe.Shahr.Id = IdShahr
        Street.Bolvar.Mantaghe.Shahr.Name = "تهران"
        Street.Bolvar.Mantaghe.Shahr.Ostan.Id = IdOstan
        Street.Bolvar.Mantaghe.Shahr.Ostan.Name = "تهران"

        For Each T As String In New String() {"tblMelkType", "tblTypeKarbari", "tblJahat", "tblNama"}
            If CInt(Scalar("SELECT COUNT(*) FROM " & T)) = 0 Then Add(T, "آزمون")
        Next
        If CInt(Scalar("SELECT COUNT(*) FROM tblFacility WHERE Name = @n", "@n", Facility)) = 0 Then
            Scalar("INSERT INTO tblFacility (Name, TypeFacility) VALUES (@n, 2)", "@n", Facility)
            Add("tblFacilityDetails", FacilityDetail, "IdFacility", Scalar("SELECT MAX(Id) FROM tblFacility WHERE Name = @n", "@n", Facility))
        End If
        If CInt(Scalar("SELECT COUNT(*) FROM tblShobe")) = 0 Then
            Add("tblShobe", "مركزي", "IdBank", Add("tblBank", "ملي"))
        End If
    End Sub

    Public Function MelkType() As PublicMelkTypeSaveItem
        Dim M As New PublicMelkTypeSaveItem
        M.Id = Scalar("SELECT MIN(Id) FROM tblMelkType")
        M.Name = Scalar("SELECT Name FROM tblMelkType WHERE Id = @i", "@i", M.Id)
        Return M
    End Function

    ''' <summary>Inserts a row by name (under its parent) and gives its Id: the newest row of that name.</summary>
    Private Shared Function Add(ByVal Table As String, ByVal Name As String, Optional ByVal ParentCol As String = Nothing, Optional ByVal ParentId As Object = Nothing) As Decimal
        If ParentCol Is Nothing Then
            Scalar("INSERT INTO " & Table & " (Name) VALUES (@n)", "@n", Name)
            Return CDec(Scalar("SELECT MAX(Id) FROM " & Table & " WHERE Name = @n", "@n", Name))
        End If
        Scalar("INSERT INTO " & Table & " (" & ParentCol & ", Name) VALUES (@p, @n)", "@p", ParentId, "@n", Name)
        Return CDec(Scalar("SELECT MAX(Id) FROM " & Table & " WHERE Name = @n AND " & ParentCol & " = @p", "@n", Name, "@p", ParentId))
    End Function
End Class
