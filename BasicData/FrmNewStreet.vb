' Records a new street under a chosen boulevard through the InsertStreet stored procedure, then
' appends the saved street as a row to a ListView that the caller supplies. The caller sets the
' properties (list, user name, label text) before showing the form, and Load reads the connection
' string that AddData needs. The user picks a boulevard in the FrmBolvar search dialog, and the
' chosen save item is kept in txtBolvar.Tag. Accept then runs in order: validation, confirmation,
' AddData, and on success AddDirectItem, which uses the id returned by the procedure.
Imports System.Data.SqlClient

Public Class FrmNewStreet
    ''' <summary>
    ''' This is the default label text. It reaches Label1 only when GetSetLableName is assigned.
    ''' </summary>
    Private lblname As String = "نام شهر"
    ''' <summary>
    ''' The list must be assigned before a save succeeds. Otherwise AddDirectItem fails inside its
    ''' Try and the new row is not shown.
    ''' </summary>
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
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
    Public Property GetSetLableName() As String
        Get
            Return lblname
        End Get
        Set(ByVal value As String)
            ' The trimmed value is stored and also shown at once on Label1.
            lblname = Trim(value)
            Me.Label1.Text = lblname
        End Set
    End Property
    Private ConnStr As String = ""
    Private Lst As ListView
    Private UserName As String = ""
    Private MenuName As String = "MenuItem1"
    Private NewSalId As String = ""

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = False Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' The Tag cast is safe to reach here because DataValidation rejects a Nothing Tag.
        Dim ResultBack1 As RequireClass.ResultBack.PublicResultBackProfessional = Me.AddData(CType(Me.txtBolvar.Tag, RequireClass.SaveItem.PublicBolvarSaveItem))
        If ResultBack1.Result = True And ResultBack1.ResultError = False Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            ' Obj holds the scalar the stored procedure returned, and it becomes the new street's
            ' Id in the list row.
            AddDirectItem(ResultBack1.Obj, CType(Me.txtBolvar.Tag, RequireClass.SaveItem.PublicBolvarSaveItem), Trim(Me.txtName.Text))
            ' Only the name is cleared and the boulevard stays selected, so several streets can be
            ' entered under the same boulevard in a row.
            Me.txtName.Text = ""
            Me.txtName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Exit Function returns the function's implicit value, which is False, so both early exits
    ''' report failure. Result matters only on the final Return.
    ''' </summary>
    Function DataValidation() As Boolean
        Dim Result As Boolean = True
        If Trim(txtName.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام خيابان را وارد نماييد.")
            Result = False
            txtName.Focus()
            Exit Function
        End If
        If Me.txtBolvar.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام بلوار را وارد نماييد.")
            Result = False
            Me.BtnBolvar.Focus()
            Exit Function
        End If

        Return Result
    End Function
    Function AddData(ByVal Sv As RequireClass.SaveItem.PublicBolvarSaveItem) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim ResultBack1 As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.ResultBack.PublicResultBackProfessional
        Dim CmdAddData As New SqlCommand
        Dim ConnAddData As New SqlConnection
        Try
            ConnAddData.ConnectionString = ConnStr
            CmdAddData.CommandType = CommandType.StoredProcedure
            CmdAddData.Connection = ConnAddData
            CmdAddData.CommandText = "InsertStreet"
            CmdAddData.Parameters.Add("@IdBolvar", SqlDbType.Decimal)
            CmdAddData.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            CmdAddData.Parameters.Add("@MDate", SqlDbType.DateTime)
            CmdAddData.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            CmdAddData.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            CmdAddData.Parameters("@IdBolvar").Value = Sv.Id
            CmdAddData.Parameters("@Name").Value = Trim(Me.txtName.Text)
            ' @SDate is derived from the value placed here, so this assignment must come before
            ' the next line.
            CmdAddData.Parameters("@MDate").Value = Date.Now.ToShortDateString
            CmdAddData.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(CmdAddData.Parameters("@MDate").Value)
            CmdAddData.Parameters("@UserName").Value = GetSetUserName
            ConnAddData.Open()
            ' ExecuteScalar returns the first column of the first row, or Nothing when the
            ' procedure returns no rows.
            ResultBack1.Obj = CmdAddData.ExecuteScalar()
            ConnAddData.Close()
            ResultBack1.Result = True
            ResultBack1.ResultError = False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            ResultBack1.Obj = Nothing
            ResultBack1.Result = False
            ResultBack1.ResultError = True
        Finally
            ' This closes the connection when an exception is thrown after Open and before the
            ' Close in the Try.
            If ConnAddData.State = ConnectionState.Open Then ConnAddData.Close()
        End Try
        AddData = ResultBack1
    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ConnStr is set only here, so AddData depends on Load having run first.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

        Try

        Catch ex As Exception
        End Try
        txtName.Text = ""
        txtName.Focus()
    End Sub

    Private Sub BtnBolvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBolvar.Click
        ClickBtnBolvar()
    End Sub
    ''' <summary>
    ''' Builds a street save item that copies the boulevard's Id and Name, and those of its
    ''' Mantaghe, Shahr and Ostan chain, so the row's Tag carries the full hierarchy. Any exception
    ''' returns False instead of throwing.
    ''' </summary>
    Function AddDirectItem(ByVal Id As Object, ByVal sv As RequireClass.SaveItem.PublicBolvarSaveItem, ByVal Name As String) As Boolean
        Try
            Dim Lsi As New ListViewItem
            Dim sv1 As New RequireClass.SaveItem.PublicStreetSaveItem
            sv1.Id = Id
            sv1.Name = Name
            sv1.Bolvar.Id = sv.Id
            sv1.Bolvar.Name = sv.Name
            sv1.Bolvar.Mantaghe.Id = sv.Mantaghe.Id
            sv1.Bolvar.Mantaghe.Name = sv.Mantaghe.Name
            sv1.Bolvar.Mantaghe.Shahr.Id = sv.Mantaghe.Shahr.Id
            sv1.Bolvar.Mantaghe.Shahr.Name = sv.Mantaghe.Shahr.Name
            sv1.Bolvar.Mantaghe.Shahr.Ostan.Id = sv.Mantaghe.Shahr.Ostan.Id
            sv1.Bolvar.Mantaghe.Shahr.Ostan.Name = sv.Mantaghe.Shahr.Ostan.Name
            Lsi.Tag = sv1
            ' The pad width equals the digit count of the new number itself, so no zeros are
            ' added. With 99 rows the next number is 100, formatted with "{0:D3}" as "100".
            Lsi.Text = String.Format("{0:D" & (Lst.Items.Count + 1).ToString.Length & "}", Lst.Items.Count + 1)
            ' Columns follow Ostan, Shahr, Mantaghe, Bolvar, then the street name.
            Lsi.SubItems.Add(sv1.Bolvar.Mantaghe.Shahr.Ostan.Name)
            Lsi.SubItems.Add(sv1.Bolvar.Mantaghe.Shahr.Name)
            Lsi.SubItems.Add(sv1.Bolvar.Mantaghe.Name)
            Lsi.SubItems.Add(sv1.Bolvar.Name)
            Lsi.SubItems.Add(sv1.Name)
            Lsi.StateImageIndex = 0
            Lst.Items.Add(Lsi)
            ' Focusing and scrolling to the new row, then recolouring it, marks the freshly
            ' inserted item for the user.
            Lsi.Focused = True
            Lsi.EnsureVisible()

            Lsi.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lsi.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control in tab order, wrapping around at the end.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    Private Sub ClickBtnBolvar()
        Dim FrmSearch As New FrmBolvar
        FrmSearch.ISDoubleClickOrEnter = True
        FrmSearch.GetSetUserName = Me.GetSetUserName
        ' The current selection is passed so the dialog knows which boulevard is already chosen.
        FrmSearch.GetSetSV = txtBolvar.Tag
        FrmSearch.ShowDialog()
        ' The dialog returns its selected items through its Tag. Nothing or an empty collection
        ' leaves the previous boulevard unchanged.
        If Not (FrmSearch.Tag Is Nothing) Then
            Dim LSV As Windows.Forms.ListView.SelectedListViewItemCollection
            LSV = CType(FrmSearch.Tag, Windows.Forms.ListView.SelectedListViewItemCollection)
            If LSV.Count > 0 Then
                Dim sv As RequireClass.SaveItem.PublicBolvarSaveItem = CType(LSV(0).Tag, RequireClass.SaveItem.PublicBolvarSaveItem)
                Me.txtBolvar.Text = sv.Name
                Me.txtBolvar.Tag = sv
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly.
        FrmSearch.Dispose()
    End Sub
    Private Sub txtShahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBolvar.KeyPress
        ' Any key pressed in the boulevard box opens the search dialog instead of typing.
        Me.ClickBtnBolvar()
        ' Focus jumps to Accept only once a boulevard has been chosen.
        If Not (Me.txtBolvar.Tag Is Nothing) Then
            Me.BtnAccept.Focus()
        End If
    End Sub
End Class
