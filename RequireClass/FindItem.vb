''' <summary>
''' Look-ups the listing and deal forms make: the facilities, pictures, regions and property types
''' of a listing, the rate tiers of a group, the vouchers of a deal, the one-editor-at-a-time flags.
''' </summary>
Public Class FindItem

#Region "Shared editor flags (tblDateGhati and tblSetting: one row each)"

    ''' <summary>The final date (Shamsi) and who is editing it, as a PublicDateGhatiSaveItem in Obj.</summary>
    Public Function FindUserEditorForDateGhati(ByVal ConnStr As String) As ResultBack.PublicResultBackProfessional
        ' Reads only the first tblDateGhati row by Id; the query has no FlagForNerkh or
        ' UserEditorForNerkh column, so LoadFlags leaves those fields of the item at their
        ' defaults.
        Return LoadFlags(ConnStr, "SELECT Id, DateGhati, UserEditor FROM tblDateGhati ORDER BY Id")
    End Function

    ''' <summary>Whether the commission-rate form is open (FlagForNerkh) and by whom (UserEditorForNerkh), from tblSetting, in Obj.</summary>
    Public Function FindFlagForNerkh(ByVal ConnStr As String) As ResultBack.PublicResultBackProfessional
        ' The tblSetting query has no DateGhati or UserEditor column, so the returned item keeps
        ' DateGhati as "" and UserEditor as DBNull; callers should read only FlagForNerkh and
        ' UserEditorForNerkh from it.
        Return LoadFlags(ConnStr, "SELECT Id, FlagForNerkh, UserEditorForNerkh FROM tblSetting ORDER BY Id")
    End Function

    ''' <summary>
    ''' Shared by both flag look-ups. It fills only the fields whose columns the given query
    ''' returned, so adding a column to either SELECT is enough to fill the matching field.
    ''' </summary>
    Private Function LoadFlags(ByVal ConnStr As String, ByVal Sql As String) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Try
            ' Any failure here or below goes to the Catch, where Obj is never set, so callers must
            ' check Result or ResultError before casting Obj.
            Dim Dt As DataTable = GetTable(ConnStr, Sql)
            Dim S As New SaveItem.PublicDateGhatiSaveItem
            ' Defaults are set before the row check, so an empty table still gives Result True and
            ' an item with DateGhati "" and UserEditor DBNull; only Id, left at its default, shows
            ' that no row existed.
            S.DateGhati = ""
            S.UserEditor = DBNull.Value
            If Dt.Rows.Count > 0 Then
                Dim Row As DataRow = Dt.Rows(0)
                S.Id = Row("Id")
                ' A DateGhati column always goes through ClassDateTime.GetshamsiHistory, so Obj
                ' holds the converted text and not the stored value.
                If Dt.Columns.Contains("DateGhati") Then S.DateGhati = New ClassDateTime().GetshamsiHistory(Row("DateGhati"))
                If Dt.Columns.Contains("UserEditor") Then S.UserEditor = Row("UserEditor")
                ' A NULL flag counts as False, so an unset column reads as "form not open".
                If Dt.Columns.Contains("FlagForNerkh") Then S.FlagForNerkh = Row("FlagForNerkh") IsNot DBNull.Value AndAlso CBool(Row("FlagForNerkh"))
                If Dt.Columns.Contains("UserEditorForNerkh") Then S.UserEditorForNerkh = NzStr(Row("UserEditorForNerkh"))
            End If
            ' Success is reported even when the table had no rows.
            R.Obj = S
            R.Result = True
            R.ResultError = False
        Catch ex As Exception
            ' The exception text travels in Obj_Other so the calling form can show it.
            R.Obj_Other = ex.Message
            R.Result = False
            R.ResultError = True
        End Try
        Return R
    End Function

#End Region

