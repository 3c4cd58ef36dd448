Imports System.Data.SqlClient

''' <summary>
''' Edits one record of FrmKharidhVam's list (tblKharidVam through UpdateKharidVam). The list hands it the row's number, its
''' properties and its ListViewItem; while it is open the record is marked as edited by this user.
''' </summary>
Public Class FrmEditKharidVam
    ''' <summary>
    ''' Empty until Load reads the connection string. FormClosing and the save both depend on it.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim UserName As String = ""
    Dim NewSalId As String = ""
    Dim Radif As String = ""
    ''' <summary>
    ''' The list's data for this loan request. Its Id keys the read, the editor mark and the update.
    ''' </summary>
    Dim Properties As RequireClass.SaveItem.PublicKharidVamSaveItem
    ''' <summary>
    ''' The list row that is refreshed from VIEW_KharidVam after a save.
    ''' </summary>
    Dim Item As ListViewItem

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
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
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicKharidVamSaveItem
        Get
            Return Properties
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicKharidVamSaveItem)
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

    ''' <summary>
    ''' The connection string is read first because LoadData and UpdateUserEditor both need it. The
    ''' editor mark follows the filling of the fields.
    ''' </summary>
    Private Sub FrmEditKharidVam_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        ' The title gains the row number handed over through GetSetRadif.
        Me.Text = Me.Text & " - رديف " & GetSetRadif
        LoadData()
        ' Records this user as the record's editor until the form closes.
        UpdateUserEditor(ConnStr, "UpdateUserEditorForKharidVam", GetSetProperties.Id, GetSetUserName)
    End Sub

    Private Sub FrmEditKharidVam_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Accept, Cancel and the close box all pass through here, and each clears the mark with
        ' DBNull.
        UpdateUserEditor(ConnStr, "UpdateUserEditorForKharidVam", GetSetProperties.Id, DBNull.Value)
    End Sub

    ''' <summary>Shows the record as the database holds it now.</summary>
    Private Sub LoadData()
        ' Loan range, price range, date and description are read from tblKharidVam now, not from
        ' the list's copy. A missing row leaves the inputs as they are, and Load still marks the
        ' editor.
        Dim Row As DataRow = LoadRow(ConnStr, "tblKharidVam", GetSetProperties.Id)
        If Row Is Nothing Then Exit Sub
        ' Only the applicant comes from Properties; this form has no streets.
        SetPerson(txtPersons, GetSetProperties.Persons)
        txtPriceVamMin.Text = NzText(Row("PriceVamMin"))
        txtPriceVamMax.Text = NzText(Row("PriceVamMax"))
        txtPriceMin.Text = NzText(Row("PriceMin"))
        txtPriceMax.Text = NzText(Row("PriceMax"))
        txtDateOperation.Text = ShamsiDate(Row("DateOperation"))
        txtDescription.Text = NzText(Row("Description"))
    End Sub

    Private Sub BtnPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersons.Click
        PickPerson(txtPersons, GetSetUserName)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>What a save needs: the pickers' and lookups' choices, and valid dates.</summary>
    Private Function ValidationData() As Boolean
        ' EditDataStatic reads txtPersons.Tag.Id, so a missing applicant has to be caught here.
        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.InfoMsgBox("متقاضي را انتخاب نماييد.")
            BtnPersons.Focus()
            Return False
        End If
        ' Failure here returns without a message of its own. ValidDate checks the date against the
        ' working year GetSetNewSalId.
        If ValidDate(txtDateOperation, ConnStr, GetSetNewSalId) = False Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The order is validate, confirm, update, refresh the list row, then close; unlike
    ''' FrmEditKharidPhone there are no streets to rewrite. A failed update keeps the form open.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If ValidationData() = False Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = EditDataStatic()
        ' And evaluates both flags. They agree only when ExecuteNonQuery has completed.
        If Rb.Result = True And Rb.ResultError = False Then
            ' Properties takes the new applicant only after the database has accepted the change.
            GetSetProperties.Persons = txtPersons.Tag
            UpdateListItem(ConnStr, "VIEW_KharidVam", GetSetItem)
            DialogDescription.Show.InfoMsgBox("ويرايش اطلاعات با موفقيت صورت گرفت.")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Any exception is shown and turned into Result False with ResultError True, so
    ''' BtnAccept_Click only has to read the flags.
    ''' </summary>
    Public Function EditDataStatic() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Rb As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "UpdateKharidVam"
            ' The Id from the list's data picks the row that UpdateKharidVam changes.
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = GetSetProperties.Id
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceVamMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceVamMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters("@IdPersons").Value = txtPersons.Tag.Id
            ' Each of the four amounts goes through Num before its Decimal parameter takes it.
            Cmd.Parameters("@PriceVamMin").Value = Num(txtPriceVamMin.Text)
            Cmd.Parameters("@PriceVamMax").Value = Num(txtPriceVamMax.Text)
            Cmd.Parameters("@PriceMin").Value = Num(txtPriceMin.Text)
            Cmd.Parameters("@PriceMax").Value = Num(txtPriceMax.Text)
            ' MiladiDate turns the displayed date back into the stored form.
            Cmd.Parameters("@DateOperation").Value = MiladiDate(txtDateOperation.Text)
            Cmd.Parameters("@Description").Value = Trim(txtDescription.Text)
            ' Today's short date becomes a DateTime on execution. @SDate is taken from the same
            ' value, so both stamp one day.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = GetSetUserName
            Cnn.Open()
            Cmd.ExecuteNonQuery()
            Rb.Result = True
            Rb.ResultError = False
            Cnn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات مربوط به متقاضي خريد وام با شكست روبه رو گرديد.")
            Rb.Result = False
            Rb.ResultError = True
        Finally
            ' Matters only when an exception came after Open; the normal path has already closed
            ' the connection.
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return Rb
    End Function
End Class
