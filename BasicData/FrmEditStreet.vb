' Edits one street record and the ListView row that shows it. The caller hands in the record
' through GetSetProperties and the row through GetSetItem, and usually sets the user name and
' Radif before showing the form. On load, the form reads the connection string and copies the name
' and Bolvar into the text boxes, keeping the Bolvar object itself in txtBolvar.Tag. FrmBolvar can
' replace that object. Accepting validates the input, asks for confirmation, runs the UpdateStreet
' stored procedure and rewrites the row in place; closing without a successful save restores the
' row's default colours.
#Region " Imports "
Imports System.Data.SqlClient
Imports dd = DialogDescription
Imports RequireClass
Imports WinAppXml.ProjectSecurity
#End Region

Public Class FrmEditStreet

    '----------->
    Dim lblname As String = "نام"
    '-----------> 
    Dim MyName As String
    '-----------> 
    Dim MyRs As RequireClass.SaveItem.PublicStreetSaveItem
    '-----------> 
    Dim Radif As String = ""
    '-----------> 
    Dim Sp As String
    '-----------> 
    Dim ConnStr As String = ""
    '-----------> 
    Dim UserName As String = ""
    '-----------> 
    Dim MenuName As String = "MenuItem1"
    '----------->
    Dim MyItem As ListViewItem
    ''' <summary>
    ''' Set only after EditData succeeds, and read by FormClosed to decide whether the row's edit
    ''' tint is undone.
    ''' </summary>
    Private Accepted As Boolean = False
#Region " Properties "
    '---------------------------------> 
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property
    '--------------------------------->
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    '--------------------------------->
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal Value As ListViewItem)
            ' The item is tinted as being edited, and closing unsaved restores the default colours. Passing
            ' Nothing here throws.
            Value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = Value
        End Set
    End Property
    '-------------------------------->
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            ' Radif is only read when the form loads, where it goes into the window title, so it
            ' must be set before the form is shown.
            Radif = Value
        End Set
    End Property
    '--------------------------------> 
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicStreetSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal Value As RequireClass.SaveItem.PublicStreetSaveItem)
            MyRs = Value
        End Set
    End Property
    '--------------------------------> 
    Public Property GetSetName() As String
        Get
            Return MyName
        End Get
        Set(ByVal Value As String)
            MyName = Trim(Value)
            ' On load, LoadData overwrites txtname with GetSetProperties.Name whenever a record
            ' was supplied, so this value only survives when no record is set.
            txtname.Text = MyName
        End Set
    End Property
    '------------------------------------------>
    Public Property GetSetLableName() As String
        Get
            Return lblname
        End Get
        Set(ByVal value As String)
            lblname = Trim(value)
            ' The label changes at once, so this can be set before or after the form is shown.
            Label1.Text = lblname
        End Set
    End Property
#End Region

