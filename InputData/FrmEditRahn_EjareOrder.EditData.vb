' Edits one rent-and-deposit order from the form's current inputs, both in the database and in the
' list row that shows it. UpdateDirectItem rewrites the row's tag object and sub-item texts from
' the person, the area and property-type arrays and the masked fields. EditDataStatic saves the
' main record through a stored procedure. EditDataDynamic writes one facility row per facility
' choice for a record id, while the two delete methods remove a record's facility rows and area
' rows. Every database method opens its own connection, shows an error dialog on failure and
' closes the connection in Finally.
Imports System.Data.SqlClient
Imports WinCreatorComponent



Partial Public Class FrmEditRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the chosen person and the form's fields into the item's tag object, then refreshes
    ''' sub-items 1 to 19 and one facility column per extra list column. Item.Tag must hold a
    ''' PublicRahnEjareForOrderFacilityHomeStaticSaveItem. An empty or non-numeric masked field
    ''' makes CDec throw, which lands in the Catch before the row text is touched.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As RequireClass.SaveItem.PublicPersonsSaveItem) As Boolean
        Try

            Dim TagItem As RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem
            TagItem = DirectCast(Item.Tag, RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem)

            TagItem.Persons.Id = Sv1.Id
            TagItem.Persons.Name = Sv1.Name
            TagItem.Persons.Family = Sv1.Family
            TagItem.Persons.FN_LN = Sv1.FN_LN
            TagItem.Persons.Address = Sv1.Address
            TagItem.Persons.TelNumber1 = Sv1.TelNumber1
            TagItem.Persons.TelNumber2 = Sv1.TelNumber2
            TagItem.Persons.FaxNumber = Sv1.FaxNumber

            ' Joins each area as its province/city/region/boulevard/name path, with the money
            ' separator placed between entries and not after the last one. For example, two areas
            ' give "pathA" & separator & "pathB", and an empty array leaves an empty string.
            Str = ""
            If ArrayOfMantaghe.Count > 0 Then
                Dim i As Integer
                For i = 0 To ArrayOfMantaghe.Count - 2
                    Str = Str & ArrayOfMantaghe.Item(i).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe.Item(i).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe.Item(i).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe.Item(i).Bolvar.Name + "/" + ArrayOfMantaghe.Item(i).Name & RequireClass.Seperator.SeperatorForFormatMoney
                Next
                Str = Str & ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Name
            End If
            TagItem.Mantaghe = Str

            ' Builds the property types the same way as the areas, with the separator between
            ' names, then reuses the shared Str field for the result.
            Str = ""
            If ArrayOfMelkType.Count > 0 Then
                Dim j As Integer
                For j = 0 To ArrayOfMelkType.Count - 2
                    Str = Str & ArrayOfMelkType.Item(j).Name & RequireClass.Seperator.SeperatorForFormatMoney
                Next
                Str = Str & ArrayOfMelkType.Item(ArrayOfMelkType.Count - 1).Name
            End If
            TagItem.MelkType = Str

            TagItem.BedRooms = CDec(Trim(UltraMskBedRooms.Text))
            TagItem.Description = Trim(txtDesc.Text)
            TagItem.DateRahnEjare = (New RequireClass.ClassDateTime).miladi(Trim(txtDate.Text))
            TagItem.Infrastructure = CDec(Trim(UltraMskInfrastructure.Text))
            TagItem.PriceEjareMin = CDec(Trim(UltraMskPriceEjareMin.Text))
            TagItem.PriceEjareMax = CDec(Trim(UltraMskPriceEjareMax.Text))
            TagItem.PriceRahnMin = CDec(Trim(UltraMskPriceRahnMin.Text))
            TagItem.PriceRahnMax = CDec(Trim(UltraMskPriceRahnMax.Text))

            ' Picks the phone text. If only TelNumber1 is "123", Tel is "123". If both "123" and
            ' "456" are set, Tel is "123,456". If TelNumber1 is empty, Tel takes TelNumber2, which
            ' may itself be empty.
            If TagItem.Persons.TelNumber1 = "" Then
                TagItem.Tel = TagItem.Persons.TelNumber2

            ElseIf TagItem.Persons.TelNumber2 = "" Then
                TagItem.Tel = TagItem.Persons.TelNumber1

            ElseIf TagItem.Persons.TelNumber1 <> "" And TagItem.Persons.TelNumber2 <> "" Then
                TagItem.Tel = TagItem.Persons.TelNumber1 + "," + TagItem.Persons.TelNumber2

            End If


            ' Resets the order status to the fixed entry with Id "1" and its matching name text.
            TagItem.RahnEjareForOrderStatus.Id = "1"
            TagItem.RahnEjareForOrderStatus.Name = Trim("خريداري نشده")

            ' UserEditor is set to DBNull here, so the check below writes an empty editor column.
            TagItem.UserEditor = DBNull.Value

            ' The stored date is passed back through GetshamsiHistory for display, so the list
            ' shows it in the same form the user typed.
            Item.SubItems(1).Text = (New RequireClass.ClassDateTime).GetshamsiHistory(TagItem.DateRahnEjare)
            Item.SubItems(2).Text = TagItem.Persons.Name
            Item.SubItems(3).Text = TagItem.Persons.Family
            Item.SubItems(4).Text = TagItem.Mantaghe
            Item.SubItems(5).Text = TagItem.MelkType
            Item.SubItems(6).Text = TagItem.PriceEjareMin
            Item.SubItems(7).Text = TagItem.PriceEjareMax
            Item.SubItems(8).Text = TagItem.PriceRahnMin
            Item.SubItems(9).Text = TagItem.PriceRahnMax
            Item.SubItems(10).Text = TagItem.Infrastructure
            Item.SubItems(11).Text = TagItem.BedRooms
            Item.SubItems(12).Text = TagItem.Description
            Item.SubItems(13).Text = TagItem.Persons.TelNumber1
            Item.SubItems(14).Text = TagItem.Persons.TelNumber2
            Item.SubItems(15).Text = TagItem.Persons.Mobil
            Item.SubItems(16).Text = TagItem.Persons.FaxNumber
            Item.SubItems(17).Text = TagItem.Persons.Address
            Item.SubItems(18).Text = TagItem.RahnEjareForOrderStatus.Name

            If TagItem.UserEditor IsNot DBNull.Value Then
                Item.SubItems(19).Text = TagItem.UserEditor
            Else
                Item.SubItems(19).Text = ""
            End If


            ' Columns from index 20 on are facility columns. Each column's Tag, together with the
            ' record Id, is used to look up the facility detail text. This needs the item to have
            ' as many sub-items as the list has columns.
            For i As Integer = 20 To GetSetItem.ListView.Columns.Count - 1
                Item.SubItems(i).Text = (New RequireClass.FindItem).FindFacilityDetailsForRahnEjareForOrder(ConnStr, GetSetItem.ListView.Columns.Item(i).Tag, TagItem.Id)
            Next

            Return True
        Catch ex As Exception

            Return True
        End Try
    End Function


    ''' <summary>
    ''' Saves the main fields of record Id through UpdateRahnEjareForOrderFacilityHome. It returns
    ''' True after the call runs. It returns False after showing the error dialog if opening the
    ''' connection, converting a value or running the procedure fails.
    ''' </summary>
    Public Function EditDataStatic(ByVal Id As Decimal) As Boolean

        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection

        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cnn.Open()
            Cmd.CommandText = "UpdateRahnEjareForOrderFacilityHome"
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)

            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@BedRooms", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Infrastructure", SqlDbType.Real)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@DateRahnEjare", SqlDbType.DateTime)

            Cmd.Parameters.Add("@PriceEjareMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceEjareMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceRahnMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceRahnMax", SqlDbType.Decimal)


            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            ' Values are given as trimmed strings, and ADO.NET converts them to the declared SQL
            ' types when the command runs. Text that cannot be converted throws at ExecuteNonQuery
            ' and ends in the Catch.
            Cmd.Parameters.Item("@Id").Value = Trim(CStr(Id))
            ' The person id comes from the object stored in txtPersons.Tag, so a person must have
            ' been chosen before saving.
            Cmd.Parameters.Item("@IdPersons").Value = Trim(CStr(txtPersons.Tag.Id))
            Cmd.Parameters.Item("@BedRooms").Value = Trim(UltraMskBedRooms.Text)
            Cmd.Parameters.Item("@Infrastructure").Value = Trim(UltraMskInfrastructure.Text)
            Cmd.Parameters.Item("@Description").Value = Trim(txtDesc.Text)

            Cmd.Parameters.Item("@DateRahnEjare").Value = (New RequireClass.ClassDateTime).miladi(txtDate.Text)

            Cmd.Parameters.Item("@PriceEjareMin").Value = Trim(UltraMskPriceEjareMin.Text)
            Cmd.Parameters.Item("@PriceEjareMax").Value = Trim(UltraMskPriceEjareMax.Text)
            Cmd.Parameters.Item("@PriceRahnMin").Value = Trim(UltraMskPriceRahnMin.Text)
            Cmd.Parameters.Item("@PriceRahnMax").Value = Trim(UltraMskPriceRahnMax.Text)

            ' MDate is today's date as a short date string. SDate is then derived from that same
            ' value, so the two always describe the same day.
            Cmd.Parameters.Item("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters.Item("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(Cmd.Parameters.Item("@MDate").Value)
            Cmd.Parameters.Item("@UserName").Value = GetSetUserName

            Cmd.ExecuteNonQuery()
            EditDataStatic = True
            Cnn.Close()

        Catch ex As Exception

            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت ويرايش اطلاعات مربوط به متقاضي رهن و اجاره با شكست روبه رو گرديد.")
            EditDataStatic = False
        Finally
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If

        End Try

    End Function


    ''' <summary>
    ''' Removes the facility rows of one record through DeleteRahnEjareForOrderHome. It returns
    ''' False and shows an error dialog if the call fails.
    ''' </summary>
    Function DeleteDataDynamic(ByVal IdRahnEjareForOrderFacilityHome As Object) As Boolean

        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection

        Try

            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn

            Cmd.CommandText = "DeleteRahnEjareForOrderHome"
            Cnn.Open()

            Cmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Item("@IdRahnEjareForOrderFacilityHome").Value = IdRahnEjareForOrderFacilityHome
            Cmd.ExecuteNonQuery()
            DeleteDataDynamic = True

        Catch ex As Exception

            DeleteDataDynamic = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "حذف اطلاعات مربوط به امكانات براي خريد در به روز رساني با شكست مواجه گرديد.")

        Finally
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Inserts facility rows for one record. Its three parameters are added once, and their values
    ''' are overwritten before each ExecuteNonQuery. All inserts share one open connection, so if a
    ''' later insert fails, the rows already written stay in place.
    ''' </summary>
    Public Function EditDataDynamic(ByVal IdRahnEjareForOrderFacilityHome As Object) As Boolean

        Dim Lv As New ListView
        Dim RB As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection

        Try

            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn

            Cmd.CommandText = "InsertRahnEjareForOrderHome"
            Cnn.Open()
            Cmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)
            Dim i As Integer
            For i = 0 To ArryOfListView.Count - 1
                Lv = ArryOfListView(i)
                ' A list with checked items inserts one row per checked item, using that item's
                ' facility and detail ids. A list with nothing checked still inserts one row,
                ' using the facility in Lv.Tag.tag and the detail id that
                ' FindIdFacilityDetailsForKharidHome returns for it.
                If Lv.CheckedItems.Count > 0 Then
                    Dim j As Integer
                    For j = 0 To Lv.CheckedItems.Count - 1
                        Dim Ssi As RequireClass.SaveItem.PublicFacilityDetailsSaveItem = Lv.CheckedItems(j).Tag
                        Cmd.Parameters.Item("@IdRahnEjareForOrderFacilityHome").Value = Trim(CStr(IdRahnEjareForOrderFacilityHome))
                        Cmd.Parameters.Item("@IdFacility").Value = Trim(CStr(Ssi.Facility.Id))
                        Cmd.Parameters.Item("@IdFacilityDetails").Value = Trim(CStr(Ssi.Id))
                        Cmd.ExecuteNonQuery()
                    Next
                Else
                    Dim FacilityItem = Lv.Tag.tag
                    Cmd.Parameters.Item("@IdRahnEjareForOrderFacilityHome").Value = Trim(CStr(IdRahnEjareForOrderFacilityHome))
                    Cmd.Parameters.Item("@IdFacility").Value = Trim(CStr(FacilityItem.Id))
                    Cmd.Parameters.Item("@IdFacilityDetails").Value = Trim(CStr((New RequireClass.FindItem).FindIdFacilityDetailsForKharidHome(ConnStr, FacilityItem.Id)))
                    Cmd.ExecuteNonQuery()

                End If
            Next

            Dim k As Integer
            ' Each item of ListView1 inserts one row, whether checked or not. Its check state
            ' chooses the detail: checked looks up Name=1 and unchecked looks up Name=0. For
            ' example, a checked item whose Tag.Id is 5 gives the filter " ( IdFacility = '5')and
            ' (Name=1)".
            For k = 0 To ListView1.Items.Count - 1
                Cmd.Parameters.Item("@IdRahnEjareForOrderFacilityHome").Value = Trim(CStr(IdRahnEjareForOrderFacilityHome))
                Cmd.Parameters.Item("@IdFacility").Value = Trim(CStr(ListView1.Items(k).Tag.Id))
                If ListView1.Items.Item(k).Checked = True Then
                    StrSe = " ( IdFacility = '" & CDec(ListView1.Items(k).Tag.Id) & "')and (Name=1)"
                Else
                    StrSe = " ( IdFacility = '" & CDec(ListView1.Items(k).Tag.Id) & "')and (Name=0)"
                End If
                Dim DsFacilityDetails As DataSet = (New RequireClass.LoadClass.LoadDSTable.FillDs).FillDsFacilityDetails(ConnStr, "", StrSe, False)
                ' Takes the Id from the first row of the second table that FillDsFacilityDetails
                ' returns. If no detail matches, this throws and the method stops with the error
                ' dialog.
                Cmd.Parameters.Item("@IdFacilityDetails").Value = Trim(CStr(DsFacilityDetails.Tables(1).Rows(0).Item("Id")))
                Cmd.ExecuteNonQuery()
            Next

            EditDataDynamic = True
            Cnn.Close()

        Catch ex As Exception
            ''برای پر کردن جدول مربوط به امکانات ملک
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            EditDataDynamic = False

        Finally
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If

        End Try


    End Function

    ''' <summary>
    ''' Removes the area rows of one record through DeleteMantagheForRahnEjareForOrder. It returns
    ''' True on success, or False with an error dialog on failure. It follows the same connection
    ''' pattern as the other delete.
    ''' </summary>
    Public Function DeleteDataMantaghe(ByVal IdRahnEjareForOrderFacilityHome As Decimal) As Boolean

        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection

        Try

            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn

            Cmd.CommandText = "DeleteMantagheForRahnEjareForOrder"
            Cnn.Open()

            Cmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Item("@IdRahnEjareForOrderFacilityHome").Value = IdRahnEjareForOrderFacilityHome
            Cmd.ExecuteNonQuery()
            DeleteDataMantaghe = True

        Catch ex As Exception

            DeleteDataMantaghe = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "حذف اطلاعات مربوط به منطقه براي خريد در به روز رساني با شكست مواجه گرديد.")

        Finally
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If

        End Try

    End Function

End Class
