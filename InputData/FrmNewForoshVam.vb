Imports System.Data.SqlClient

''' <summary>
''' Enters a new record of FrmForoshVam's list (tblVam through InsertVam): the list that opens it hands it the user,
''' the working year and its ListView, which is filled again after each save.
''' </summary>
Public Class FrmNewForoshVam
    ''' <summary>
    ''' ConnStr stays empty until Load reads it from the configuration settings, so ValidationData
    ''' and AddDataStatic must only run after Load.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    Dim Lst As ListView

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' The name is trimmed when it is set, so it is later sent as @UserName without any
            ' surrounding spaces.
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

    Private Sub FrmNewForoshVam_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        FillCombo(CmbShobe, ConnStr, "tblShobe")
        FillCombo(CmbTypeVam, ConnStr, "tblTypeVam")
        ' ClearData runs after both lookups are filled so it can select their first items. If a
        ' lookup table is empty, no item is selected and ValidationData stops the save.
        ClearData()
    End Sub

    Private Sub ClearData()
        SetPerson(txtPersons, Nothing)
        If CmbShobe.Items.Count > 0 Then CmbShobe.SelectedIndex = 0
        If CmbTypeVam.Items.Count > 0 Then CmbTypeVam.SelectedIndex = 0
        ' The amount boxes go back to "0", which is also the value sent for any amount the user
        ' leaves untouched.
        txtPriceVam.Text = "0"
        txtPriceGhest.Text = "0"
        txtKolMahGhest.Text = "0"
        txtPriceMin.Text = "0"
        txtPriceMax.Text = "0"
        ' The operation date starts as today's Shamsi date. AddDataStatic converts it back with
        ' MiladiDate.
        txtDateOperation.Text = ShamsiDate(Date.Now)
        txtDescription.Text = ""
    End Sub

    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
        ' The picked owner is kept on txtPersons.Tag. ValidationData checks that Tag, and
        ' AddDataStatic reads its Id.
        PickPerson(txtPersons, GetSetUserName)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>What a save needs: the pickers' and lookups' choices, and valid dates.</summary>
    Private Function ValidationData() As Boolean
        ' The checks stop at the first failure and move focus to the control to fix, so each click
        ' shows at most one message.
        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.InfoMsgBox("مالك را انتخاب نماييد.")
            BtnPersons.Focus()
            Return False
        End If
        If CmbShobe.SelectedValue Is Nothing Then
            DialogDescription.Show.InfoMsgBox("شعبه را انتخاب نماييد.")
            CmbShobe.Focus()
            Return False
        End If
        If CmbTypeVam.SelectedValue Is Nothing Then
            DialogDescription.Show.InfoMsgBox("نوع وام را انتخاب نماييد.")
            CmbTypeVam.Focus()
            Return False
        End If
        ' The date is checked last, against the working year passed through GetSetNewSalId.
        If ValidDate(txtDateOperation, ConnStr, GetSetNewSalId) = False Then Return False
        Return True
    End Function

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If ValidationData() = False Then Exit Sub
        ' Nothing is written unless the user answers OK. Any other answer leaves the inputs as
        ' they are.
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = AddDataStatic()
        ' On failure AddDataStatic has already shown the error, so this handler adds nothing and
        ' keeps the inputs for another try.
        If Rb.Result = True And Rb.ResultError = False Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            RefreshList()
            ' The inputs are reset only after a successful save, ready for the next record.
            ClearData()
        End If
    End Sub

    ''' <summary>Inserts the record as open (IdSaleStatus 1) with no editor; Obj is the new Id.</summary>
    Public Function AddDataStatic() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Rb As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertVam"
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdShobe", SqlDbType.Decimal)
            Cmd.Parameters.Add("@TypeVam", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceVam", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceGhest", SqlDbType.Decimal)
            Cmd.Parameters.Add("@KolMahGhest", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            ' Tag.Id is resolved at run time. ValidationData has already made sure Tag is set.
            Cmd.Parameters("@IdPersons").Value = txtPersons.Tag.Id
            Cmd.Parameters("@IdShobe").Value = CmbShobe.SelectedValue
            Cmd.Parameters("@TypeVam").Value = CmbTypeVam.SelectedValue
            Cmd.Parameters("@PriceVam").Value = Num(txtPriceVam.Text)
            Cmd.Parameters("@PriceGhest").Value = Num(txtPriceGhest.Text)
            Cmd.Parameters("@KolMahGhest").Value = Num(txtKolMahGhest.Text)
            Cmd.Parameters("@PriceMin").Value = Num(txtPriceMin.Text)
            Cmd.Parameters("@PriceMax").Value = Num(txtPriceMax.Text)
            ' The Shamsi text in the date box is turned into a Gregorian date for the DateTime
            ' parameter.
            Cmd.Parameters("@DateOperation").Value = MiladiDate(txtDateOperation.Text)
            Cmd.Parameters("@Description").Value = Trim(txtDescription.Text)
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' @SDate is derived from the @MDate value set just above, so @MDate has to be assigned
            ' first.
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            ' These two parameters are added and filled in one step. A new record always starts
            ' with status 1 and a null editor.
            Cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal).Value = 1
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50).Value = DBNull.Value
            Cnn.Open()
            ' Obj gets the first column of the first row the procedure returns, or Nothing if no
            ' row comes back.
            Rb.Obj = Cmd.ExecuteScalar()
            Rb.Result = True
            Rb.ResultError = False
            ' This closes the connection on success. Finally covers the case where an exception
            ' left it open.
            Cnn.Close()
        Catch ex As Exception
            ' The error is shown here, so callers only need to check Result and ResultError.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به فروش وام با شكست روبه رو گرديد.")
            Rb.Obj = Nothing
            Rb.Result = False
            Rb.ResultError = True
        Finally
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return Rb
    End Function

    ''' <summary>The list that opened this form shows the new record.</summary>
    Private Sub RefreshList()
        ' Lst is Nothing when the opener never set GetSetLst, and then no refresh happens.
        If Lst Is Nothing Then Exit Sub
        ' FindForm returns the form that holds the list. Only an FrmForoshVam is refreshed, with
        ' its own current search strings so its filter stays in place.
        Dim F As FrmForoshVam = TryCast(Lst.FindForm(), FrmForoshVam)
        If F IsNot Nothing Then F.RefreshData(F.GetSetStrSearch, F.GetSetStrSearch2)
    End Sub
End Class
