''' <summary>
''' A modal data-entry form that saves a new named record linked to a chosen bank and then shows it
''' in a list owned by the caller. On load it reads the connection string. The bank is picked
''' through the FrmBank dialog and kept as a PublicBankSaveItem in txtOstan.Tag. Accepting checks
''' the name and bank, asks for confirmation, inserts through the InsertShobe stored procedure, and
''' then appends a row to the ListView supplied through GetSetLst. The caller should set GetSetLst
''' and GetSetUserName before the user accepts, because the inserted row and its user name come from
''' them.
''' </summary>
Public Class FrmNewShobe
    Dim lblname As String = "نام شعبه"
    Dim ConnStr As String = ""
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal Value As ListView)
            Lst = Value
        End Set
    End Property
    Dim Lst As ListView
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property

    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem1"
    Dim NewSalId As String = ""
    ''' <summary>
    ''' The setter also copies the trimmed text to Label1 straight away, so the caption changes as
    ''' soon as it is set.
    ''' </summary>
    Public Property GetSetLableName() As String
        Get
            Return lblname
        End Get
        Set(ByVal value As String)
            lblname = Trim(value)
            Label1.Text = lblname
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then

                ' The cast cannot see Nothing here, because DataValidation has already rejected an
                ' empty txtOstan.Tag.
                Dim Rsl As RequireClass.ResultBack.PublicResultBackProfessional = AddData(CType(Me.txtOstan.Tag, RequireClass.SaveItem.PublicBankSaveItem))
                If Rsl.Result And Not Rsl.ResultError Then
                    Call DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' Rsl.Obj is the scalar that the stored procedure returned, and it becomes the
                    ' new row's Id. The bank stays selected and only the name is cleared, so
                    ' several names can be entered for the same bank one after another.
                    AddDirectItem(Rsl.Obj, CType(Me.txtOstan.Tag, RequireClass.SaveItem.PublicBankSaveItem), Trim(txtname.Text))
                    txtname.Text = ""
                    txtname.Focus()
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the first failing check is reported, and focus moves to the control that needs input.
    ''' An all-space name counts as empty because of Trim.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Rsl As Boolean = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شعبه را وارد نماييد.")
            Rsl = False
            txtname.Focus()
        ElseIf txtOstan.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام بانك را وارد نماييد.")
            Rsl = False
            BtnOstan.Focus()
        Else

        End If
        Return Rsl
    End Function
    Public Function AddData(ByVal Sv As RequireClass.SaveItem.PublicBankSaveItem) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim cmd As New SqlClient.SqlCommand
        Dim cnn As New System.Data.SqlClient.SqlConnection
        Try
            cnn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = cnn
            cmd.CommandText = "InsertShobe"

            cmd.Parameters.Add("@IdBank", SqlDbType.Decimal)
            cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            cmd.Parameters("@IdBank").Value = Sv.Id
            cmd.Parameters("@Name").Value = Trim(Me.txtname.Text)
            ' ToShortDateString drops the time of day, so @MDate holds the date at midnight once
            ' the string is converted to DateTime.
            cmd.Parameters("@MDate").Value = System.DateTime.Now.ToShortDateString
            ' @SDate is derived from the value just placed in @MDate and must fit its 10-character
            ' VarChar.
            cmd.Parameters("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(cmd.Parameters("@MDate").Value)
            cmd.Parameters("@UserName").Value = GetSetUserName


            cnn.Open()
            ' ExecuteScalar returns the first column of the first row, or Nothing if the procedure
            ' returns no rows.
            ResultBack.Obj = cmd.ExecuteScalar
            cnn.Close()

            ResultBack.Result = True
            ResultBack.ResultError = False
        Catch Exp As Exception
            Call DialogDescription.Show.ErrorMsgBox(Exp.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            ' The Finally block sets the return value on both paths and closes the connection if
            ' an exception left it open.
            AddData = ResultBack
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reading the connection string is outside the Try, so a settings failure propagates out of
    ''' Load.
    ''' </summary>
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MySetting As New WinAppXml.ProjectSecurity.ConfigConnection
        ConnStr = MySetting.GetSettings.AppSettings.ConnectionString.Value
        Try

        Catch Exp As Exception
        End Try
        Me.txtname.Text = ""
        txtname.Focus()
    End Sub
    Private Sub BtnOstan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOstan.Click
        ClickBtnBank()
    End Sub
    Public Function AddDirectItem(ByVal Id As Object, ByVal sv As RequireClass.SaveItem.PublicBankSaveItem, ByVal Name As String) As Boolean
        Try
            Dim Lsi As New Windows.Forms.ListViewItem
            Dim Sv1 As New RequireClass.SaveItem.PublicShobeSaveItem
            Sv1.Id = Id
            Sv1.Name = Name
            Sv1.Bank.Id = sv.Id
            Sv1.Bank.Name = sv.Name
            Lsi.Tag = Sv1
            ' The row number is zero-padded to its own digit count. For example, with 9 items the
            ' next number is 10, which has 2 digits, so the format is {0:D2} and gives "10". With
            ' 0 items the format is {0:D1} and gives "1". Earlier rows keep their own width.
            Lsi.Text = String.Format("{0:D" & (Lst.Items.Count + 1).ToString.Length & "}", Lst.Items.Count + 1)
            Lsi.SubItems.Add(Sv1.Bank.Name)
            Lsi.SubItems.Add(Sv1.Name)

            Lsi.StateImageIndex = 0
            Lst.Items.Add(Lsi)

            Lsi.Focused = True
            Lsi.EnsureVisible()
            ' The new row gets the insert highlight colours so it stands out from existing rows.
            Lsi.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Lsi.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control in tab order instead of being typed.
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' FrmBank opens modally with the current bank preselected and returns its selected items
    ''' through its Tag. The Tag of the first selected item is the bank. If nothing is selected, the
    ''' previous bank stays in place.
    ''' </summary>
    Private Sub ClickBtnBank()
        Dim Frm As New BasicData.FrmBank
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = Me.GetSetUserName
        Frm.GetSetSV = CType(Me.txtOstan.Tag, RequireClass.SaveItem.PublicBankSaveItem)
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing Then
            Dim Sl As Windows.Forms.ListView.SelectedListViewItemCollection = Frm.Tag
            If Sl.Count > 0 Then
                Dim Sv As RequireClass.SaveItem.PublicBankSaveItem = Sl(0).Tag
                Me.txtOstan.Text = Sv.Name
                Me.txtOstan.Tag = Sv
            Else

            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Any key pressed in the bank box opens the picker instead of editing text, and focus goes to
    ''' accept once a bank is set.
    ''' </summary>
    Private Sub txtShahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOstan.KeyPress

        ClickBtnBank()
        If txtOstan.Tag IsNot Nothing Then

            BtnAccept.Focus()
        End If
    End Sub

End Class