#Region "Facilities of a listing"

    ''' <summary>The detail names that a listing has for one facility, joined with the list separator.</summary>
    Private Function FacilityDetailNames(ByVal ConnStr As String, ByVal LinkTable As String, ByVal LinkColumn As String, ByVal IdFacility As Object, ByVal IdOwner As Object) As String
        Try
            ' LinkTable and LinkColumn are joined into the SQL text as names; only the owner and
            ' facility ids are parameters. Each public wrapper below passes fixed names, and d.Id
            ' in ORDER BY keeps the detail names in id order.
            Dim Dt As DataTable = GetTable(ConnStr, "SELECT d.Name FROM " & LinkTable & " h INNER JOIN tblFacilityDetails d ON d.Id = h.IdFacilityDetails " &
                                           "WHERE h." & LinkColumn & " = @IdOwner AND h.IdFacility = @IdFacility ORDER BY d.Id",
                                           P("@IdOwner", IdOwner), P("@IdFacility", IdOfTag(IdFacility)))
            Dim Names As New List(Of String)
            For Each Row As DataRow In Dt.Rows
                Names.Add(NzStr(Row("Name")))
            Next
            ' For example, rows "A" and "B" with the separator "," give "A,B". No rows give "",
            ' because String.Join of an empty array is empty.
            Return String.Join(Seperator.SeperatorForFormatMoney, Names.ToArray)
        Catch ex As Exception
            ' A failure also gives "", so callers cannot tell it apart from a facility with no
            ' chosen details.
            Return ""
        End Try
    End Function

    ''' <summary>A column's Tag is the facility's id, or an item carrying it.</summary>
    Private Shared Function IdOfTag(ByVal Tag As Object) As Object
        ' Nothing and DBNull become a NULL parameter. "h.IdFacility = NULL" never holds in SQL, so
        ' the query then finds no rows.
        If Tag Is Nothing OrElse Tag Is DBNull.Value Then Return DBNull.Value
        ' Strings, primitives and Decimal are taken as the id itself.
        If TypeOf Tag Is String OrElse Tag.GetType.IsPrimitive OrElse TypeOf Tag Is Decimal Then Return Tag
        Try
            ' Any other object is read late-bound through an Id member. An object without one
            ' raises an error here, and the object is then passed on as it is.
            Return Tag.Id
        Catch ex As Exception
            ' If the object cannot serve as a parameter value, the query fails and the calling
            ' method's Catch returns its empty result.
            Return Tag
        End Try
    End Function

    ''' <summary>
    ''' The five FindFacilityDetailsFor… wrappers differ only in the link table and owner column
    ''' they hand to FacilityDetailNames; adding a listing kind needs a new pair here.
    ''' </summary>
    Public Function FindFacilityDetailsForOneHome(ByVal ConnStr As String, ByVal IdFacility As Object, ByVal IdFacilityHome As Object) As String
        Return FacilityDetailNames(ConnStr, "tblForoshHome", "IdFacilityHome", IdFacility, IdFacilityHome)
    End Function

    Public Function FindFacilityDetailsForKharid(ByVal ConnStr As String, ByVal IdFacility As Object, ByVal IdKharidFacilityHome As Object) As String
        Return FacilityDetailNames(ConnStr, "tblKharidHome", "IdKharidFacilityHome", IdFacility, IdKharidFacilityHome)
    End Function

    Public Function FindFacilityDetailsForRahnEjare(ByVal ConnStr As String, ByVal IdFacility As Object, ByVal IdRahnEjareFacilityHome As Object) As String
        Return FacilityDetailNames(ConnStr, "tblRahnEjareHome", "IdRahnEjareFacilityHome", IdFacility, IdRahnEjareFacilityHome)
    End Function

    Public Function FindFacilityDetailsForRahnEjareForOrder(ByVal ConnStr As String, ByVal IdFacility As Object, ByVal IdRahnEjareForOrderFacilityHome As Object) As String
        Return FacilityDetailNames(ConnStr, "tblRahnEjareForOrderHome", "IdRahnEjareForOrderFacilityHome", IdFacility, IdRahnEjareForOrderFacilityHome)
    End Function

    Public Function FindFacilityDetailsForPishForoosh(ByVal ConnStr As String, ByVal IdFacility As Object, ByVal IdPishForoosh As Object) As String
        Return FacilityDetailNames(ConnStr, "tblPishForooshFacility", "IdPishForoosh", IdFacility, IdPishForoosh)
    End Function

    ''' <summary>The facility rows (IdFacility, IdFacilityDetails) of a listing, as items of type T.</summary>
    Private Function FacilityRows(Of T As New)(ByVal ConnStr As String, ByVal LinkTable As String, ByVal LinkColumn As String, ByVal IdOwner As Object) As ArrayList
        Dim Arr As New ArrayList
        Try
            ' Each row becomes a new T whose two properties are set late-bound through Object. T
            ' must have settable IdFacility and IdFacilityDetails that accept Decimal.
            For Each Row As DataRow In GetTable(ConnStr, "SELECT IdFacility, IdFacilityDetails FROM " & LinkTable & " WHERE " & LinkColumn & " = @IdOwner", P("@IdOwner", IdOwner)).Rows
                Dim Item As Object = New T
                ' A NULL id makes CDec throw. The Catch then ends the loop, and the list returned
                ' holds only the rows read before that point.
                Item.IdFacility = CDec(Row("IdFacility"))
                Item.IdFacilityDetails = CDec(Row("IdFacilityDetails"))
                Arr.Add(Item)
            Next
        Catch ex As Exception
        End Try
        Return Arr
    End Function

    ''' <summary>
    ''' Each wrapper pairs its item type with its own link table and owner column; the item type
    ''' decides which SaveItem class the form receives.
    ''' </summary>
    Public Function FindForoshHome(ByVal ConnStr As String, ByVal IdFacilityHome As Object) As ArrayList
        Return FacilityRows(Of SaveItem.PublicForoshHomeSaveItem)(ConnStr, "tblForoshHome", "IdFacilityHome", IdFacilityHome)
    End Function

    Public Function FindKharidHome(ByVal ConnStr As String, ByVal IdKharidFacilityHome As Object) As ArrayList
        Return FacilityRows(Of SaveItem.PublicKharidHomeSaveItem)(ConnStr, "tblKharidHome", "IdKharidFacilityHome", IdKharidFacilityHome)
    End Function

    Public Function FindRahnEjareHome(ByVal ConnStr As String, ByVal IdRahnEjareFacilityHome As Object) As ArrayList
        Return FacilityRows(Of SaveItem.PublicRahnEjareHomeSaveItem)(ConnStr, "tblRahnEjareHome", "IdRahnEjareFacilityHome", IdRahnEjareFacilityHome)
    End Function

    Public Function FindRahnEjareForOrderHome(ByVal ConnStr As String, ByVal IdRahnEjareForOrderFacilityHome As Object) As ArrayList
        Return FacilityRows(Of SaveItem.PublicRahnEjareForOrderHomeSaveItem)(ConnStr, "tblRahnEjareForOrderHome", "IdRahnEjareForOrderFacilityHome", IdRahnEjareForOrderFacilityHome)
    End Function

    Public Function FindPishForoosh(ByVal ConnStr As String, ByVal IdPishForoosh As Object) As ArrayList
        Return FacilityRows(Of SaveItem.PublicPishForooshSaveItem)(ConnStr, "tblPishForooshFacility", "IdPishForoosh", IdPishForoosh)
    End Function

    ''' <summary>The detail id of a buyer's facility (its first detail when it has several).</summary>
    Public Function FindIdFacilityDetailsForKharidHome(ByVal ConnStr As String, ByVal IdFacility As Object) As String
        Try
            ' MIN returns NULL when the facility has no details, and NzStr turns that into "".
            ' With detail ids 4 and 7 the result is "4".
            Return NzStr(Scalar(ConnStr, "SELECT MIN(Id) FROM tblFacilityDetails WHERE IdFacility = @IdFacility", P("@IdFacility", IdOfTag(IdFacility))))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>The chosen details (PublicFacilityDetailsSaveItem with Id and Name) of one facility of a buyer's request.</summary>
    Public Function FindIdFacilityDetailsForKharid_byId(ByVal ConnStr As String, ByVal IdFacility As Object, ByVal IdKharidFacilityHome As Object) As ArrayList
        Dim Arr As New ArrayList
        Try
            ' The same join as FacilityDetailNames, but each match is kept as an Id and Name item
            ' instead of being joined into text.
            For Each Row As DataRow In GetTable(ConnStr, "SELECT d.Id, d.Name FROM tblKharidHome h INNER JOIN tblFacilityDetails d ON d.Id = h.IdFacilityDetails " &
                                                "WHERE h.IdKharidFacilityHome = @IdOwner AND h.IdFacility = @IdFacility", P("@IdOwner", IdKharidFacilityHome), P("@IdFacility", IdOfTag(IdFacility))).Rows
                Dim D As New SaveItem.PublicFacilityDetailsSaveItem
                D.Id = Row("Id")
                D.Name = NzStr(Row("Name"))
                Arr.Add(D)
            Next
        Catch ex As Exception
        End Try
        ' On a failure the rows read so far are still returned.
        Return Arr
    End Function

    ''' <summary>The detail name ("1" or "0" for a yes/no facility) of one facility of a buyer's request.</summary>
    Public Function FindIdFacilityDetailsForKharid_byName(ByVal ConnStr As String, ByVal IdFacility As Object, ByVal IdKharidFacilityHome As Object) As String
        ' This runs the same query as FindFacilityDetailsForKharid, so both return the same text
        ' for the same arguments.
        Return FacilityDetailNames(ConnStr, "tblKharidHome", "IdKharidFacilityHome", IdFacility, IdKharidFacilityHome)
    End Function

#End Region

#Region "Pictures and films of a listing"

    Private Function Files(ByVal ConnStr As String, ByVal Table As String, ByVal LinkColumn As String, ByVal IdOwner As Object) As ArrayList
        Dim Arr As New ArrayList
        Try
            ' Files come back in Id order. Table and LinkColumn come only from the fixed names in
            ' the wrappers below.
            For Each Row As DataRow In GetTable(ConnStr, "SELECT Id, Pic, FSize, FileType, MCDate, Description, Name FROM " & Table & " WHERE " & LinkColumn & " = @IdOwner ORDER BY Id", P("@IdOwner", IdOwner)).Rows
                Dim F As New SaveItem.FileSaveItem
                ' Pic, FSize, MCDate, Description and Name are copied as raw objects, so a NULL
                ' column reaches the item as DBNull; only FileType is turned into "".
                F.PIC = Row("Pic")
                F.FSize = Row("FSize")
                F.FileType = NzStr(Row("FileType"))
                F.MCDate = Row("MCDate")
                F.Description = Row("Description")
                F.Name = Row("Name")
                Arr.Add(F)
            Next
        Catch ex As Exception
        End Try
        Return Arr
    End Function

    Private Function FilesText(ByVal ConnStr As String, ByVal Table As String, ByVal LinkColumn As String, ByVal IdOwner As Object) As String
        Try
            ' COUNT(*) yields a number even when nothing matches, so no rows give 0 and then
            ' "ندارد".
            Dim N As Integer = CInt(Scalar(ConnStr, "SELECT COUNT(*) FROM " & Table & " WHERE " & LinkColumn & " = @IdOwner", P("@IdOwner", IdOwner)))
            Return If(N > 0, "دارد", "ندارد")
        Catch ex As Exception
            ' "" marks a failed look-up, set apart from the two normal answers.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The three FindImageVideo… lists and the three FindImageVideoFor… texts use the same table
    ''' and owner column for each listing kind, so a list and its text stay consistent.
    ''' </summary>
    Public Function FindImageVideo(ByVal ConnStr As String, ByVal IdFacilityHome As Object) As ArrayList
        Return Files(ConnStr, "tblImageVideo", "IdFacilityHome", IdFacilityHome)
    End Function

    Public Function FindImageVideoPishForoosh(ByVal ConnStr As String, ByVal IdPishForoosh As Object) As ArrayList
        Return Files(ConnStr, "tblImageVideoPishForoosh", "IdPishForoosh", IdPishForoosh)
    End Function

    Public Function FindImageVideoRahnEjare(ByVal ConnStr As String, ByVal IdRahnEjareFacilityHome As Object) As ArrayList
        Return Files(ConnStr, "tblImageVideoRahnEjare", "IdRahnEjareFacilityHome", IdRahnEjareFacilityHome)
    End Function

    ''' <summary>"دارد" when the listing has pictures or films, "ندارد" when not.</summary>
    Public Function FindImageVideoForOneHome(ByVal ConnStr As String, ByVal IdFacilityHome As Object) As String
        Return FilesText(ConnStr, "tblImageVideo", "IdFacilityHome", IdFacilityHome)
    End Function

    Public Function FindImageVideoForPishForoosh(ByVal ConnStr As String, ByVal IdPishForoosh As Object) As String
        Return FilesText(ConnStr, "tblImageVideoPishForoosh", "IdPishForoosh", IdPishForoosh)
    End Function

    Public Function FindImageVideoForRahnEjare(ByVal ConnStr As String, ByVal IdRahnEjareFacilityHome As Object) As String
        Return FilesText(ConnStr, "tblImageVideoRahnEjare", "IdRahnEjareFacilityHome", IdRahnEjareFacilityHome)
    End Function