#Region " Methode "
    '----------------------------------> 
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' Only one validation message is shown per attempt, and the form stays open when
        ' validation fails.
        If DataValidation() = True Then
            If dd.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) = DialogResult.OK Then
                ' DataValidation has already made sure txtBolvar.Tag is not Nothing. On failure,
                ' EditData shows its own error and Accepted stays False.
                If EditData(CType(txtBolvar.Tag, RequireClass.SaveItem.PublicBolvarSaveItem)) Then
                    ' The return value is ignored, so Accepted becomes True even if rewriting the
                    ' row fails.
                    Me.UpdateDirectItem(Me.GetSetItem, Trim(txtname.Text))
                    Accepted = True
                End If
                txtname.Focus()

            End If

            ' Reached whenever validation passed, including when the user declines the question or
            ' the save fails; in those cases FormClosed restores the row colours.
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Copies the chosen Bolvar's chain of Ostan, Shahr and Mantaghe names and ids onto the street
    ''' object taken from Item.Tag, then refreshes the visible columns, so the list matches the
    ''' database without a reload.
    ''' </summary>
    Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal Name As String) As Boolean
        Try
            Dim mystreet As RequireClass.SaveItem.PublicStreetSaveItem
            mystreet = CType(Item.Tag, RequireClass.SaveItem.PublicStreetSaveItem)
            ' txtBolvar.Tag is typed Object, so these member reads are late-bound; if a member is
            ' missing or Nothing, the Catch returns False.
            mystreet.Bolvar.Mantaghe.Shahr.Ostan.Name = CType(txtBolvar.Tag.Mantaghe.Shahr.Ostan.Name, String)
            mystreet.Bolvar.Mantaghe.Shahr.Ostan.Id = CType(txtBolvar.Tag.Mantaghe.Shahr.Ostan.Id, Decimal)

            mystreet.Bolvar.Mantaghe.Shahr.Name = CType(txtBolvar.Tag.Mantaghe.Shahr.Name, String)
            mystreet.Bolvar.Mantaghe.Shahr.Id = CType(txtBolvar.Tag.Mantaghe.Shahr.Id, Decimal)

            mystreet.Bolvar.Mantaghe.Name = CType(txtBolvar.Tag.Mantaghe.Name, String)
            mystreet.Bolvar.Mantaghe.Id = CType(txtBolvar.Tag.Mantaghe.Id, Decimal)

            mystreet.Bolvar.Name = CType(txtBolvar.Tag.Name, String)
            mystreet.Bolvar.Id = CType(txtBolvar.Tag.Id, Decimal)

            mystreet.Name = Name


            ' The row needs at least six sub-items: 1 Ostan, 2 Shahr, 3 Mantaghe, 4 Bolvar, 5
            ' street name. If a column is missing, the Catch returns False after the tag fields
            ' have already been changed.
            Item.SubItems(1).Text = mystreet.Bolvar.Mantaghe.Shahr.Ostan.Name
            Item.SubItems(2).Text = mystreet.Bolvar.Mantaghe.Shahr.Name
            Item.SubItems(3).Text = mystreet.Bolvar.Mantaghe.Name
            Item.SubItems(4).Text = mystreet.Bolvar.Name
            Item.SubItems(5).Text = mystreet.Name

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '------------------------------------------------>
    Function DataValidation() As Boolean
        '------------>
        Dim ms As Boolean = True
        ' A name made only of spaces counts as empty, because it is trimmed before the check.
        If Trim(txtname.Text) = "" Then
            dd.Show.ErrorMsgBox("", False, "لطفا نام خيابان را وارد نماييد.")

            ms = False
            txtname.Focus()
            '----------->
        ElseIf txtBolvar.Tag Is Nothing Then
            dd.Show.ErrorMsgBox("", False, "لطفا نام بلوار را وارد نماييد.")

            ms = False
            Me.BtnBolvar.Focus()
        Else

        End If
        '------------>
        Return ms
    End Function
    '--------------------------------------------
    Function EditData(ByVal sv As RequireClass.SaveItem.PublicBolvarSaveItem) As Boolean
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = Me.ConnStr
            ' The six parameters below are sent by name to the UpdateStreet procedure.
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cm.CommandText = "UpdateStreet"
            '-------------------------->
            cm.Parameters.Add("@Id", SqlDbType.Decimal)
            cm.Parameters.Add("@IdBolvar", SqlDbType.Decimal)
            cm.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            cm.Parameters.Add("@MDate", SqlDbType.DateTime)
            cm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            '----------------------------------------------------->
            cm.Parameters("@Id").Value = GetSetProperties.Id
            cm.Parameters("@IdBolvar").Value = sv.Id
            cm.Parameters("@Name").Value = Trim(txtname.Text)
            ' ToShortDateString drops the time, so MDate stores the current day at midnight. SDate
            ' is computed from that same value by GetshamsiHistory, so both columns describe the
            ' same day.
            cm.Parameters("@MDate").Value = DateTime.Now.ToShortDateString
            cm.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(cm.Parameters("@MDate").Value)
            cm.Parameters("@UserName").Value = Me.GetSetUserName
            '-------------------------------->
            cn.Open()
            cm.ExecuteNonQuery()
            cn.Close()
            Return True
        Catch ex As Exception
            dd.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد؟")
            Return False
        Finally
            ' Closes the connection on the exception path too, where the Close inside the Try was
            ' skipped.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function
    '---------------------------------------------
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ConnStr is only filled here, so EditData can only reach the database after the form has
        ' loaded.
        ConnStr = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        Me.Text = "ويرايش اطلاعات مربوط به رديف شماره " + Radif
        LoadData()
    End Sub
    '-----------------------------------------------------
    Function LoadData() As Boolean
        Try
            If Not GetSetProperties Is Nothing Then
                txtname.Text = GetSetProperties.Name
                txtBolvar.Text = GetSetProperties.Bolvar.Name
                ' The Tag keeps the whole Bolvar object. ClickBtnBolvar replaces it, and EditData
                ' and UpdateDirectItem read their ids and names from it.
                txtBolvar.Tag = GetSetProperties.Bolvar
            End If
        Catch ex As Exception

        End Try
    End Function
    '-----------------------------------------------------
    Private Sub BtnBolvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBolvar.Click
        ClickBtnBolvar()
    End Sub
    '----------------------------------------------------
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    '---------------------------------------------->
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control in tab order instead of inserting a newline.
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    '--------------------------------------------->
    Private Sub ClickBtnBolvar()
        '--------->
        Dim Frm1 As New FrmBolvar
        '--------->
        Frm1.ISDoubleClickOrEnter = True
        '--------->
        Frm1.GetSetUserName = Me.GetSetUserName
        '--------->
        Frm1.GetSetSV = CType(txtBolvar.Tag, RequireClass.SaveItem.PublicBolvarSaveItem)
        '--------->
        Frm1.ShowDialog()
        '------------------------->
        If Not Frm1.Tag Is Nothing Then
            ' FrmBolvar returns its selection through its Tag. If nothing is returned or selected,
            ' txtBolvar keeps its previous text and object.
            Dim col As ListView.SelectedListViewItemCollection = CType(Frm1.Tag, ListView.SelectedListViewItemCollection)
            If col.Count > 0 Then
                '---->
                Dim s As RequireClass.SaveItem.PublicBolvarSaveItem = CType(col(0).Tag, RequireClass.SaveItem.PublicBolvarSaveItem)
                '----------------------------------------------------------------------------
                txtBolvar.Text = s.Name
                ' Only the first selected item is used, even when several are selected.
                txtBolvar.Tag = s
            Else

            End If
        Else

        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        Frm1.Dispose()
    End Sub
    '-------------------------------------------->
    Private Sub txtShahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBolvar.KeyPress
        ' Any key press in txtBolvar opens the picker. Focus then jumps to BtnAccept whenever a
        ' Bolvar is set, including one kept from before a cancelled pick.
        ClickBtnBolvar()
        If Not txtBolvar.Tag Is Nothing Then
            Me.BtnAccept.Focus()
        End If
    End Sub
#End Region

    Private Sub FrmEditStreet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' After a successful save the row keeps the edit tint set by GetSetItem.
        If Accepted Then Return
        Try
            ' The empty Catch covers the case where no row was ever assigned through GetSetItem.
            GetSetItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
End Class
