Imports System.Data.SqlClient

''' <summary>
''' Enters a new record of FrmForosh's list (tblFacilityHome through InsertFacilityHome): the list that opens it hands it the user,
''' the working year and its ListView, which is filled again after each save.
''' </summary>
Public Class FrmNewForosh
    ''' <summary>
    ''' Read in Load. The lookup fills, ValidDate and AddDataStatic all use it.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' The working year, passed to ValidDate when the sale date is checked.
    ''' </summary>
    Dim NewSalId As String = ""
    ''' <summary>
    ''' The ListView of the opening list form. RefreshList finds that form through it.
    ''' </summary>
    Dim Lst As ListView

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' The setter trims the value, so the trimmed name is what AddDataStatic sends as
            ' @UserName.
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
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property

    ''' <summary>
    ''' The five lookups and the facility list are filled before ClearData. ClearData selects the
    ''' first item only in a combo that has items, and unchecks only the facilities already listed.
    ''' </summary>
    Private Sub FrmNewForosh_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        FillCombo(CmbMelkType, ConnStr, "tblMelkType")
        FillCombo(CmbTypeKarbari, ConnStr, "tblTypeKarbari")
        FillCombo(CmbJahat, ConnStr, "tblJahat")
        FillCombo(CmbNama, ConnStr, "tblNama")
        FillCombo(CmbHomeStatus, ConnStr, "tblHomeStatus")
        FillFacilities(LstFacility, ConnStr)
        ClearData()
    End Sub

    ''' <summary>
    ''' Puts the form back to a blank record: pickers emptied, each lookup on its first entry, every
    ''' numeric box at "0", the sale date on today's Shamsi date and all facilities unchecked.
    ''' Called after load and after each successful save.
    ''' </summary>
    Private Sub ClearData()
        SetPerson(txtPersons, Nothing)
        SetStreet(txtStreet, Nothing)
        txtAddress.Text = ""
        ' An empty lookup table leaves its combo with no selection, and ValidationData then blocks
        ' the save.
        If CmbMelkType.Items.Count > 0 Then CmbMelkType.SelectedIndex = 0
        If CmbTypeKarbari.Items.Count > 0 Then CmbTypeKarbari.SelectedIndex = 0
        If CmbJahat.Items.Count > 0 Then CmbJahat.SelectedIndex = 0
        If CmbNama.Items.Count > 0 Then CmbNama.SelectedIndex = 0
        If CmbHomeStatus.Items.Count > 0 Then CmbHomeStatus.SelectedIndex = 0
        txtEstates.Text = "0"
        txtUnits.Text = "0"
        txtBedRooms.Text = "0"
        txtOfStates.Text = "0"
        txtOfUnits.Text = "0"
        txtArea.Text = "0"
        txtInfrastructure.Text = "0"
        txtBasement.Text = "0"
        txtBalcony.Text = "0"
        txtEslahi.Text = "0"
        txtDensity.Text = "0"
        txtAgeMelk.Text = "0"
        txtYard.Text = "0"
        txtYardFree.Text = "0"
        txtLength.Text = "0"
        txtWidth.Text = "0"
        ChkOkaziyon.Checked = False
        txtVam.Text = "0"
        txtSanad.Text = ""
        txtService.Text = "0"
        txtDateForosh.Text = ShamsiDate(Date.Now)
        txtMetrPrice.Text = "0"
        txtPrice.Text = "0"
        txtMetrMinPrice.Text = "0"
        txtPriceMin.Text = "0"
        txtDescription.Text = ""
        ' Facilities are unchecked one by one. The items themselves stay, since they are filled
        ' only once, in Load.
        For Each It As ListViewItem In LstFacility.Items
            It.Checked = False
        Next
    End Sub

    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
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
        ' Each failed check shows a message, moves focus to the control to fix and stops, so only
        ' the first problem is reported. Pickers are tested by their Tag, because AddDataStatic
        ' reads Tag.Id.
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
        ' SelectedValue is Nothing when the combo has nothing chosen, for example when its lookup
        ' table is empty.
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
        ' The date check runs last, with the working year, so picker and lookup problems are
        ' reported before it.
        If ValidDate(txtDateForosh, ConnStr, GetSetNewSalId) = False Then Return False
        Return True
    End Function

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If ValidationData() = False Then Exit Sub
        ' Nothing is written unless the user answers OK.
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = AddDataStatic()
        If Rb.Result = True And Rb.ResultError = False Then
            ' Facilities are saved only after the record insert succeeded, because they are linked
            ' through the new Id that AddDataStatic returns in Obj. If the insert fails, no
            ' facilities are written.
            SaveFacilities(ConnStr, "", "InsertForoshHome", "@IdFacilityHome", Rb.Obj, LstFacility)
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            ' The list is refreshed before the form is cleared. The form stays open for another
            ' entry.
            RefreshList()
            ClearData()
        End If
    End Sub

    ''' <summary>Inserts the record as open (IdSaleStatus 1) with no editor; Obj is the new Id.</summary>
    Public Function AddDataStatic() As RequireClass.ResultBack.PublicResultBackProfessional
        ' The connection and command are created before Try so that Finally can close the
        ' connection on every path.
        Dim Rb As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            ' As a stored procedure call, parameters are matched by name, so the two added last
            ' need no particular position.
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertFacilityHome"
            ' Counts and money go as Decimal, and measurements such as area, lengths, density and
            ' service as Real. The sizes on the VarChar parameters cap how much text SqlClient
            ' sends.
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
            Cmd.Parameters.Add("@Okaziyon", SqlDbType.Bit)
            Cmd.Parameters.Add("@Vam", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Sanad", SqlDbType.VarChar, 100)
            Cmd.Parameters.Add("@Service", SqlDbType.Real)
            Cmd.Parameters.Add("@DateForosh", SqlDbType.DateTime)
            Cmd.Parameters.Add("@MetrPrice", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Price", SqlDbType.Decimal)
            Cmd.Parameters.Add("@MetrMinPrice", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            ' Tag is read late-bound, so whatever the pickers store there must expose Id.
            ' ValidationData has already made sure both Tags are set.
            Cmd.Parameters("@IdPersons").Value = txtPersons.Tag.Id
            Cmd.Parameters("@IdStreet").Value = txtStreet.Tag.Id
            Cmd.Parameters("@Address").Value = Trim(txtAddress.Text)
            ' Each lookup's SelectedValue is passed without conversion. ValidationData has already
            ' rejected a combo with no value.
            Cmd.Parameters("@IdMelkType").Value = CmbMelkType.SelectedValue
            Cmd.Parameters("@IdTypeKarbari").Value = CmbTypeKarbari.SelectedValue
            Cmd.Parameters("@IdJahat").Value = CmbJahat.SelectedValue
            Cmd.Parameters("@IdNama").Value = CmbNama.SelectedValue
            Cmd.Parameters("@IdHomeStatus").Value = CmbHomeStatus.SelectedValue
            ' Every numeric box goes through Num, whether its parameter is Decimal or Real.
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
            ' The check box's Boolean fills the Bit parameter directly.
            Cmd.Parameters("@Okaziyon").Value = ChkOkaziyon.Checked
            Cmd.Parameters("@Vam").Value = Num(txtVam.Text)
            Cmd.Parameters("@Sanad").Value = Trim(txtSanad.Text)
            Cmd.Parameters("@Service").Value = Num(txtService.Text)
            ' The sale date is typed in Shamsi and turned into a Gregorian DateTime by MiladiDate.
            Cmd.Parameters("@DateForosh").Value = MiladiDate(txtDateForosh.Text)
            Cmd.Parameters("@MetrPrice").Value = Num(txtMetrPrice.Text)
            Cmd.Parameters("@Price").Value = Num(txtPrice.Text)
            Cmd.Parameters("@MetrMinPrice").Value = Num(txtMetrMinPrice.Text)
            Cmd.Parameters("@PriceMin").Value = Num(txtPriceMin.Text)
            Cmd.Parameters("@Description").Value = Trim(txtDescription.Text)
            ' The entry date is today's short date text, which SqlClient converts for the DateTime
            ' parameter. @SDate is the Shamsi form of that same text, so both record one day.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            ' A new record always starts with sale status 1 and no editor, sent as DBNull.
            Cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal).Value = 1
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50).Value = DBNull.Value
            Cnn.Open()
            ' ExecuteScalar returns the first column of the first row the procedure selects. That
            ' value is the new Id that SaveFacilities uses.
            Rb.Obj = Cmd.ExecuteScalar()
            Rb.Result = True
            Rb.ResultError = False
            Cnn.Close()
        Catch ex As Exception
            ' On any error the message is shown, and Obj Nothing, Result False and ResultError
            ' True are returned. BtnAccept then saves no facilities and keeps the entered data.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش ملك با شكست روبه رو گرديد.")
            Rb.Obj = Nothing
            Rb.Result = False
            Rb.ResultError = True
        Finally
            ' Covers the exception path; after a success the connection is already closed.
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return Rb
    End Function

    ''' <summary>The list that opened this form shows the new record.</summary>
    Private Sub RefreshList()
        ' With no list handed in there is nothing to refresh.
        If Lst Is Nothing Then Exit Sub
        ' The ListView's own form is used only when it is a FrmForosh. Any other owner leaves the
        ' list as it is.
        Dim F As FrmForosh = TryCast(Lst.FindForm(), FrmForosh)
        ' The list reloads with the two search values its form already holds, so its current
        ' filter is kept.
        If F IsNot Nothing Then F.RefreshData(ConnStr, F.GetSetStrSearch, F.GetSetStrSearch2)
    End Sub
End Class
