' Saves one request record and its linked street and property-type rows through stored procedures,
' then shows the new record as a row in the list view Lst. AddDataStatic inserts the main row from
' the form controls and puts the scalar the procedure returns into Result.Obj; AddDateMantaghe and
' AddDataMelkType take such an id and insert one link row per entry in ArrayOfMantaghe or
' ArrayOfMelkType. AddDirectItem builds a display object from that id, a person item and the same
' form fields and arrays. Database failures show an error box and return a result with Result
' False and ResultError True.
Imports RequireClass.Seperator
Imports DialogDescription
Imports DialogDescription.Show
Imports RequireClass
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports WinCreatorComponent

Partial Public Class FrmNewRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens one connection and builds one command whose two parameters are declared once, then
    ''' overwritten and executed for each street in ArrayOfMantaghe. An empty list runs no insert
    ''' but still returns success. If an insert fails, rows already inserted are not undone by this
    ''' method.
    ''' </summary>
    Function AddDateMantaghe(ByVal IdRahnEjareForOrderFacilityHome As DECIMAL) As PublicResultBackProfessional
        Dim i As Integer
        Dim Result As New PublicResultBackProfessional
        Dim SaveCommand As New SqlClient.SqlCommand
        Dim con As New SqlClient.SqlConnection
        Try

            con.ConnectionString = ConnStr
            SaveCommand.CommandType = CommandType.StoredProcedure
            SaveCommand.Connection = con
            con.Open()


            SaveCommand.CommandText = "InsertMantagheForRahnEjareForOrder"
            SaveCommand.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            SaveCommand.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            Dim SaveStreet As PublicStreetSaveItem

            For i = 0 To ArrayOfMantaghe.Count - 1
                SaveStreet = New PublicStreetSaveItem
                ' The object created on the line above is replaced at once by this cast. An item
                ' that is not a PublicStreetSaveItem throws here and ends up in the Catch.
                SaveStreet = CType(ArrayOfMantaghe.Item(i), PublicStreetSaveItem)
                ' Trim turns the decimal id into a string, and ADO.NET converts it back for the
                ' Decimal parameter at execution.
                SaveCommand.Parameters("@IdRahnEjareForOrderFacilityHome").Value = Trim(IdRahnEjareForOrderFacilityHome)
                SaveCommand.Parameters("@IdStreet").Value = SaveStreet.Id
                SaveCommand.ExecuteNonQuery()
            Next
            ' This is reached only when every insert in the loop has succeeded.
            Result.Result = True
            Result.ResultError = False
            con.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي متقاضي رهن و اجاره با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            ' The return value is assigned in Finally so both paths return Result. The close here
            ' covers an exception thrown after Open.
            AddDateMantaghe = Result
            If con.State = ConnectionState.Open Then con.Close()
        End Try
    End Function
    Function AddDataMelkType(ByVal IdRahnEjareForOrderFacilityHome As DECIMAL) As PublicResultBackProfessional
        Dim i As Integer
        Dim Result As New PublicResultBackProfessional
        Dim SaveCommand As New SqlClient.SqlCommand
        Dim con As New SqlClient.SqlConnection
        Try

            con.ConnectionString = ConnStr
            SaveCommand.CommandType = CommandType.StoredProcedure
            SaveCommand.Connection = con
            con.Open()

            SaveCommand.CommandText = "InsertMelkTypeForRahnEjareForOrder"
            SaveCommand.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            SaveCommand.Parameters.Add("@IdMelkType", SqlDbType.Decimal)
            Dim SaveMelkType As PublicMelkTypeSaveItem
            For i = 0 To ArrayOfMelkType.Count - 1
                SaveMelkType = New PublicMelkTypeSaveItem
                SaveMelkType = CType(ArrayOfMelkType.Item(i), PublicMelkTypeSaveItem)
                SaveCommand.Parameters("@IdRahnEjareForOrderFacilityHome").Value = Trim(IdRahnEjareForOrderFacilityHome)
                SaveCommand.Parameters("@IdMelkType").Value = SaveMelkType.Id
                SaveCommand.ExecuteNonQuery()
            Next
            Result.Result = True
            Result.ResultError = False
            con.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به نوع ملك براي متقاضي رهن و اجاره با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            AddDataMelkType = Result
            If con.State = ConnectionState.Open Then con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Collects the form values into one stored-procedure call. The first column of the first row
    ''' it returns is stored in Result.Obj for the caller to use as the record id.
    ''' </summary>
    Function AddDataStatic() As PublicResultBackProfessional
        Dim Result As New PublicResultBackProfessional
        Dim SaveCommand As New SqlClient.SqlCommand
        Dim con As New SqlClient.SqlConnection
        Try

            con.ConnectionString = ConnStr
            SaveCommand.CommandType = CommandType.StoredProcedure
            SaveCommand.Connection = con

            SaveCommand.CommandText = "InsertRahnEjareForOrderFacilityHome"
            SaveCommand.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            SaveCommand.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            SaveCommand.Parameters.Add("@Infrastructure", SqlDbType.Real)
            SaveCommand.Parameters.Add("@BedRooms", SqlDbType.Decimal)
            SaveCommand.Parameters.Add("@PriceEjareMin", SqlDbType.Decimal)
            SaveCommand.Parameters.Add("@PriceEjareMax", SqlDbType.Decimal)
            SaveCommand.Parameters.Add("@PriceRahnMin", SqlDbType.Real)
            SaveCommand.Parameters.Add("@PriceRahnMax", SqlDbType.Real)
            SaveCommand.Parameters.Add("@DateRahnEjare", SqlDbType.DateTime)
            SaveCommand.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            SaveCommand.Parameters.Add("@MDate", SqlDbType.DateTime)
            SaveCommand.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            SaveCommand.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            SaveCommand.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            ' A fixed status id of 9, which is the same status AddDirectItem shows on the new list
            ' row.
            SaveCommand.Parameters("@IdSaleStatus").Value = 9
            ' Reads Id through late binding from the object held in txtPersons.Tag. If no person
            ' was picked, this throws and the Catch handles it.
            SaveCommand.Parameters("@IdPersons").Value = Trim(txtPersons.Tag.Id)
            ' The masked texts are passed as strings and converted to Real or Decimal only when
            ' the command runs. Empty or non-numeric text therefore fails in ExecuteScalar and
            ' lands in the Catch.
            SaveCommand.Parameters("@Infrastructure").Value = Trim(UltraMskInfrastructure.Text)
            SaveCommand.Parameters("@BedRooms").Value = Trim(UltraMskBedRooms.Text)
            SaveCommand.Parameters("@PriceEjareMin").Value = Trim(UltraMskPriceEjareMin.Text)
            SaveCommand.Parameters("@PriceEjareMax").Value = Trim(UltraMskPriceEjareMax.Text)
            SaveCommand.Parameters("@PriceRahnMin").Value = Trim(UltraMskPriceRahnMin.Text)
            SaveCommand.Parameters("@PriceRahnMax").Value = Trim(UltraMskPriceRahnMax.Text)
            SaveCommand.Parameters("@DateRahnEjare").Value = New RequireClass.ClassDateTime().miladi(txtDate.Text)
            SaveCommand.Parameters("@Description").Value = Trim(txtDesc.Text)
            ' @SDate is derived from this @MDate value on the next line, so @MDate must be set
            ' first and the two stay consistent.
            SaveCommand.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            SaveCommand.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(SaveCommand.Parameters("@MDate").Value)
            SaveCommand.Parameters("@UserName").Value = GetSetUserName()
            ' A new record has no editor, so this is sent as database null.
            SaveCommand.Parameters("@UserEditor").Value = System.DBNull.Value
            con.Open()
            Result.Obj = SaveCommand.ExecuteScalar
            Result.Result = True
            Result.ResultError = False
            con.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به درخواست رهن و اجاره با شكست روبه رو گرديد.")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            AddDataStatic = Result
            If con.State = ConnectionState.Open Then con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Without a declared return type this returns Object holding True or False. Any exception
    ''' gives False without showing a message.
    ''' </summary>
    Function AddDirectItem(ByVal InsertRahnEjareForOrderHome As Object, ByVal Sv1 As RequireClass.SaveItem.PublicPersonsSaveItem)
        Try
            Dim Lvi As New ListViewItem
            Dim Save As New RequireClass.SaveItem.PublicRahnEjareForOrderFacilityHomeStaticSaveItem
            Save.Id = InsertRahnEjareForOrderHome
            Save.Persons.Id = Sv1.Id
            Save.Persons.Name = Sv1.Name
            Save.Persons.Family = Sv1.Family
            Save.Persons.FN_LN = Sv1.FN_LN
            Save.Persons.Address = Sv1.Address
            Save.Persons.TelNumber1 = Sv1.TelNumber1
            Save.Persons.TelNumber2 = Sv1.TelNumber2
            Save.Persons.FaxNumber = Sv1.FaxNumber
            Save.Persons.Mobil = Sv1.Mobil
            ' Str is reused as a scratch buffer and reset before each join.
            Str = ""
            If ArrayOfMantaghe.Count > 0 Then
                ' The loop stops at Count-2 and the last item is appended after it, so separators
                ' appear only between items. For three streets this gives a<sep>b<sep>c, and for
                ' one street the loop does not run.
                For m As Integer = 0 To ArrayOfMantaghe.Count - 2
                    ' Each street becomes five names joined by slashes, walking from
                    ' Bolvar.Mantaghe.Shahr.Ostan down to the item itself, read through late
                    ' binding.
                    Str = Str & ArrayOfMantaghe.Item(m).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe.Item(m).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe.Item(m).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe.Item(m).Bolvar.Name + "/" + ArrayOfMantaghe.Item(m).Name & Seperator.SeperatorForFormatMoney
                Next
                Str = Str & ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Name
            End If
            Save.Mantaghe = Str
            Str = ""
            If ArrayOfMelkType.Count > 0 Then
                For m As Integer = 0 To ArrayOfMelkType.Count - 2
                    Str = Str & ArrayOfMelkType.Item(m).Name & Seperator.SeperatorForFormatMoney
                Next
                Str = Str & ArrayOfMelkType.Item(ArrayOfMelkType.Count - 1).Name
            End If
            Save.MelkType = Str
            Save.BedRooms = Trim(UltraMskBedRooms.Text)
            Save.Description = Trim(txtDesc.Text)
            Save.Infrastructure = Trim(UltraMskInfrastructure.Text)
            Save.DateRahnEjare = New RequireClass.ClassDateTime().miladi(txtDate.Text)
            Save.PriceEjareMax = Trim(UltraMskPriceEjareMax.Text)
            Save.PriceEjareMin = Trim(UltraMskPriceEjareMin.Text)
            Save.PriceRahnMax = Trim(UltraMskPriceRahnMax.Text)
            Save.PriceRahnMin = Trim(UltraMskPriceRahnMin.Text)
            ' If only one number is filled, Tel takes that one; if both are filled, they are
            ' joined with a comma. For "111" and "" the result is "111". The third condition is
            ' always true by the time it is reached.
            If Save.Persons.TelNumber1 = "" Then
                Save.Tel = Save.Persons.TelNumber2
            ElseIf Save.Persons.TelNumber2 = "" Then
                Save.Tel = Save.Persons.TelNumber1
            ElseIf Not Save.Persons.TelNumber1 = "" And Not Save.Persons.TelNumber2 = "" Then
                Save.Tel = Save.Persons.TelNumber1 + "," + Save.Persons.TelNumber2
            End If
            Save.RahnEjareForOrderStatus.Id = 9
            Save.RahnEjareForOrderStatus.Name = Trim("رهن يا اجاره نشده")
            ' This is set to null so the UserEditor column below shows an empty cell.
            Save.UserEditor = System.DBNull.Value
            Lvi.Tag = Save
            ' The row number is zero-padded to its own digit count. For 9 existing rows, 10 has
            ' length 2, the format becomes {0:D2} and the text is "10", so no visible padding is
            ' added.
            Lvi.Text = String.Format("{0:D" & (Lst.Items.Count + 1).ToString.Length & "}", Lst.Items.Count + 1)
            Lvi.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(Save.DateRahnEjare))
            Lvi.SubItems.Add(Save.Persons.Name)
            Lvi.SubItems.Add(Save.Persons.Family)
            Lvi.SubItems.Add(Save.Mantaghe)
            Lvi.SubItems.Add(Save.MelkType)
            Lvi.SubItems.Add(Save.PriceEjareMin)
            Lvi.SubItems.Add(Save.PriceEjareMax)
            Lvi.SubItems.Add(Save.PriceRahnMin)
            Lvi.SubItems.Add(Save.PriceRahnMax)
            Lvi.SubItems.Add(Save.Infrastructure)
            Lvi.SubItems.Add(Save.BedRooms)
            Lvi.SubItems.Add(Save.Description)
            Lvi.SubItems.Add(Save.Persons.TelNumber1)
            Lvi.SubItems.Add(Save.Persons.TelNumber2)
            Lvi.SubItems.Add(Save.Persons.Mobil)
            Lvi.SubItems.Add(Save.Persons.FaxNumber)
            Lvi.SubItems.Add(Save.Persons.Address)
            Lvi.SubItems.Add(Save.RahnEjareForOrderStatus.Name)
            ' The else branch still adds a subitem so that later columns keep their positions.
            If Save.UserEditor IsNot System.DBNull.Value Then
                Lvi.SubItems.Add(Save.UserEditor)
            Else
                Lvi.SubItems.Add("")
            End If
            ' The text plus the 19 subitems above fill columns 0 to 19. Each remaining column's
            ' Tag, together with ConnStr and the new id, is passed to
            ' FindFacilityDetailsForRahnEjareForOrder, which makes one lookup per extra column.
            For c As Integer = 20 To Lst.Columns.Count - 1
                Lvi.SubItems.Add(New RequireClass.FindItem().FindFacilityDetailsForRahnEjareForOrder(ConnStr, Lst.Columns(c).Tag, Save.Id))
            Next
            ' Focuses the new row, scrolls it into view and colours it with the insert highlight
            ' colours.
            Lvi.StateImageIndex = 0
            Lst.Items.Add(Lvi)
            Lvi.Focused = True
            Lvi.EnsureVisible()
            Lvi.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lvi.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            AddDirectItem = True
        Catch ex As Exception
            AddDirectItem = False
        End Try
    End Function

    ''' <summary>
    ''' Runs the property-type picker and moves focus forward to the next tab stop only when the
    ''' picker has left a value in txtMelkType.Tag.
    ''' </summary>
    Private Sub BtnMelkType_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles BtnMelkType.Click
        ClickBtnMelkType()
        If txtMelkType.Tag IsNot Nothing Then SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
    ''' <summary>
    ''' Works like the property-type button, but with the street picker and txtMantaghe.Tag.
    ''' </summary>
    Private Sub BtnMantaghe_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
    ''' <summary>
    ''' Works the same way with the person picker, whose txtPersons.Tag is later read by
    ''' AddDataStatic.
    ''' </summary>
    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
    ''' <summary>
    ''' Leaves the clearing of the form fields to ClearData.
    ''' </summary>
    Private Sub BtnClear_Click(ByVal sender As System.Object, _
                     ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()
    End Sub
End Class