#End Region

#Region "Regions and property types of a request"

    ''' <summary>The streets a request names, each with its boulevard, region, city and province.</summary>
    Private Function Streets(ByVal ConnStr As String, ByVal LinkTable As String, ByVal LinkColumn As String, ByVal IdOwner As Object) As ArrayList
        Dim Arr As New ArrayList
        Try
            ' Streets are joined through VIEWAllStreet, which gives each street its boulevard,
            ' region, city and province ids and names in one row.
            For Each Row As DataRow In GetTable(ConnStr, "SELECT v.Id, v.Name, v.IdOstan, v.Ostan, v.IdShahr, v.Shahr, v.IdMantaghe, v.Mantaghe, v.IdBolvar, v.Bolvar " &
                                                "FROM " & LinkTable & " l INNER JOIN VIEWAllStreet v ON v.Id = l.IdStreet WHERE l." & LinkColumn & " = @IdOwner ORDER BY v.Id",
                                                P("@IdOwner", IdOwner)).Rows
                ' The chain Street → Bolvar → Mantaghe → Shahr → Ostan is built fresh for every
                ' row. Two streets in the same region therefore get separate region objects, so
                ' compare regions by Id, not by reference.
                Dim Ostan As New SaveItem.PublicOstanSaveItem
                Ostan.Id = Row("IdOstan")
                Ostan.Name = NzStr(Row("Ostan"))
                Dim Shahr As New SaveItem.PublicShahrSaveItem
                Shahr.Id = Row("IdShahr")
                Shahr.Name = NzStr(Row("Shahr"))
                Shahr.Ostan = Ostan
                Dim Mantaghe As New SaveItem.PublicMantagheSaveItem
                Mantaghe.Id = Row("IdMantaghe")
                Mantaghe.Name = NzStr(Row("Mantaghe"))
                Mantaghe.Shahr = Shahr
                Dim Bolvar As New SaveItem.PublicBolvarSaveItem
                ' Only the boulevard id goes through CDec. A NULL IdBolvar throws and cuts the
                ' list short at that street, while the other ids pass through as raw objects.
                Bolvar.Id = CDec(Row("IdBolvar"))
                Bolvar.Name = NzStr(Row("Bolvar"))
                Bolvar.Mantaghe = Mantaghe
                Dim Street As New SaveItem.PublicStreetSaveItem
                Street.Id = Row("Id")
                Street.Name = NzStr(Row("Name"))
                Street.Bolvar = Bolvar
                Arr.Add(Street)
            Next
        Catch ex As Exception
        End Try
        Return Arr
    End Function

    ''' <summary>
    ''' Each wrapper names the link table that ties one kind of request to its streets.
    ''' </summary>
    Public Function FindMantagheForKharid(ByVal ConnStr As String, ByVal IdKharidFacilityHome As Object) As ArrayList
        Return Streets(ConnStr, "tblMantagheForKharid", "IdKharidFacilityHome", IdKharidFacilityHome)
    End Function

    Public Function FindMantagheForKharidPhone(ByVal ConnStr As String, ByVal IdKharidPhone As Object) As ArrayList
        Return Streets(ConnStr, "tblMantagheForKharidPhone", "IdKharidPhone", IdKharidPhone)
    End Function

    Public Function FindMantagheForKharidSarGhofli(ByVal ConnStr As String, ByVal IdKharidSarGhofli As Object) As ArrayList
        Return Streets(ConnStr, "tblMantagheForKharidSarGhofli", "IdKharidSarGhofli", IdKharidSarGhofli)
    End Function

    Public Function FindMantagheForRahnEjareForOrder(ByVal ConnStr As String, ByVal IdRahnEjareForOrderFacilityHome As Object) As ArrayList
        Return Streets(ConnStr, "tblMantagheForRahnEjareForOrder", "IdRahnEjareForOrderFacilityHome", IdRahnEjareForOrderFacilityHome)
    End Function

    Private Function MelkTypes(ByVal ConnStr As String, ByVal LinkTable As String, ByVal LinkColumn As String, ByVal IdOwner As Object) As ArrayList
        Dim Arr As New ArrayList
        Try
            ' Property types are returned in tblMelkType Id order. The link table and owner column
            ' come from the two wrappers below.
            For Each Row As DataRow In GetTable(ConnStr, "SELECT m.Id, m.Name FROM " & LinkTable & " l INNER JOIN tblMelkType m ON m.Id = l.IdMelkType WHERE l." & LinkColumn & " = @IdOwner ORDER BY m.Id",
                                                P("@IdOwner", IdOwner)).Rows
                Dim M As New SaveItem.PublicMelkTypeSaveItem
                M.Id = Row("Id")
                M.Name = NzStr(Row("Name"))
                Arr.Add(M)
            Next
        Catch ex As Exception
        End Try
        Return Arr
    End Function

    Public Function FindMelkTypeForKharid(ByVal ConnStr As String, ByVal IdKharidFacilityHome As Object) As ArrayList
        Return MelkTypes(ConnStr, "tblMelkTypeForKharid", "IdKharidFacilityHome", IdKharidFacilityHome)
    End Function

    Public Function FindMelkTypeForRahnEjareForOrder(ByVal ConnStr As String, ByVal IdRahnEjareForOrderFacilityHome As Object) As ArrayList
        Return MelkTypes(ConnStr, "tblMelkTypeForRahnEjareForOrder", "IdRahnEjareForOrderFacilityHome", IdRahnEjareForOrderFacilityHome)
    End Function

