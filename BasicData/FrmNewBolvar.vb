' Collects a boulevard name and a chosen region (Mantaghe), then saves them with the InsertBolvar
' stored procedure. The region comes from a FrmMantaghe dialog and is kept in txtMantaghe.Tag. On
' accept, DataValidation, AddData and AddDirectItem run in that order. The new row is then added
' to the caller's ListView. ConnStr is filled on Load and Lst through GetSetLst, and both must be
' set before a save can reach the database and the list.
Imports System.Data.SqlClient


Public Class FrmNewBolvar
    Dim lblname As String = "نام شهر"
    ''' <summary>
    ''' Lst is Nothing until a caller assigns it here, and AddDirectItem writes new rows into this
    ''' list.
    ''' </summary>
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
#Region " variable "
    Dim ConnStr As String = ""
#End Region

    Private Lst As ListView
    Private UserName As String = ""
#Region " ViewPriceOrNo "
    Private MenuName As String = "MenuItem1"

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

    Private NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property


    ''' <summary>
    ''' Setting this also copies the trimmed text into Label1 right away.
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
    ''' Nothing is saved unless validation passes and the user confirms with OK. The list row is
    ''' added only when AddData reports Result True and ResultError False. After that the name box
    ''' is cleared for the next entry, while the region stays selected.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            Dim pr As RequireClass.ResultBack.PublicResultBackProfessional
            Dim DlgRes As DialogResult = DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False)
            If DlgRes = Windows.Forms.DialogResult.OK Then
                ' The Tag is Object and is passed late-bound as a PublicMantagheSaveItem, so it
                ' relies on DataValidation having found it non-Nothing.
                pr = AddData(txtMantaghe.Tag)
                If pr.Result = True And pr.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(pr.Obj, txtMantaghe.Tag, Trim(txtname.Text))
                    txtname.Text = ""
                    txtname.Focus()
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the name first and returns at once if it is blank, so at most one error message is
    ''' shown. The region is checked only when a name is present.
    ''' </summary>
    Public Function DataValidation() As Boolean
        DataValidation = True
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام بلوار را وارد نماييد.")
            DataValidation = False
            txtname.Focus()
            Exit Function
        End If

        If txtMantaghe.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را وارد نماييد.")
            DataValidation = False
            BtnMantaghe.Focus()
        End If
    End Function
    ''' <summary>
    ''' Always returns pr through the Finally block. On any exception it shows the message, sets Obj
    ''' to Nothing, Result to False and ResultError to True, and closes the connection if it is
    ''' still open.
    ''' </summary>
    Public Function AddData(ByVal Sv As RequireClass.SaveItem.PublicMantagheSaveItem) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim pr As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cm.CommandText = "InsertBolvar"
            cm.Parameters.Add("@IdMantaghe", SqlDbType.Decimal)
            cm.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            cm.Parameters.Add("@MDate", SqlDbType.DateTime)
            cm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cm.Parameters("@IdMantaghe").Value = Sv.Id
            cm.Parameters("@Name").Value = Trim(txtname.Text)
            ' The date is stored as a short date string, so the time of day is dropped before SQL
            ' Server converts it to DateTime.
            cm.Parameters("@MDate").Value = Date.Now.ToShortDateString
            ' @SDate is derived from the @MDate value just set, so these two lines must stay in
            ' this order.
            cm.Parameters("@SDate").Value = (New RequireClass.ClassDateTime).GetshamsiHistory(cm.Parameters("@MDate").Value)
            cm.Parameters("@UserName").Value = GetSetUserName
            cn.Open()
            ' The single value returned by the procedure becomes pr.Obj, and AddDirectItem later
            ' converts it with CDec as the new row's Id.
            pr.Obj = cm.ExecuteScalar
            cn.Close()
            pr.Result = True
            pr.ResultError = False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            pr.Obj = Nothing
            pr.Result = False
            pr.ResultError = True
        Finally
            AddData = pr
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Function
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ConnStr stays empty until this runs, so AddData can only reach the database after the
        ' form has loaded.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        Try

        Catch ex As Exception

        End Try

        txtname.Text = ""
        txtname.Focus()

    End Sub

    Private Sub BtnMantaghe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
    End Sub

    ''' <summary>
    ''' Builds a PublicBolvarSaveItem that copies the region's own, city and province Ids and names,
    ''' and stores it in the row's Tag. Any failure, including Lst never being set or Id not
    ''' converting to Decimal, is caught and reported as False.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal sv As RequireClass.SaveItem.PublicMantagheSaveItem, ByVal Name As String) As Boolean
        Try
            Dim lstvwItm As New System.Windows.Forms.ListViewItem()
            Dim sv1 As New RequireClass.SaveItem.PublicBolvarSaveItem
            sv1.Id = CDec(Id)
            sv1.Name = Name
            sv1.Mantaghe.Id = sv.Id
            sv1.Mantaghe.Name = sv.Name
            sv1.Mantaghe.Shahr.Id = sv.Shahr.Id
            sv1.Mantaghe.Shahr.Name = sv.Shahr.Name
            sv1.Mantaghe.Shahr.Ostan.Id = sv.Shahr.Ostan.Id
            sv1.Mantaghe.Shahr.Ostan.Name = sv.Shahr.Ostan.Name
            lstvwItm.Tag = sv1
            ' The width comes from the number's own digit count, so no padding is added. For
            ' example, with 9 existing items the next number is 10, the format becomes {0:D2} and
            ' the text is "10".
            lstvwItm.Text = String.Format("{0:D" & CStr(CStr(Lst.Items.Count + 1).Length) & "}", Lst.Items.Count + 1)
            lstvwItm.SubItems.Add(sv1.Mantaghe.Shahr.Ostan.Name)
            lstvwItm.SubItems.Add(sv1.Mantaghe.Shahr.Name)
            lstvwItm.SubItems.Add(sv1.Mantaghe.Name)
            lstvwItm.SubItems.Add(sv1.Name)
            lstvwItm.StateImageIndex = 0
            Lst.Items.Add(lstvwItm)

            lstvwItm.Focused = True
            lstvwItm.EnsureVisible()
            ' These colours mark the row as newly inserted.
            lstvwItm.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            lstvwItm.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter (character 13) moves focus forward to the next tab stop instead of staying in the
        ' box.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If

    End Sub

    Private Sub ClickBtnMantaghe()
        Dim frm As New FrmMantaghe
        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        ' The current region is passed in as GetSetSV, and the picker is opened modally.
        frm.GetSetSV = txtMantaghe.Tag
        frm.ShowDialog()
        ' The picker returns its selection as a SelectedListViewItemCollection in its Tag. Only
        ' the first item is used, and its Tag must be a PublicMantagheSaveItem. If nothing is
        ' chosen, the previous region is kept.
        If Not frm.Tag Is Nothing Then
            Dim itmsc As ListView.SelectedListViewItemCollection
            itmsc = frm.Tag
            If itmsc.Count > 0 Then
                Dim itm As RequireClass.SaveItem.PublicMantagheSaveItem
                itm = itmsc.Item(0).Tag
                txtMantaghe.Text = itm.Name
                txtMantaghe.Tag = itm
            Else
            End If
        Else
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Any key pressed in the region box opens the picker instead of typing. Focus jumps to the
    ''' accept button once a region is set.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If Not txtMantaghe.Tag Is Nothing Then
            BtnAccept.Focus()
        End If
    End Sub

End Class
