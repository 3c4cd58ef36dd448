' Collects one numeric value, checks it, asks for confirmation, stores it through the
' InsertNerkhKarshenas stored procedure and adds the new row to a ListView handed in by the
' caller. Load must run first, because it reads the connection string that AddData uses. The
' caller sets the list through GetSetLst and the user name through GetSetUserName before the user
' accepts. After every attempt, whether it succeeds, fails or is rejected, the input box is reset.
Imports System.Data.SqlClient

Public Class FrmNewNerkhKarshenas
    Dim ConnStr As String = ""
    Dim Lst As ListView
    Dim UserName As String = ""
    Public Property GetSetLst() As ListView
        Get
            Return (Lst)
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return (UserName)
        End Get
        Set(ByVal value As String)
            ' The user name is trimmed when it is set, so the procedure receives it without
            ' surrounding spaces.
            UserName = Trim(value)
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click

        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim MyResult As RequireClass.ResultBack.PublicResultBackProfessional = AddData()
                ' The new row is shown in the list only when both flags report success, and the
                ' stored procedure's scalar result becomes that row's Id.
                If MyResult.Result = True And MyResult.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(MyResult.Obj)
                    ' This runs after AddDirectItem because AddDirectItem reads the entered value
                    ' from txtname before it is reset.
                    Cleardata()
                    txtname.Focus()
                Else
                    txtname.Focus()
                    Cleardata()
                End If
            End If
        Else
            txtname.Focus()
            Cleardata()
        End If
    End Sub
    Public Sub Cleardata()
        ' The integer 0 is turned into the text "0", so the box is never blank after a reset.
        txtname.Text = 0
    End Sub
    ''' <summary>
    ''' Exit Function returns the function's own implicit value, which was never assigned, so it
    ''' gives False, the same as Res.
    ''' </summary>
    Public Function DataValidation() As Boolean
        Dim Res As Boolean = True


        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون را به طور كامل وارد كنيد.")
            txtname.Focus()
            Res = False
            Exit Function
        End If
        ' IsNumeric accepts values such as "12.5", which SqlClient then converts for the decimal
        ' @Name parameter.
        If Not IsNumeric(Trim(txtname.Text)) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون را به طور صحيح وارد كنيد.")
            txtname.Focus()
            Res = False
            Exit Function
        End If
        Return Res
    End Function
    Public Function AddData() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim ReturnStr As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Com As SqlCommand = New SqlCommand
        Dim MyCon As SqlConnection = New SqlConnection
        Try
            MyCon.ConnectionString = ConnStr
            Com.CommandType = CommandType.StoredProcedure
            Com.Connection = MyCon
            Com.CommandText = "InsertNerkhKarshenas"

            Com.Parameters.Add("@Name", SqlDbType.Decimal)
            Com.Parameters.Add("@MDate", SqlDbType.DateTime)
            Com.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Com.Parameters.Add("@UserName", SqlDbType.VarChar, 50)


            Com.Parameters("@Name").Value = Trim(txtname.Text)
            ' @MDate carries today's short date string without a time part, and @SDate is derived
            ' from that same value.
            Com.Parameters("@MDate").Value = Trim(DateTime.Now.ToShortDateString)
            Com.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Com.Parameters("@MDate").Value)
            Com.Parameters("@UserName").Value = GetSetUserName
            MyCon.Open()
            ' ExecuteScalar returns the first column of the first row the procedure yields, or
            ' Nothing when there are no rows.
            ReturnStr.Obj = Com.ExecuteScalar
            ReturnStr.Result = True
            ReturnStr.ResultError = False
            MyCon.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            ReturnStr.Obj = Nothing
            ReturnStr.Result = False
            ReturnStr.ResultError = True
        Finally
            ' Setting the result in Finally returns it on both paths, and the connection is closed
            ' even if the failure came after Open.
            AddData = ReturnStr
            If MyCon.State = ConnectionState.Open Then MyCon.Close()
        End Try
    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    Public Function AddDirectItem(ByVal Id As Object) As Boolean
        Try
            Dim ItemLst As New ListViewItem
            Dim PublicItem As New RequireClass.SaveItem.PublicNerkhKarshenasSaveItem
            PublicItem.Id = Id
            ' If the text is not a decimal, Convert throws, the catch returns False and no row is
            ' added.
            PublicItem.Name = Convert.ToDecimal(txtname.Text)

            ItemLst.Tag = PublicItem
            ' The width is the digit count of the next row number itself, so no zeros are added.
            ' For example, with 9 items the format is "{0:D2}" and the text is "10".
            ItemLst.Text = String.Format("{0:D" & (Lst.Items.Count + 1).ToString().Length & "}", (Lst.Items.Count + 1))

            ItemLst.SubItems.Add(PublicItem.Name)

            ItemLst.StateImageIndex = 0
            Lst.Items.Add(ItemLst)
            ItemLst.Focused = True
            ItemLst.EnsureVisible()
            ItemLst.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            ItemLst.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        ' Enter moves focus to the next tab stop and wraps around at the end.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Windows.Forms.Control), True, True, True, True)
        End If
    End Sub
End Class
