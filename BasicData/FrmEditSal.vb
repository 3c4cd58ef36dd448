' Dialog for editing one year record shown in a ListView. The caller sets the list item, id and
' active flag through the properties before showing it. Load reads the connection string and fills
' the controls. Accept asks for confirmation, saves through the UpdateSal stored procedure, and
' only on success rewrites the list item's tag and cells. Both the item setter and Cancel change
' the item's colors: the setter highlights it and Cancel restores the defaults.
Imports WinAppXml.ProjectSecurity
Imports RequireClass
Imports System.Data.SqlClient
Imports DialogDescription

Public Class FrmEditSal
    Dim lblname As String = "نام"
    Dim MyName As String, MyId As String = ""
    Dim Radif As String = ""
    Dim IsActive As Boolean = False
    Dim Sp As String
    Dim ConnStr As String = ""
    Dim MyItem As ListViewItem

    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' Assigning the item highlights it at once, so it stays marked while the dialog is
            ' open.
            value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property
    Property GetSetIsActive() As Boolean
        Get
            Return IsActive
        End Get
        Set(ByVal value As Boolean)
            IsActive = value
        End Set
    End Property
    Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = value
        End Set
    End Property
    Property GetSetId() As String
        Get
            Return MyId
        End Get
        Set(ByVal value As String)
            MyId = Trim(value)
        End Set
    End Property
    Property GetSetName() As String
        Get
            Return MyName
        End Get
        Set(ByVal value As String)
            MyName = Trim(value)
        End Set
    End Property
    Property GetSetLableName() As String
        Get
            Return lblname
        End Get
        Set(ByVal value As String)
            lblname = Trim(value)
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then

            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ويرايش نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim NewId As String
                ' The new id comes from NuId only when that control is enabled; otherwise it keeps
                ' the original id. For example, an enabled NuId of 1400 gives "1400". IIf
                ' evaluates both arguments.
                NewId = IIf(Me.NuId.Enabled = True, CStr(Me.NuId.Value), GetSetId)
                If EditData(GetSetId, NewId) Then
                    UpdateDirectItem(GetSetItem, NewId, Me.ChActive.Checked)
                End If
            End If
            ' The dialog closes whether the user confirmed or declined and whether the save
            ' succeeded.
            Me.Close()
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا سال را به طور كامل وارد كنيد.")
        End If
    End Sub

    ''' <summary>
    ''' Needs at least three cells on the item, since cells 1 and 2 are written. Any exception makes
    ''' it return False instead of propagating.
    ''' </summary>
    Function UpdateDirectItem(ByVal Item As ListViewItem, ByVal NewId As String, ByVal IsActive As Boolean) As Boolean
        Try
            Item.EnsureVisible()
            Item.Tag = NewId
            Item.SubItems(1).Text = NewId
            If IsActive Then
                ' The status cell gets one of two fixed labels, chosen by the active flag.
                Item.SubItems(2).Text = "باز"
            Else
                Item.SubItems(2).Text = "بسته"
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function DataValidation() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' PerId finds the stored row and NewId replaces it. The active bit is read directly from the
    ''' checkbox, not from a parameter. On failure an error dialog is shown and False is returned.
    ''' </summary>
    Function EditData(ByVal PerId As String, ByVal NewId As String) As Boolean
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = ConnStr
            cm.CommandType = CommandType.StoredProcedure
            cm.Connection = cn

            cm.CommandText = "UpdateSal"
            cm.Parameters.Add("@NewId", SqlDbType.VarChar, 50)
            cm.Parameters.Add("@PerId", SqlDbType.VarChar, 50)
            cm.Parameters.Add("@StartDay", SqlDbType.DateTime)
            cm.Parameters.Add("@EndDay", SqlDbType.DateTime)
            cm.Parameters.Add("@IsActive", SqlDbType.Bit)
            cm.Parameters("@PerId").Value = PerId
            cm.Parameters("@NewId").Value = NewId
            Dim c As New ClassDateTime
            ' The start and end dates are built from the year as text and converted by c.miladi.
            ' For NewId "1399", the start is "1399\01\01" and the end is "1399\12\30" when
            ' IsKabese is true, else "1399\12\29".
            cm.Parameters("@StartDay").Value = c.miladi(NewId & "\01\01")
            If c.IsKabese(NewId) Then
                cm.Parameters("@EndDay").Value = c.miladi(NewId & "\12\30")
            Else
                cm.Parameters("@EndDay").Value = c.miladi(NewId & "\12\29")
            End If
            cm.Parameters("@IsActive").Value = Me.ChActive.Checked

            cn.Open()
            cm.ExecuteNonQuery()
            cn.Close()
            Return True
        Catch ex As Exception

            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            ' If an exception occurs after Open, this still closes the connection.
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim c As New ConfigConnection
        ' ConnStr must be set here before EditData can open a connection.
        ConnStr = c.GetSettings.AppSettings.ConnectionString.Value
        Try
            Me.ChActive.Checked = GetSetIsActive
            ' A non-numeric id makes CDec throw. The empty Catch then leaves NuId unchanged, while
            ' the checkbox was already set.
            Me.NuId.Value = CDec(GetSetId)
        Catch ex As Exception
        End Try

    End Sub
    Private Sub Sender_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChActive.KeyPress, NuId.KeyPress
        ' Pressing Enter moves focus to the next control in tab order, wrapping at the end.
        If e.KeyChar = Chr(Keys.Enter) Then SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Try
            ' Cancel undoes the highlight applied by the item setter. If no item was set, the
            ' error is swallowed.
            GetSetItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = DesignClass.DefaultBackColorForListViewItem
        Catch
        End Try
        Me.Close()
    End Sub

End Class
