' Loads a saved purchase request into this edit form, ticks its facility options from database
' lookups, and saves the edited values back. LoadDataStatic copies the saved item and its region
' and property-type lists into the controls, keeping the source objects in the controls' Tag
' properties for the save step. LoadDataDynamic then sets the check state of the facility entries.
' BtnAccept_Click runs validation and a confirmation, then calls the static update and a delete
' step followed by an edit step for each of the region, property-type and facility groups,
' stopping at the first False.
Imports System.Data.SqlClient
Imports DialogDescription
Imports RequireClass
Imports BasicData

Partial Public Class FrmEditKharid
    Inherits System.Windows.Forms.Form

#Region " Definition "

#End Region

    ''' <summary>
    ''' Each field is copied into its control inside one Try, so any exception stops the fill
    ''' partway, shows an error dialog and returns a result whose Result is False.
    ''' </summary>
    Public Function LoadDataStatic(ByVal LdI As RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem, ByVal ArrayOfMantaghe As ArrayList, ByVal arrayofMelkType As ArrayList) As ResultBack.PublicResultBack
        Dim rbk As New ResultBack.PublicResultBack
        Try
            txtPersons.Text = LdI.Persons.FN_LN
            TxtAddressPersons.Text = LdI.Persons.Address
            txtPersonsFax.Text = LdI.Persons.FaxNumber
            txtPersonsMobil.Text = LdI.Persons.Mobil


            ' If TelNumber1 is empty, TelNumber2 is shown even when it is empty too. Otherwise, if
            ' TelNumber2 is empty, TelNumber1 is shown. When both are set they are joined, so
            ' "111" and "222" give "111 , 222".
            If LdI.Persons.TelNumber1 = "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber2
            ElseIf LdI.Persons.TelNumber2 = "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber1
            ElseIf Not LdI.Persons.TelNumber1 = "" And Not LdI.Persons.TelNumber2 = "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber1 + " , " + LdI.Persons.TelNumber2
            End If


            ' EditDataStatic reads the person's Id back from this Tag, and BtnAccept_Click passes
            ' the Tag to UpdateDirectItem.
            txtPersons.Tag = LdI.Persons

            ' Str is a shared buffer that both lists reuse, so it is cleared before each one is
            ' built.
            Str = ""
            If ArrayOfMantaghe.Count > 0 Then
                ' Every item except the last gets a line break after it, and the last is added
                ' after the loop, so the text has no trailing newline. Each line reads
                ' Ostan/Shahr/Mantaghe/Bolvar/Name. With two items the loop runs once, for item 0.
                ' With one item it runs from 0 to -1 and does nothing.
                For i As Integer = 0 To ArrayOfMantaghe.Count - 2
                    Str = Str & ArrayOfMantaghe(i).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(i).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(i).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(i).Bolvar.Name + "/" + ArrayOfMantaghe(i).Name & vbNewLine
                Next
                Str = Str & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name

            End If
            txtMantaghe.Text = Str
            ' An empty list leaves the Tag as Nothing rather than an empty ArrayList.
            If ArrayOfMantaghe.Count > 0 Then
                txtMantaghe.Tag = ArrayOfMantaghe
            Else
                txtMantaghe.Tag = Nothing
            End If

            Str = ""
            If arrayofMelkType.Count > 0 Then
                ' Names are joined by Seperator.SeperatorForFormatMoney, with no separator after
                ' the last name. For example, items A, B and C give A, separator, B, separator, C.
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

            UltraMskBedRooms.Text = LdI.BedRooms


            UltraMskInfrastructureMin.Text = LdI.InfrastructureMin


            UltraMskInfrastructureMax.Text = LdI.InfrastructureMax


            UltraMskPriceMin.Text = LdI.PriceMin

            UltraMskPriceMax.Text = LdI.PriceMax

            txtDesc.Text = LdI.Desc

            ' The stored date is shown in Shamsi form. EditDataStatic converts this text back with
            ' miladi before saving.
            txtDate.Text = (New ClassDateTime).GetshamsiHistory(LdI.DateKharid)

            rbk.Result = True
        Catch ex As Exception
            rbk.Result = False

            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")

        Finally
            LoadDataStatic = rbk
        End Try
    End Function

    ''' <summary>
    ''' There are two passes. The first sets every checkbox item on or off. The second only ticks
    ''' list-view items that match, so it never unticks any.
    ''' </summary>
    Public Function LoadDataDynamic(ByVal LdI As RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem) As ResultBack.PublicResultBack
        Dim rbk As New ResultBack.PublicResultBack

        Try
            Dim PItem As ListViewItem

            Dim strFind As String
            Dim i As Integer

            Dim lv As ListView

            Dim fi As FindItem
            Dim findProp As ArrayList

            Dim j As Integer
            Dim k As Integer

            Dim lv1 As New ListView


            ' Each lookup uses the item's Tag.Id and the record's Id. An item is ticked only when
            ' the returned string is exactly "1"; any other result unticks it.
            For i = 0 To Me.ArrayOfCheck.Count - 1

                PItem = ArrayOfCheck(i)

                Dim FindKharidFacility As New FindItem
                strFind = FindKharidFacility.FindIdFacilityDetailsForKharid_byName(ConnStr, PItem.Tag.Id, LdI.Id)

                If strFind = "1" Then
                    PItem.Checked = True
                Else
                    PItem.Checked = False
                End If

            Next

            ' The facility id comes from the Tag of the list view's Tag object, and the lookup
            ' returns an ArrayList of entries that each have an id.
            For i = 0 To Me.ArryOfListView.Count - 1
                lv = ArryOfListView(i)

                fi = New FindItem
                findProp = fi.FindIdFacilityDetailsForKharid_byId(ConnStr, lv.Tag.Tag.Id, LdI.Id)

                For j = 0 To findProp.Count - 1

                    For k = 0 To lv.Items.Count - 1

                        ' Exit For leaves only the inner loop over items, so each returned id
                        ' ticks at most the first item whose Tag.Id matches.
                        If lv.Items(k).Tag.Id = findProp(j).id Then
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

