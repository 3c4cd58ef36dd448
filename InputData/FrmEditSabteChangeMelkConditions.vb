' Edits one property-exchange condition item in a dialog. Before showing the form, the caller sets
' GetSetProperties, GetSetRadif and GetSetMablagh, and GetSetNewSalId if the period check is used.
' On load, the item is copied into the date, description and price controls. When Accept passes
' DataValidation, a new item is built from the controls and stored in Me.Tag before the form
' closes, so the caller reads the result from Tag; Cancel closes and leaves Tag unset.
' ValidationMainData separately checks the date against a work period loaded from the database
' through ConnStr.
Imports System
Imports WinSearchCreator
Imports System.Data.SqlClient
Imports DialogDescription.Show
Imports RequireClass.ResultBack
Imports RequireClass.ValidationData
Imports RequireClass.LoadClass
Imports RequireClass.SaveItem

Public Class FrmEditSabteChangeMelkConditions

    ''' <summary>
    ''' The connection string is read from the application settings when the form is constructed;
    ''' only ValidationMainData uses it.
    ''' </summary>
    Dim ConnStr As String = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
    Dim Str As String = ""
    Dim StrId
    Dim FlagStatus As Boolean = False
    ''' <summary>
    ''' Holds the item supplied by the caller, which Load displays; Accept does not change it but
    ''' returns a new object through Tag.
    ''' </summary>
    Dim MyRs As RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem = Nothing

    Dim Radif As String

    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            ' Trimmed because it is placed directly into the window title on load.
            Radif = Trim(value)
        End Set
    End Property
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem)
            MyRs = value
        End Set
    End Property
    Dim Lst As ListView
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' If validation fails, the form stays open and Tag keeps its previous value.
        If DataValidation() Then
            ' The Persian date text is converted to a Gregorian Date with miladi before the item
            ' is built, so the returned DateStep is Gregorian.
            Me.Tag = AddDirectItem(New RequireClass.ClassDateTime().miladi(Trim(txtDate.Text)), Trim(txtIncrease.Text), Trim(UltraMskPrice.Text))
            Me.Close()
        End If
    End Sub
    Dim NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property

    Dim Mablagh_T As Decimal = 0

    Public Property GetSetMablagh() As Decimal
        Get
            Return Mablagh_T
        End Get
        Set(ByVal value As Decimal)
            Mablagh_T = value
        End Set
    End Property
    
    ''' <summary>
    ''' Each failed check shows a message, focuses the offending control and exits, so the function
    ''' returns the default False; it returns True only after every check passes.
    ''' </summary>
    Function DataValidation() As Boolean
        Dim Str As String
        Dim Flag As Boolean = True
        Dim ValidRes As RequireClass.ValidationData
        ' "/  /" is what the masked date box holds when nothing has been typed.
        If Trim(txtDate.Text) = "/  /" Then
            ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            txtDate.Focus()
            Flag = False
        Else
            ValidRes = New RequireClass.ValidationData
            If Not ValidRes.ValidData(txtDate.Text) Then
                Str = ""
                ErrorMsgBox(Str, False, "لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & ValidRes.MinYearMD & " و " & ValidRes.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                Flag = False
                Exit Function
            End If
            ' OrElse stops before the comparison with 0 when the text is not numeric; a price of 0
            ' is rejected, as is the 0 that the KeyUp handler inserts.
            If Not IsNumeric(UltraMskPrice.Text) OrElse UltraMskPrice.Text = 0 Then
                ErrorMsgBox("", False, "لطفا  مبلغ را به طور صحيح انتخاب كنيد.")
                UltraMskPrice.Focus()
                Flag = False
                Exit Function
            End If

            ' The text is converted implicitly for a numeric comparison: with a limit of 500, a
            ' price of 600 is rejected and 500 is accepted.
            If UltraMskPrice.Text > GetSetMablagh Then
                ErrorMsgBox("", False, "مبلغ پرداختي بايد كوچكتر يا مساوي مبلغ مابه تفاوت باشد.")
                UltraMskPrice.Focus()
                Flag = False
                Exit Function
            End If
            Return True

        End If
    End Function

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ويرايش اطلاعات شرايط معاوضه ملك مربوط به رديف " & Radif
        ' If no item was supplied, reading its fields throws, and LoadDateConditions reports the
        ' error instead of the form failing to open.
        LoadDateConditions(GetSetProperties)

    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    Public Function AddDirectItem(ByVal DateStep As Date, ByVal Descriptions As String, ByVal PriceStep As String) As RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem
        Try
            Dim MyRslt As New RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem
            MyRslt.DateStep = DateStep
            ' Price and description are read from the controls untrimmed, not from the PriceStep
            ' and Descriptions arguments.
            MyRslt.PriceStep = UltraMskPrice.Text
            MyRslt.Descriptions = txtIncrease.Text
            Return MyRslt
        Catch ex As Exception
            ' Any exception while building the item yields Nothing, which then ends up in Me.Tag.
            Return Nothing
        End Try
    End Function
  
    Public Function LoadDateConditions(ByVal LdI As RequireClass.SaveItem.PublicSabteChangeMelkConditionsSaveItem) As RequireClass.ResultBack.PublicResultBack
        Dim RsltBack As New RequireClass.ResultBack.PublicResultBack
        Try

            ' Converts the stored Gregorian date back to the Persian text shown in the date box.
            txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(LdI.DateStep)
            txtIncrease.Text = LdI.Descriptions
            UltraMskPrice.Text = LdI.PriceStep
            RsltBack.Result = True
        Catch ex As Exception
            RsltBack.Result = False
            ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' Assigned in Finally so that both the success path and the error path return the same
            ' result object.
            LoadDateConditions = RsltBack
        End Try
    End Function
    Public Function ValidationMainData() As Boolean
        Dim ErrorDescription As String = ""
        Dim EstLoaded As New RequireClass.SaveItem.PublicSalSaveItem
        Dim RsltBack As RequireClass.ResultBack.PublicResultBackProfessional
        Dim FlagAccept As Boolean = True
        Dim StrMessege As String

        If Trim(txtDate.Text) <> "/  /" Then
            Dim ValidRes As New RequireClass.ValidationData
            If ValidRes.ValidData(Trim(txtDate.Text)) Then
                ' Loads the period selected by NewSalId; both Result being True and ResultError
                ' being False are needed before Obj is used.
                RsltBack = (New RequireClass.LoadClass.LoadComboSal).LoadOneSal(GetSetNewSalId, ConnStr)
                If RsltBack.Result = True And Not RsltBack.ResultError Then
                    EstLoaded = RsltBack.Obj
                    ' The trimmed text is compared with StartDay and EndDay inclusively, so a date
                    ' equal to either bound is accepted.
                    If Trim(txtDate.Text) >= EstLoaded.StartDay And Trim(txtDate.Text) <= EstLoaded.EndDay Then
                        ' Even when the date is within range, a period that has been deactivated
                        ' blocks entry.
                        If EstLoaded.IsActive = False Then
                            ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            FlagAccept = False
                            txtDate.Focus()
                            Exit Function
                        Else
                        End If
                    Else
                        ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & EstLoaded.StartDay & " تا " & EstLoaded.EndDay & " مي باشد.")
                        FlagAccept = False
                        txtDate.Focus()
                        Exit Function
                    End If
                Else
                    ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    FlagAccept = False
                    txtDate.Focus()
                    Exit Function
                End If
            Else
                ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & ValidRes.MinYearMD & " تا " & ValidRes.MaxYearMD & " مي باشد.")
                FlagAccept = False
                txtDate.Focus()
                Exit Function
            End If
        Else
            ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            FlagAccept = False
            txtDate.Focus()
            Exit Function
        End If
        ' Reached only when every check passes, so it returns True; each earlier Exit Function
        ' returns False.
        Return FlagAccept
    End Function
    Private Sub UltraMskPrice_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPrice.KeyUp
        ' Keeps the price box from being left empty by putting 0 back whenever it is cleared.
        If UltraMskPrice.Text = "" Then
            UltraMskPrice.Text = 0
        End If
    End Sub
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, UltraMskPrice.KeyPress, txtIncrease.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Enter moves focus to the next control in tab order, wrapping past the last one.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

End Class
