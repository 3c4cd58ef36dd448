' Builds filter-condition text for a search form from what the user has picked or typed. Each
' facility list keeps its own condition in its Tag's Text, rebuilt by LstChecked_ItemChecked
' through CreateDynamicSearchForOneList on every check change; CreateAllDynamicSearchFormAllList
' later ORs those stored texts together. CreateAllStaticSearch reads the other controls directly
' and ANDs one condition per filled criterion, with column names supplied by the caller.
' FillComboBox must run before the loan criteria are used, because both the loan filter and
' CmbVam_SelectedIndexChanged read the combo's items by position.
Imports DialogDescription
Imports WinCreatorComponent
Imports RequireClass
Partial Public Class FrmSearchPishForosh
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns text that matches any checked item, each paired with the list's own id. The result
    ''' is a String even though the declared type is Object, and it is empty when nothing is
    ''' checked.
    ''' </summary>
    Private Function CreateDynamicSearchForOneList(ByVal IdLst As Decimal, _
                                                   ByVal ChItems As Windows.Forms.ListView.CheckedListViewItemCollection, _
                                                   ByVal IdName As String, _
                                                   ByVal IdDetailName As String) As Object
        Dim CreateList As String = ""
        If ChItems.Count > 0 Then
            ' The loop stops one short of the last item so that every item except the last ends
            ' with "Or". For IdLst 3 and checked ids 4 and 7, only id 4 is added here: " (
            ' IdFacilityDetails = 4 And IdFacility = 3 ) Or".
            For I As Integer = 0 To ChItems.Count - 2
                CreateList = CreateList & " ( " & IdDetailName & " = " & ChItems(I).Tag.Id & " And " & IdName & " = " & IdLst & " ) Or"
            Next
            If CreateList <> "" Then
                ' Continuing the example, the last item closes the chain and the whole chain is
                ' wrapped: "( ( IdFacilityDetails = 4 And IdFacility = 3 ) Or ( IdFacilityDetails
                ' = 7 And IdFacility = 3 ))".
                CreateList = "(" & CreateList & " ( " & IdDetailName & " = " & ChItems(ChItems.Count - 1).Tag.Id & " And " & IdName & " = " & IdLst & " ))"
            Else
                ' With exactly one checked item the loop does not run, so only that item's pair is
                ' produced and no outer wrapping is added.
                CreateList = "( " & IdDetailName & " = " & ChItems(ChItems.Count - 1).Tag.Id & " And " & IdName & " = " & IdLst & " )"
            End If
        End If
        Return CreateList
    End Function
    ''' <summary>
    ''' ORs together the conditions stored on each list. For stored texts A and B it gives "(A or
    ''' B)". Lists whose text is empty are skipped, and if none has text the result is empty.
    ''' </summary>
    Private Function CreateAllDynamicSearchFormAllList(ByVal ArryOfListView As ArrayList) As String
        Dim FirstCreate As String = ""
        Dim Lst As Windows.Forms.ListView

        Try
            For I As Integer = 0 To ArryOfListView.Count - 1
                Lst = ArryOfListView(I)
                ' Each list's Tag is read late-bound and must expose a Text property. Any list
                ' without one throws, and the catch then returns whatever was joined so far,
                ' without the outer parentheses.
                If Lst.Tag.Text <> "" Then
                    If FirstCreate = "" Then
                        FirstCreate = Lst.Tag.Text
                    Else
                        FirstCreate = FirstCreate & " or " & Lst.Tag.Text
                    End If
                End If
            Next
            If FirstCreate <> "" Then
                FirstCreate = "(" & FirstCreate & ")"
            End If

        Catch ex As Exception

        End Try

        Return FirstCreate
    End Function
    ''' <summary>
    ''' Builds the condition from the form's fixed controls. Each criterion is added only when its
    ''' inputs are filled. The first criterion stands alone and every later one is appended as " And
    ''' ( ... )".
    ''' </summary>
    Private Function CreateAllStaticSearch(ByVal IdStreet As String, _
                                                ByVal IdPersons As String, _
                                                ByVal IdMelkType As String, _
                                                ByVal Area As String, _
                                                ByVal Estates As String, _
                                                ByVal OfStates As String, _
                                                ByVal BedRooms As String, _
                                                ByVal Infrastructure As String, _
                                                ByVal Price As String, _
                                                ByVal PriceMinEjare As String, _
                                                ByVal PriceMinRahn As String, _
                                                ByVal PriceRahn As String, _
                                                ByVal Okaziyon As String, _
                                                ByVal Vam As String, _
                                                ByVal DateForosh As String, _
                                                ByVal DateTahvil As String) As String
        Dim FirstCreate As String = ""
        Dim TypeCreate As String = "", PersonCreate As String = ""
        Dim AreaCreate As String = "", EstatesCreate As String = "", OfStatesCreate As String = "", BedRoomsCreate As String = ""
        Dim InfrastructureCreate As String = "", PriceEjareCreate As String = "", PriceRahnCreate As String = ""
        Dim LoanCreate As String = ""
        Dim OkaziyonCreate As String = ""
        Dim DateForooshCreate As String = "", DateTahvilCreate As String = ""
        Dim Temp = ""

        Dim StreetCreate As String = ""
        Dim MelkTypeCreate As String = ""
        ' An exception at any step is swallowed and only the criteria built before it are
        ' returned. A non-numeric range box makes Convert.ToDecimal throw here.
        Try
            ' A street condition is added only when txtMantaghe.Tag is set. All but the last entry
            ' end with "Or", and the last entry closes the group. For ids 5 and 9 this gives
            ' "((IdStreet = 5) Or(IdStreet =9 ))", with the caller's column name in place of
            ' IdStreet.
            If txtMantaghe.Tag IsNot Nothing Then
                If ArrayOfMantaghe.Count > 0 Then
                    For i As Integer = 0 To ArrayOfMantaghe.Count - 2
                        StreetCreate = StreetCreate & "(" & IdStreet & " = " & ArrayOfMantaghe(i).Id & ") Or"
                    Next
                End If
                If StreetCreate <> "" Then
                    StreetCreate = "(" & StreetCreate & "(" & IdStreet & " =" & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Id & " ))"
                Else
                    StreetCreate = "" & "(" & IdStreet & " = " & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Id & ")"
                End If
            Else
                StreetCreate = ""
            End If
            Temp = StreetCreate
            If Temp <> "" Then
                ' The street condition is always first when it is present, so it is simply
                ' wrapped. Later criteria check whether FirstCreate is still empty to decide
                ' whether they need the And joiner.
                FirstCreate = "(" & Temp & ")"
            End If

            If txtMelkType.Tag IsNot Nothing Then
                If ArrayOfMelkType.Count > 0 Then
                    For i As Integer = 0 To ArrayOfMelkType.Count - 2
                        MelkTypeCreate = MelkTypeCreate & "(" & IdMelkType & " = " & ArrayOfMelkType(i).Id & ") Or"
                    Next
                End If
                If MelkTypeCreate <> "" Then
                    MelkTypeCreate = "(" & MelkTypeCreate & "(" & IdMelkType & " =" & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Id & " ))"
                Else
                    MelkTypeCreate = "" & "(" & IdMelkType & " = " & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Id & ")"
                End If
            Else
                MelkTypeCreate = ""
            End If
            Temp = MelkTypeCreate
            If Temp <> "" Then
                ' Same join rule as every criterion below: if FirstCreate is empty, take the
                ' condition as it is; otherwise append it with " And ( ... )".
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            If txtPersons.Tag IsNot Nothing Then
                If ArrayOfPersons.Count > 0 Then
                    For i As Integer = 0 To ArrayOfPersons.Count - 2
                        PersonCreate = PersonCreate & "(" & IdPersons & " = " & ArrayOfPersons(i).Id & ") Or"
                    Next
                End If
                If PersonCreate <> "" Then
                    PersonCreate = "(" & PersonCreate & "(" & IdPersons & " = " & ArrayOfPersons(ArrayOfPersons.Count - 1).Id & " ))"
                Else
                    PersonCreate = "" & "(" & IdPersons & " = " & ArrayOfPersons(ArrayOfPersons.Count - 1).Id & ")"
                End If
            Else
                PersonCreate = ""
            End If
            Temp = PersonCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            ' A range is applied only when both boxes have text. Filling only one bound adds
            ' nothing. The invariant culture makes the decimal separator a period whatever the
            ' machine's culture is.
            If UltraMskArea1.Text <> "" And UltraMskArea2.Text <> "" Then
                AreaCreate = "(" & "( " & Area & " >= " & Convert.ToDecimal(UltraMskArea1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) and ( " & Area & " <= " & Convert.ToDecimal(UltraMskArea2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ))"
            Else
                AreaCreate = ""
            End If
            Temp = AreaCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            If UltraMskEstates1.Text <> "" And UltraMskEstates2.Text <> "" Then
                ' Here the decimals are turned into text by plain concatenation, so the current
                ' culture decides how a fractional value is written. The same holds for the other
                ' range criteria that do not call ToString with a culture.
                EstatesCreate = "(" & "( " & Estates & " >= " & Convert.ToDecimal(UltraMskEstates1.Text) & " ) and ( " & Estates & " <= " & Convert.ToDecimal(UltraMskEstates2.Text) & " ))"
            Else
                EstatesCreate = ""
            End If
            Temp = EstatesCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            If UltraMskOfStates1.Text <> "" And UltraMskOfStates2.Text <> "" Then
                OfStatesCreate = "(" & "( " & OfStates & " >= " & Convert.ToDecimal(UltraMskOfStates1.Text) & " ) and ( " & OfStates & " <= " & Convert.ToDecimal(UltraMskOfStates2.Text) & " ))"
            Else
                OfStatesCreate = ""
            End If
            Temp = OfStatesCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            If UltraMskBedRoom1.Text <> "" And UltraMskBedRoom2.Text <> "" Then
                BedRoomsCreate = "(" & "( " & BedRooms & " >= " & Convert.ToDecimal(UltraMskBedRoom1.Text) & " ) and ( " & BedRooms & " <= " & Convert.ToDecimal(UltraMskBedRoom2.Text) & " ))"
            Else
                BedRoomsCreate = ""
            End If
            Temp = BedRoomsCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            If UltraMskInfrastructure1.Text <> "" And UltraMskInfrastructure2.Text <> "" Then
                InfrastructureCreate = "(" & "( " & Infrastructure & " >= " & Convert.ToDecimal(UltraMskInfrastructure1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) and ( " & Infrastructure & " <= " & Convert.ToDecimal(UltraMskInfrastructure2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ))"
            Else
                InfrastructureCreate = ""
            End If
            Temp = InfrastructureCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            If UltraMskPriceEjareMin.Text <> "" And UltraMskPriceEjareMax.Text <> "" Then
                PriceEjareCreate = "(" & "( " & Price & " >= " & Convert.ToDecimal(UltraMskPriceEjareMin.Text) & " ) and ( " & Price & " <= " & Convert.ToDecimal(UltraMskPriceEjareMax.Text) & " )) "
            Else
                PriceEjareCreate = ""
            End If
            Temp = PriceEjareCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            ' The loan mode is matched by position: 0 means at most, 1 means at least and 2 means
            ' between. This must stay in step with FillComboBox. With nothing selected, or without
            ' a valid amount, no loan condition is added.
            Dim VamMin As Decimal, VamMax As Decimal
            ' UltraVam1 is parsed for every mode. If it does not parse, LoanCreate is cleared no
            ' matter which mode is selected.
            If Not Decimal.TryParse(UltraVam1.Text, VamMin) Then
                LoanCreate = ""
            ElseIf CmbVam.SelectedItem = CmbVam.Items(0) Then
                LoanCreate = "( " & Vam & " <= " & VamMin & " )"
            ElseIf CmbVam.SelectedItem = CmbVam.Items(1) Then
                LoanCreate = "( " & Vam & " >= " & VamMin & " )"
            ElseIf CmbVam.SelectedItem = CmbVam.Items(2) AndAlso Decimal.TryParse(UltraVam2.Text, VamMax) Then
                LoanCreate = "(" & "( " & Vam & " >= " & VamMin & " ) and ( " & Vam & " <= " & VamMax & " ))"
            End If
            Temp = LoanCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            ' "    /  /" is the text of an empty date mask, so both dates must be entered before a
            ' date range is added.
            If DateRahnEjare1.Text <> "    /  /" And DateRahnEjare2.Text <> "    /  /" Then
                ' Each masked date is passed through ClassDateTime().miladi, and the returned text
                ' is quoted as a string literal in the condition.
                DateForooshCreate = "((" & DateForosh & " >= '" & New ClassDateTime().miladi(DateRahnEjare1.Text) & "') and (" & DateForosh & " <= '" & New ClassDateTime().miladi(DateRahnEjare2.Text) & "'))"
            Else
                DateForooshCreate = ""
            End If
            Temp = DateForooshCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If

            If DateTahvil1.Text <> "    /  /" And DateTahvil2.Text <> "    /  /" Then
                ' Uses the same blank-mask check, conversion and quoting as the date range above,
                ' but for the delivery-date column.
                DateTahvilCreate = "((" & DateTahvil & " >= '" & New ClassDateTime().miladi(DateTahvil1.Text) & "' ) and ( " & DateTahvil & " <= '" & New ClassDateTime().miladi(DateTahvil2.Text) & "'))"
            Else
                DateTahvilCreate = ""
            End If
            Temp = DateTahvilCreate
            If Temp <> "" Then
                If FirstCreate = "" Then
                    FirstCreate = Temp
                Else
                    FirstCreate = FirstCreate & " And ( " & Temp & ")"
                End If
            End If
        Catch ex As Exception

        End Try
        Return FirstCreate
    End Function

    ''' <summary>
    ''' Has no Handles clause, so it runs only for lists it is attached to with AddHandler. The
    ''' sender's Tag must expose Text, and that Tag's own Tag must expose Id. The rebuilt condition
    ''' is stored back on the sender for CreateAllDynamicSearchFormAllList to read.
    ''' </summary>
    Private Sub LstChecked_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        Try
            sender.Tag.Text = CreateDynamicSearchForOneList(sender.tag.tag.Id, sender.Checkeditems, "IdFacility", "IdFacilityDetails")
        Catch ex As Exception
        End Try
    End Sub

    'Vam-----------------------------------------------

    Private Sub FillComboBox()
        ' The order of these three items sets the index meanings that the loan filter and
        ' CmbVam_SelectedIndexChanged rely on, so the items must not be reordered.
        CmbVam.Items.Add("كمتر از")
        CmbVam.Items.Add("بيشتر از")
        CmbVam.Items.Add("بين")
    End Sub
    Private Sub CmbVam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbVam.SelectedIndexChanged
        ' The first two modes need a single amount, so the second box and its label are hidden.
        ' Each mode change clears the visible boxes so that an amount typed under another mode is
        ' not carried into the loan filter.
        If CmbVam.SelectedItem = CmbVam.Items(0) Then
            UltraVam1.Visible = True
            UltraVam1.Text = ""
            UltraVam2.Visible = False
            Label15.Visible = False
        ElseIf CmbVam.SelectedItem = CmbVam.Items(1) Then
            UltraVam1.Visible = True
            UltraVam1.Text = ""
            UltraVam2.Visible = False
            Label15.Visible = False
        ElseIf CmbVam.SelectedItem = CmbVam.Items(2) Then
            ' Between mode shows both amount boxes and the label that sits between them, and it
            ' clears both boxes.
            UltraVam1.Visible = True
            UltraVam2.Visible = True
            UltraVam1.Text = ""
            UltraVam2.Text = ""
            Label15.Visible = True
        End If
    End Sub

End Class
