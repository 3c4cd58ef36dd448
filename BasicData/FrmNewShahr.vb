' Collects a name for a new Shahr entry and the Ostan it belongs to, then saves it through the
' InsertShahr stored procedure and appends the saved entry as a row to a ListView supplied by the
' caller. The Ostan is picked in a modal FrmOstan dialog, and the chosen PublicOstanSaveItem is
' kept in txtOstan.Tag, which is read by validation, saving and row building. Load must run before
' saving because it fills ConnStr. The caller must set GetSetLst before a save, or no row is
' added.
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports DialogDescription
Public Class FrmNewShahr

    'This variable '---------instruction only ------------
    '---------------------------------------------------
    Dim lblname As String = "نام شهر"
    ''' <summary>
    ''' Stays empty until FrmNew_Load reads it from the configuration, so AddData only has a working
    ''' connection after Load has run.
    ''' </summary>
    Dim ConnStr As String = ""
    ''' <summary>
    ''' Owned by the caller; AddDirectItem appends to it, and while it is Nothing the row step fails
    ''' inside AddDirectItem's Try and simply returns False.
    ''' </summary>
    Dim Lst As ListView
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Dim UserName As String = ""
    Dim MenuName As String = "MenuItem1"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property
    'Disaple User Id
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' The trimmed value is sent as @UserName to InsertShahr and passed on to FrmOstan when
            ' picking an Ostan.
            UserName = Trim(value)
        End Set
    End Property
    '-------------------------------------------------


    Dim NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Setting this also rewrites Label1 at once, so the caption shown always matches the stored
    ''' value.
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
    ''' <summary>
    ''' The name is cleared after a successful save but the Ostan selection is kept, so several
    ''' entries can be added under the same Ostan in a row.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            Dim Result As PublicResultBackProfessional
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Result = AddData(CType(txtOstan.Tag, PublicOstanSaveItem))
                If Result.Result And Not Result.ResultError Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    ' Result.Obj is the scalar returned by InsertShahr, which AddDirectItem
                    ' converts to Decimal and uses as the new Id.
                    AddDirectItem(Result.Obj, CType(txtOstan.Tag, PublicOstanSaveItem), Trim(txtname.Text))
                    txtname.Text = ""
                    txtname.Focus()
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the first failing check is reported and focused, with the name checked before the
    ''' Ostan; a name of only spaces counts as empty after Trim.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Result As Boolean = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شهر را وارد نماييد.")
            Result = False
            txtname.Focus()
        ElseIf txtOstan.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام استان را وارد نماييد.")
            Result = False
            BtnOstan.Focus()
        Else

        End If
        Return Result
    End Function
    ''' <summary>
    ''' Every parameter is filled from Sv and the form before the connection opens. Success sets
    ''' Result=True and ResultError=False; any exception shows the message and returns Obj=Nothing,
    ''' Result=False, ResultError=True.
    ''' </summary>
    Public Function AddData(ByVal Sv As PublicOstanSaveItem) As PublicResultBackProfessional
        Dim Result As New PublicResultBackProfessional
        Dim cmd As New SqlClient.SqlCommand
        Dim Cnn As New SqlClient.SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Cnn
            cmd.CommandText = "InsertShahr"
            cmd.Parameters.Add("@IdOstan", SqlDbType.Decimal)
            cmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cmd.Parameters("@IdOstan").Value = Sv.Id
            cmd.Parameters("@Name").Value = Trim(txtname.Text)
            ' ToShortDateString drops the time, so @MDate holds today at midnight, and @SDate is
            ' derived from that same value.
            cmd.Parameters("@MDate").Value = Date.Now.ToShortDateString
            cmd.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(cmd.Parameters("@MDate").Value)
            cmd.Parameters("@UserName").Value = GetSetUserName
            Cnn.Open()
            ' ExecuteScalar yields the first column of the first row the procedure returns, or
            ' Nothing if it returns no rows.
            Result.Obj = cmd.ExecuteScalar
            Cnn.Close()
            Result.Result = True
            Result.ResultError = False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            ' Closes the connection when an exception occurred after Open, since the Close in the
            ' Try block is then skipped.
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return Result
    End Function
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim c As New WinAppXml.ProjectSecurity.ConfigConnection
        ConnStr = c.GetSettings.AppSettings.ConnectionString.Value
        txtname.Text = ""
        txtname.Focus()
    End Sub
    Private Sub BtnOstan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOstan.Click
        ClickBtnOstan()
    End Sub
    Public Function AddDirectItem(ByVal Id As Object, ByVal sv As PublicOstanSaveItem, ByVal Name As String) As Boolean
        Try
            Dim itm As New ListViewItem
            Dim SAV As New PublicShahrSaveItem
            SAV.Id = CType(Id, Decimal)
            SAV.Name = Name
            SAV.Ostan.Id = sv.Id
            SAV.Ostan.Name = sv.Name

            itm.Tag = SAV
            ' The row number is Count+1 formatted with a D width equal to its own digit count. For
            ' example, with 41 rows the number 42 uses {0:D2} and shows as 42.
            itm.Text = String.Format("{0:D" & (Lst.Items.Count + 1).ToString.Length & "}", (Lst.Items.Count + 1))
            itm.SubItems.Add(SAV.Ostan.Name)
            itm.SubItems.Add(SAV.Name)
            itm.StateImageIndex = 0
            Lst.Items.Add(itm)
            ' Focuses, scrolls to and colours the new row so the insertion stands out in the list.
            itm.Focused = True
            itm.EnsureVisible()
            itm.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            itm.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "الحاقات"
    ''' <summary>
    ''' Enter moves focus to the next control in tab order instead of doing nothing in the text box.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                Me.SelectNextControl(sender, True, True, True, True)
        End Select
    End Sub
    ''' <summary>
    ''' Opens FrmOstan modally with the current selection. Afterwards, Frm.Tag is read as a
    ''' SelectedListViewItemCollection, and its first item's Tag becomes the new selection. If Tag
    ''' is Nothing or the collection is empty, the earlier selection stays.
    ''' </summary>
    Private Sub ClickBtnOstan()
        Dim Frm As New FrmOstan
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.GetSetSV = txtOstan.Tag
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing Then
            Dim ls As ListView.SelectedListViewItemCollection = Frm.Tag
            If ls.Count > 0 Then
                Dim sv As PublicOstanSaveItem = ls(0).Tag
                txtOstan.Text = sv.Name
                txtOstan.Tag = sv
            Else
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Any key pressed in txtOstan opens the chooser; focus jumps to BtnAccept only once an Ostan
    ''' is selected.
    ''' </summary>
    Private Sub txtShahr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOstan.KeyPress
        ClickBtnOstan()
        If txtOstan.Tag IsNot Nothing Then
            Me.BtnAccept.Focus()
        End If
    End Sub
#End Region
End Class
