' Edit-form methods that write a purchase request's related rows to SQL Server through stored
' procedures and then refresh the request's row in the form's list view. EditDataDynamic stores
' chosen facility details, and the Delete/Edit pairs for Mantaghe and MelkType remove and then
' re-insert area and property-type links keyed by the same IdKharidFacilityHome. Every database
' method opens its own connection, returns True only when all its commands ran, and on an
' exception shows an error dialog and returns False. UpdateDirectItem reads the same
' ArrayOfMantaghe and ArrayOfMelkType collections and the form's input controls to rebuild the
' list item's text. The button handlers at the end run a selection routine and move focus on once
' a choice is made.
Imports RequireClass
Imports System.Data.SqlClient
Imports DialogDescription

Partial Public Class FrmEditKharid
    Inherits System.Windows.Forms.Form

#Region "EditData"

    ''' <summary>
    ''' Inserts one InsertKharidHome row per facility choice, in two passes: first over the list
    ''' views in ArryOfListView, then over ListView1. The parameter is untyped, and each value is
    ''' passed through Trim, so the Decimal parameters receive strings. Each ExecuteNonQuery runs on
    ''' its own with no transaction here, so rows inserted before an exception stay in the database
    ''' while the method returns False.
    ''' </summary>
    Public Function EditDataDynamic(ByVal IdKharidFacilityHome) As Boolean
        Dim Lstv As New ListView
        Dim ResultEdit As New ResultBack.PublicResultBackProfessional
        Dim Sv2 As SaveItem.PublicFacilityDetailsSaveItem
        Dim complate As Boolean
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Dim Item As Object
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cm.CommandText = "InsertKharidHome"
            cn.Open()
            ' The three parameters are added once and only their values are overwritten for each
            ' row, so the command object is reused for the whole loop.
            cm.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            cm.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            cm.Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)
            For u As Integer = 0 To ArryOfListView.Count - 1
                Lstv = ArryOfListView(u)
                ' A list view with checked items gives one row per checked item: the item's Tag
                ' holds the detail, and its Facility.Id supplies the facility.
                If (Lstv.CheckedItems.Count > 0) Then
                    For Y As Integer = 0 To Lstv.CheckedItems.Count - 1
                        Sv2 = Lstv.CheckedItems(Y).Tag
                        cm.Parameters("@IdKharidFacilityHome").Value = Trim(IdKharidFacilityHome)
                        cm.Parameters("@IdFacility").Value = Trim(Sv2.Facility.Id)

                        cm.Parameters("@IdFacilityDetails").Value = Trim(Sv2.Id)
                        cm.ExecuteNonQuery()
                    Next
                Else ' check kardan vizhegy yek groh

                    ' With nothing checked, the list view's own Tag is followed to an object whose
                    ' Id is the facility. The detail id is then looked up from the database, so
                    ' the group still gets exactly one row.
                    Item = Lstv.Tag.Tag
                    cm.Parameters("@IdKharidFacilityHome").Value = Trim(IdKharidFacilityHome)
                    cm.Parameters("@IdFacility").Value = Trim(Item.Id)
                    cm.Parameters("@IdFacilityDetails").Value = Trim(New FindItem().FindIdFacilityDetailsForKharidHome(ConnStr, Item.Id))
                    cm.ExecuteNonQuery()
                End If
            Next

            ' Every ListView1 item gives a row, whether checked or not. The checked state only
            ' picks which detail row to use: the filter asks for Name=1 when checked and Name=0
            ' when unchecked.
            For I As Integer = 0 To ListView1.Items.Count - 1
                cm.Parameters("@IdKharidFacilityHome").Value = Trim(IdKharidFacilityHome)
                cm.Parameters("@IdFacility").Value = Trim(ListView1.Items(I).Tag.Id)
                If ListView1.Items(I).Checked Then
                    StrSe = " ( IdFacility = '" & ListView1.Items(I).Tag.Id & "')and (Name=1)"
                Else
                    StrSe = " ( IdFacility = '" & ListView1.Items(I).Tag.Id & "')and (Name=0)"
                End If
                Dim Load11 As New LoadClass.LoadDSTable.FillDs

                ' The detail id is read from the first row of the second table returned by
                ' FillDsFacilityDetails. If that table has no rows, the access throws and the
                ' Catch block returns False.
                cm.Parameters("@IdFacilityDetails").Value = Trim(Load11.FillDsFacilityDetails(ConnStr, "", StrSe, False).Tables(1).Rows(0).Item("Id"))
                cm.ExecuteNonQuery()
            Next
            complate = True
            cn.Close()
        Catch ex As Exception
            ' Shows the exception text together with a fixed explanatory message from this method.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش ملك با موفقيت صورت پذيرفت اما ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            complate = False
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
        Return complate
    End Function

    ''' <summary>
    ''' Removes, through the DeleteMantagheForKharid procedure, the area rows stored for this
    ''' purchase id. It returns False and shows an error dialog if the procedure fails.
    ''' </summary>
    Function DeleteDataMantaghe(ByVal IdKharidFacilityHome As Decimal) As Boolean
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cm.CommandText = "DeleteMantagheForKharid"
            cn.Open()
            cm.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            cm.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome
            cm.ExecuteNonQuery()
            DeleteDataMantaghe = True
        Catch ex As Exception
            DeleteDataMantaghe = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "حذف اطلاعات مربوط به منطقه براي خريد در به روز رساني با شكست مواجه گرديد.")
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts one InsertMantagheForKharid row for each street item in ArrayOfMantaghe, linking its
    ''' Id to the purchase id. An empty collection inserts nothing and still returns True.
    ''' </summary>
    Public Function EditDataMantaghe(ByVal IdKharidFacilityHome As Decimal) As Boolean
        Dim ResultEdit As New ResultBack.PublicResultBackProfessional
        Dim sv2 As SaveItem.PublicStreetSaveItem
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cn.Open()
            cm.CommandText = "InsertMantagheForKharid"
            cm.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            cm.Parameters.Add("@IdStreet", SqlDbType.Decimal)

            For U As Integer = 0 To ArrayOfMantaghe.Count - 1
                ' The new item created here is replaced at once by the collection element, so only
                ' the element's Id is used.
                sv2 = New SaveItem.PublicStreetSaveItem
                sv2 = ArrayOfMantaghe(U)
                cm.Parameters("@IdKharidFacilityHome").Value = Trim(IdKharidFacilityHome)
                cm.Parameters("@IdStreet").Value = sv2.Id
                cm.ExecuteNonQuery()
            Next
            EditDataMantaghe = True
            cn.Close()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي خريد ملك با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            EditDataMantaghe = False
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Removes, through DeleteMelkTypeForKharid, the property-type rows stored for this purchase
    ''' id. It returns False with an error dialog on failure.
    ''' </summary>
    Function DeleteDataMelkType(ByVal IdKharidFacilityHome As Decimal) As Boolean
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cm.CommandText = "DeleteMelkTypeForKharid"
            cn.Open()
            cm.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            cm.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome
            cm.ExecuteNonQuery()
            DeleteDataMelkType = True
        Catch ex As Exception

            DeleteDataMelkType = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "حذف اطلاعات مربوط به نوع ملك براي خريد در به روز رساني با شكست مواجه گرديد.")
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Inserts one InsertMelkTypeForKharid row per element of ArrayOfMelkType, using the same
    ''' reused-parameter loop as EditDataMantaghe. An empty collection inserts nothing and returns
    ''' True.
    ''' </summary>
    Public Function EditDataMelkType(ByVal IdKharidFacilityHome As Decimal) As Boolean
        Dim ResultEdit As New ResultBack.PublicResultBackProfessional
        Dim Sv2 As SaveItem.PublicMelkTypeSaveItem
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cn.Open()
            cm.CommandText = "InsertMelkTypeForKharid"
            cm.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            cm.Parameters.Add("@IdMelkType", SqlDbType.Decimal)

            For U As Integer = 0 To ArrayOfMelkType.Count - 1
                Sv2 = New SaveItem.PublicMelkTypeSaveItem
                Sv2 = ArrayOfMelkType(U)
                cm.Parameters("@IdKharidFacilityHome").Value = Trim(IdKharidFacilityHome)
                cm.Parameters("@IdMelkType").Value = Sv2.Id
                cm.ExecuteNonQuery()
            Next
            EditDataMelkType = True
            cn.Close()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به نوع ملك براي خريد ملك با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            EditDataMelkType = False
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Function