#Region "What will Happen When Button Is Clicked"
    ''' <summary>
    ''' The order matters. Both validations and the confirmation come before any database write, and
    ''' each delete step runs just before its matching edit step.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click

        If Not StaticDataValidation() Then Exit Sub

        If Not ValidationMainData() Then Exit Sub

        If Not DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then Exit Sub

        If Not EditDataStatic(GetSetProperties.Id) Then Exit Sub

        If Not DeleteDataMantaghe(GetSetProperties.Id) Then Exit Sub
        If Not EditDataMantaghe(GetSetProperties.Id) Then Exit Sub


        If Not DeleteDataMelkType(GetSetProperties.Id) Then Exit Sub
        If Not EditDataMelkType(GetSetProperties.Id) Then Exit Sub

        If Not DeleteDataDynamic(GetSetProperties.Id) Then Exit Sub
        ' Only this failure shows an extra notice, because DeleteDataDynamic has already run by
        ' this point.
        If Not EditDataDynamic(GetSetProperties.Id) Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات امكانات صورت نگرفت اين ركورد را ويرايش كنيد.")
            Exit Sub
        End If


        DialogDescription.Show.InfoMsgBox("ثبت ويرايش اطلاعات با موفقيت صورت گرفت.")

        ' This runs only after every step succeeded, and it passes the list item being edited
        ' along with the person object kept in txtPersons.Tag.
        UpdateDirectItem(GetSetItem, txtPersons.Tag)

        Me.Close()
    End Sub

#End Region

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' An empty Catch ignores any error while restoring the list item's colours, so the form
        ' still closes.
        Try
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
        Catch : End Try
        Me.Close()
    End Sub

#Region "Edit Data"
    ''' <summary>
    ''' Parameter values are trimmed control text, which is converted to the declared SQL types when
    ''' the command runs. Text that does not convert raises an exception, which is caught and
    ''' returns False.
    ''' </summary>
    Public Function EditDataStatic(ByVal Id As Decimal) As Boolean
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cn
            cmd.CommandText = "UpdateKharidFacilityHome"

            cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            cmd.Parameters.Add("@BedRooms", SqlDbType.Decimal)
            cmd.Parameters.Add("@InfrastructureMin", SqlDbType.Real)
            cmd.Parameters.Add("@InfrastructureMax", SqlDbType.Real)
            cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            cmd.Parameters.Add("@DateKharid", SqlDbType.DateTime)
            cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            cmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)


            cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            ' Trim turns the Decimal Id into a string, and it is converted back to Decimal when
            ' the command runs.
            cmd.Parameters("@Id").Value = Trim(Id)
            cmd.Parameters("@IdPersons").Value = Trim(txtPersons.Tag.Id)
            cmd.Parameters("@BedRooms").Value = Trim(UltraMskBedRooms.Text)
            cmd.Parameters("@InfrastructureMin").Value = Trim(UltraMskInfrastructureMin.Text)
            cmd.Parameters("@InfrastructureMax").Value = Trim(UltraMskInfrastructureMax.Text)
            cmd.Parameters("@Description").Value = Trim(txtDesc.Text)

            cmd.Parameters("@DateKharid").Value = (New ClassDateTime).miladi(txtDate.Text)


            cmd.Parameters("@PriceMin").Value = Trim(UltraMskPriceMin.Text)
            cmd.Parameters("@PriceMax").Value = Trim(UltraMskPriceMax.Text)

            ' MDate is today's short date string, and SDate on the next line stores the Shamsi
            ' form of that same value in up to 10 characters.
            cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)

            cmd.Parameters("@SDate").Value = (New ClassDateTime).GetshamsiHistory(cmd.Parameters("@MDate").Value)

            cmd.Parameters("@UserName").Value = GetSetUserName


            cn.Open()

            cmd.ExecuteNonQuery()

            ' The return value is set before Close. If ExecuteNonQuery throws, the Finally block
            ' closes the connection.
            EditDataStatic = True
            cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت ويرايش اطلاعات مربوط به خريد ملك با شكست روبه رو گرديد.")
            Return False
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Function
#End Region

#Region "Delete Data"
    ''' <summary>
    ''' The id is declared as Object and passed to a Decimal parameter, so a value that cannot
    ''' convert fails at execution and returns False after an error dialog.
    ''' </summary>
    Public Function DeleteDataDynamic(ByVal IdKharidFacilityHome As Object) As Boolean
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cn
            cmd.CommandText = "DeleteKharidHome"
            cn.Open()
            cmd.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            cmd.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome
            cmd.ExecuteNonQuery()
            DeleteDataDynamic = True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "حذف اطلاعات مربوط به امكانات براي خريد در به روز رساني با شكست مواجه گرديد.")
            Return False
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Function
#End Region

End Class
