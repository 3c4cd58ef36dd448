Imports System.Data.SqlClient

''' <summary>
''' Edits one record of FrmPishForoosh's list (tblPishForoosh through UpdatePishForoosh). The list hands it the row's number, its
''' properties and its ListViewItem; while it is open the record is marked as edited by this user.
''' </summary>
Public Class FrmEditPishForoosh
    ''' <summary>
    ''' Read from the application's XML settings in the Load handler. Every database call in this
    ''' form uses it, including the one made on closing, so it stays empty until Load has run.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Used only by the sale-date check, the one ValidDate call that also receives the connection
    ''' string.
    ''' </summary>
    Dim NewSalId As String = ""
    ''' <summary>
    ''' Appears only in the window title after " - رديف ", so it has no effect on what is loaded or
    ''' saved.
    ''' </summary>
    Dim Radif As String = ""
    ''' <summary>
    ''' Its Id keys every read and write here: the row load, the update, the facility rewrite and
    ''' the editor mark. It must be set before the form is shown, because Load reads Properties.Id
    ''' at once.
    ''' </summary>
    Dim Properties As RequireClass.SaveItem.PublicPishForooshStaticSaveItem
    ''' <summary>
    ''' The caller's own ListView row. It is refreshed in place after a successful save, so the list
    ''' shows the new values without being reloaded.
    ''' </summary>
    Dim Item As ListViewItem

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Trimmed on set, so "  ali " is stored and later sent as "ali". NewSalId and Radif
            ' are trimmed the same way.
            UserName = Trim(value)
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
    End Property
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicPishForooshStaticSaveItem
        Get
            Return Properties
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicPishForooshStaticSaveItem)
            Properties = value
        End Set
    End Property
    Public Property GetSetItem() As ListViewItem
        Get
            Return Item
        End Get
        Set(ByVal value As ListViewItem)
            Item = value
        End Set
    End Property

    Private Sub FrmEditPishForoosh_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string comes first because every later step of Load uses it.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        Me.Text = Me.Text & " - رديف " & GetSetRadif
        FillCombo(CmbMelkType, ConnStr, "tblMelkType")
        FillCombo(CmbTypeKarbari, ConnStr, "tblTypeKarbari")
        FillCombo(CmbJahat, ConnStr, "tblJahat")
        FillCombo(CmbNama, ConnStr, "tblNama")
        FillCombo(CmbHomeStatus, ConnStr, "tblHomeStatus")
        FillFacilities(LstFacility, ConnStr)
        ' LoadData runs only after all the lookup lists and the facility list are filled, so the
        ' stored ids have items to be matched against.
        LoadData()
        ' The editor mark is written even when LoadData found no row for this Id.
        UpdateUserEditor(ConnStr, "UpdateUserEditorForPishForoosh", GetSetProperties.Id, GetSetUserName)
    End Sub

    Private Sub FrmEditPishForoosh_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the editor mark by passing DBNull.Value. FormClosing fires on cancel, after a
        ' successful save and on the window's close box alike, so the mark is cleared however the
        ' form ends.
        UpdateUserEditor(ConnStr, "UpdateUserEditorForPishForoosh", GetSetProperties.Id, DBNull.Value)
    End Sub

    ''' <summary>Shows the record as the database holds it now.</summary>
    Private Sub LoadData()
        ' Rereads the row by Id instead of using the list's cached values, so the form shows what
        ' the database holds when it opens.
        Dim Row As DataRow = LoadRow(ConnStr, "tblPishForoosh", GetSetProperties.Id)
        ' With no row, every box stays empty and the owner is not set either. The Tag checks in
        ' ValidationData then stop a save until both pickers are used.
        If Row Is Nothing Then Exit Sub
        ' The owner comes from the list's cached properties, not from the row, while the street is
        ' looked up by the row's IdStreet.
        SetPerson(txtPersons, GetSetProperties.Persons)
        SetStreet(txtStreet, FindStreet(ConnStr, Row("IdStreet")))
        txtAddress.Text = NzText(Row("Address"))
        SelectValue(CmbMelkType, Row("IdMelkType"))
        SelectValue(CmbTypeKarbari, Row("IdTypeKarbari"))
        SelectValue(CmbJahat, Row("IdJahat"))
        SelectValue(CmbNama, Row("IdNama"))
        SelectValue(CmbHomeStatus, Row("IdHomeStatus"))
        txtEstates.Text = NzText(Row("Estates"))
        txtUnits.Text = NzText(Row("Units"))
        txtBedRooms.Text = NzText(Row("BedRooms"))
        txtOfStates.Text = NzText(Row("OfStates"))
        txtOfUnits.Text = NzText(Row("OfUnits"))
        txtArea.Text = NzText(Row("Area"))
        txtInfrastructure.Text = NzText(Row("Infrastructure"))
        txtBasement.Text = NzText(Row("Basement"))
        txtBalcony.Text = NzText(Row("Balcony"))
        txtEslahi.Text = NzText(Row("Eslahi"))
        txtDensity.Text = NzText(Row("Density"))
        txtAgeMelk.Text = NzText(Row("AgeMelk"))
        txtYard.Text = NzText(Row("Yard"))
        txtYardFree.Text = NzText(Row("YardFree"))
        txtLength.Text = NzText(Row("Length"))
        txtWidth.Text = NzText(Row("Width"))
        txtVam.Text = NzText(Row("Vam"))
        txtSanad.Text = NzText(Row("Sanad"))
        txtService.Text = NzText(Row("Service"))
        ' Dates are shown as Shamsi text here and turned back with MiladiDate in EditDataStatic
        ' before saving.
        txtDateForosh.Text = ShamsiDate(Row("DateForosh"))
        txtDateTahvil.Text = ShamsiDate(Row("DateTahvil"))
        txtMetrPrice.Text = NzText(Row("MetrPrice"))
        txtPrice.Text = NzText(Row("Price"))
        txtDescription.Text = NzText(Row("Description"))
        ' Ticks the facilities linked to this record through tblPishForooshFacility and its
        ' IdPishForoosh column.
        CheckFacilities(LstFacility, ConnStr, "tblPishForooshFacility", "IdPishForoosh", GetSetProperties.Id)
    End Sub

    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
        ' Save and validation read the chosen person from the box's Tag, not from its Text, so
        ' typing into the box changes nothing that is stored.
        PickPerson(txtPersons, GetSetUserName)
    End Sub

    Private Sub BtnStreet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStreet.Click
        PickStreet(txtStreet, GetSetUserName)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>What a save needs: the pickers' and lookups' choices, and valid dates.</summary>
    Private Function ValidationData() As Boolean
        ' The checks run in a fixed order and stop at the first failure. The user sees one message
        ' per click, and focus lands on the control to fix. A Nothing Tag means no owner is set.
        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.InfoMsgBox("مالك را انتخاب نماييد.")
            BtnPersons.Focus()
            Return False
        End If
        If txtStreet.Tag Is Nothing Then
            DialogDescription.Show.InfoMsgBox("خيابان را انتخاب نماييد.")
            BtnStreet.Focus()
            Return False
        End If
        ' A lookup combo with no selected value fails here, as do the four that follow.
        If CmbMelkType.SelectedValue Is Nothing Then
            DialogDescription.Show.InfoMsgBox("نوع ملك را انتخاب نماييد.")
            CmbMelkType.Focus()
            Return False
        End If
        If CmbTypeKarbari.SelectedValue Is Nothing Then
            DialogDescription.Show.InfoMsgBox("نوع كاربري را انتخاب نماييد.")
            CmbTypeKarbari.Focus()
            Return False
        End If
        If CmbJahat.SelectedValue Is Nothing Then
            DialogDescription.Show.InfoMsgBox("جهت را انتخاب نماييد.")
            CmbJahat.Focus()
            Return False
        End If
        If CmbNama.SelectedValue Is Nothing Then
            DialogDescription.Show.InfoMsgBox("نما را انتخاب نماييد.")
            CmbNama.Focus()
            Return False
        End If
        If CmbHomeStatus.SelectedValue Is Nothing Then
            DialogDescription.Show.InfoMsgBox("وضعيت را انتخاب نماييد.")
            CmbHomeStatus.Focus()
            Return False
        End If
        ' Only the sale date is checked with the connection string and NewSalId. The delivery date
        ' goes through the plain overload.
        If ValidDate(txtDateForosh, ConnStr, GetSetNewSalId) = False Then Return False
        If ValidDate(txtDateTahvil) = False Then Return False
        Return True
    End Function

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' Nothing is written unless validation passes and the user answers OK to the confirmation.
        If ValidationData() = False Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = EditDataStatic()
        ' On failure, EditDataStatic has already shown the error. The form stays open with the
        ' user's entries intact.
        If Rb.Result = True And Rb.ResultError = False Then
            ' Keeps the list's cached owner in step with the saved one, since LoadData reads the
            ' owner from there the next time this record is opened.
            GetSetProperties.Persons = txtPersons.Tag
            ' Facilities are rewritten only after the main row update has succeeded, through the
            ' delete and insert procedures keyed by @IdPishForoosh.
            SaveFacilities(ConnStr, "DeletePishForooshFacility", "InsertPishForooshFacility", "@IdPishForoosh", GetSetProperties.Id, LstFacility)
            ' Refreshes the caller's ListViewItem from the detail view, then refreshes its
            ' facility cells, looking up each facility for this record's Id.
            UpdateListItem(ConnStr, "VIEWAllFacility_FacilityHome_PishForosh_WithDetail", GetSetItem)
            UpdateFacilityCells(GetSetItem, Function(IdFacility) New RequireClass.FindItem().FindFacilityDetailsForPishForoosh(ConnStr, IdFacility, GetSetProperties.Id))
            DialogDescription.Show.InfoMsgBox("ويرايش اطلاعات با موفقيت صورت گرفت.")
            ' Closing here raises FormClosing, which clears the editor mark.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sends one call to UpdatePishForoosh carrying every field, so parameter names and types must
    ''' match the procedure. Any exception is caught and shown here, and BtnAccept_Click learns the
    ''' outcome from the returned flags.
    ''' </summary>
    Public Function EditDataStatic() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Rb As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "UpdatePishForoosh"
            ' Parameters are declared first and given values afterwards. A name spelled
            ' differently in the two places fails on lookup and ends up in the Catch.
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = GetSetProperties.Id
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Address", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@IdMelkType", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdTypeKarbari", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdJahat", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdNama", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdHomeStatus", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Estates", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Units", SqlDbType.Decimal)
            Cmd.Parameters.Add("@BedRooms", SqlDbType.Decimal)
            Cmd.Parameters.Add("@OfStates", SqlDbType.Decimal)
            Cmd.Parameters.Add("@OfUnits", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Area", SqlDbType.Real)
            Cmd.Parameters.Add("@Infrastructure", SqlDbType.Real)
            Cmd.Parameters.Add("@Basement", SqlDbType.Real)
            Cmd.Parameters.Add("@Balcony", SqlDbType.Real)
            Cmd.Parameters.Add("@Eslahi", SqlDbType.Real)
            Cmd.Parameters.Add("@Density", SqlDbType.Real)
            Cmd.Parameters.Add("@AgeMelk", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Yard", SqlDbType.Real)
            Cmd.Parameters.Add("@YardFree", SqlDbType.Real)
            Cmd.Parameters.Add("@Length", SqlDbType.Real)
            Cmd.Parameters.Add("@Width", SqlDbType.Real)
            Cmd.Parameters.Add("@Vam", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Sanad", SqlDbType.VarChar, 100)
            Cmd.Parameters.Add("@Service", SqlDbType.Real)
            Cmd.Parameters.Add("@DateForosh", SqlDbType.DateTime)
            Cmd.Parameters.Add("@DateTahvil", SqlDbType.DateTime)
            Cmd.Parameters.Add("@MetrPrice", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Price", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            ' Tag is read late-bound, so whatever object the picker stored must expose an Id.
            Cmd.Parameters("@IdPersons").Value = txtPersons.Tag.Id
            Cmd.Parameters("@IdStreet").Value = txtStreet.Tag.Id
            Cmd.Parameters("@Address").Value = Trim(txtAddress.Text)
            ' SelectedValue is passed as it is. ValidationData has already ensured it is not
            ' Nothing.
            Cmd.Parameters("@IdMelkType").Value = CmbMelkType.SelectedValue
            Cmd.Parameters("@IdTypeKarbari").Value = CmbTypeKarbari.SelectedValue
            Cmd.Parameters("@IdJahat").Value = CmbJahat.SelectedValue
            Cmd.Parameters("@IdNama").Value = CmbNama.SelectedValue
            Cmd.Parameters("@IdHomeStatus").Value = CmbHomeStatus.SelectedValue
            ' Every numeric box goes through Num before being sent. Each column gets either a
            ' Decimal or a Real parameter.
            Cmd.Parameters("@Estates").Value = Num(txtEstates.Text)
            Cmd.Parameters("@Units").Value = Num(txtUnits.Text)
            Cmd.Parameters("@BedRooms").Value = Num(txtBedRooms.Text)
            Cmd.Parameters("@OfStates").Value = Num(txtOfStates.Text)
            Cmd.Parameters("@OfUnits").Value = Num(txtOfUnits.Text)
            Cmd.Parameters("@Area").Value = Num(txtArea.Text)
            Cmd.Parameters("@Infrastructure").Value = Num(txtInfrastructure.Text)
            Cmd.Parameters("@Basement").Value = Num(txtBasement.Text)
            Cmd.Parameters("@Balcony").Value = Num(txtBalcony.Text)
            Cmd.Parameters("@Eslahi").Value = Num(txtEslahi.Text)
            Cmd.Parameters("@Density").Value = Num(txtDensity.Text)
            Cmd.Parameters("@AgeMelk").Value = Num(txtAgeMelk.Text)
            Cmd.Parameters("@Yard").Value = Num(txtYard.Text)
            Cmd.Parameters("@YardFree").Value = Num(txtYardFree.Text)
            Cmd.Parameters("@Length").Value = Num(txtLength.Text)
            Cmd.Parameters("@Width").Value = Num(txtWidth.Text)
            Cmd.Parameters("@Vam").Value = Num(txtVam.Text)
            Cmd.Parameters("@Sanad").Value = Trim(txtSanad.Text)
            Cmd.Parameters("@Service").Value = Num(txtService.Text)
            ' Turns the Shamsi text in the box back into a date for the DateTime parameter.
            Cmd.Parameters("@DateForosh").Value = MiladiDate(txtDateForosh.Text)
            Cmd.Parameters("@DateTahvil").Value = MiladiDate(txtDateTahvil.Text)
            Cmd.Parameters("@MetrPrice").Value = Num(txtMetrPrice.Text)
            Cmd.Parameters("@Price").Value = Num(txtPrice.Text)
            Cmd.Parameters("@Description").Value = Trim(txtDescription.Text)
            ' Today's date without its time, as short date text, which the DateTime parameter
            ' converts when the command runs.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' The Shamsi stamp is derived from that same @MDate value, so both stamps name the
            ' same day.
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            Cnn.Open()
            Cmd.ExecuteNonQuery()
            ' Set only after ExecuteNonQuery returns, so Result True means the procedure ran
            ' without an error.
            Rb.Result = True
            Rb.ResultError = False
            Cnn.Close()
        Catch ex As Exception
            ' Any failure lands here, from opening the connection to the procedure itself. The
            ' flags tell BtnAccept_Click to skip the facility save, the list refresh and the
            ' close.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات مربوط به پيش فروش با شكست روبه رو گرديد.")
            Rb.Result = False
            Rb.ResultError = True
        Finally
            ' Closes the connection only if an exception left it open. After the Close in the Try,
            ' its state is no longer Open and nothing happens here.
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return Rb
    End Function
End Class
