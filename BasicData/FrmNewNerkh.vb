' Dialog that adds consecutive price bands to a rate group, each with a percentage from txtname.
' Each band is saved through the InsertNerkh stored procedure and appended as a row to a ListView
' the caller supplies. The caller sets the group, the list, the user name and, optionally, the
' previous band before showing the form; Load then reads the connection string and seeds the lower
' bound. On accept, the input is validated, confirmed, inserted, mirrored into the list and reset.
' The LvItem field carries the previous band between saves, so both the band width and the running
' total chain from it.
Imports RequireClass.ClassDateTime
Imports RequireClass.PublicControl
Imports RequireClass.ResultBack.PublicResultBackProfessional
Imports System.Data.SqlClient
Imports DialogDescription
Imports WinAppXml.ProjectSecurity
Imports WinAppXml
Imports RequireClass
Public Class FrmNewNerkh

#Region "Property"
    ''' <summary>
    ''' Filled from the application settings in Load, which must run before AddData.
    ''' </summary>
    Private ConnStr As String = ""
#End Region
#Region "Constructure"
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region
    ''' <summary>
    ''' Each saved band is appended to this ListView as a new row.
    ''' </summary>
    Private Lst As ListView
    ''' <summary>
    ''' Previous band in the chain, or Nothing when there is none. It decides whether the lower
    ''' bound is shifted back by one and whether a running total is added; AddDirectItem replaces it
    ''' after each save.
    ''' </summary>
    Private LvItem As RequireClass.SaveItem.PublicNerkhSaveItem
    ''' <summary>
    ''' Its Id is stored with each band, and its Id, Name and ActiveDeActive are copied into each
    ''' list row's item.
    ''' </summary>
    Private Tvt As RequireClass.SaveItem.PublicNerkhGroupSaveItem
    Private UserName As String = ""

    Public Property GetSetItem() As RequireClass.SaveItem.PublicNerkhSaveItem
        Set(ByVal value As RequireClass.SaveItem.PublicNerkhSaveItem)
            LvItem = value
        End Set
        Get
            Return LvItem
        End Get
    End Property
    Public Property GetSetLst() As ListView
        Set(ByVal value As ListView)
            Lst = value
        End Set
        Get
            Return Lst
        End Get
    End Property
    Public Property GetSetTV() As RequireClass.SaveItem.PublicNerkhGroupSaveItem
        Set(ByVal value As RequireClass.SaveItem.PublicNerkhGroupSaveItem)
            Tvt = value
        End Set
        Get
            Return Tvt
        End Get
    End Property
    Public Property GetSetUserName() As String
        Set(ByVal value As String)
            ' Stored trimmed and passed as @UserName in AddData.
            UserName = Trim(value)
        End Set
        Get
            Return UserName
        End Get
    End Property

    ''' <summary>
    ''' AddDirectItem must run before Cleardata because it reads the values still in the boxes. It
    ''' also sets LvItem, so the next band chains from this one.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then
                Dim p As RequireClass.ResultBack.PublicResultBackProfessional = AddData()
                If p.Result = True And p.ResultError = False Then
                    DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
                    AddDirectItem(p.Obj)
                    Cleardata()
                End If
            End If
        End If
    End Sub
    Public Sub Cleardata()
        txtname.Clear()
        ' The next lower bound is one above the upper bound just saved; for example, 1000 gives
        ' 1001. Ta is then zeroed, so validation forces a new entry.
        UltraMskPriceAz.Text = Convert.ToDecimal(UltraMskPriceTa.Text) + 1
        UltraMskPriceTa.Text = 0
        UltraMskPriceTa.Focus()
    End Sub
    ''' <summary>
    ''' Returns True unless a check fails. The first failing check shows its message, focuses its
    ''' box and returns False without running later checks.
    ''' </summary>
    Public Function DataValidation() As Boolean
        DataValidation = True

        If IsNumeric(UltraMskPriceTa.Text) = False OrElse UltraMskPriceTa.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  تا مبلغ را به طور صحيح انتخاب كنيد.")
            UltraMskPriceTa.Focus()
            DataValidation = False
            Exit Function
        End If
        ' Equal bounds pass; only an upper bound below the shown lower bound is rejected. After a
        ' previous band ending at 1000, the new upper bound must be at least 1001.
        If Convert.ToDecimal(UltraMskPriceTa.Text) < Convert.ToDecimal(UltraMskPriceAz.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ دوم را كمتر از مبلغ اول باشد .")
            UltraMskPriceTa.Focus()
            DataValidation = False
            Exit Function
        End If
        If Trim(txtname.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون را به طور كامل وارد كنيد.")
            txtname.Focus()
            DataValidation = False
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Obj holds the scalar the procedure returns, which AddDirectItem converts to the new row's
    ''' Id. On any exception the error is shown, and the result comes back with Result False,
    ''' ResultError True and Obj Nothing.
    ''' </summary>
    Public Function AddData() As RequireClass.ResultBack.PublicResultBackProfessional
        Dim a As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim MyComm As New SqlCommand
        Dim Con As New SqlConnection

        Try
            Con.ConnectionString = ConnStr
            MyComm.CommandType = CommandType.StoredProcedure
            MyComm.Connection = Con
            MyComm.CommandText = "InsertNerkh"

            MyComm.Parameters.Add("@IdNerkhGroup", SqlDbType.Decimal)
            MyComm.Parameters.Add("@PriceAz", SqlDbType.Decimal)
            MyComm.Parameters.Add("@PriceTa", SqlDbType.Decimal)
            MyComm.Parameters.Add("@Name", SqlDbType.Decimal)
            MyComm.Parameters.Add("@PriceNerkh", SqlDbType.Decimal)
            MyComm.Parameters.Add("@PriceTajamo", SqlDbType.Decimal)
            MyComm.Parameters.Add("@MDate", SqlDbType.DateTime)
            MyComm.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            MyComm.Parameters.Add("@UserName", SqlDbType.VarChar, 50)

            MyComm.Parameters("@IdNerkhGroup").Value = Trim(Tvt.Id)
            ' With a previous band, the box shows previous upper + 1, so subtracting one stores
            ' the previous upper as this lower bound and the bands touch.
            If LvItem Is Nothing Then
                MyComm.Parameters("@PriceAz").Value = Trim(UltraMskPriceAz.Text)
            Else
                MyComm.Parameters("@PriceAz").Value = Trim(UltraMskPriceAz.Text) - 1
            End If
            MyComm.Parameters("@PriceTa").Value = Trim(UltraMskPriceTa.Text)
            MyComm.Parameters("@Name").Value = Convert.ToDecimal(Trim(txtname.Text))
            ' This is the band width. Previous upper 1000 and new upper 2000 give 1000, and a
            ' first band from 0 to 1000 also gives 1000.
            Dim PriceTozinDar As Decimal = 0
            If LvItem Is Nothing Then
                PriceTozinDar = CDec(Trim(UltraMskPriceTa.Text) - UltraMskPriceAz.Text)
            Else
                PriceTozinDar = CDec(Trim(UltraMskPriceTa.Text) - (UltraMskPriceAz.Text - 1))
            End If
            ' The rate amount is the width times the percentage: width 1000 at 5 gives 50.
            MyComm.Parameters("@PriceNerkh").Value = PriceTozinDar * Convert.ToDecimal(txtname.Text) / 100
            ' The running total of a first band equals its own amount. A later band adds the
            ' previous band's total; for example, 50 + 20 = 70.
            If LvItem Is Nothing Then
                MyComm.Parameters("@PriceTajamo").Value = Trim(PriceTozinDar * Convert.ToDecimal(txtname.Text) / 100)
            Else
                MyComm.Parameters("@PriceTajamo").Value = PriceTozinDar * Convert.ToDecimal(txtname.Text) / 100 + LvItem.PriceTajamo
            End If
            MyComm.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            ' SDate is derived from the MDate value just set, so MDate must be filled first.
            MyComm.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(MyComm.Parameters("@MDate").Value)
            MyComm.Parameters("@UserName").Value = GetSetUserName
            Con.Open()
            ' ExecuteScalar returns the first column of the first row of the procedure's result,
            ' or Nothing if there is none.
            a.Obj = MyComm.ExecuteScalar
            a.Result = True
            a.ResultError = False
            Con.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            a.Obj = Nothing
            a.Result = False
            a.ResultError = True
        Finally
            ' Assigning the return value in Finally makes both paths return a. The connection is
            ' also closed here if the Try left it open.
            AddData = a
            If Con.State = ConnectionState.Open Then
                Con.Close()
            End If
        End Try
    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ConnStr = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        ' Without a previous band, the first band starts at 0; otherwise it starts one above the
        ' previous upper bound.
        If LvItem Is Nothing Then
            UltraMskPriceAz.Text = 0
        Else
            UltraMskPriceAz.Text = LvItem.PriceTa + 1
        End If
        UltraMskPriceTa.Focus()

    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the saved band from the same box values and formulas AddData used, so the row
    ''' matches what was inserted, then appends it to Lst highlighted. Returns False on any
    ''' exception, and BtnAccept ignores the result.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object) As Boolean
        Try
            Dim newItem1 As New ListViewItem
            Dim newItem As New RequireClass.SaveItem.PublicNerkhSaveItem
            newItem.Id = CDec(Id)
            newItem.NerkhGroup.Id = Tvt.Id
            newItem.NerkhGroup.Name = Tvt.Name
            newItem.NerkhGroup.ActiveDeActive = Tvt.ActiveDeActive

            If LvItem Is Nothing Then
                newItem.PriceAz = CDec(Trim(UltraMskPriceAz.Text))
            Else
                newItem.PriceAz = CDec(Trim(UltraMskPriceAz.Text) - 1)
            End If
            newItem.PriceTa = CDec(Trim(UltraMskPriceTa.Text))
            newItem.Name = Convert.ToDecimal(Trim(txtname.Text))
            Dim PriceTozinDar As Decimal = 0
            If LvItem Is Nothing Then
                PriceTozinDar = CDec(Trim(UltraMskPriceTa.Text) - UltraMskPriceAz.Text)
            Else
                PriceTozinDar = CDec(Trim(UltraMskPriceTa.Text) - (UltraMskPriceAz.Text - 1))
            End If
            newItem.PriceNerkh = PriceTozinDar * Convert.ToDecimal(txtname.Text) / 100
            If LvItem Is Nothing Then
                newItem.PriceTajamo = CDec(Trim(PriceTozinDar * Convert.ToDecimal(txtname.Text)) / 100)
            Else
                newItem.PriceTajamo = PriceTozinDar * Convert.ToDecimal(txtname.Text) / 100 + LvItem.PriceTajamo
            End If
            ' The band just saved is the previous band for the next one entered in this dialog.
            LvItem = newItem
            newItem1.Tag = newItem
            ' The row number is the item count plus one, formatted with as many digits as it has;
            ' for example, 3 existing rows give "4".
            newItem1.Text = String.Format("{0:D" & CStr(CStr(Lst.Items.Count + 1).Length) & "}", Lst.Items.Count + 1)
            ' Sub-items follow in this order: lower bound, upper bound, percentage, rate amount,
            ' running total.
            newItem1.SubItems.Add(CStr(newItem.PriceAz))
            newItem1.SubItems.Add(CStr(newItem.PriceTa))
            newItem1.SubItems.Add(newItem.Name)
            newItem1.SubItems.Add(CStr(newItem.PriceNerkh))
            newItem1.SubItems.Add(CStr(newItem.PriceTajamo))

            newItem1.StateImageIndex = 0

            Lst.Items.Add(newItem1)
            newItem1.Focused = True
            newItem1.EnsureVisible()
            newItem1.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            newItem1.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert

            AddDirectItem = True
        Catch ex As Exception
            AddDirectItem = False
        End Try
    End Function

    ''' <summary>
    ''' Enter in txtname or the upper-bound box moves focus to the next tab-stop control, wrapping
    ''' around at the end.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress, UltraMskPriceTa.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub


End Class
