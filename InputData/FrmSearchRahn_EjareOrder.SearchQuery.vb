' Builds the filter text for searching rent and deposit requests from the form's controls. Every
' column name is supplied by the caller, so the same logic works on tables whose columns are named
' differently. Each criterion becomes its own parenthesised fragment and is joined to the running
' result with " And ": area, property type, person, bedroom range, infrastructure range, rent
' overlap, deposit overlap and date range. The list criteria read id lists held by the form and
' apply only when the matching text box has a Tag. A second handler fills a list's linked control
' with a filter built from its checked items.
Imports WinCreatorComponent
Imports RequireClass

Partial Public Class FrmSearchRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    '*************** Define All Variable That Use In This Form ***************
    '************************************************************************
    Private Function CreateAllStaticSearch(ByVal IdStreet As String, _
                                           ByVal IdPersons As String, _
                                           ByVal IdMelkType As String, _
                                           ByVal BedRooms As String, _
                                           ByVal Infrastructure As String, _
                                           ByVal PriceEjareMax As String, _
                                           ByVal PriceEjareMin As String, _
                                           ByVal PriceRahnMin As String, _
                                           ByVal PriceRahnMax As String, _
                                           ByVal DateRahnEjare As String) As String

        ' Str holds the fragment just built and strTemp holds the joined result that is returned.
        ' Every parameter is a column name inserted into the text as is. The parameters come in
        ' mixed order (rent max before min, deposit min before max), so callers must match that
        ' order.
        Dim Str As String = ""
        Dim strTemp As String = ""
        Dim StrMantaghe, StrMelkType, StrPerson, _
        StrBedRooms, StrInfrastructure, StrPriceEjare, StrPriceRahn, StrDateRahnEjare As String

        StrMantaghe = ""
        StrMelkType = ""
        StrPerson = ""
        StrBedRooms = ""
        StrInfrastructure = ""
        StrPriceEjare = ""
        StrPriceRahn = ""
        StrDateRahnEjare = ""

        Try
            '*** Motaghe
            If txtMantaghe.Tag Is Nothing = False Then
                ' A set Tag with an empty list skips this block, but indexing at Count - 1 then
                ' throws, and the Catch passes the error on to the caller.
                If ArrayOfMantaghe.Count > 0 Then
                    ' The loop stops one short of the last id, which is added afterwards without a
                    ' trailing Or. For ids 5, 7 and 9 the result is ((IdStreet = 5) Or(IdStreet =
                    ' 7) Or(IdStreet =9 )), with the caller's column name in place of IdStreet.
                    For I As Integer = 0 To ArrayOfMantaghe.Count - 2
                        StrMantaghe = StrMantaghe & "(" & IdStreet & " = " & ArrayOfMantaghe(I).Id & ") Or"
                    Next
                End If
                If StrMantaghe <> "" Then
                    StrMantaghe = "(" & StrMantaghe & "(" & IdStreet & " =" & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Id & " ))"
                Else
                    ' With a single id the loop adds nothing, so the fragment is just (IdStreet =
                    ' 5).
                    StrMantaghe = "(" & IdStreet & " = " & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Id & ")"
                End If
            Else
                StrMantaghe = ""
            End If
            Str = StrMantaghe
            ' Area is the first criterion, so strTemp is still empty here and takes the fragment
            ' directly, wrapped in one more pair of parentheses.
            If Str <> "" Then strTemp = "(" & Str & ")"

            '*** MelkType
            If txtMelkType.Tag Is Nothing = False Then
                If ArrayOfMelkType.Count > 0 Then
                    For I As Integer = 0 To ArrayOfMelkType.Count - 2
                        StrMelkType = StrMelkType & "(" & IdMelkType & " = " & ArrayOfMelkType(I).Id & ") Or"
                    Next
                End If
                If StrMelkType <> "" Then
                    StrMelkType = "(" & StrMelkType & "(" & IdMelkType & " =" & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Id & " ))"
                Else
                    StrMelkType = "(" & IdMelkType & " = " & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Id & ")"
                End If
            Else
                StrMelkType = ""
            End If
            Str = StrMelkType
            If Str <> "" Then
                If strTemp = "" Then
                    strTemp = Str
                Else
                    strTemp = strTemp & " And ( " & Str & ")"
                End If
            End If

            '*** Persons
            If txtPersons.Tag Is Nothing = False Then
                If ArrayOfPersons.Count > 0 Then
                    For I As Integer = 0 To ArrayOfPersons.Count - 2
                        StrPerson = StrPerson & "(" & IdPersons & " = " & ArrayOfPersons(I).Id & ") Or"
                    Next
                End If
                If StrPerson <> "" Then
                    StrPerson = "(" & StrPerson & "(" & IdPersons & " = " & ArrayOfPersons(ArrayOfPersons.Count - 1).Id & " ))"
                Else
                    StrPerson = "(" & IdPersons & " = " & ArrayOfPersons(ArrayOfPersons.Count - 1).Id & ")"
                End If
            Else
                StrPerson = ""
            End If
            Str = StrPerson
            If Str <> "" Then
                If strTemp = "" Then
                    strTemp = Str
                Else
                    strTemp = strTemp & " And ( " & Str & ")"
                End If
            End If

            '*** BedRooms
            If UltraMskBedRoom1.Text <> "" And UltraMskBedRoom2.Text <> "" Then
                StrBedRooms = "(( " & BedRooms & " >= " & Convert.ToDecimal(UltraMskBedRoom1.Text) & " ) and ( " & BedRooms & " <= " & Convert.ToDecimal(UltraMskBedRoom2.Text) & " ))"
            Else
                StrBedRooms = ""
            End If
            Str = StrBedRooms
            If Str <> "" Then
                If strTemp = "" Then
                    strTemp = Str
                Else
                    strTemp = strTemp & " And ( " & Str & ")"
                End If
            End If

            '*** Infrastructure
            If UltraMskInfrastructure1.Text <> "" And UltraMskInfrastructure2.Text <> "" Then
                ' Both bounds are written with the invariant culture, so a fractional value uses a
                ' dot as its decimal separator whatever the user's regional settings.
                StrInfrastructure = "(( " & Infrastructure & " >= " & Convert.ToDecimal(UltraMskInfrastructure1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) and ( " & Infrastructure & " <= " & Convert.ToDecimal(UltraMskInfrastructure2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ))"
            Else
                StrInfrastructure = ""
            End If
            Str = StrInfrastructure
            If Str <> "" Then
                If strTemp = "" Then
                    strTemp = Str
                Else
                    strTemp = strTemp & " And ( " & Str & ")"
                End If
            End If

            '*** Price Ejare
            If UltraMskPriceEjareMin.Text <> "" And UltraMskPriceEjareMax.Text <> "" Then
                ' A request matches when its own rent range overlaps the entered range. For an
                ' entry of 100 to 200, a request of 150 to 300 matches, and so does a request of
                ' 50 to 500.
                StrPriceEjare = "((( " & PriceEjareMin & " <= " & Convert.ToDecimal(UltraMskPriceEjareMax.Text) & " ) and ( " & PriceEjareMax & " >= " & Convert.ToDecimal(UltraMskPriceEjareMin.Text) & " )))"
            Else
                StrPriceEjare = ""
            End If
            Str = StrPriceEjare
            If Str <> "" Then
                If strTemp = "" Then
                    strTemp = Str
                Else
                    strTemp = strTemp & " And ( " & Str & ")"
                End If
            End If

            '*** Price Rahn
            If UltraMskPriceRahnMin.Text <> "" And UltraMskPriceRahnMax.Text <> "" Then
                ' Deposit uses the same rule as rent: the request's deposit range must overlap
                ' the entered range.
                StrPriceRahn = "((( " & PriceRahnMin & " <= " & Convert.ToDecimal(UltraMskPriceRahnMax.Text) & " ) and ( " & PriceRahnMax & " >= " & Convert.ToDecimal(UltraMskPriceRahnMin.Text) & " )))"
            Else
                StrPriceRahn = ""
            End If
            Str = StrPriceRahn
            If Str <> "" Then
                If strTemp = "" Then
                    strTemp = Str
                Else
                    strTemp = strTemp & " And ( " & Str & ")"
                End If
            End If

            '*** Date RahnEjare
            If DateRahnEjare1.Text <> "    /  /" And DateRahnEjare2.Text <> "    /  /" Then
                StrDateRahnEjare = "((( " & DateRahnEjare & " >= '" & (New ClassDateTime).miladi(DateRahnEjare1.Text) & "' ) and ( " & DateRahnEjare & " <= '" & (New ClassDateTime).miladi(DateRahnEjare2.Text) & "' )))"
            Else
                StrDateRahnEjare = ""
            End If
            Str = StrDateRahnEjare
            If Str <> "" Then
                If strTemp = "" Then
                    strTemp = Str
                Else
                    strTemp = strTemp & " And ( " & Str & ")"
                End If
            End If

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its stack trace, so any
            ' parse or index error reaches the caller and no partial filter is returned.
            Throw
        End Try

        ' An empty string comes back when no criterion is set.
        Return strTemp
    End Function
    ''' <summary>
    ''' Runs when an item in a checked list changes state. The sender is used late-bound, so its Tag
    ''' must be a control with a Text property, and that control's own Tag must have an Id.
    ''' </summary>
    Private Sub LstChecked_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        Try
            ' The filter built from the checked items for the facility columns is written into the
            ' linked control's Text. Any error is ignored and leaves that text as it was.
            sender.Tag.Text = CreateDynamicSearchForOneList(sender.tag.tag.Id, sender.Checkeditems, "IdFacility", "IdFacilityDetails")
        Catch ex As Exception
        End Try
    End Sub
End Class
