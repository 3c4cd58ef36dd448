' Adds one detail record under a facility the user picks, and appends the saved row to a ListView
' supplied by the caller. On Load the connection string is read from configuration.
' ClickBtnFacility stores the chosen facility in txtFacility.Tag. BtnAccept_Click then runs
' DataValidation, asks for confirmation, and calls AddData, which runs the InsertFacilityDetails
' stored procedure. On success it passes the returned key to AddDirectItem, which adds the row to
' the list. The caller must set GetSetLst and GetSetUserName before saving, because the list
' receives the row and the user name goes to the procedure.
#Region "//ImportNamespace"
Imports System.Data.SqlClient
Imports DialogDescription
Imports RequireClass
Imports RequireClass.SaveItem
Imports WinAppXml
Imports WinAppXml.ProjectSecurity
#End Region
Public Class FrmNewFacilityDetails
#Region "//Private Variable"
    ''' <summary>
    ''' Filled on Load from the application configuration, and AddData connects with it.
    ''' </summary>
    Private ConnStr As String = ""
    ''' <summary>
    ''' Belongs to the caller. AddDirectItem only appends rows to it and highlights them.
    ''' </summary>
    Private Lst As System.Windows.Forms.ListView
    Private UserName As String = ""
    Private MenuName As String = "MenuItem1"
    Private NewSalId As String = ""
#End Region
#Region "//Property"
    Public Property GetSetLst() As System.Windows.Forms.ListView
        Get
            Return Lst
        End Get
        Set(ByVal Value As System.Windows.Forms.ListView)
            Me.Lst = Value
        End Set
    End Property
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            ' Like the other string setters, this one trims the value.
            Me.MenuName = Trim(Value)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            Me.UserName = Trim(Value)
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            Me.NewSalId = Trim(Value)
        End Set
    End Property
