' A five-step wizard records a commission payment received from a person against one of that
' person's transaction documents. The steps are choosing a cashier, then a person, then a
' document, then entering the date, amount and description, and finally viewing a summary. Each
' picker stores its chosen save item in the Tag of txtIdCash, txtPerson or txtSanad, and later
' steps and the save read those Tags, so the selections must be made in that order. On acceptance,
' BtnAccept_Click checks the closing date and the document's state, AddData runs a stored
' procedure, and AddDirectItem appends a matching row to the ListView supplied through GetSetLst.
' The Navigation field records which group box is showing and drives both Next and Back.
Imports RequireClass.error_
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports RequireClass.LoadClass
Imports System.Data.SqlClient

Public Class FrmNewDaryaftKomisiyoun

    ''' <summary>
    ''' Filled from configuration in the Load handler; every database call on this form reads it, so
    ''' none of them can work before Load has run.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSe As String = ""
    ''' <summary>
    ''' Current wizard step. BtnNext_Click and BtnBack_Click switch on it to decide which group
    ''' boxes to show and which buttons to enable.
    ''' </summary>
    Private Navigation As NumberingGroup = NumberingGroup.One
    Private IdSanad As Object
    ''' <summary>
    ''' Set in ClickBtnSanad from a lookup on the chosen document and person. BtnAccept_Click passes
    ''' it to the deleted-or-being-edited check. ClearData resets it to 0.
    ''' </summary>
    Private IdForSearchSanad As Decimal = 0

    ''' <summary>
    ''' ListView owned by the caller. AddDirectItem appends to it, so it must be assigned through
    ''' GetSetLst before a save; if it is Nothing, the Lst.Items access throws inside
    ''' AddDirectItem's Try and the method returns False.
    ''' </summary>
    Private Lst As ListView

    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Me.Lst = value
        End Set
    End Property

    Private UserName As String = ""
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Stored trimmed; the value is passed to the pickers and sent to the stored procedure
            ' as @UserName.
            Me.UserName = Trim(value)
        End Set
    End Property

    Private NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            ' Stored trimmed; used as the period id for the pickers, for the period check in
            ' ValidationMainData and as @IdSal.
            Me.NewSalId = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Reads the connection string before anything else. It then sets txtDate to today's Shamsi
    ''' date before ClearData runs; ClearData does not touch txtDate, so the default date survives.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value

        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(DateTime.Now.ToShortDateString)
        Me.ClearData()
        txtIdCash.Focus()
    End Sub

    ''' <summary>
    ''' Drops the three chosen save items. The Next-button checks, the validation and AddData all
    ''' read these Tags, so this call is paired with ClearData whenever the wizard restarts.
    ''' </summary>
    Private Sub ClearTag()
        txtIdCash.Tag = Nothing
        txtPerson.Tag = Nothing
        txtSanad.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Resets the visible inputs and the amount fields to 0, and IdForSearchSanad to 0. It leaves
    ''' the Tags and txtDate as they are.
    ''' </summary>
    Private Sub ClearData()
        txtIdCash.Clear()
        txtPerson.Clear()
        txtPersonFax.Clear()
        txtPersonMobil.Clear()
        TxtPersonPhone.Clear()
        TxtAddressPerson.Clear()

        txtSanad.Clear()
        UltraMskPriceKol.Text = 0
        txtDesc.Clear()
        TxtDes.Clear()

        UltraMskPriceKomisionDaryaft.Text = 0
        UltraMskPriceKomisiyoun.Text = 0
        UltraMskPriceKomisiyounMande.Text = 0
        txtIdForosh.Clear()
        IdForSearchSanad = 0
    End Sub

    ''' <summary>
    ''' Builds the InsertDaryaftKomisiyoun call entirely from the form's fields and Tags. It returns
    ''' a result with Obj set to the new document id on success, or Obj = Nothing with ResultError =
    ''' True on failure. The Finally block is what assigns the return value on both paths.
    ''' </summary>
    Public Function AddData(ByVal sv0 As PublicCashierSaveItem, ByVal sv1 As PublicPersonsSaveItem) As PublicResultBackProfessional
        ' txtSanad.Tag must hold the document chosen in ClickBtnSanad. If it is Nothing, the first
        ' property access below throws and the Catch path reports the failure.
        Dim SvPublicSanad_Moameleh As PublicSanad_MoameleSaveItem = txtSanad.Tag
        Dim Result As New PublicResultBackProfessional
        Dim cmd As New SqlCommand
        Dim Connection As New SqlConnection
        Try
            Connection.ConnectionString = ConnStr

            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Connection
            cmd.CommandText = "InsertDaryaftKomisiyoun"

            cmd.Parameters.Add("@DateSabt", SqlDbType.DateTime)
            cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            cmd.Parameters.Add("@PriceDaryafti", SqlDbType.Decimal)

            cmd.Parameters.Add("@IdSabteMelk", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdSabteChangeMelk", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdSabtePhone", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdSabteVam", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdSabteSarGhofli", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdSabtePishForoosh", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdSabteRahnEjare", SqlDbType.Decimal)

            cmd.Parameters.Add("@IdHazine", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdCashier", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdKarshenas", SqlDbType.Decimal)

            cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdPersonForoshandeMoein", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdPersonKharidarMoein", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdPersonKarshenasMoein", SqlDbType.Decimal)

            cmd.Parameters.Add("@IdSal", SqlDbType.VarChar, 50)
            cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            cmd.Parameters.Add("@IdOperation", SqlDbType.Decimal)

            ' Output parameter that carries back the id of the inserted document. It is read after
            ' ExecuteNonQuery.
            Dim Param3 As New SqlParameter
            Param3.Direction = ParameterDirection.Output
            Param3.ParameterName = "@IdSanadOut"
            Param3.DbType = DbType.Decimal
            cmd.Parameters.Add(Param3)

            ' The user enters a Shamsi date; miladi converts it to a Gregorian DateTime for
            ' @DateSabt.
            cmd.Parameters("@DateSabt").Value = New RequireClass.ClassDateTime().miladi(txtDate.Text)
            cmd.Parameters("@Description").Value = Trim(txtDesc.Text)
            cmd.Parameters("@PriceDaryafti").Value = Trim(UltraMskPriceKol.Text)

            ' Each transaction-kind id works the same way: 0 means the document is not of that
            ' kind and is sent as NULL, and any other value is sent as is. For example, a document
            ' with IdSabteVam = 0 and IdSabtePhone nonzero sends NULL for @IdSabteVam and the
            ' phone id for @IdSabtePhone.
            If Not Trim(SvPublicSanad_Moameleh.IdSabteMelk) = 0 Then
                cmd.Parameters("@IdSabteMelk").Value = Trim(SvPublicSanad_Moameleh.IdSabteMelk)
            Else
                cmd.Parameters("@IdSabteMelk").Value = DBNull.Value
            End If

            If Not Trim(SvPublicSanad_Moameleh.IdSabteChangeMelk) = 0 Then
                cmd.Parameters("@IdSabteChangeMelk").Value = Trim(SvPublicSanad_Moameleh.IdSabteChangeMelk)
            Else
                cmd.Parameters("@IdSabteChangeMelk").Value = DBNull.Value
            End If

            If Not Trim(SvPublicSanad_Moameleh.IdSabtePhone) = 0 Then
                cmd.Parameters("@IdSabtePhone").Value = Trim(SvPublicSanad_Moameleh.IdSabtePhone)
            Else
                cmd.Parameters("@IdSabtePhone").Value = DBNull.Value
            End If

            If Not SvPublicSanad_Moameleh.IdSabteVam = 0 Then
                cmd.Parameters("@IdSabteVam").Value = Trim(SvPublicSanad_Moameleh.IdSabteVam)
            Else
                cmd.Parameters("@IdSabteVam").Value = DBNull.Value
            End If

            If Not (Trim(SvPublicSanad_Moameleh.IdSabteSarGhofli) = 0) Then
                cmd.Parameters("@IdSabteSarGhofli").Value = Trim(SvPublicSanad_Moameleh.IdSabteSarGhofli)
            Else
                cmd.Parameters("@IdSabteSarGhofli").Value = DBNull.Value
            End If

            If Not Trim(SvPublicSanad_Moameleh.IdSabtePishForoosh) = 0 Then
                cmd.Parameters("@IdSabtePishForoosh").Value = Trim(SvPublicSanad_Moameleh.IdSabtePishForoosh)
            Else
                cmd.Parameters("@IdSabtePishForoosh").Value = DBNull.Value
            End If


            If Not Trim(SvPublicSanad_Moameleh.IdSabteRahnEjare) = 0 Then
                cmd.Parameters("@IdSabteRahnEjare").Value = Trim(SvPublicSanad_Moameleh.IdSabteRahnEjare)
            Else
                cmd.Parameters("@IdSabteRahnEjare").Value = DBNull.Value
            End If

            ' For this receipt, the expense, expert and the three Moein person columns are always
            ' sent as NULL. Only the cashier and the paying person are filled.
            cmd.Parameters("@IdHazine").Value = DBNull.Value
            ' Late-bound access to Id on the chosen cashier's save item; this throws if no cashier
            ' was picked.
            cmd.Parameters("@IdCashier").Value = txtIdCash.Tag.Id
            cmd.Parameters("@IdKarshenas").Value = DBNull.Value

            cmd.Parameters("@IdPersons").Value = txtPerson.Tag.Id
            cmd.Parameters("@IdPersonForoshandeMoein").Value = DBNull.Value
            cmd.Parameters("@IdPersonKharidarMoein").Value = DBNull.Value
            cmd.Parameters("@IdPersonKarshenasMoein").Value = DBNull.Value

            cmd.Parameters("@IdSal").Value = GetSetNewSalId
            ' @MDate and @SDate record the day of entry, in Gregorian and Shamsi form. They are
            ' separate from @DateSabt, which is the receipt date the user chose.
            cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(cmd.Parameters("@MDate").Value)
            cmd.Parameters("@UserName").Value = GetSetUserName
            cmd.Parameters("@UserEditor").Value = DBNull.Value
            ' The operation id comes from entry 7 of the shared ArrOfOperationSoftWare table.
            cmd.Parameters("@IdOperation").Value = RequireClass.OperationSoftWare.ArrOfOperationSoftWare(7).Id
            cmd.Parameters("@IdSanadOut").Value = 0


            Connection.Open()
            cmd.ExecuteNonQuery()

            ' The output value is kept in IdSanad as well as returned in Result.Obj, because
            ' AddDirectItem reads the field.
            IdSanad = cmd.Parameters("@IdSanadOut").Value
            Result.Obj = IdSanad
            Result.Result = True
            Result.ResultError = False

            Connection.Close()

        Catch ex As Exception
            ' The message is shown here, so callers only check Result.Result and
            ' Result.ResultError. Finally closes the connection only if it is still open.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به ثبت كميسيون با شكست روبه رو گرديد.")

            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            AddData = Result

            If Connection.State = ConnectionState.Open Then Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds the display row from the form's current fields and Tags rather than rereading the
    ''' database. It must therefore run after a successful AddData and before ClearData/ClearTag. It
    ''' returns a boxed Boolean, and any exception gives False.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal Sv0 As PublicCashierSaveItem, ByVal Sv1 As PublicPersonsSaveItem)
        Try
            Dim NewItem As New ListViewItem
            Dim SvDaryaftKomisiyoun As New PublicDaryaftKomisiyounSaveItem

            ' The row's Id comes from the IdSanad field set by AddData, not from the Id argument.
            SvDaryaftKomisiyoun.Id = IdSanad
            SvDaryaftKomisiyoun.Cashier.Id = Sv0.Id
            SvDaryaftKomisiyoun.Cashier.FN_LN = Sv0.FN_LN

            SvDaryaftKomisiyoun.Persons.Id = Sv1.Id
            SvDaryaftKomisiyoun.Persons.FN_LN = Sv1.FN_LN
            SvDaryaftKomisiyoun.Persons.TelNumber1 = Sv1.TelNumber1
            SvDaryaftKomisiyoun.Persons.TelNumber2 = Sv1.TelNumber2
            SvDaryaftKomisiyoun.Persons.FaxNumber = Sv1.FaxNumber
            SvDaryaftKomisiyoun.Persons.Mobil = Sv1.Mobil
            SvDaryaftKomisiyoun.Persons.Address = Sv1.Address


            ' Phone column rule: if TelNumber1 is empty, TelNumber2 is used (even if it is also
            ' empty). Otherwise, if TelNumber2 is empty, TelNumber1 is used; otherwise both are
            ' joined with a comma. For example, "111" and "222" give "111,222".
            If SvDaryaftKomisiyoun.Persons.TelNumber1 = "" Then
                SvDaryaftKomisiyoun.TelPersons = SvDaryaftKomisiyoun.Persons.TelNumber2

            ElseIf SvDaryaftKomisiyoun.Persons.TelNumber2 = "" Then
                SvDaryaftKomisiyoun.TelPersons = SvDaryaftKomisiyoun.Persons.TelNumber1

            ElseIf SvDaryaftKomisiyoun.Persons.TelNumber1 <> "" And SvDaryaftKomisiyoun.Persons.TelNumber2 <> "" Then
                SvDaryaftKomisiyoun.TelPersons = SvDaryaftKomisiyoun.Persons.TelNumber1 + "," + SvDaryaftKomisiyoun.Persons.TelNumber2

            End If

            SvDaryaftKomisiyoun.DateSabt = New RequireClass.ClassDateTime().miladi(Trim(txtDate.Text))
            SvDaryaftKomisiyoun.Description = Trim(txtDesc.Text)
            SvDaryaftKomisiyoun.PriceDaryafti = Trim(UltraMskPriceKol.Text)

            ' Each kind id is copied unless its trimmed text equals "Null", in which case 0 is
            ' stored. That 0 is what the kind checks below treat as "not this kind".
            If Not (Trim(txtSanad.Tag.IdSabteMelk) = "Null") Then
                SvDaryaftKomisiyoun.IdSabteMelk = txtSanad.Tag.IdSabteMelk
            Else
                SvDaryaftKomisiyoun.IdSabteMelk = 0
            End If

            If Not (Trim(txtSanad.Tag.IdSabteChangeMelk) = "Null") Then
                SvDaryaftKomisiyoun.IdSabteChangeMelk = txtSanad.Tag.IdSabteChangeMelk
            Else
                SvDaryaftKomisiyoun.IdSabteChangeMelk = 0
            End If

            If Not (Trim(txtSanad.Tag.IdSabtePhone) = "Null") Then
                SvDaryaftKomisiyoun.IdSabtePhone = txtSanad.Tag.IdSabtePhone
            Else
                SvDaryaftKomisiyoun.IdSabtePhone = 0
            End If

            If Not (Trim(txtSanad.Tag.IdSabteVam) = "Null") Then
                SvDaryaftKomisiyoun.IdSabteVam = txtSanad.Tag.IdSabteVam
            Else
                SvDaryaftKomisiyoun.IdSabteVam = 0
            End If

            If Not (Trim(txtSanad.Tag.IdSabteSarGhofli) = "Null") Then
                SvDaryaftKomisiyoun.IdSabteSarGhofli = txtSanad.Tag.IdSabteSarGhofli
            Else
                SvDaryaftKomisiyoun.IdSabteSarGhofli = 0
            End If

            If Not (Trim(txtSanad.Tag.IdSabtePishForoosh) = "Null") Then
                SvDaryaftKomisiyoun.IdSabtePishForoosh = txtSanad.Tag.IdSabtePishForoosh
            Else
                SvDaryaftKomisiyoun.IdSabtePishForoosh = 0
            End If

            If Not (Trim(txtSanad.Tag.IdSabteRahnEjare) = "Null") Then
                SvDaryaftKomisiyoun.IdSabteRahnEjare = txtSanad.Tag.IdSabteRahnEjare
            Else
                SvDaryaftKomisiyoun.IdSabteRahnEjare = 0
            End If

            ' The transaction label and MoameleId are chosen by testing the kinds in a fixed
            ' order, so when more than one id is nonzero the last match wins. For example, nonzero
            ' IdSabteMelk and IdSabteVam together yield the loan label and IdSabteVam. If every id
            ' is 0, MoameleType stays at its default.
            If Not SvDaryaftKomisiyoun.IdSabteMelk = 0 Then
                SvDaryaftKomisiyoun.MoameleType = "فروش ملك"
                SvDaryaftKomisiyoun.MoameleId = SvDaryaftKomisiyoun.IdSabteMelk
            End If

            If Not SvDaryaftKomisiyoun.IdSabteChangeMelk = 0 Then
                SvDaryaftKomisiyoun.MoameleType = "تعويض ملك"
                SvDaryaftKomisiyoun.MoameleId = SvDaryaftKomisiyoun.IdSabteChangeMelk
            End If

            If Not SvDaryaftKomisiyoun.IdSabtePhone = 0 Then
                SvDaryaftKomisiyoun.MoameleType = "فروش تلفن"
                SvDaryaftKomisiyoun.MoameleId = SvDaryaftKomisiyoun.IdSabtePhone
            End If

            If Not SvDaryaftKomisiyoun.IdSabteVam = 0 Then
                SvDaryaftKomisiyoun.MoameleType = "فروش وام"
                SvDaryaftKomisiyoun.MoameleId = SvDaryaftKomisiyoun.IdSabteVam
            End If

            If Not SvDaryaftKomisiyoun.IdSabteSarGhofli = 0 Then
                SvDaryaftKomisiyoun.MoameleType = "فروش سرقفلي"
                SvDaryaftKomisiyoun.MoameleId = SvDaryaftKomisiyoun.IdSabteSarGhofli
            End If

            If Not SvDaryaftKomisiyoun.IdSabtePishForoosh = 0 Then
                SvDaryaftKomisiyoun.MoameleType = "پيش فروش"
                SvDaryaftKomisiyoun.MoameleId = SvDaryaftKomisiyoun.IdSabtePishForoosh
            End If

            If Not SvDaryaftKomisiyoun.IdSabteRahnEjare = 0 Then
                SvDaryaftKomisiyoun.MoameleType = "رهن و اجاره"
                SvDaryaftKomisiyoun.MoameleId = SvDaryaftKomisiyoun.IdSabteRahnEjare
            End If

            ' Replaces the Cashier object with the chosen save item itself, so the Id and FN_LN
            ' copied from Sv0 above give way to the Tag's values.
            SvDaryaftKomisiyoun.Cashier = txtIdCash.Tag
            SvDaryaftKomisiyoun.Persons.Id = txtPerson.Tag.Id

            ' A new receipt has no editor, so the DBNull test further down always adds an empty
            ' last column here.
            SvDaryaftKomisiyoun.UserEditor = DBNull.Value

            NewItem.Tag = SvDaryaftKomisiyoun
            ' The format width is the digit count of the new row number itself, so the text is
            ' simply that number. For example, 12 existing rows give count + 1 = 13, format
            ' "{0:D2}", and the text "13".
            NewItem.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", Lst.Items.Count + 1)
            ' Subitem order must match the ListView's columns: id, Shamsi date, cashier, person,
            ' transaction label, amount, description, two phones, mobile, fax, address, editor.
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Id)

            NewItem.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(SvDaryaftKomisiyoun.DateSabt))
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Cashier.FN_LN)

            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Persons.FN_LN)
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.MoameleType)
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.PriceDaryafti)
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Description)

            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Persons.TelNumber1)
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Persons.TelNumber2)
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Persons.Mobil)
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Persons.FaxNumber)
            NewItem.SubItems.Add(SvDaryaftKomisiyoun.Persons.Address)


            If Not SvDaryaftKomisiyoun.UserEditor Is DBNull.Value Then
                NewItem.SubItems.Add(SvDaryaftKomisiyoun.UserEditor)
            Else
                NewItem.SubItems.Add("")
            End If


            ' The new row is scrolled into view and painted with the shared insert colours so the
            ' user can see what was added.
            NewItem.StateImageIndex = 0
            Lst.Items.Add(NewItem)
            NewItem.Focused = True
            NewItem.EnsureVisible()
            NewItem.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            NewItem.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks step four's fields in order and stops at the first failure, showing a message and
    ''' focusing the offending control. The final check is delegated to ValidationMainData. "/  /"
    ''' is the mask text of an empty date box.
    ''' </summary>
    Public Function DataValidationUltraGroupBox4() As Boolean
        Dim Val As Boolean = True

        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ دريافت را وارد كنيد.")
            txtDate.Focus()
            Val = False

        Else
            Dim DateValidator As New RequireClass.ValidationData
            If DateValidator.ValidData(txtDate.Text) = False Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ دريافت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " + DateValidator.MinYearMD + " و " + DateValidator.MaxYearMD + " ميباشد.")

                txtDate.Focus()
                Val = False

            ElseIf Not IsNumeric(Trim(UltraMskPriceKol.Text)) OrElse Trim(UltraMskPriceKol.Text) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ دريافتي را به طور صحيح انتخاب كنيد.")
                UltraMskPriceKol.Focus()
                Val = False

            ElseIf Trim(UltraMskPriceKol.Text) > txtSanad.Tag.Mandeh Then
                DialogDescription.Show.ErrorMsgBox("", False, "مبلغ دريافتي بايد كوچكتر يا مساوي مبلغ كميسيون براي اين معامله باشد")

                UltraMskPriceKol.Focus()
                Val = False

            ElseIf Trim(txtDesc.Text) = "" Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا توضيحات را به طور كامل وارد كنيد.")
                txtDesc.Focus()
                Val = False

            ElseIf ValidationMainData() = True Then
                Val = True
            Else
                Val = False
            End If
        End If

        Return Val
    End Function

    ''' <summary>
    ''' Loads the working period named by GetSetNewSalId and requires the date to fall between its
    ''' StartDay and EndDay and the period to be active. It repeats the empty and format checks so
    ''' it can also be called on its own. Every failure shows its own message and focuses txtDate.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim Result As PublicResultBackProfessional
        Dim Str As String = ""
        Dim Sv0 As New PublicSalSaveItem
        Dim Val As Boolean = True

        If Not Trim(txtDate.Text) = "/  /" Then
            Dim DateValidator As New RequireClass.ValidationData
            If DateValidator.ValidData(Trim(txtDate.Text)) = True Then
                Result = New LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                If Result.Result = True And Result.ResultError = False Then
                    Sv0 = Result.Obj
                    ' The bounds are compared with the date box's text, not with parsed dates, so
                    ' the order follows the characters of the two strings.
                    If Trim(txtDate.Text) >= Sv0.StartDay And Trim(txtDate.Text) <= Sv0.EndDay Then
                        If Not Sv0.IsActive Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Val = False
                            txtDate.Focus()
                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " + Sv0.StartDay + " تا " + Sv0.EndDay + " مي باشد.")
                        Val = False
                        txtDate.Focus()
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Val = False
                    txtDate.Focus()
                End If
            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " + DateValidator.MinYearMD + " تا " + DateValidator.MaxYearMD + " مي باشد.")
                Val = False
                txtDate.Focus()
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Val = False
            txtDate.Focus()
        End If
        Return Val
    End Function

    ''' <summary>
    ''' After confirmation, the date must be later than the closing date read from the database,
    ''' compared as text. The chosen document must then pass the deleted-or-being-edited check. Only
    ''' then is AddData called, followed on success by AddDirectItem and a reset of the wizard to
    ''' step one.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = DialogResult.OK Then
            Dim Result2 As PublicResultBackProfessional = New RequireClass.FindItem().FindUserEditorForDateGhati(ConnStr)
            Dim DateGhati As String
            If Result2.Result = True And Result2.ResultError = False Then
                DateGhati = Result2.Obj.DateGhati
            End If

            If DateGhati < txtDate.Text Then
                ' True means the document was deleted or is being edited elsewhere. The form
                ' clears itself and closes instead of saving.
                Dim R As Boolean = New RequireClass.FindItem().FindIntblSanadForIdAndUserEditor(ConnStr, IdForSearchSanad)
                If R = True Then
                    DialogDescription.Show.InfoMsgBox("عمليات دريافت كميسيون با شكست روبرو گرديد زيرا يا اين معامله حذف شده است يا در حال ويرايش مي باشد.")
                    ClearTag()
                    ClearData()
                    Me.Close()
                    Exit Sub
                End If


                Dim Result As PublicResultBackProfessional = AddData(txtIdCash.Tag, txtPerson.Tag)

                If Result.Result = True And Result.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' Runs before ClearTag and ClearData because AddDirectItem reads the Tags and
                    ' input fields that those calls wipe.
                    AddDirectItem(Result.Obj, txtIdCash.Tag, txtPerson.Tag)
                    ClearTag()
                    ClearData()

                    ' Back to step one with every button disabled. Next comes back only when a
                    ' cashier is picked again, because ClickBtnCash enables it.
                    Navigation = NumberingGroup.One
                    Me.UGroupBox1.Visible = True


                    Me.UltraGroupBox2.Visible = False
                    Me.UltraGroupBox3.Visible = False
                    Me.UltraGroupBox4.Visible = False
                    BtnBack.Enabled = False
                    BtnAccept.Enabled = False
                    BtnNext.Enabled = False
                End If
            Else
                ' Shown when the entered date is not after the closing date; nothing is saved.
                DialogDescription.Show.InfoMsgBox("كليه عملياتها تا تاريخ" + DateGhati + "قطعي شده اند.")
                Exit Sub

            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus moves on only when a cashier is selected after the picker closes.
    ''' </summary>
    Private Sub BtnIdCash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIdCash.Click
        ClickBtnCash()
        If Not txtIdCash.Tag Is Nothing Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPerson.Click
        ClickBtnPerson()
        If Not txtPerson.Tag Is Nothing Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnSanad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSanad.Click
        ClickBtnSanad()
        If Not txtSanad.Tag Is Nothing Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens the cashier picker in selection mode with the current user, period and selection. The
    ''' picker hands back its selected items through its Tag. Next is enabled whenever that Tag is
    ''' set, even if the selection is empty. With a selection, the first item is shown and kept in
    ''' txtIdCash.Tag.
    ''' </summary>
    Private Sub ClickBtnCash()
        Dim frm As New BasicData.FrmCashier
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        frm.GetSetNewSalId = GetSetNewSalId
        frm.GetSetSV = txtIdCash.Tag
        frm.ShowDialog()
        If Not frm.Tag Is Nothing Then
            BtnNext.Enabled = True
            Dim Lst As ListView.SelectedListViewItemCollection = frm.Tag
            If Lst.Count > 0 Then
                Dim Sv0 As PublicCashierSaveItem = Lst(0).Tag

                Me.txtIdCash.Text = Sv0.FN_LN
                txtIdCash.Tag = Sv0

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same picker pattern for persons. Whenever the picker returns a Tag, the document box and its
    ''' Tag are cleared, because the document list depends on the person and an earlier document may
    ''' belong to someone else.
    ''' </summary>
    Private Sub ClickBtnPerson()
        Dim frm As New BasicData.FrmPersons
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        frm.GetSetNewSalId = GetSetNewSalId
        frm.GetSetSV = txtPerson.Tag
        frm.ShowDialog()
        If Not frm.Tag Is Nothing Then
            BtnNext.Enabled = True
            Dim Lst As ListView.SelectedListViewItemCollection = frm.Tag
            If Lst.Count > 0 Then
                Dim Sv1 As PublicPersonsSaveItem = Lst(0).Tag

                Me.txtPerson.Text = Sv1.FN_LN
                txtPersonMobil.Text = Sv1.Mobil
                txtPersonFax.Text = Sv1.FaxNumber

                ' Same phone rule as AddDirectItem, but joined with " , " for display.
                If Sv1.TelNumber1 = "" Then
                    TxtPersonPhone.Text = Sv1.TelNumber2
                ElseIf Sv1.TelNumber2 = "" Then
                    TxtPersonPhone.Text = Sv1.TelNumber1
                ElseIf Sv1.TelNumber1 <> "" And Sv1.TelNumber2 <> "" Then
                    TxtPersonPhone.Text = Sv1.TelNumber1 + " , " + Sv1.TelNumber2
                End If


                TxtAddressPerson.Text = Sv1.Address
                txtPerson.Tag = Sv1
            End If
            txtSanad.Clear()
            txtSanad.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Requires txtPerson.Tag to be set, because its Id filters the document picker; the step order
    ''' makes sure a person is chosen first. The chosen document supplies the Bed, Bes and Mandeh
    ''' amounts shown here, and Mandeh later bounds the received amount.
    ''' </summary>
    Private Sub ClickBtnSanad()
        Dim frm As New frmSanad_Moameleh
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        frm.GetSetNewSalId = GetSetNewSalId
        frm.GetSetIdPersons = txtPerson.Tag.Id
        frm.ShowDialog()
        If Not frm.Tag Is Nothing Then
            BtnNext.Enabled = True
            Dim Lst As ListView.SelectedListViewItemCollection = frm.Tag
            If Lst.Count > 0 Then
                Dim Sv As PublicSanad_MoameleSaveItem = Lst(0).Tag
                Me.txtSanad.Text = Sv.MoameleType
                txtIdForosh.Text = Sv.MoameleId
                UltraMskPriceKomisiyoun.Text = Sv.Bed
                UltraMskPriceKomisionDaryaft.Text = Sv.Bes
                UltraMskPriceKomisiyounMande.Text = Sv.Mandeh

                txtSanad.Tag = Sv
                ' Finds the id that BtnAccept_Click uses to check whether this document was
                ' deleted or is being edited before saving.
                IdForSearchSanad = New RequireClass.FindItem().FindIdAutoInSanadForDaryaftKomisiyoun(ConnStr, txtSanad.Tag, txtPerson.Tag.Id)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in the date or amount box moves focus to the next control.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, UltraMskPriceKol.KeyPress, UltraMskPriceKol.KeyPress
        If e.KeyChar = Chr(Keys.Return) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any key pressed in txtIdCash opens the cashier picker instead of typing into the box.
    ''' </summary>
    Private Sub txtIdCash_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdCash.KeyPress
        ClickBtnCash()
        If Not txtIdCash.Tag Is Nothing Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any key pressed in txtPerson opens the person picker.
    ''' </summary>
    Private Sub txtPerson_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPerson.KeyPress
        ClickBtnPerson()
        If Not txtIdCash.Tag Is Nothing Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any key pressed in txtSanad opens the document picker.
    ''' </summary>
    Private Sub txtSanad_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSanad.KeyPress
        ClickBtnSanad()
        If Not txtIdCash.Tag Is Nothing Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Moves forward one step. At each step, Next stays enabled only if the selection for the new
    ''' step already exists, so returning to a step keeps earlier choices usable. The move from step
    ''' four to five is allowed only after DataValidationUltraGroupBox4 passes.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click
        Select Case Navigation
            Case NumberingGroup.One

                Me.UGroupBox1.Visible = False


                Me.UltraGroupBox2.Visible = True

                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two

                If Not txtPerson.Tag Is Nothing Then
                    BtnNext.Enabled = True
                Else
                    BtnNext.Enabled = False
                End If


            Case NumberingGroup.Two
                Me.UltraGroupBox2.Visible = False
                Me.UltraGroupBox3.Visible = True

                Navigation = NumberingGroup.Three
                If Not txtSanad.Tag Is Nothing Then
                    BtnNext.Enabled = True
                Else
                    BtnNext.Enabled = False
                End If

            Case NumberingGroup.Three
                Me.UltraGroupBox3.Visible = False
                Me.UltraGroupBox4.Visible = True


                ' Entering step four always rewrites the description from the chosen person and
                ' cashier, replacing any text typed earlier.
                txtDesc.Text = "دريافت كميسيون از " + txtPerson.Text + " توسط " + txtIdCash.Text

                Navigation = NumberingGroup.Four

            Case NumberingGroup.Four
                If DataValidationUltraGroupBox4() = True Then

                    Me.UltraGroupBox4.Visible = False
                    Me.UltraGroupBox5.Visible = True

                    BtnNext.Enabled = False
                    BtnAccept.Enabled = True

                    Dim sep As New RequireClass.Seperator()

                    ' Builds the read-only summary for step five from the displayed texts. Accept
                    ' becomes available only here, after validation.
                    TxtDes.Text = "صندوقدار:" + txtIdCash.Text + vbCrLf + vbCrLf + _
                    "نام شخص:" + txtPerson.Text + RequireClass.Seperator.SeperatorForTafsilyGroup + "آدرس شخص:" + TxtAddressPerson.Text + RequireClass.Seperator.SeperatorForTafsilyGroup + "تلفن:" + TxtPersonPhone.Text + RequireClass.Seperator.SeperatorForTafsilyGroup + "موبايل:" + txtPersonMobil.Text + RequireClass.Seperator.SeperatorForTafsilyGroup + "فاكس:" + txtPersonFax.Text + vbCrLf + vbCrLf + _
                     "تاريخ قرارداد:" + txtDate.Text + RequireClass.Seperator.SeperatorForTafsilyGroup + "مبلغ قرارداد:" + UltraMskPriceKol.Text + RequireClass.Seperator.SeperatorForTafsilyGroup + "توضيحات:" + txtDesc.Text + vbCrLf

                    Navigation = NumberingGroup.Five
                End If
            ' Step five is the last; Next does nothing here.
            Case NumberingGroup.Five

        End Select
    End Sub

    ''' <summary>
    ''' Moves back one step, hiding the current box and showing the previous one. Selections and
    ''' entered values are kept, so going forward again reuses them.
    ''' </summary>
    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        Select Case Navigation
            Case NumberingGroup.One

            Case NumberingGroup.Two
                Me.UGroupBox1.Visible = True


                Me.UltraGroupBox2.Visible = False

                BtnNext.Enabled = True
                BtnBack.Enabled = False
                Navigation = NumberingGroup.One
            Case NumberingGroup.Three
                Me.UltraGroupBox2.Visible = True
                Me.UltraGroupBox3.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Two

            Case NumberingGroup.Four

                Me.UltraGroupBox3.Visible = True
                Me.UltraGroupBox4.Visible = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Three

            Case NumberingGroup.Five


                Me.UltraGroupBox4.Visible = True
                Me.UltraGroupBox5.Visible = False
                BtnAccept.Enabled = False
                BtnNext.Enabled = True
                BtnBack.Enabled = True
                Navigation = NumberingGroup.Four
        End Select
    End Sub
    ''' <summary>
    ''' Wizard steps, one for each group box from UGroupBox1 through UltraGroupBox5.
    ''' </summary>
    Enum NumberingGroup
        One = 1
        Two = 2
        Three = 3
        Four = 4
        Five = 5
    End Enum


End Class
