Imports RequireClass
Imports WinSearchCreator
Imports WinCreatorComponent
Partial Public Class FrmSearchRahn_Ejare
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameters are column names placed verbatim into the clause. The result is empty when no
    ''' filter is set. Any exception is passed on to the caller.
    ''' </summary>
    Private Function CreateAllStaticSearch(ByVal IdStreet As String, ByVal IdPersons As String, ByVal IdMelkType As String, ByVal Area As String, ByVal Estates As String, ByVal OfStates As String, ByVal BedRooms As String, ByVal Infrastructure As String, ByVal PriceEjare As String, ByVal PriceMinEjare As String, ByVal PriceMinRahn As String, ByVal PriceRahn As String, ByVal Okaziyon As String, ByVal DateForosh As String) As String
        ' All gathers the finished clause. Each block below makes one fragment, and only non-empty
        ' fragments are joined in.
        Dim All As String = ""
        Dim DynamicSearchMantaghe, DynamicSearchMelktype, DynamicSearchPersons As String
        Dim DynamicSearch As String
        DynamicSearchMantaghe = ""

        DynamicSearchMelktype = ""

        DynamicSearchPersons = ""

        DynamicSearch = ""

        Dim StaticSearchArea, StaticSearchForPriceEjare, StaticSearchForPriceRahn As String
        Dim StaticSearchDateRahnEjare As String
        Dim StaticSearchOkaziyon As String
        Dim StaticSearchOfStates As String = ""
        Dim StaticSearchBedRooms As String = ""
        Dim StaticSearchInfrastructure As String = ""
        '_____________________________________Init
        StaticSearchDateRahnEjare = ""

        StaticSearchOkaziyon = ""

        StaticSearchForPriceRahn = ""

        StaticSearchForPriceEjare = ""

        StaticSearchArea = ""

        StaticSearchOfStates = ""

        StaticSearchBedRooms = ""

        StaticSearchInfrastructure = ""


        ' J, K and L are the loop counters for the street, property-type and person selections.
        Dim J, K, L As Integer
        Try
            '_____________________________________Welderness
            If Not Me.txtMantaghe.Tag Is Nothing Then
                ' This check guards only the loop. The lines after it still index the last item.
                If Me.ArrayOfMantaghe.Count > 0 Then
                    ' The loop stops at Count - 2, so every id but the last gets "(X = id) Or" and
                    ' the last one closes the group. Ids 5, 7, 9 give "((IdStreet = 5) Or(IdStreet
                    ' = 7) Or(IdStreet =9 ))".
                    For J = 0 To Me.ArrayOfMantaghe.Count - 2
                        DynamicSearchMantaghe = DynamicSearchMantaghe & "(" & IdStreet & " = " & Me.ArrayOfMantaghe.Item(J).Id & ") Or"
                    Next J
                End If
                If DynamicSearchMantaghe <> "" Then
                    DynamicSearchMantaghe = "(" & DynamicSearchMantaghe & "(" & IdStreet & " =" & Me.ArrayOfMantaghe.Item(Me.ArrayOfMantaghe.Count - 1).Id & " ))"
                Else
                    ' With a single selected id the loop adds nothing and the clause is just "(X =
                    ' id)". If Tag is set but the list is empty, Item(-1) throws and the exception
                    ' is passed on to the caller.
                    DynamicSearchMantaghe = "(" & IdStreet & " = " & Me.ArrayOfMantaghe.Item(Me.ArrayOfMantaghe.Count - 1).Id & ")"
                End If
            Else
                DynamicSearchMantaghe = ""
            End If
            ' DynamicSearch is a scratch variable that holds each fragment just before it is
            ' joined into All.
            DynamicSearch = DynamicSearchMantaghe
            ' The street filter always comes first, so it starts All inside one more pair of
            ' parentheses.
            If DynamicSearch <> "" Then All = "(" & DynamicSearch & ")"

            '_____________________________________Context_Melktype
            If Not Me.txtMelkType.Tag Is Nothing Then
                ' Property types follow the street pattern. For example, ids 3 and 4 give
                ' "((IdMelkType = 3) Or(IdMelkType =4 ))".
                If Me.ArrayOfMelkType.Count > 0 Then
                    For K = 0 To Me.ArrayOfMelkType.Count - 2
                        DynamicSearchMelktype = DynamicSearchMelktype & "(" & IdMelkType & " = " & Me.ArrayOfMelkType.Item(K).Id & ") Or"
                    Next K
                End If
                If DynamicSearchMelktype <> "" Then
                    DynamicSearchMelktype = "(" & DynamicSearchMelktype & "(" & IdMelkType & " =" & Me.ArrayOfMelkType.Item(Me.ArrayOfMelkType.Count - 1).Id & " ))"
                Else
                    DynamicSearchMelktype = "(" & IdMelkType & " = " & Me.ArrayOfMelkType.Item(Me.ArrayOfMelkType.Count - 1).Id & ")"
                End If
            Else
                DynamicSearchMelktype = ""
            End If

            DynamicSearch = DynamicSearchMelktype
            ' The first non-empty condition is taken as it is. Each later one is appended as " And
            ' ( ... )", so every active filter must hold.
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If


            '_____________________________________Context_Person
            If Not Me.txtPersons.Tag Is Nothing Then
                ' Persons use the same pattern on IdPersons. A single person gives "(IdPersons =
                ' id)" with no Or.
                If Me.ArrayOfPersons.Count > 0 Then
                    For L = 0 To Me.ArrayOfPersons.Count - 2
                        DynamicSearchPersons = DynamicSearchPersons & "(" & IdPersons & " = " & Me.ArrayOfPersons.Item(L).Id & ") Or"
                    Next L
                End If
                If DynamicSearchPersons <> "" Then
                    DynamicSearchPersons = "(" & DynamicSearchPersons & "(" & IdPersons & " = " & Me.ArrayOfPersons.Item(Me.ArrayOfPersons.Count - 1).Id & " ))"
                Else
                    DynamicSearchPersons = "(" & IdPersons & " = " & Me.ArrayOfPersons.Item(Me.ArrayOfPersons.Count - 1).Id & ")"
                End If
            Else
                DynamicSearchPersons = ""
            End If

            DynamicSearch = DynamicSearchPersons
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If

            '_____________________________________Area
            If UltraMskArea1.Text <> "" And UltraMskArea2.Text <> "" Then
                ' The decimals are turned back into text with the invariant culture, so the
                ' decimal separator is always a dot.
                StaticSearchArea = "(( " & Area & " >= " & Convert.ToDecimal(UltraMskArea1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) and ( " & Area & " <= " & Convert.ToDecimal(UltraMskArea2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ))"
            Else
                ' Both bounds must be filled; with only one of them, area is not filtered.
                StaticSearchArea = ""
            End If

            DynamicSearch = StaticSearchArea
            ' Example: All "((IdStreet = 5))" and an area range of 50 to 100 give "((IdStreet =
            ' 5)) And ( (( Area >= 50 ) and ( Area <= 100 )))".
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If

            '_____________________________________Estates
            If UltraMskEstates1.Text <> "" And UltraMskEstates2.Text <> "" Then
                ' This reuses StaticSearchInfrastructure. That is harmless only because the
                ' Infrastructure block below always assigns it again before reading it.
                StaticSearchInfrastructure = "(( " & Estates & " >= " & Convert.ToDecimal(UltraMskEstates1.Text) & " ) and ( " & Estates & " <= " & Convert.ToDecimal(UltraMskEstates2.Text) & " ))"
            Else
                ' In the Estates, OfStates, BedRooms, rent and deposit blocks, the decimal is
                ' joined with & and so becomes text through the current culture. Only Area and
                ' Infrastructure use the invariant culture.
                StaticSearchInfrastructure = ""
            End If

            DynamicSearch = StaticSearchInfrastructure
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If

            '_____________________________________OfStates
            If UltraMskOfStates1.Text <> "" And UltraMskOfStates2.Text <> "" Then
                ' Text that cannot be parsed as a decimal makes Convert.ToDecimal throw, and that
                ' ends the whole build through the rethrow below.
                StaticSearchOfStates = "(( " & OfStates & " >= " & Convert.ToDecimal(UltraMskOfStates1.Text) & " ) and ( " & OfStates & " <= " & Convert.ToDecimal(UltraMskOfStates2.Text) & " ))"
            Else
                StaticSearchOfStates = ""
            End If

            DynamicSearch = StaticSearchOfStates
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If

            '_____________________________________BedRooms
            If UltraMskBedRoom1.Text <> "" And UltraMskBedRoom2.Text <> "" Then
                ' Bedrooms use the same inclusive range. For example, 2 and 3 give "(( BedRooms >=
                ' 2 ) and ( BedRooms <= 3 ))".
                StaticSearchBedRooms = "(( " & BedRooms & " >= " & Convert.ToDecimal(UltraMskBedRoom1.Text) & " ) and ( " & BedRooms & " <= " & Convert.ToDecimal(UltraMskBedRoom2.Text) & " ))"
            Else
                StaticSearchBedRooms = ""
            End If

            DynamicSearch = StaticSearchBedRooms
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If

            '_____________________________________Infrastructure
            If UltraMskInfrastructure1.Text <> "" And UltraMskInfrastructure2.Text <> "" Then
                ' Infrastructure, like Area, formats both bounds with the invariant culture.
                StaticSearchInfrastructure = "(( " & Infrastructure & " >= " & Convert.ToDecimal(UltraMskInfrastructure1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) and ( " & Infrastructure & " <= " & Convert.ToDecimal(UltraMskInfrastructure2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ))"
            Else
                StaticSearchInfrastructure = ""
            End If

            DynamicSearch = StaticSearchInfrastructure
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If
            '_____________________________________PriceEjare
            If UltraMskPriceEjareMin.Text <> "" And UltraMskPriceEjareMax.Text <> "" Then
                ' A listing matches if either PriceEjare or PriceMinEjare falls in the range. With
                ' a range of 100 to 200, a PriceEjare of 250 and a PriceMinEjare of 150 still
                ' match.
                StaticSearchForPriceEjare = "((( " & PriceEjare & " >= " & Convert.ToDecimal(UltraMskPriceEjareMin.Text) & " ) and ( " & PriceEjare & " <= " & Convert.ToDecimal(UltraMskPriceEjareMax.Text) & " )) Or ((" & PriceMinEjare & " >= " & Convert.ToDecimal(UltraMskPriceEjareMin.Text) & " ) and ( " & PriceMinEjare & " <= " & Convert.ToDecimal(UltraMskPriceEjareMax.Text) & " )))"
            Else
                ' The rent range needs both the minimum and maximum boxes filled; otherwise rent
                ' is not filtered.
                StaticSearchForPriceEjare = ""
            End If

            DynamicSearch = StaticSearchForPriceEjare
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If
            '_____________________________________PriceRahn
            If UltraMskPriceRahnMin.Text <> "" And UltraMskPriceRahnMax.Text <> "" Then
                ' The deposit range follows the same rule as rent: either PriceRahn or
                ' PriceMinRahn inside the bounds is enough.
                StaticSearchForPriceRahn = "((( " & PriceRahn & " >= " & Convert.ToDecimal(UltraMskPriceRahnMin.Text) & " ) and ( " & PriceRahn & " <= " & Convert.ToDecimal(UltraMskPriceRahnMax.Text) & " )) Or ((" & PriceMinRahn & " >= " & Convert.ToDecimal(UltraMskPriceRahnMin.Text) & " ) and ( " & PriceMinRahn & " <= " & Convert.ToDecimal(UltraMskPriceRahnMax.Text) & " )))"
            Else
                ' The deposit range is skipped unless both of its boxes hold text.
                StaticSearchForPriceRahn = ""
            End If

            DynamicSearch = StaticSearchForPriceRahn
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If


            '_____________________________________Okaziyon
            If RBtnChAll.Checked Then
                ' "All" still adds a condition, matching only rows whose Okaziyon is 0 or 1, so
                ' this fragment is present whenever RBtnChAll is checked.
                StaticSearchOkaziyon = "((" & Okaziyon & " =0 ) Or ( " & Okaziyon & " =1 ))"
            Else
                If RBtnChYes.Checked Then
                    StaticSearchOkaziyon = "(" & Okaziyon & " =1 )"
                Else
                    ' If none of the three radio buttons is checked, StaticSearchOkaziyon stays ""
                    ' and no Okaziyon condition is added.
                    If RBtnChNot.Checked Then
                        StaticSearchOkaziyon = "(" & Okaziyon & " =0 )"
                    End If
                End If
            End If

            DynamicSearch = StaticSearchOkaziyon

            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If

            '_____________________________________DateForosh
            If DateRahnEjare1.Text <> "    /  /" And DateRahnEjare2.Text <> "    /  /" Then
                ' A date box counts as empty when its text equals the bare mask "    /  /". Each
                ' bound goes through ClassDateTime.miladi and is quoted as a string literal, and
                ' the range includes both ends.
                StaticSearchDateRahnEjare = "((" & DateForosh & " >= '" & New ClassDateTime().miladi(DateRahnEjare1.Text) & "') and (" & DateForosh & " <= '" & New ClassDateTime().miladi(DateRahnEjare2.Text) & "'))"
            Else
                StaticSearchDateRahnEjare = ""
            End If

            DynamicSearch = StaticSearchDateRahnEjare
            If DynamicSearch <> "" Then
                If All = "" Then
                    All = DynamicSearch
                Else
                    All = All & " And ( " & DynamicSearch & ")"
                End If
            End If

        Catch ex As Exception
            ' A bare Throw passes on the original exception with its stack trace unchanged.
            Throw
        End Try
        ' An exception in any step ends building and is passed on to the caller, so no partial
        ' clause is returned.
        Return All
    End Function


    ''' <summary>
    ''' The calls on sender are late-bound: sender.Tag must have a Text property, and sender.Tag.Tag
    ''' must have an Id. On any error the text stays unchanged.
    ''' </summary>
    Private Sub LstChecked_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        ' ItemChecked is raised after the item's check state has changed, so Checkeditems already
        ' includes or excludes the item just clicked.
        Try

            ' The column names IdFacility and IdFacilityDetails are fixed here rather than passed
            ' in.
            sender.Tag.Text = CreateDynamicSearchForOneList(sender.tag.tag.Id, sender.Checkeditems, "IdFacility", "IdFacilityDetails")
        Catch ex As Exception
        End Try
    End Sub


End Class