#End Region
#Region "Save"

    ''' <summary>
    ''' Order matters: validate, confirm, insert, then show the row. A row is added to the list only
    ''' when the insert succeeded.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Dim _Res As Boolean
        Dim ResultSave As ResultBack.PublicResultBackProfessional
        If DataValidation() = True Then
            ' Only an OK answer counts as consent, and any other answer leaves the handler without
            ' saving.
            _Res = DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = System.Windows.Forms.DialogResult.OK
            If _Res = True Then
                ResultSave = AddData(CType(txtFacility.Tag, SaveItem.PublicFacilitySaveItem))
                ' AddData always sets these two flags opposite to each other. On failure it has
                ' already shown its own error, so nothing more is shown here.
                If ResultSave.Result = True And ResultSave.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(ResultSave.Obj, CType(txtFacility.Tag, SaveItem.PublicFacilitySaveItem), Trim(txtname.Text))
                    ' Only the name is cleared and the facility is kept, so several details can be
                    ' entered for the same facility one after another.
                    txtname.Text = ""
                    txtname.Focus()
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The name is checked first and the facility second. Only one error is shown, and focus moves
    ''' to the control that needs input.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Retval As Boolean = True
        If Trim(Me.txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام جزئيات را وارد نماييد.")
            Retval = False
            txtname.Focus()
        ElseIf txtFacility.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام امكانات را وارد نماييد.")
            Retval = False
            BtnFacility.Focus()
        End If

        Return Retval
    End Function

    ''' <summary>
    ''' Sv.Id gives the facility key, the name comes from the text box, and the user name comes from
    ''' the property. Any exception is reported here and turned into a failed result instead of
    ''' being thrown.
    ''' </summary>
    Public Function AddData(ByVal Sv As PublicFacilitySaveItem) As ResultBack.PublicResultBackProfessional
        Dim cm = New SqlClient.SqlCommand
        Dim cn = New SqlClient.SqlConnection
        Dim Result As New ResultBack.PublicResultBackProfessional
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn
            cm.CommandText = "InsertFacilityDetails"
            cm.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            cm.Parameters.Add("@Name", SqlDbType.VarChar, 100)
            cm.Parameters.Add("@MDate", SqlDbType.DateTime)
            cm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            cm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            cm.Parameters("@IdFacility").Value = Sv.Id
            cm.Parameters("@Name").Value = Trim(Me.txtname.Text)
            ' The short date string drops the time of day, so MDate holds only the date.
            cm.Parameters("@MDate").Value = DateTime.Now.ToShortDateString
            ' SDate is the text that ClassDateTime.GetshamsiHistory returns for the MDate value.
            ' The parameter holds at most 10 characters.
            cm.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(cm.Parameters("@MDate").Value)
            cm.Parameters("@UserName").Value = GetSetUserName
            cn.Open()
            ' ExecuteScalar returns the first column of the first row, and the caller uses it as
            ' the new record's Id.
            Result.Obj = cm.ExecuteScalar()
            cn.Close()
            Result.Result = True
            Result.ResultError = False
            Return Result
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            ' Obj is cleared so the caller has no key to add.
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
            Return Result
        Finally
            ' Closes the connection when an exception was thrown after Open.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Function

#End Region
#Region "Load"

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        Try
        Catch ex As Exception
        End Try
        txtname.Text = ""
        txtname.Focus()
    End Sub

#End Region
#Region "Search"
    Private Sub BtnFacility_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFacility.Click
        ClickBtnFacility()
    End Sub

    ''' <summary>
    ''' Builds a details item that links the new Id and name to the chosen facility, then tags a
    ''' ListViewItem with it. Any failure, such as GetSetLst not being set, returns False, and the
    ''' accept handler ignores that result.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal sv As SaveItem.PublicFacilitySaveItem, ByVal Name As String) As Boolean
        Try
            Dim lvi = New System.Windows.Forms.ListViewItem
            Dim Sv1 = New SaveItem.PublicFacilityDetailsSaveItem
            Sv1.Id = CType(Id, Decimal)
            Sv1.Name = Name
            Sv1.Facility.Id = sv.Id
            Sv1.Facility.Name = sv.Name
            lvi.Tag = Sv1
            ' The row number is formatted to the width of its own digits. With 9 existing items
            ' the next number is 10, the format becomes {0:D2}, and the text is "10".
            lvi.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", Lst.Items.Count + 1)
            lvi.SubItems.Add(Sv1.Facility.Name)
            lvi.SubItems.Add(Sv1.Name)
            lvi.StateImageIndex = 0
            Lst.Items.Add(lvi)
            lvi.Focused = True
            lvi.EnsureVisible()
            ' Marks the inserted row with the designated insert colours.
            lvi.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            lvi.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region
#Region "Method"
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next control in tab order instead of being typed.
        If e.KeyChar = Chr(13) Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
    ''' <summary>
    ''' Opens FrmFacility modally, as a list filtered to TypeFacility=2, and passes the current
    ''' selection. After it closes, the dialog's Tag is read as the selected items and only the
    ''' first one is used. If Tag is Nothing, the previous selection stays.
    ''' </summary>
    Private Sub ClickBtnFacility()
        Dim FrmS = New FrmFacility()
        FrmS.ISDoubleClickOrEnter = True
        FrmS.GetSetUserName = GetSetUserName
        FrmS.GetSetOnlyList = True
        FrmS.GetSetStrSerach = " TypeFacility=2"
        FrmS.GetSetSV() = CType(txtFacility.Tag, SaveItem.PublicFacilitySaveItem)
        FrmS.ShowDialog()
        If Not FrmS.Tag Is Nothing Then
            ' This local Lst hides the form's Lst field inside this block.
            Dim Lst As ListView.SelectedListViewItemCollection = CType(FrmS.Tag, ListView.SelectedListViewItemCollection)
            If Lst.Count > 0 Then
                Dim sv As SaveItem.PublicFacilitySaveItem = CType(Lst(0).Tag, SaveItem.PublicFacilitySaveItem)
                txtFacility.Text = sv.Name
                txtFacility.Tag = sv
            End If
        End If
    End Sub

    Private Sub txtFacility_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFacility.KeyPress
        ' Any key press in the facility box opens the picker. Focus jumps to Accept once a
        ' facility is set.
        ClickBtnFacility()
        If Not txtFacility.Tag Is Nothing Then BtnAccept.Focus()
    End Sub

#End Region
End Class