#End Region

#Region "UpdateListItem"

    ''' <summary>
    ''' Updates the purchase object held in the list item's Tag from the chosen person and the
    ''' form's controls, then rewrites the visible sub-item texts from it. Any exception returns
    ''' False without a dialog.
    ''' </summary>
    Public Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As SaveItem.PublicPersonsSaveItem) As Boolean
        Dim _KharidSave As SaveItem.PublicKharidFacilityHomeStaticSaveItem
        Try
            _KharidSave = Item.Tag
            _KharidSave.Persons.Id = Sv1.Id
            _KharidSave.Persons.Name = Sv1.Name
            _KharidSave.Persons.Family = Sv1.Family
            _KharidSave.Persons.FN_LN = Sv1.FN_LN
            _KharidSave.Persons.Address = Sv1.Address
            _KharidSave.Persons.TelNumber1 = Sv1.TelNumber1
            _KharidSave.Persons.TelNumber2 = Sv1.TelNumber2
            _KharidSave.Persons.FaxNumber = Sv1.FaxNumber
            ' Each area becomes an Ostan/Shahr/Mantaghe/Bolvar/Name path. The loop stops one short
            ' of the end so the separator goes only between entries: with two areas A and B the
            ' result is pathA, separator, pathB. With no areas the text stays empty.
            Str = ""
            If ArrayOfMantaghe.Count > 0 Then
                For j As Integer = 0 To ArrayOfMantaghe.Count - 2
                    Str = Str & ArrayOfMantaghe(j).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(j).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(j).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(j).Bolvar.Name + "/" + ArrayOfMantaghe(j).Name & Seperator.SeperatorForFormatMoney
                Next
                Str = Str & ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name
            End If
            _KharidSave.Mantaghe = Str

            ' Property-type names are joined the same way: for the names X, Y and Z the result is
            ' X, separator, Y, separator, Z.
            Str = ""
            If ArrayOfMelkType.Count > 0 Then
                For i As Integer = 0 To ArrayOfMelkType.Count - 2
                    Str = Str & ArrayOfMelkType(i).Name & Seperator.SeperatorForFormatMoney
                Next
                Str = Str & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Name
            End If
            _KharidSave.MelkType = Str
            _KharidSave.BedRooms = Trim(UltraMskBedRooms.Text)
            _KharidSave.Desc = Trim(txtDesc.Text)
            _KharidSave.InfrastructureMin = Trim(UltraMskInfrastructureMin.Text)
            _KharidSave.InfrastructureMax = Trim(UltraMskInfrastructureMax.Text)
            _KharidSave.PriceMin = Trim(UltraMskPriceMin.Text)
            _KharidSave.PriceMax = Trim(UltraMskPriceMax.Text)
            ' The typed date is converted with miladi for storage, and GetshamsiHistory converts
            ' it back for display in column 1.
            _KharidSave.DateKharid = New ClassDateTime().miladi(Trim(txtDate.Text))
            ' The phone text keeps whichever number is present. When TelNumber1 is empty,
            ' TelNumber2 is taken, even if it is empty too. When both are filled, for example 111
            ' and 222, the result is "111,222".
            If _KharidSave.Persons.TelNumber1 = "" Then
                _KharidSave.Tel = _KharidSave.Persons.TelNumber2
            ElseIf _KharidSave.Persons.TelNumber2 = "" Then
                _KharidSave.Tel = _KharidSave.Persons.TelNumber1
            ElseIf _KharidSave.Persons.TelNumber1 <> "" And _KharidSave.Persons.TelNumber2 <> "" Then
                _KharidSave.Tel = _KharidSave.Persons.TelNumber1 + "," + _KharidSave.Persons.TelNumber2
            End If


            ' An edited request is reset to status id "1" with its fixed name, and its editor is
            ' cleared to DBNull.
            _KharidSave.KharidStatus.Id = "1"
            _KharidSave.KharidStatus.Name = Trim("خريداري نشده")
            _KharidSave.UserEditor = DBNull.Value

            ' Sub-items 1 to 18 follow a fixed column order, so any change to the list view's
            ' columns must be matched here.
            Item.SubItems(1).Text = New ClassDateTime().GetshamsiHistory(_KharidSave.DateKharid)
            Item.SubItems(2).Text = _KharidSave.Persons.Name
            Item.SubItems(3).Text = _KharidSave.Persons.Family
            Item.SubItems(4).Text = _KharidSave.Mantaghe
            Item.SubItems(5).Text = _KharidSave.MelkType
            Item.SubItems(6).Text = _KharidSave.PriceMin
            Item.SubItems(7).Text = _KharidSave.PriceMax
            Item.SubItems(8).Text = _KharidSave.InfrastructureMin
            Item.SubItems(9).Text = _KharidSave.InfrastructureMax
            Item.SubItems(10).Text = _KharidSave.BedRooms
            Item.SubItems(11).Text = _KharidSave.Desc
            Item.SubItems(12).Text = _KharidSave.Persons.TelNumber1
            Item.SubItems(13).Text = _KharidSave.Persons.TelNumber2
            Item.SubItems(14).Text = _KharidSave.Persons.Mobil
            Item.SubItems(15).Text = _KharidSave.Persons.FaxNumber
            Item.SubItems(16).Text = _KharidSave.Persons.Address
            Item.SubItems(17).Text = _KharidSave.KharidStatus.Name
            ' Column 18 shows the editor name only when one is set; the DBNull set just above
            ' makes it blank here.
            If _KharidSave.UserEditor IsNot DBNull.Value Then
                Item.SubItems(18).Text = _KharidSave.UserEditor
            Else
                Item.SubItems(18).Text = ""
            End If

            ' Columns from index 20 onward are facility columns: each column's Tag identifies a
            ' facility, and its detail for this purchase is fetched from the database one call per
            ' column.
            For I As Integer = 20 To Lst.Columns.Count - 1
                Item.SubItems(I).Text = New FindItem().FindFacilityDetailsForKharid(ConnStr, GetSetItem.ListView.Columns(I).Tag, _KharidSave.Id)
            Next
            UpdateDirectItem = True
        Catch ex As Exception
            UpdateDirectItem = False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Runs the property-type selection. Only when a choice has set txtMelkType.Tag does focus move
    ''' to the next tab stop, wrapping around at the end.
    ''' </summary>
    Private Sub BtnMelkType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnMelkType.Click
        Me.ClickBtnMelkType()
        If txtMelkType.Tag IsNot Nothing Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Same pattern as the property-type button, for area selection: focus moves on only when
    ''' txtMantaghe.Tag is set.
    ''' </summary>
    Private Sub BtnMantaghe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        Me.ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Same pattern for choosing the person: focus advances only after txtPersons.Tag is set.
    ''' </summary>
    Private Sub BtnPersonsProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        Me.ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub BtnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        Me.ClearData()
    End Sub

End Class
