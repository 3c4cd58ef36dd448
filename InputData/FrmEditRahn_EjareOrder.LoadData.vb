Imports RequireClass

' What FrmTypeL_Load calls and no other piece of FrmEditRahn_EjareOrder holds: showing the
' applicant's request (LoadDataStatic) and its chosen facilities (LoadDataDynamic), as
' FrmEditKharid does for a buyer.
Partial Public Class FrmEditRahn_EjareOrder

    ''' <summary>
    ''' Fills the form from a stored request and its area and property-type lists. Any failure is
    ''' shown as a message and reported through the returned Result. Inside this method,
    ''' ArrayOfMantaghe and arrayofMelkType mean the passed lists, which hide the form's lists of
    ''' the same names.
    ''' </summary>
    Public Function LoadDataStatic(ByVal LdI As RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem, ByVal ArrayOfMantaghe As ArrayList, ByVal arrayofMelkType As ArrayList) As ResultBack.PublicResultBack
        Dim rbk As New ResultBack.PublicResultBack
        Try
            txtPersons.Text = LdI.Persons.FN_LN
            TxtAddressPersons.Text = LdI.Persons.Address
            txtPersonsFax.Text = LdI.Persons.FaxNumber
            txtPersonsMobil.Text = LdI.Persons.Mobil
            ' Shows whichever phone number is present, or both joined with " , ". For example
            ' "111" and "222" give "111 , 222", and when both are empty the first branch shows "".
            If LdI.Persons.TelNumber1 = "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber2
            ElseIf LdI.Persons.TelNumber2 = "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber1
            ElseIf Not LdI.Persons.TelNumber1 = "" And Not LdI.Persons.TelNumber2 = "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber1 + " , " + LdI.Persons.TelNumber2
            End If
            ' EditDataStatic reads the applicant's Id from this Tag.
            txtPersons.Tag = LdI.Persons

            ' Str is the form-level field that the pickers and UpdateDirectItem also use, so it is
            ' cleared here. Areas are split by vbNewLine here, while UpdateDirectItem joins them
            ' with SeperatorForFormatMoney.
            Str = ""
            If ArrayOfMantaghe.Count > 0 Then
                For i As Integer = 0 To ArrayOfMantaghe.Count - 2
                    Str = Str & ArrayOfMantaghe(i).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(i).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(i).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(i).Bolvar.Name + "/" + ArrayOfMantaghe(i).Name & vbNewLine
                Next
                Str = Str & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name
            End If
            txtMantaghe.Text = Str
            ' The Tag is set only for a non-empty list, so Nothing means no areas were loaded.
            ' BtnMantaghe_Click makes the same check on this Tag.
            If ArrayOfMantaghe.Count > 0 Then
                txtMantaghe.Tag = ArrayOfMantaghe
            Else
                txtMantaghe.Tag = Nothing
            End If

            Str = ""
            If arrayofMelkType.Count > 0 Then
                For i As Integer = 0 To arrayofMelkType.Count - 2
                    Str = Str & arrayofMelkType(i).Name & Seperator.SeperatorForFormatMoney
                Next
                Str = Str & arrayofMelkType(arrayofMelkType.Count - 1).Name
            End If
            txtMelkType.Text = Str
            If arrayofMelkType.Count > 0 Then
                txtMelkType.Tag = arrayofMelkType
            Else
                txtMelkType.Tag = Nothing
            End If

            ' The stored numbers are turned into text by implicit conversion when they are
            ' assigned to the masked inputs.
            UltraMskBedRooms.Text = LdI.BedRooms
            UltraMskInfrastructure.Text = LdI.Infrastructure
            UltraMskPriceEjareMin.Text = LdI.PriceEjareMin
            UltraMskPriceEjareMax.Text = LdI.PriceEjareMax
            UltraMskPriceRahnMin.Text = LdI.PriceRahnMin
            UltraMskPriceRahnMax.Text = LdI.PriceRahnMax
            txtDesc.Text = LdI.Description
            ' The stored date is shown in the Shamsi calendar, and EditDataStatic turns it back
            ' with miladi.
            txtDate.Text = (New ClassDateTime).GetshamsiHistory(LdI.DateRahnEjare)
            rbk.Result = True
        Catch ex As Exception
            rbk.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' This is set in Finally, so both the success path and the failure path return rbk.
            LoadDataStatic = rbk
        End Try
    End Function

    ''' <summary>
    ''' Ticks the facilities the request holds (tblRahnEjareForOrderHome): a yes/no facility's box
    ''' when its detail is "1", and in each facility's list the chosen details.
    ''' </summary>
    Public Function LoadDataDynamic(ByVal LdI As RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem) As ResultBack.PublicResultBack
        Dim rbk As New ResultBack.PublicResultBack
        Try
            ' Each entry in ArrayOfCheck is a yes/no facility, and each one runs its own database
            ' lookup. A box is ticked only for the stored detail "1", and any other value unticks
            ' it.
            For i As Integer = 0 To Me.ArrayOfCheck.Count - 1
                Dim PItem As ListViewItem = ArrayOfCheck(i)
                PItem.Checked = (New FindItem().FindFacilityDetailsForRahnEjareForOrder(ConnStr, PItem.Tag.Id, LdI.Id) = "1")
            Next

            ' The request's facility rows are read once and then matched against every list.
            Dim Rows As ArrayList = New FindItem().FindRahnEjareForOrderHome(ConnStr, LdI.Id)
            For i As Integer = 0 To Me.ArryOfListView.Count - 1
                Dim lv As ListView = ArryOfListView(i)
                For Each Row As RequireClass.SaveItem.PublicRahnEjareForOrderHomeSaveItem In Rows
                    ' Rows that belong to other facilities are skipped. lv.Tag.Tag is late-bound
                    ' and must hold the facility, with an Id member.
                    If Row.IdFacility <> CDec(lv.Tag.Tag.Id) Then Continue For
                    For k As Integer = 0 To lv.Items.Count - 1
                        ' Each row ticks at most its first matching detail. A row whose detail is
                        ' not in the list ticks nothing, and boxes that are already ticked are
                        ' never cleared here.
                        If CDec(lv.Items(k).Tag.Id) = Row.IdFacilityDetails Then
                            lv.Items(k).Checked = True
                            Exit For
                        End If
                    Next
                Next
            Next
            rbk.Result = True
        Catch ex As Exception
            rbk.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گذاري اطلاعات.")
        Finally
            LoadDataDynamic = rbk
        End Try
    End Function
End Class
