' Builds the text of a search filter from the controls of this search form. CreateAllStaticSearch
' reads the ID arrays, masked range boxes, date boxes, radio buttons and the CmbVam combo, and
' joins each non-empty clause with And, using column names passed in by the caller. Each checkbox
' list keeps its own clause in its Tag's Text, which LstChecked_ItemChecked rewrites whenever an
' item is checked, and CreateAllDynamicSearchFormAllList later ORs those clauses together.
' FillComboBox must fill CmbVam before the combo is used, because both the query builder and
' CmbVam_SelectedIndexChanged choose by comparing the selected item with Items(0), Items(1) and
' Items(2).
Imports WinCreatorComponent
Imports Infragistics.Win
Imports RequireClass
Partial Public Class FrmSearchForosh
    Inherits System.Windows.Forms.Form

#Region "Functions"

    '---------------------------------------------- 
    '***1***   ""CreateAllDynamicSearchFormAllList"" 
    '---------------------------------------------- 
    Private Function CreateAllDynamicSearchFormAllList(ByVal ArryOfListView As ArrayList) As String

        Dim LstTemp As ListView
        Dim CreateQuery As String = ""
        Try

            ' Each ListView's Tag must expose a Text property that holds that list's clause, and a
            ' list whose Text is empty adds nothing. For two lists whose texts are "(A)" and "(B)"
            ' the result is "((A) or (B))". With no list text the result stays empty, so the
            ' caller can tell that no list filter applies.
            For i As Integer = 0 To ArryOfListView.Count - 1
                LstTemp = CType(ArryOfListView(i), ListView)
                If LstTemp.Tag.Text <> "" Then
                    If CreateQuery = "" Then
                        CreateQuery = LstTemp.Tag.Text
                    Else
                        CreateQuery = CreateQuery & " or " & LstTemp.Tag.Text
                    End If
                End If
            Next
            If CreateQuery <> "" Then
                CreateQuery = "(" & CreateQuery & ")"
            End If
        Catch ex As Exception

        End Try
        ' An exception inside the loop is swallowed here, so the value returned is whatever was
        ' built before it.
        Return CreateQuery
    End Function

    '---------------------------------------------- 
    '***2***   ""CreateAllStaticSearch "" 
    '---------------------------------------------- 
    Private Function CreateAllStaticSearch(ByVal IdStreet As String, ByVal IdPersons As String, ByVal IdMelkType As String, _
                                           ByVal Area As String, ByVal Estates As String, ByVal OfStates As String, _
                                           ByVal BedRooms As String, ByVal Infrastructure As String, ByVal Price As String, _
                                           ByVal PriceMin As String, ByVal PriceMinRahn As String, ByVal PriceRahn As String, _
                                           ByVal Okaziyon As String, ByVal Vam As String, ByVal DateForosh As String) As String
        ' Every parameter is a column name placed verbatim into the filter text. The values come
        ' from the form's controls and the ArrayOf collections, not from the parameters.
        Dim CreateQuery As String = ""
        Dim QueryArea As String = ""
        Dim QueryPrice As String = ""
        Dim QueryDateForosh As String = ""
        Dim QueryOkaziyon As String = ""
        Dim QueryInfrastructure As String = ""
        Dim QueryEstates As String = ""
        Dim QueryOfStates As String = ""
        Dim QueryBedRooms As String = ""
        Dim QueryIdMantaghe As String = ""
        Dim QueryIdMelkType As String = ""
        Dim QueryIdPersons As String = ""
        Dim QueryVam As String = ""
        Dim QueryTemp As String = ""
        Try
            ' The Tag of txtMantaghe, not the array count, decides whether this filter applies.
            ' Because the last element is always read, ArrayOfMantaghe must hold at least one item
            ' whenever the Tag is set.
            If txtMantaghe.Tag IsNot Nothing Then
                If ArrayOfMantaghe.Count > 0 Then
                    ' All items but the last are written as "(col = id) Or", and the last item
                    ' closes the group. With IDs 3, 5 and 7 and IdStreet as the column, the result
                    ' is "((IdStreet = 3) Or(IdStreet = 5) Or(IdStreet =7 ))". With a single ID it
                    ' is "(IdStreet = 3)".
                    For i As Integer = 0 To ArrayOfMantaghe.Count - 2
                        QueryIdMantaghe &= "(" & IdStreet & " = " & ArrayOfMantaghe(i).Id & ") Or"
                    Next
                End If

                If QueryIdMantaghe <> "" Then
                    QueryIdMantaghe = "(" & QueryIdMantaghe & "(" & IdStreet & " =" & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Id & " ))"
                Else
                    QueryIdMantaghe = "(" & IdStreet & " = " & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Id & ")"
                End If
            Else
                QueryIdMantaghe = ""
            End If

            QueryTemp = QueryIdMantaghe
            If QueryTemp <> "" Then
                ' The first clause found becomes the whole query, and every later clause is
                ' appended as " And ( clause )". The order of the steps changes only the text, not
                ' which rows match.
                CreateQuery = "(" & QueryTemp & ")"
            End If

            ' This uses the same OR-group pattern as the region filter, with txtMelkType's Tag as
            ' the switch and ArrayOfMelkType as the source of IDs.
            If Me.txtMelkType.Tag IsNot Nothing Then
                If ArrayOfMelkType.Count > 0 Then
                    For i As Integer = 0 To ArrayOfMelkType.Count - 2
                        QueryIdMelkType &= "(" & IdMelkType & " = " & ArrayOfMelkType(i).Id & ") Or"
                    Next
                End If

                If QueryIdMelkType <> "" Then
                    QueryIdMelkType = "(" & QueryIdMelkType & "(" & IdMelkType & " =" & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Id & " ))"
                Else
                    QueryIdMelkType = "(" & IdMelkType & " = " & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Id & ")"
                End If
            Else
                QueryIdMelkType = ""
            End If

            QueryTemp = QueryIdMelkType
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            ' This is the same pattern again, switched by txtPersons' Tag and fed from
            ' ArrayOfPersons.
            If Me.txtPersons.Tag IsNot Nothing Then
                If ArrayOfPersons.Count > 0 Then
                    For i As Integer = 0 To ArrayOfPersons.Count - 2
                        QueryIdPersons &= "(" & IdPersons & " = " & ArrayOfPersons(i).Id & ") Or"
                    Next
                End If

                If QueryIdPersons <> "" Then
                    QueryIdPersons = "(" & QueryIdPersons & "(" & IdPersons & " = " & ArrayOfPersons(ArrayOfPersons.Count - 1).Id & " ))"
                Else
                    QueryIdPersons = "(" & IdPersons & " = " & ArrayOfPersons(ArrayOfPersons.Count - 1).Id & ")"
                End If
            Else
                QueryIdPersons = ""
            End If

            QueryTemp = QueryIdPersons
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            ' A range is used only when both boxes hold text, so filling just one bound drops the
            ' whole range. The bounds are inclusive: 50 and 120 give "(( col >= 50 ) and ( col <=
            ' 120 ))". Formatting with the invariant culture keeps a dot as the decimal separator
            ' whatever the machine's culture is.
            If (Me.UltraMskArea1.Text <> "") And (Me.UltraMskArea2.Text <> "") Then
                QueryArea = "(( " & Area & " >= " & Convert.ToDecimal(Me.UltraMskArea1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) and ( " & Area & " <= " & Convert.ToDecimal(Me.UltraMskArea2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ))"
            Else
                QueryArea = ""
            End If

            QueryTemp = QueryArea
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            ' Estates, OfStates and BedRooms follow the same rule: both bounds are required and
            ' both are inclusive.
            If (Me.UltraMskEstates1.Text <> "") And (Me.UltraMskEstates2.Text <> "") Then
                QueryEstates = "(( " & Estates & " >= " & Convert.ToDecimal(Me.UltraMskEstates1.Text) & " ) and ( " & Estates & " <= " & Convert.ToDecimal(Me.UltraMskEstates2.Text) & " ))"
            Else
                QueryEstates = ""
            End If

            QueryTemp = QueryEstates
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            If (Me.UltraMskOfStates1.Text <> "") And (Me.UltraMskOfStates2.Text <> "") Then
                QueryOfStates = "(( " & OfStates & " >= " & Convert.ToDecimal(Me.UltraMskOfStates1.Text) & " ) and ( " & OfStates & " <= " & Convert.ToDecimal(Me.UltraMskOfStates2.Text) & " ))"
            Else
                QueryOfStates = ""
            End If

            QueryTemp = QueryOfStates
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            If (Me.UltraMskBedRoom1.Text <> "") And (Me.UltraMskBedRoom2.Text <> "") Then
                QueryBedRooms = "(( " & BedRooms & " >= " & Convert.ToDecimal(Me.UltraMskBedRoom1.Text) & " ) and ( " & BedRooms & " <= " & Convert.ToDecimal(Me.UltraMskBedRoom2.Text) & " ))"
            Else
                QueryBedRooms = ""
            End If

            QueryTemp = QueryBedRooms
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            If (Me.UltraMskInfrastructure1.Text <> "") And (Me.UltraMskInfrastructure2.Text <> "") Then
                ' As with Area, the invariant culture fixes the decimal separator written into the
                ' text.
                QueryInfrastructure = "(( " & Infrastructure & " >= " & Convert.ToDecimal(Me.UltraMskInfrastructure1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) and ( " & Infrastructure & " <= " & Convert.ToDecimal(Me.UltraMskInfrastructure2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ))"
            Else
                QueryInfrastructure = ""
            End If

            QueryTemp = QueryInfrastructure
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If


            If (Me.UltraMskPriceEjareMin.Text <> "") And (Me.UltraMskPriceEjareMax.Text <> "") Then
                ' A row matches if either the Price column or the PriceMin column falls within the
                ' typed bounds. With bounds 100 and 500, a row with Price 600 and PriceMin 300
                ' still matches through PriceMin.
                QueryPrice = "((( " & Price & " >= " & Convert.ToDecimal(Me.UltraMskPriceEjareMin.Text) & " ) and ( " & Price & " <= " & Convert.ToDecimal(Me.UltraMskPriceEjareMax.Text) & " )) Or ((" & PriceMin & " >= " & Convert.ToDecimal(Me.UltraMskPriceEjareMin.Text) & " ) and ( " & PriceMin & " <= " & Convert.ToDecimal(Me.UltraMskPriceEjareMax.Text) & " )))"
            Else
                QueryPrice = ""
            End If

            QueryTemp = QueryPrice
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            ' The masked date box shows "    /  /" when nothing is typed, so that literal counts
            ' as empty, and both dates are needed. Each date is passed through
            ' ClassDateTime.miladi and quoted as a string literal. The range is inclusive at both
            ' ends.
            If (Me.DateRahnEjare1.Text <> "    /  /") And (Me.DateRahnEjare2.Text <> "    /  /") Then
                QueryDateForosh = "((( " & DateForosh & " >= '" & New ClassDateTime().miladi(DateRahnEjare1.Text) & "' ) and ( " & DateForosh & " <= '" & New ClassDateTime().miladi(DateRahnEjare2.Text) & "' )))"
            Else
                QueryDateForosh = ""
            End If

            QueryTemp = QueryDateForosh
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            ' Choosing All still adds a clause, which matches only rows where the column is 0 or
            ' 1. When no radio button is checked, QueryOkaziyon stays empty and no clause is
            ' added.
            If Me.RBtnChAll.Checked Then
                QueryOkaziyon = "((" & Okaziyon & " =0 ) Or ( " & Okaziyon & " =1 ))"
            ElseIf Me.RBtnChYes.Checked Then
                QueryOkaziyon = "(" & Okaziyon & " =1 )"
            ElseIf Me.RBtnChNot.Checked Then
                QueryOkaziyon = "(" & Okaziyon & " =0 )"
            End If

            QueryTemp = QueryOkaziyon
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

            ' The combo index sets the operator: 0 gives "<=", 1 gives ">=" and 2 gives an
            ' inclusive range that needs both boxes. An empty box makes Convert.ToDecimal throw,
            ' and the exception is passed on to the caller.
            If Me.CmbVam.SelectedItem = CmbVam.Items(0) Then
                QueryVam = "( " & Vam & " <= " & Convert.ToDecimal(Me.UltraVam1.Text) & " )"
            ElseIf Me.CmbVam.SelectedItem = CmbVam.Items(1) Then
                QueryVam = "( " & Vam & " >= " & Convert.ToDecimal(Me.UltraVam1.Text) & " )"
            ElseIf Me.CmbVam.SelectedItem = CmbVam.Items(2) Then
                QueryVam = "(( " & Vam & " >= " & Convert.ToDecimal(Me.UltraVam1.Text) & " ) and ( " & Vam & " <= " & Convert.ToDecimal(Me.UltraVam2.Text) & " ))"
            ElseIf Me.CmbVam.SelectedItem = Nothing Then
                QueryVam = ""
            End If

            QueryTemp = QueryVam
            If QueryTemp <> "" Then
                If CreateQuery = "" Then
                    CreateQuery = QueryTemp
                Else
                    CreateQuery &= " And ( " & QueryTemp & ")"
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
        ' An exception in any step ends building and is passed on to the caller, so no
        ' partial filter is returned.
        Return CreateQuery
    End Function

    '---------------------------------------------- 
    '***3***   "" LstChecked_ItemChecked "" 
    '---------------------------------------------- 
    Private Sub LstChecked_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        Try
            ' The ListView's Tag holds an object with its own Text and Tag. The inner Tag's Id and
            ' the checked items produce the clause, which is stored in Tag.Text for
            ' CreateAllDynamicSearchFormAllList to collect later. The members of sender are
            ' resolved at run time, so a sender without this Tag shape raises an exception that is
            ' swallowed, and the earlier text stays in place.
            sender.Tag.Text = CreateDynamicSearchForOneList(sender.tag.tag.Id, sender.Checkeditems, "IdFacility", "IdFacilityDetails")

        Catch ex As Exception
        End Try
    End Sub

    '---------------------------------------------- 
    '***5*** ""FillComboBox"" 
    '---------------------------------------------- 
    Private Sub FillComboBox()
        ' The add order fixes what each index means: items 0 and 1 each use one bound, and item 2
        ' uses a range. Both the query builder and CmbVam_SelectedIndexChanged test Items(0) to
        ' Items(2), so these items must be added before either of them runs.
        CmbVam.Items.Add("كمتر از")
        CmbVam.Items.Add("بيشتر از")
        CmbVam.Items.Add("بين")
    End Sub

#End Region


    '---------------------------------------------- 
    '***4*** ""CmbVam_SelectedIndexChanged"" 
    '---------------------------------------------- 
    Private Sub CmbVam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbVam.SelectedIndexChanged
        ' Only the range choice shows the second box and Label15. Each change clears the visible
        ' boxes, so a value typed for the previous operator is not carried over, and a new value
        ' must be typed before the query is built.
        If Me.CmbVam.SelectedItem = CmbVam.Items(0) Then
            Me.UltraVam1.Visible = True
            Me.UltraVam1.Text = ""
            Me.UltraVam2.Visible = False
            Me.Label15.Visible = False
        ElseIf Me.CmbVam.SelectedItem = CmbVam.Items(1) Then
            Me.UltraVam1.Visible = True
            Me.UltraVam1.Text = ""
            Me.UltraVam2.Visible = False
            Me.Label15.Visible = False
        ElseIf Me.CmbVam.SelectedItem = CmbVam.Items(2) Then
            Me.UltraVam1.Visible = True
            Me.UltraVam2.Visible = True
            Me.UltraVam1.Text = ""
            Me.UltraVam2.Text = ""
            Me.Label15.Visible = True
        End If
    End Sub


End Class
