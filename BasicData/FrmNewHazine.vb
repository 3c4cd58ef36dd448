Imports WinCreatorComponent
Public Class FrmNewHazine
    Private ConnStr As String = ""
    ''' <summary>
    ''' Caller-supplied list that AddDirectItem appends saved rows to. It must be assigned through
    ''' GetSetLst before a save, otherwise AddDirectItem fails and returns False.
    ''' </summary>
    Private Lst As ListView
    Private UserName As String = ""
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Stored trimmed, and passed as @UserName to InsertHazine in AddData.
            UserName = Trim(value)
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles BtnAccept.Click
        If DataValidation() Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟" _
               , False) = Windows.Forms.DialogResult.OK Then
                ' Runs only after validation passes and the user confirms. ResultBack.Obj carries
                ' the scalar returned by InsertHazine, which becomes the Id of the new list item.
                Dim ResultBack As RequireClass.ResultBack.PublicResultBackProfessional = AddData()
                ' Both flags must agree. On failure AddData has already shown its error, so the
                ' typed name is kept for another try.
                If ResultBack.Result = True And ResultBack.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(ResultBack.Obj, Trim(txtname.Text))
                    ' Clearing after the item is added readies the form for the next entry.
                    Cleardata()
                End If
            End If
        End If
    End Sub
    Public Sub Cleardata()
        txtname.Clear()
        txtname.Focus()
    End Sub
    Public Function DataValidation() As Boolean
        Dim Result As Boolean = True
        ' Trimming makes whitespace-only names fail validation too.
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام را به طور كامل وارد كنيد.")
            txtname.Focus()
            Result = False
        Else
        End If
        Return Result
    End Function
    Public Function AddData() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim ResultBack As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim sqlCon As New SqlClient.SqlConnection
        Try
            ' ConnStr is filled in FrmNew_Load, so AddData depends on the form having loaded
            ' first.
            sqlCon.ConnectionString = ConnStr
            Sqlcmd.CommandType = CommandType.StoredProcedure
            Sqlcmd.Connection = sqlCon
            Sqlcmd.CommandText = "InsertHazine"
            Sqlcmd.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            Sqlcmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Sqlcmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Sqlcmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Sqlcmd.Parameters("@Name").Value = Trim(txtname.Text)
            ' Today's short date string is stored in the DateTime parameter. That same value is
            ' passed to GetshamsiHistory to produce the 10-character @SDate.
            Sqlcmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Sqlcmd.Parameters("@SDate").Value = (New RequireClass.ClassDateTime). _
                                               GetshamsiHistory(Sqlcmd.Parameters("@MDate").Value)
            Sqlcmd.Parameters("@UserName").Value = Me.GetSetUserName
            sqlCon.Open()
            ' ExecuteScalar yields the first column of the first row the procedure returns, or
            ' Nothing if it returns no rows.
            ResultBack.Obj = Sqlcmd.ExecuteScalar
            ResultBack.Result = True
            ResultBack.ResultError = False
            sqlCon.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            ' Setting the result in Finally returns it on both success and failure. The state
            ' check closes the connection if an exception came after Open.
            AddData = ResultBack
            If sqlCon.State = ConnectionState.Open Then
                sqlCon.Close()
            End If
        End Try
    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    Public Function AddDirectItem(ByVal Id As Object, ByVal Name As String) As Boolean
        Try
            Dim Item As New ListViewItem
            Dim ItemSave As New RequireClass.SaveItem.PublicHazineSaveItem

            ItemSave.Id = Id
            ItemSave.Name = Name
            Item.Tag = ItemSave
            ' The row number is formatted with a width equal to its own digit count, so it has no
            ' leading zeros. With 9 items the next is 10, length 2, giving "{0:D2}" and the text
            ' "10".
            Item.Text = String.Format("{0:D" + (Lst.Items.Count + 1).ToString.Length.ToString + "}", (Lst.Items.Count + 1))
            Item.SubItems.Add(ItemSave.Name)
            Item.StateImageIndex = 0
            Lst.Items.Add(Item)
            Item.Focused = True
            Item.EnsureVisible()
            ' Colours are applied after the item is added so the newly inserted row stands out.
            Item.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            Item.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            AddDirectItem = True
        Catch ex As Exception
            ' Any exception, such as Lst not being set, yields False. BtnAccept_Click ignores this
            ' return value.
            AddDirectItem = False
        End Try
    End Function
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, _
               ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txtname.KeyPress
        ' Enter moves focus forward in tab order, wrapping around, instead of being typed into the
        ' box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
End Class
