' Edits the rate of one record shown as a row of a caller's ListView. The caller hands the form
' the row item, the record, the row label and the user name before showing it, and Load reads the
' connection string and fills the two text boxes from the record. Accept runs validation, a
' confirmation dialog and then the stored-procedure update. Only when the update succeeds are the
' row's Tag object and second column rewritten and the form closed with Accepted set. Any other
' close puts back the row's default colors, undoing the highlight applied when the item was
' assigned.
Imports RequireClass.DesignClass
Imports System.Data.SqlClient
Imports DialogDescription
Imports RequireClass
Imports WinAppXml
Imports WinAppXml.ProjectSecurity
Public Class FrmEditNerkhEjare
    ''' <summary>
    ''' Filled in Load from configuration; EditData depends on Load having run first.
    ''' </summary>
    Private ConnStr As String = ""
    Private MyRs As SaveItem.PublicNerkhEjareSaveItem
    Private Radif As String = ""
    Private Lst As ListView
    Private MyItem As ListViewItem
    ''' <summary>
    ''' Set only after a successful save; FormClosed reads it to decide whether to restore the row's
    ''' colors.
    ''' </summary>
    Private Accepted As Boolean = False
    Private UserName As String = ""
#Region "GetSetItem"
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' Assigning the item highlights it in the list. Only a close without a save puts the
            ' default colors back.
            value.BackColor = BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property
#End Region
#Region "GetSetLst"
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
#End Region
#Region "GetSetRadif"
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = value
        End Set
    End Property
#End Region
#Region "GetSetProperties"
    Public Property GetSetProperties() As SaveItem.PublicNerkhEjareSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As SaveItem.PublicNerkhEjareSaveItem)
            MyRs = value
        End Set
    End Property
#End Region
#Region "GetSetUserName"
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Trimmed here, so the value sent as @UserName has no surrounding spaces.
            UserName = Trim(value)
        End Set
    End Property
#End Region
#Region "BtnAccept_Click"
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() Then
            ' The save goes ahead only when the dialog returns OK; any other answer leaves the
            ' form open and unchanged.
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                If EditData() Then
                    DialogDescription.Show.InfoMsgBox("ثبت ويرايش اطلاعات نرخ كميسيون اجاره با موفقيت صورت گرفت.")
                    ' The row is refreshed from the text boxes rather than re-read from the
                    ' database, and only after ExecuteNonQuery returned without error.
                    UpdateDirectItem(GetSetItem)
                    Accepted = True
                    Me.Close()
                End If
            End If
        End If
    End Sub
#End Region
#Region "UpdateDirectItem"
    Public Function UpdateDirectItem(ByVal Item As ListViewItem) As Boolean
        Try
            ' If the Tag is Nothing or not this record type, the exception is caught and False is
            ' returned; BtnAccept_Click ignores that result and still closes.
            Dim MyRs As SaveItem.PublicNerkhEjareSaveItem = Item.Tag
            MyRs.SoratKasr = txtSorat.Text
            MyRs.MakhrajKasr = txtMakhraj.Text
            ' For example, 3 and 4 in the boxes give "3/4". The text is used as typed, without
            ' Trim.
            MyRs.Kasr = MyRs.SoratKasr & "/" & MyRs.MakhrajKasr
            ' Needs the row to have at least two columns; otherwise the exception makes the
            ' function return False.
            Item.SubItems(1).Text = MyRs.Kasr
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region "Cleardata"
    Public Sub Cleardata()
        ' Resets to 1 over 1, a fraction that passes DataValidation.
        txtSorat.Text = 1
        txtMakhraj.Text = 1
        txtSorat.Focus()
    End Sub
#End Region
#Region "DataValidation"
    ''' <summary>
    ''' Numerator checks come before denominator checks. The first failure focuses its box and ends
    ''' validation. Decimal.TryParse runs before Convert.ToDecimal so the conversion never sees text
    ''' it cannot read.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Bolval As Boolean = True
        Dim Num As Decimal
        If txtSorat.Text = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا صورت كسر را به طور صحيح وارد كنيد.")
            txtSorat.Focus()
            Bolval = False
        ElseIf txtMakhraj.Text = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مخرج كسر را به طور صحيح وارد كنيد.")
            txtMakhraj.Focus()
            Bolval = False
        ElseIf Not Decimal.TryParse(Trim(txtSorat.Text), Num) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا صورت كسر را عدد ،البته به جز صفر وارد كنيد.")
            txtSorat.Focus()
            Bolval = False
        ElseIf Convert.ToDecimal(Trim(txtSorat.Text)) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا صورت كسر را عدد ،البته به جز صفر وارد كنيد.")
            txtSorat.Focus()
            Bolval = False
        ElseIf Not Decimal.TryParse(Trim(txtMakhraj.Text), Num) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مخرج كسر را عدد ،البته به جز صفر وارد كنيد.")
            txtMakhraj.Focus()
            Bolval = False
        ElseIf Convert.ToDecimal(Trim(txtMakhraj.Text)) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مخرج كسر را عدد ،البته به جز صفر وارد كنيد.")
            txtMakhraj.Focus()
            Bolval = False
        End If
        Return Bolval
    End Function
#End Region
#Region "EditData"
    Public Function EditData() As Boolean
        ' Both objects are created outside Try so that Finally can still check the connection when
        ' Open or ExecuteNonQuery throws.
        Dim Cm As New SqlCommand
        Dim Cn As New SqlConnection
        Try
            Cn.ConnectionString = ConnStr
            Cm.CommandType = CommandType.StoredProcedure
            Cm.Connection = Cn
            Cm.CommandText = "UpdateNerkhEjare"
            Cm.Parameters.Add("@Id", SqlDbType.Decimal)
            Cm.Parameters.Add("@SoratKasr", SqlDbType.VarChar, 50)
            Cm.Parameters.Add("@MakhrajKasr", SqlDbType.VarChar, 50)
            Cm.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            ' If no record was assigned, the resulting exception is caught below and reported as a
            ' failed edit.
            Cm.Parameters("@Id").Value = GetSetProperties.Id
            Cm.Parameters("@SoratKasr").Value = Trim(txtSorat.Text)
            Cm.Parameters("@MakhrajKasr").Value = Trim(txtMakhraj.Text)
            ' Today's date as a short date string; the same value then feeds
            ' ClassDateTime.GetshamsiHistory, whose result fills the 10-character @SDate.
            Cm.Parameters("@MDate").Value = DateTime.Now.ToShortDateString
            Cm.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(Cm.Parameters("@MDate").Value)
            Cm.Parameters("@UserName").Value = GetSetUserName
            Cn.Open()
            Cm.ExecuteNonQuery()
            Cn.Close()
            Return True
        Catch Ex As Exception
            ' Shows the exception text and returns False, so BtnAccept_Click keeps the form open
            ' and leaves the row untouched.
            DialogDescription.Show.ErrorMsgBox(Ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد؟")
            Return False
        Finally
            ' Covers a failure after Open; on success the connection is already closed above.
            If Cn.State = ConnectionState.Open Then
                Cn.Close()
            End If
        End Try
    End Function
#End Region
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        ' Radif is used only in this title, so it must be set before the form is shown.
        Me.Text = "ويرايش نرخ كميسيون اجاره مربوط به رديف شماره " & Radif
        LoadData()
    End Sub
#Region "LoadData"
    Public Function LoadData() As Boolean
        Try
            ' With no record assigned, the boxes keep their designer values. Any error while
            ' copying is swallowed.
            If GetSetProperties IsNot Nothing Then
                With GetSetProperties
                    txtSorat.Text = .SoratKasr
                    txtMakhraj.Text = .MakhrajKasr
                End With
            End If
        Catch ex As Exception

        End Try
    End Function
#End Region
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
#Region "SelectedEvent_keyPress"
    Private Sub SelectedEvent_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSorat.KeyPress, txtMakhraj.KeyPress
        ' Enter (character 13) moves focus forward in tab order, wrapping at the end, instead of
        ' triggering a button.
        If e.KeyChar = Chr(13) Then
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
#End Region
    Private Sub FrmEditNerkhEjare_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' After a save the highlight is left on the row.
        If Accepted Then Return
        Try
            GetSetItem.ForeColor = DefaultForeColorForListViewItem
            GetSetItem.BackColor = DefaultBackColorForListViewItem
        Catch : End Try
    End Sub
End Class