#End Region

#Region "Rates and pre-sale conditions"

    ''' <summary>The tiers (PublicNerkhSaveItem, lowest first) of a commission-rate group, from VIEW_Nerkh.</summary>
    Public Function FindNerkh(ByVal ConnStr As String, ByVal IdNerkhGroup As Object) As ArrayList
        Dim Arr As New ArrayList
        Try
            ' ORDER BY PriceAz puts the tiers in price order.
            For Each Row As DataRow In GetTable(ConnStr, "SELECT * FROM VIEW_Nerkh WHERE IdNerkhGroup = @IdNerkhGroup ORDER BY PriceAz", P("@IdNerkhGroup", IdNerkhGroup)).Rows
                Dim N As New SaveItem.PublicNerkhSaveItem
                ' A NULL Id throws and ends the list early. The Catch keeps the tiers read so far.
                N.Id = CDec(Row("Id"))
                N.NerkhGroup.Id = Row("IdNerkhGroup")
                ' NerkhGroup and ActiveDeActive are optional in the view's columns; when one is
                ' missing or NULL, the group keeps its default name or active state.
                If Row.Table.Columns.Contains("NerkhGroup") Then N.NerkhGroup.Name = NzStr(Row("NerkhGroup"))
                If Row.Table.Columns.Contains("ActiveDeActive") AndAlso Row("ActiveDeActive") IsNot DBNull.Value Then N.NerkhGroup.ActiveDeActive = CBool(Row("ActiveDeActive"))
                N.Name = NzStr(Row("Name"))
                ' Price columns go through NzDecimal, so a missing or NULL price reads as 0. A
                ' tier with no upper bound therefore shows PriceTa 0.
                N.PriceAz = NzDecimal(Row, "PriceAz")
                N.PriceTa = NzDecimal(Row, "PriceTa")
                N.PriceNerkh = NzDecimal(Row, "PriceNerkh")
                N.PriceTajamo = NzDecimal(Row, "PriceTajamo")
                Arr.Add(N)
            Next
        Catch ex As Exception
        End Try
        Return Arr
    End Function

    Private Shared Function NzDecimal(ByVal Row As DataRow, ByVal Column As String) As Decimal
        ' Returns 0 for an absent column or a NULL value, and CDec of the value otherwise. For
        ' example, a PriceAz of 1500 gives 1500D.
        If Not Row.Table.Columns.Contains(Column) OrElse Row(Column) Is DBNull.Value Then Return 0
        Return CDec(Row(Column))
    End Function

    ''' <summary>The payment steps (PublicConditionsSaveItem) of a pre-sale.</summary>
    Public Function FindConditionsPishForoosh(ByVal ConnStr As String, ByVal IdPishForoosh As Object) As ArrayList
        Dim Arr As New ArrayList
        Try
            ' Payment steps come back in DateStep order.
            For Each Row As DataRow In GetTable(ConnStr, "SELECT DateStep, PriceStep, IncreaseStep FROM tblPishForooshConditions WHERE IdPishForoosh = @IdPishForoosh ORDER BY DateStep",
                                                P("@IdPishForoosh", IdPishForoosh)).Rows
                Dim C As New SaveItem.PublicConditionsSaveItem
                ' DateStep and IncreaseStep stay raw objects and may be DBNull. Only PriceStep is
                ' turned to 0 when NULL.
                C.DateStep = Row("DateStep")
                C.PriceStep = NzDecimal(Row, "PriceStep")
                C.IncreaseStep = Row("IncreaseStep")
                Arr.Add(C)
            Next
        Catch ex As Exception
        End Try
        Return Arr
    End Function

