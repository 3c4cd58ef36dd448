' Builds the text of a query filter for a purchase search form from its list selections and entry
' boxes. Each list's `ItemChecked` handler rebuilds that list's own fragment and stores it in
' `Tag.Text`. `CreateAllDynamicSearchFormAllList` later ORs those stored fragments across all
' lists. `CreateAllStaticSearch` reads the selection arrays, masked range boxes and date boxes. It
' builds one fragment per filled group and ANDs the groups together. Column names come in as
' parameters and values are concatenated straight into the text.
Imports WinCreatorComponent
Imports WinSearchCreator
Imports RequireClass

Partial Public Class FrmSearchKharid
    Inherits System.Windows.Forms.Form

#Region "Dynamic Search"


    ''' <summary>
    ''' Returns an empty string when nothing is checked. Otherwise every item but the last adds a
    ''' pair with a trailing "Or", and the last item closes the group. For example, checked Ids 3
    ''' and 7 with IdLst 5 give "( ( IdFacilityDetails = 3 And IdFacility = 5 ) Or (
    ''' IdFacilityDetails = 7 And IdFacility = 5 ))".
    ''' </summary>
    Private Function CreateDynamicSearchForOneList(ByVal IdLst As Decimal, ByVal ChItems As ListView.CheckedListViewItemCollection, ByVal IdName As String, ByVal IdDetailName As String)
        Dim MyStr As String = ""

        If ChItems.Count > 0 Then
            For Kh As Integer = 0 To ChItems.Count - 2
                MyStr = MyStr + " ( " + IdDetailName + " = " & ChItems(Kh).Tag.Id & " And " & IdName & " = " & IdLst & " ) Or"
            Next
            ' With a single checked item the loop does not run, so the else branch emits one
            ' parenthesized pair without an Or.
            If MyStr <> "" Then
                MyStr = "(" + MyStr + " ( " + IdDetailName + " = " & ChItems(ChItems.Count - 1).Tag.Id & " And " & IdName & " = " & IdLst & " ))"
            Else
                MyStr = "( " + IdDetailName + " = " & ChItems(ChItems.Count - 1).Tag.Id & " And " & IdName & " = " & IdLst & " )"
            End If
        End If
        Return MyStr
    End Function


    ''' <summary>
    ''' Joins the non-empty Tag.Text of each ListView with " or " and wraps the result in one pair
    ''' of parentheses. For example, texts "A", "" and "B" give "(A or B)". An exception is
    ''' swallowed, and whatever was joined so far is returned.
    ''' </summary>
    Private Function CreateAllDynamicSearchFormAllList(ByVal ArryOfListView As Collections.ArrayList) As String
        Dim LstV As ListView

        Dim MySrt As String = ""

        Try

            For Kh As Integer = 0 To ArryOfListView.Count - 1
                LstV = ArryOfListView(Kh)

                ' Lists with no checked items hold an empty fragment and are skipped here, so they
                ' add nothing to the filter.
                If LstV.Tag.Text <> "" Then
                    If MySrt = "" Then
                        MySrt = LstV.Tag.Text
                    Else
                        MySrt = MySrt + " or " & LstV.Tag.Text
                    End If
                End If
            Next
            If MySrt <> "" Then
                MySrt = "(" + MySrt + ")"
            End If

        Catch ex As Exception

        End Try
        Return MySrt
    End Function


#End Region


#Region "Static Search"


    ''' <summary>
    ''' The string parameters are column names, not values. Each group that has input yields a
    ''' fragment. The first such fragment becomes StrAll as it is, and each later one is appended as
    ''' " And ( fragment)". Groups with no input are left out entirely.
    ''' </summary>
    Private Function CreateAllStaticSearch(ByVal IdStreet As String, ByVal IdPersons As String, ByVal IdMelkType As String, ByVal BedRooms As String, ByVal InfrastructureMin As String, ByVal InfrastructureMax As String, ByVal PriceMin As String, ByVal PriceMax As String, ByVal DateKharid As String) As String


        Dim StrAll As String = ""
        Dim StrWhere As String = ""
        Dim StrMantaghe As String = ""
        Dim StrMelkType As String = ""
        Dim StrDateRahn As String = ""
        Dim StrPersons As String = ""
        Dim StrBedRoom As String = ""
        Dim StrInfrastructure As String = ""
        Dim StrPrice As String = ""
        Dim Jk As Integer

        Try
            ' The area group is built only when txtMantaghe.Tag is set. Its Ids come from
            ' ArrayOfMantaghe.
            If txtMantaghe.Tag IsNot Nothing Then
                If ArrayOfMantaghe.Count > 0 Then
                    For Jk = 0 To ArrayOfMantaghe.Count - 2
                        StrMantaghe = StrMantaghe + "(" + IdStreet + " = " & ArrayOfMantaghe(Jk).Id & ") Or"
                    Next
                End If
                If StrMantaghe <> "" Then
                    StrMantaghe = "(" + StrMantaghe + "(" + IdStreet + " =" & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Id & " ))"
                Else
                    StrMantaghe = "(" + IdStreet + " = " & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Id & ")"
                End If
            Else
                StrMantaghe = ""
            End If
            StrWhere = StrMantaghe
            If StrWhere <> "" Then
                StrAll = "(" + StrWhere + ")"
            End If
            'MELKTYPE
            If txtMelkType.Tag IsNot Nothing Then
                ' Same Or-list pattern as the area group, using ArrayOfMelkType.
                If ArrayOfMelkType.Count > 0 Then
                    For Jk = 0 To ArrayOfMelkType.Count - 2
                        StrMelkType = StrMelkType + "(" + IdMelkType + " = " & ArrayOfMelkType(Jk).Id & ") Or"
                    Next
                End If
                If StrMelkType <> "" Then
                    StrMelkType = "(" + StrMelkType + "(" + IdMelkType + " =" & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Id & " ))"
                Else
                    StrMelkType = "(" + IdMelkType + " = " & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Id & ")"
                End If
            Else
                StrMelkType = ""
            End If
            StrWhere = StrMelkType
            If StrWhere <> "" Then
                ' If the earlier groups were empty, this fragment starts StrAll instead of being
                ' ANDed onto it. The same rule repeats for every later group.
                If StrAll = "" Then
                    StrAll = StrWhere
                Else
                    StrAll = StrAll + " And ( " + StrWhere + ")"
                End If
            End If
            'PERSONS
            If txtPersons.Tag IsNot Nothing Then
                ' Same Or-list pattern, using ArrayOfPersons.
                If ArrayOfPersons.Count > 0 Then
                    For Jk = 0 To ArrayOfPersons.Count - 2
                        StrPersons = StrPersons + "(" + IdPersons + " = " & ArrayOfPersons(Jk).Id & ") Or"
                    Next
                End If
                If StrPersons <> "" Then
                    StrPersons = "(" + StrPersons + "(" + IdPersons + " = " & ArrayOfPersons(ArrayOfPersons.Count - 1).Id & " ))"
                Else
                    StrPersons = "(" + IdPersons + " = " & ArrayOfPersons(ArrayOfPersons.Count - 1).Id & ")"
                End If
            Else
                StrPersons = ""
            End If
            StrWhere = StrPersons
            If StrWhere <> "" Then
                If StrAll = "" Then
                    StrAll = StrWhere
                Else
                    StrAll = StrAll + " And ( " + StrWhere + ")"
                End If
            End If

            'BedRooms

            If UltraMskBedRoom1.Text <> "" And UltraMskBedRoom2.Text <> "" Then
                ' Both bounds must be filled, and they are inclusive. For example, 2 and 4 match
                ' rows whose bedroom column is between 2 and 4.
                StrBedRoom = "((" + " " + BedRooms + " >= " + CStr(Convert.ToDecimal(UltraMskBedRoom1.Text)) + " ) and ( " + BedRooms + " <= " + CStr(Convert.ToDecimal(UltraMskBedRoom2.Text)) + " ))"
            Else
                StrBedRoom = ""
            End If
            StrWhere = StrBedRoom
            If StrWhere <> "" Then
                If StrAll = "" Then
                    StrAll = StrWhere
                Else
                    StrAll = StrAll + " And ( " + StrWhere + ")"
                End If
            End If

            'Infrastructure
            If UltraMskInfrastructure1.Text <> "" And UltraMskInfrastructure2.Text <> "" Then
                ' Matches a row when either its max column or its min column falls inside the
                ' entered range. For example, 50 and 100 keep a row whose min is 80 even if its
                ' max is 150. Invariant culture writes the decimals with a dot separator.
                StrInfrastructure = "(((" + " " + InfrastructureMax + " >= " + Convert.ToDecimal(UltraMskInfrastructure1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + " ) and ( " + InfrastructureMax + " <= " + Convert.ToDecimal(UltraMskInfrastructure2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + " )) " + "Or (" + "(" + InfrastructureMin + " >= " + Convert.ToDecimal(UltraMskInfrastructure1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + " ) and ( " + InfrastructureMin + " <= " + Convert.ToDecimal(UltraMskInfrastructure2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + " )))"
            Else
                StrInfrastructure = ""
            End If
            StrWhere = StrInfrastructure
            If StrWhere <> "" Then
                If StrAll = "" Then
                    StrAll = StrWhere
                Else
                    StrAll = StrAll + " And ( " + StrWhere + ")"
                End If
            End If

            'Price
            If UltraMskPriceEjareMin.Text <> "" And UltraMskPriceEjareMax.Text <> "" Then
                ' Same either-end range test as the infrastructure group, applied to the price min
                ' and max columns.
                StrPrice = "(((" + " " + PriceMax + " >= " + CStr(Convert.ToDecimal(UltraMskPriceEjareMin.Text)) + " ) and ( " + PriceMax + " <= " + CStr(Convert.ToDecimal(UltraMskPriceEjareMax.Text)) + " )) " + "Or (" + "(" + PriceMin + " >= " + CStr(Convert.ToDecimal(UltraMskPriceEjareMin.Text)) + " ) and ( " + PriceMin + " <= " + CStr(Convert.ToDecimal(UltraMskPriceEjareMax.Text)) + " )))"
            Else
                StrPrice = ""
            End If
            StrWhere = StrPrice
            If StrWhere <> "" Then
                If StrAll = "" Then
                    StrAll = StrWhere
                Else
                    StrAll = StrAll + " And ( " + StrWhere + ")"
                End If
            End If

            'DateKharid

            If DateRahnEjare1.Text <> "    /  /" And DateRahnEjare2.Text <> "    /  /" Then
                StrDateRahn = "((" + DateKharid + " >= '" + (New ClassDateTime).miladi(DateRahnEjare1.Text) + "') and (" + DateKharid + " <= '" + (New ClassDateTime).miladi(DateRahnEjare2.Text) + "'))"
            Else
                StrDateRahn = ""
            End If

            StrWhere = StrDateRahn
            If StrWhere <> "" Then
                If StrAll = "" Then
                    StrAll = StrWhere
                Else
                    StrAll = StrAll + " And ( " + StrWhere + ")"
                End If
            End If
        Catch ex As Exception
            ' Rethrow keeps the original stack trace for the caller instead of returning a partial
            ' filter.
            Throw
        End Try
        Return StrAll
    End Function


#End Region

    ''' <summary>
    ''' Uses late-bound access to the sender list. It takes the list's Tag.Tag.Id as the list Id,
    ''' rebuilds the fragment from the currently checked items, and stores it in Tag.Text for
    ''' CreateAllDynamicSearchFormAllList to read. Errors are ignored, so a failure leaves the
    ''' previous fragment in place.
    ''' </summary>
    Private Sub LstChecked_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        Try
            sender.Tag.Text = CreateDynamicSearchForOneList(sender.tag.tag.Id, sender.Checkeditems, "IdFacility", "IdFacilityDetails")
        Catch ex As Exception
        End Try
    End Sub
End Class
