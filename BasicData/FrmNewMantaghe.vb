' Collects a name and a parent PublicShahrSaveItem, inserts them through the InsertMantaghe stored
' procedure, and appends the new record to a ListView owned by the caller. The connection string
' is read on Load. The parent is chosen in a modal FrmShahr dialog and kept in txtShahr.Tag.
' Accept runs DataValidation, asks for confirmation, calls AddData, then passes the returned key
' to AddDirectItem. Callers must assign GetSetLst before a successful insert, and the value given
' to GetSetUserName goes both into the insert and to FrmShahr.
Imports RequireClass.SaveItem

Public Class FrmNewMantaghe
    Dim lblname As String = "نام منطقه"
    ''' <summary>
    ''' The setter trims the value and also pushes it to Label1, so the caption and lblname stay in
    ''' step.
    ''' </summary>
    Public Property GetSetLableName() As String
        Set(ByVal value As String)
            lblname = Trim(value)
            Label1.Text = lblname
        End Set
        Get
            Return lblname
        End Get
    End Property
    Dim ConnStr As String = ""
    Dim Lst As ListView
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem1"
    Dim NewSalId As String = ""
    ''' <summary>
    ''' Lst is never created here; if it is Nothing, AddDirectItem fails inside its Try and returns
    ''' False, even though the row was already inserted.
    ''' </summary>
    Public Property GetSetLst() As ListView
        Set(ByVal value As ListView)
            Lst = value
        End Set
        Get
            Return Lst
        End Get
    End Property
    Public Property GetSetMenuName() As String
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
        Get
            Return MenuName
        End Get
    End Property
    Public Property GetSetUserName() As String
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
        Get
            Return UserName
        End Get
    End Property
    Public Property GetSetNewSalId() As String
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property

    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                ' DataValidation has already ensured txtShahr.Tag is not Nothing, so the cast
                ' yields a real parent record.
                Dim Re As RequireClass.ResultBack.PublicResultBackProfessional = AddData(CType(txtShahr.Tag, PublicShahrSaveItem))
                If Re.Result = True And Re.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' Re.Obj is the scalar the procedure returned, used as the new row's Id. The
                    ' name is read here, before the textbox is cleared.
                    AddDirectItem(Re.Obj, CType(txtShahr.Tag, PublicShahrSaveItem), Trim(txtname.Text))
                    ' Only the name is cleared while txtShahr.Tag is kept, so several names can be
                    ' entered in a row under the same parent.
                    txtname.Text = ""

                    txtname.Focus()
                End If
            Else
                Exit Sub
            End If
        End If


    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, focusing the control that needs input;
    ''' the name is checked before the parent.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Res As Boolean = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را وارد نماييد.")
            Res = False
            txtname.Focus()
            Return (Res)

        End If

        If txtShahr.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شهرستان را وارد نماييد.")
            Res = False
            BtnShahr.Focus()
            Return (Res)

        End If
        Return (Res)

    End Function

    ''' <summary>
    ''' On success Res.Obj holds the first column of the first row returned by the procedure. Any
    ''' exception shows an error and returns Result False, ResultError True and Obj Nothing.
    ''' </summary>
    Public Function AddData(ByVal Sv As PublicShahrSaveItem) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Res As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim cmd As New SqlClient.SqlCommand
        Dim cn As New SqlClient.SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cn
            cmd.CommandText = "InsertMantaghe"
            cmd.Parameters.Add("@IdShahr", SqlDbType.Decimal)
            cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            cmd.Parameters("@IdShahr").Value = Sv.Id
            cmd.Parameters("@Name").Value = Trim(txtname.Text)
            cmd.Parameters("@MDate").Value = Date.Now.ToShortDateString
            ' SDate is derived from the value already stored in @MDate, so it must be assigned
            ' after MDate.
            cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(cmd.Parameters("@MDate").Value)
            cmd.Parameters("@UserName").Value = GetSetUserName
            cn.Open()
            Res.Obj = cmd.ExecuteScalar
            cn.Close()
            Res.Result = True
            Res.ResultError = False
        Catch EX As Exception
            DialogDescription.Show.ErrorMsgBox(EX.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Res.Obj = Nothing
            Res.Result = False
            Res.ResultError = True
        Finally
            ' This covers an exception thrown between Open and Close, which would otherwise leave
            ' the connection open.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

        Return (Res)

    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Until Load runs, ConnStr is empty, so AddData only works after the form is loaded.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value)
    End Sub

    Private Sub BtnShahr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnShahr.Click
        ClickBtnShahr()
    End Sub

    ''' <summary>
    ''' Copies the parent's Ostan and Shahr fields into a new PublicMantagheSaveItem kept in the
    ''' item's Tag. The subitems follow the column order Ostan, Shahr, name. Any exception returns
    ''' False, and BtnAccept_Click ignores the return value.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal sv As PublicShahrSaveItem, ByVal Name As String) As Boolean
        Try
            Dim Lstm As New ListViewItem
            Dim s As New RequireClass.SaveItem.PublicMantagheSaveItem()
            s.Id = CType(Id, Decimal)
            s.Name = Name

            s.Shahr.Ostan.Id = sv.Ostan.Id
            s.Shahr.Ostan.Name = sv.Ostan.Name

            s.Shahr.Id = sv.Id
            s.Shahr.Name = sv.Name

            Lstm.Tag = s

            ' The padding width is the digit count of the new number itself. For example, 9
            ' existing items give 10 and "{0:D2}", which formats as "10"; 0 items give "{0:D1}",
            ' which formats as "1".
            Lstm.Text = String.Format("{0:D" & CType(Lst.Items.Count + 1, String).Length & "}", Lst.Items.Count + 1)

            Lstm.SubItems.Add(s.Shahr.Ostan.Name)
            Lstm.SubItems.Add(s.Shahr.Name)
            Lstm.SubItems.Add(s.Name)
            Lstm.StateImageIndex = 0

            Lst.Items.Add(Lstm)
            Lstm.Focused = True
            Lstm.EnsureVisible()

            ' These colors mark rows added in this session, separate from the list's normal
            ' styling.
            Lstm.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lstm.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try

    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ' Pressing Enter moves focus forward in tab order, wrapping at the end and including
            ' nested controls.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' The dialog is expected to put its selected items into Frm.Tag, and only the first item's Tag
    ''' is taken. If nothing was chosen, the previous selection stays. The form is disposed only
    ''' after Tag has been read.
    ''' </summary>
    Private Sub ClickBtnShahr()
        Dim Frm As New FrmShahr

        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetSV = CType(txtShahr.Tag, PublicShahrSaveItem)
        Frm.ShowDialog()
        If Not Frm.Tag Is Nothing Then
            Dim LstSelected As ListView.SelectedListViewItemCollection = CType(Frm.Tag, ListView.SelectedListViewItemCollection)

            If LstSelected.Count > 0 Then
                Dim skh As PublicShahrSaveItem = CType(LstSelected(0).Tag, PublicShahrSaveItem)
                txtShahr.Text = skh.Name
                txtShahr.Tag = skh

            End If
        End If
        Frm.Dispose()
    End Sub

    Private Sub txtShahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtShahr.KeyPress
        ' Any key typed in txtShahr opens the picker instead of editing the text, and focus then
        ' moves to Accept once a parent exists.
        ClickBtnShahr()

        If txtShahr.Tag IsNot Nothing Then
            BtnAccept.Focus()
        End If
    End Sub
End Class