#End Region

#Region "Vouchers of a deal (VIEW_Sanad_Moamele)"

    ''' <summary>True when a commission was received (operation 7) or an expert paid (10) for the deal.</summary>
    Private Function PaidForDeal(ByVal ConnStr As String, ByVal DealColumn As String, ByVal IdDeal As Object) As Boolean
        Try
            ' DealColumn is joined into the SQL as a name; the two operation ids come from
            ' ArrOfOperationSoftWare at indexes 7 and 10. A single voucher of either operation
            ' makes the result True.
            Dim N As Integer = CInt(Scalar(ConnStr, "SELECT COUNT(*) FROM VIEW_Sanad_Moamele WHERE " & DealColumn & " = @IdDeal AND (IdOperation = @Daryaft OR IdOperation = @Pardakht)",
                                           P("@IdDeal", IdDeal), P("@Daryaft", ArrOfOperationSoftWare(7).Id), P("@Pardakht", ArrOfOperationSoftWare(10).Id)))
            Return N > 0
        Catch ex As Exception
            ' When it cannot be told, the deal is treated as paid so that it is not changed.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Each wrapper names the voucher column that holds its kind of deal; all of them share
    ''' PaidForDeal's rule that a failed check returns True.
    ''' </summary>
    Public Function FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas(ByVal ConnStr As String, ByVal IdSabteMelk As Object) As Boolean
        Return PaidForDeal(ConnStr, "IdSabteMelk", IdSabteMelk)
    End Function

    Public Function FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteChangeMelk(ByVal ConnStr As String, ByVal Id As Object) As Boolean
        Return PaidForDeal(ConnStr, "IdSabteChangeMelk", Id)
    End Function

    Public Function FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabtePhone(ByVal ConnStr As String, ByVal Id As Object) As Boolean
        Return PaidForDeal(ConnStr, "IdSabtePhone", Id)
    End Function

    Public Function FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabtePishForoosh(ByVal ConnStr As String, ByVal Id As Object) As Boolean
        Return PaidForDeal(ConnStr, "IdSabtePishForoosh", Id)
    End Function

    Public Function FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteRahnEjare(ByVal ConnStr As String, ByVal Id As Object) As Boolean
        Return PaidForDeal(ConnStr, "IdSabteRahnEjare", Id)
    End Function

    Public Function FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteSarGhofli(ByVal ConnStr As String, ByVal Id As Object) As Boolean
        Return PaidForDeal(ConnStr, "IdSabteSarGhofli", Id)
    End Function

    Public Function FindInSanadForDaryaftKomisiyoun_PardakhtKarshenas_IdSabteVam(ByVal ConnStr As String, ByVal Id As Object) As Boolean
        Return PaidForDeal(ConnStr, "IdSabteVam", Id)
    End Function

    ''' <summary>True when rent received (voucher IdDaryaftEjare) has already been paid on to the owner (operation 9).</summary>
    Public Function FindInSanadForDaryaft_PardakhtEjare(ByVal ConnStr As String, ByVal IdDaryaftEjare As Object) As Boolean
        Try
            ' The payout voucher points back to the received-rent voucher through
            ' IdRelationIdSanad. The operation id is read from ArrOfOperationSoftWare at index 9.
            Dim N As Integer = CInt(Scalar(ConnStr, "SELECT COUNT(*) FROM VIEW_Sanad_Moamele WHERE IdRelationIdSanad = @Id AND IdOperation = @Pardakht",
                                           P("@Id", IdDaryaftEjare), P("@Pardakht", ArrOfOperationSoftWare(9).Id)))
            Return N > 0
        Catch ex As Exception
            ' A failure also counts as paid on, as in PaidForDeal.
            Return True
        End Try
    End Function

    ''' <summary>The id of the deal's commission voucher row for the person (0 when there is none).</summary>
    Public Function FindIdAutoInSanadForDaryaftKomisiyoun(ByVal ConnStr As String, ByVal Deal As Object, ByVal IdPersons As Object) As Decimal
        Try
            ' The columns are tried in this order, and the first one that has a value and a
            ' matching voucher for the person wins.
            Dim Columns() As String = {"IdSabteMelk", "IdSabteChangeMelk", "IdSabtePhone", "IdSabteVam", "IdSabteSarGhofli", "IdSabtePishForoosh", "IdSabteRahnEjare"}
            For Each Col As String In Columns
                ' CallByName reads each property by name from Deal. If Deal lacks any of the seven
                ' properties, it throws and the method returns 0.
                Dim V As Object = CallByName(Deal, Col, CallType.Get)
                ' Empty or NULL deal ids are skipped. With IdSabteMelk "" and IdSabtePhone 12, the
                ' first query runs on IdSabtePhone = 12.
                If V IsNot Nothing AndAlso V IsNot DBNull.Value AndAlso NzStr(V) <> "" Then
                    ' MIN picks the lowest voucher id when the person has several for the deal.
                    ' NULL, meaning none, lets the loop go on to the next column.
                    Dim Id As Object = Scalar(ConnStr, "SELECT MIN(IdSanad) FROM VIEW_Sanad_Moamele WHERE " & Col & " = @IdDeal AND IdPersons = @IdPersons",
                                              P("@IdDeal", V), P("@IdPersons", IdPersons))
                    If Id IsNot Nothing AndAlso Id IsNot DBNull.Value Then Return CDec(Id)
                End If
            Next
        Catch ex As Exception
        End Try
        ' 0 stands for both "no voucher" and "look-up failed".
        Return 0
    End Function

    ''' <summary>True when the voucher row is gone or its deal is being edited by someone.</summary>
    Public Function FindIntblSanadForIdAndUserEditor(ByVal ConnStr As String, ByVal IdSanad As Object) As Boolean
        Try
            Dim Dt As DataTable = GetTable(ConnStr, "SELECT UserEditor FROM VIEW_Sanad_Moamele WHERE IdSanad = @Id", P("@Id", IdSanad))
            ' A voucher that no longer exists counts as blocked, so the caller does not go on with
            ' it.
            If Dt.Rows.Count = 0 Then Return True
            ' Only the first returned row is checked. A NULL or empty UserEditor means nobody is
            ' editing, which gives False.
            Return Dt.Rows(0)("UserEditor") IsNot DBNull.Value AndAlso NzStr(Dt.Rows(0)("UserEditor")) <> ""
        Catch ex As Exception
            ' A failure also blocks, which matches the missing-row case.
            Return True
        End Try
    End Function

#End Region

End Class
