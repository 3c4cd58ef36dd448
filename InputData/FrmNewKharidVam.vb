' Captures a new loan-purchase entry for one person and stores it through the InsertKharidVam
' stored procedure. The form starts with its inputs disabled, and a person must be picked in
' BasicData.FrmPersons before they open. Accept runs StaticDataValidation, then the
' database-backed ValidationMainData, then AddDataStatic. It then mirrors the saved row into the
' caller's ListView through AddDirectItem. A BackgroundWorker region hands its work to a
' PicPreview.FileWorker argument and, on success, deletes the file at SharedPathFile.
Imports WinCreatorComponent
Imports System.ComponentModel
Imports System.IO
Imports ScanData

Public Class FrmNewKharidVam
    ''' <summary>
    ''' Filled in the Load handler and used by both AddDataStatic and ValidationMainData, so neither
    ''' works before the form has loaded.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSe As String = ""
    Dim FlagStatus As Boolean = False
    ''' <summary>
    ''' The only file the worker completion handler deletes after a successful run.
    ''' </summary>
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""
    ''' <summary>
    ''' Names the work period that ValidationMainData loads to bound the entry date; the setter
    ''' trims it.
    ''' </summary>
    Dim NewSalId As String = ""
    ''' <summary>
    ''' The caller's ListView that AddDirectItem appends to; if it is left unset, AddDirectItem
    ''' fails inside its Try and returns False.
    ''' </summary>
    Dim Lst As System.Windows.Forms.ListView

#Region "GetSet Property"

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    Public Property GetSetLst() As System.Windows.Forms.ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As System.Windows.Forms.ListView)
            Lst = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Reads the connection string, puts today's date into txtDate through GetshamsiHistory, and
    ''' disables the inputs until a person is chosen.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)

        InActive()
    End Sub

    ''' <summary>
    ''' The cheap form checks run before ValidationMainData because that one queries the database;
    ''' the user must then confirm with OK before anything is written.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If StaticDataValidation() = False Then Exit Sub
        If ValidationMainData() = False Then Exit Sub

        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' Result True with ResultError False means the procedure ran; on that path the returned
        ' scalar becomes the list row's Id.
        Dim res As RequireClass.ResultBack.PublicResultBackProfessional = AddDataStatic()
        If res.Result = True And res.ResultError = False Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
            ' The person data for the list row comes from txtPersons.Tag, which
            ' StaticDataValidation has already required to be set.
            AddDirectItem(res.Obj, txtPersons.Tag)
            ClearData()

        Else
            ' On failure nothing is cleared, so the user can correct the inputs and press Accept
            ' again.
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات وام صورت نگرفت اين ركورد را ويرايش كنيد.")
            Exit Sub

        End If
    End Sub
    ''' <summary>
    ''' Builds a stored-procedure call and returns a PublicResultBackProfessional instead of
    ''' throwing, so callers only test Result and ResultError.
    ''' </summary>
    Public Function AddDataStatic() As RequireClass.ResultBack.PublicResultBackProfessional

        Dim OutPut As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Command As New SqlClient.SqlCommand
        Dim Connection As New SqlClient.SqlConnection
        Try
            Connection.ConnectionString = ConnStr
            Command.CommandType = CommandType.StoredProcedure
            Command.Connection = Connection

            ' Each parameter is declared first and given its value afterwards, so every name set
            ' below must match one added here.
            Command.CommandText = "InsertKharidVam"

            Command.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Command.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Command.Parameters.Add("@PriceMax", SqlDbType.Decimal)

            Command.Parameters.Add("@PriceVamMin", SqlDbType.Decimal)
            Command.Parameters.Add("@PriceVamMax", SqlDbType.Decimal)

            Command.Parameters.Add("@Description", SqlDbType.VarChar, 200)

            Command.Parameters.Add("@DateOperation", SqlDbType.DateTime)


            Command.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)

            Command.Parameters.Add("@MDate", SqlDbType.DateTime)
            Command.Parameters.Add("@SDate", SqlDbType.VarChar, 10)

            Command.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Command.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            '-----------------------------
            Command.Parameters("@IdPersons").Value = Trim(txtPersons.Tag.Id)
            ' Prices go in as trimmed mask text, and ADO.NET converts them to Decimal when the
            ' command runs; the validation has already checked that they are numeric.
            Command.Parameters("@PriceMin").Value = Trim(UltraMskPriceMin.Text)
            Command.Parameters("@PriceMax").Value = Trim(UltraMskPriceMax.Text)

            Command.Parameters("@PriceVamMin").Value = Trim(UltraMskPriceVamMin.Text)
            Command.Parameters("@PriceVamMax").Value = Trim(UltraMskPriceVamMax.Text)

            ' The date typed in txtDate is passed through ClassDateTime.miladi before it is stored
            ' as a DateTime.
            Command.Parameters("@DateOperation").Value = New RequireClass.ClassDateTime().miladi(txtDate.Text)

            Command.Parameters("@Description").Value = Trim(txtDesc.Text)
            ' New rows always get status 7; AddDirectItem writes the same Id "7" so the list row
            ' matches the stored row.
            Command.Parameters("@IdSaleStatus").Value = 7

            ' MDate is today's short date string, and SDate is that same value run through
            ' GetshamsiHistory, which keeps the two stamps in step.
            Command.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
            Command.Parameters("@SDate").Value = New RequireClass.ClassDateTime().GetshamsiHistory(Command.Parameters("@MDate").Value)

            Command.Parameters("@UserName").Value = GetSetUserName
            Command.Parameters("@UserEditor").Value = DBNull.Value
            Connection.Open()
            ' ExecuteScalar returns the first column of the first row the procedure selects, and
            ' that value is handed back in Obj.
            OutPut.Obj = Command.ExecuteScalar()
            OutPut.Result = True
            OutPut.ResultError = False
            Connection.Close()

        Catch ex As Exception
            ' Any exception, including a failure to open the connection, is shown to the user and
            ' turned into Result False with Obj Nothing.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به خريد وام با شكست روبه رو گرديد.")

            OutPut.Obj = Nothing
            OutPut.Result = False
            OutPut.ResultError = True
        Finally
            ' Assigning the return value in Finally makes both paths return OutPut, and the
            ' connection is closed even when the error happened mid-call.
            AddDataStatic = OutPut
            If Connection.State = ConnectionState.Open Then Connection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the new record from the form's current values and the chosen person, without
    ''' re-reading the database. It then appends the record as a highlighted row to Lst, returning
    ''' True, or False if anything throws.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal Sv1 As RequireClass.SaveItem.PublicPersonsSaveItem) As Object
        Try

            Dim LvItem As New ListViewItem
            Dim Sv As New RequireClass.SaveItem.PublicKharidVamSaveItem
            Sv.Id = Id
            Sv.Persons.Id = Sv1.Id
            Sv.Persons.Name = Sv1.Name
            Sv.Persons.Family = Sv1.Family
            Sv.Persons.FN_LN = Sv1.FN_LN
            Sv.Persons.Address = Sv1.Address
            Sv.Persons.TelNumber1 = Sv1.TelNumber1
            Sv.Persons.TelNumber2 = Sv1.TelNumber2
            Sv.Persons.FaxNumber = Sv1.FaxNumber
            Sv.Persons.Mobil = Sv1.Mobil

            Sv.PriceMin = Trim(UltraMskPriceMin.Text)
            Sv.PriceMax = Trim(UltraMskPriceMax.Text)

            Sv.PriceVamMin = Trim(UltraMskPriceVamMin.Text)
            Sv.PriceVamMax = Trim(UltraMskPriceVamMax.Text)

            Sv.DateOperation = New RequireClass.ClassDateTime().miladi(Trim(txtDate.Text))
            Sv.Description = Trim(txtDesc.Text)


            ' A single phone is used as it is, and two are joined with a comma. For example, empty
            ' and "222" gives "222", while "111" and "222" gives "111,222"; if both are empty, Tel
            ' becomes the empty second number.
            If Sv.Persons.TelNumber1 = "" Then
                Sv.Tel = Sv.Persons.TelNumber2
            ElseIf Sv.Persons.TelNumber2 = "" Then
                Sv.Tel = Sv.Persons.TelNumber1
            ElseIf Sv.Persons.TelNumber1 <> "" And Sv.Persons.TelNumber2 <> "" Then
                Sv.Tel = Sv.Persons.TelNumber1 & "," & Sv.Persons.TelNumber2
            End If
            Sv.SaleStatus.Id = "7"
            Sv.SaleStatus.Name = Trim("خريداري نشده")
            ' UserEditor is DBNull for a new record, so the editor column below is always written
            ' as an empty string here.
            Sv.UserEditor = DBNull.Value
            LvItem.Tag = Sv
            ' The format width is the digit count of the new row number, so the number comes out
            ' unpadded. With 9 rows the new number is 10 and the format is "{0:D2}", giving "10";
            ' with 4 rows it is "{0:D1}", giving "5".
            LvItem.Text = String.Format("{0:D" & CType(CType(Lst.Items.Count + 1, String).Length, String) & "}", Lst.Items.Count + 1)
            ' The order of these sub-items defines the column layout, so it has to match the
            ' columns already defined on Lst.
            LvItem.SubItems.Add(New RequireClass.ClassDateTime().GetshamsiHistory(Sv.DateOperation))
            LvItem.SubItems.Add(Sv.Persons.Name)
            LvItem.SubItems.Add(Sv.Persons.Family)
            LvItem.SubItems.Add(Sv.PriceMin)
            LvItem.SubItems.Add(Sv.PriceMax)
            LvItem.SubItems.Add(Sv.PriceVamMin)
            LvItem.SubItems.Add(Sv.PriceVamMax)
            LvItem.SubItems.Add(Sv.Description)
            LvItem.SubItems.Add(Sv.Persons.TelNumber1)
            LvItem.SubItems.Add(Sv.Persons.TelNumber2)
            LvItem.SubItems.Add(Sv.Persons.Mobil)
            LvItem.SubItems.Add(Sv.Persons.FaxNumber)
            LvItem.SubItems.Add(Sv.Persons.Address)
            LvItem.SubItems.Add(Sv.SaleStatus.Name)

            If Not Sv.UserEditor Is DBNull.Value Then
                LvItem.SubItems.Add(Sv.UserEditor)
            Else
                LvItem.SubItems.Add("")
            End If
            LvItem.StateImageIndex = 0
            ' Focus, scrolling and colours are applied after the Add call, so the new row is
            ' already part of Lst when it is styled.
            Lst.Items.Add(LvItem)
            LvItem.Focused = True
            LvItem.EnsureVisible()
            LvItem.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            LvItem.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            ' Errors are swallowed, and the False result is ignored by BtnAccept_Click, so a
            ' failed list update shows no message.
            Return False

        End Try

    End Function

    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        ' Once a person is set, focus moves on to the next control in tab order.
        If IsNothing(txtPersons.Tag) = False Then Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)

    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()
    End Sub
    ''' <summary>
    ''' Opens the person picker modally, passing the current txtPersons.Tag as the preselection. A
    ''' returned selection fills the read-only person fields and enables input. A Nothing Tag
    ''' disables input and clears the person. A returned Tag with an empty selection leaves
    ''' everything as it was.
    ''' </summary>
    Private Sub ClickBtnPerson()
        Dim ObjFrm As New BasicData.FrmPersons
        ObjFrm.ISDoubleClickOrEnter = True
        ObjFrm.GetSetUserName = GetSetUserName
        ObjFrm.GetSetSV = txtPersons.Tag
        ObjFrm.ShowDialog()
        ' A Nothing Tag from the picker is treated as cancelling the choice, which resets the
        ' person and locks the entry fields.
        If Not ObjFrm.Tag Is Nothing Then
            ' Inputs are enabled only when the picker returns a selected row.
            ' The picker hands back its selected items in Tag, and only the first one is used.
            Dim ListSelectCollection As ListView.SelectedListViewItemCollection = ObjFrm.Tag
            If ListSelectCollection.Count > 0 Then
                Active()
                Dim FilterSave As RequireClass.SaveItem.PublicPersonsSaveItem = ListSelectCollection(0).Tag
                ' The phone box joins two numbers with " , ", which differs from the "," separator
                ' AddDirectItem uses for Tel.
                txtPersons.Text = FilterSave.FN_LN
                txtPersonsMobil.Text = FilterSave.Mobil
                txtPersonsFax.Text = FilterSave.FaxNumber
                If FilterSave.TelNumber1 = "" Then
                    TxtPersonsPhone.Text = FilterSave.TelNumber2
                ElseIf FilterSave.TelNumber2 = "" Then
                    TxtPersonsPhone.Text = FilterSave.TelNumber1
                ElseIf FilterSave.TelNumber1 <> "" And FilterSave.TelNumber2 <> "" Then
                    TxtPersonsPhone.Text = FilterSave.TelNumber1 & " , " & FilterSave.TelNumber2
                End If
                TxtAddressPersons.Text = FilterSave.Address
                Me.txtPersons.Tag = FilterSave
            Else
            End If
        Else
            InActive()

            txtPersons.Text = ""
            TxtAddressPersons.Text = ""
            txtPersonsMobil.Text = ""
            TxtPersonsPhone.Text = ""
            txtPersonsFax.Text = ""
            txtPersons.Tag = Nothing

        End If

    End Sub


    ''' <summary>
    ''' Resets the entry fields to today's date and zero prices, then locks them again; the Tag of
    ''' txtPersons is not touched here.
    ''' </summary>
    Private Sub ClearData()
        txtPersons.Clear()
        txtPersonsFax.Clear()
        txtPersonsMobil.Clear()
        TxtPersonsPhone.Clear()
        TxtAddressPersons.Clear()
        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
        UltraMskPriceMax.Text = "0.00"
        UltraMskPriceMin.Text = "0.00"
        UltraMskPriceVamMax.Text = "0.00"
        UltraMskPriceVamMin.Text = "0.00"
        txtDesc.Text = ""
        InActive()

    End Sub

    ''' <summary>
    ''' Checks the date in three stages: that it is filled (the mask's empty form is "/  /"), that
    ''' ValidData accepts it, and that it falls inside the period loaded by LoadOneSal for
    ''' GetSetNewSalId. The period must also be active. Each failure shows a message, focuses
    ''' txtDate and returns False.
    ''' </summary>
    Function ValidationMainData() As Boolean

        Dim StrSe As String = ""
        Dim Sv As New RequireClass.SaveItem.PublicSalSaveItem
        Dim Retrun As Boolean = True
        If Not Trim(txtDate.Text) = "/  /" Then
            Dim Val As New RequireClass.ValidationData
            If Val.ValidData(Trim(txtDate.Text)) = True Then
                ' This is a database read on every Accept; if the load fails, saving is blocked
                ' with a retry message.
                Dim ObjR As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                If ObjR.Result = True And ObjR.ResultError = False Then
                    Sv = ObjR.Obj
                    ' The date and the period bounds are compared as strings, so the range check
                    ' relies on all three using one fixed-width date layout.
                    If (Trim(txtDate.Text) >= Sv.StartDay) And (Trim(txtDate.Text) <= Sv.EndDay) Then
                        If Sv.IsActive = False Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Retrun = False
                            txtDate.Focus()
                            Exit Function
                        Else
                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & Sv.StartDay & " تا " & Sv.EndDay & " مي باشد.")
                        Retrun = False
                        txtDate.Focus()
                        Exit Function
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Retrun = False
                    txtDate.Focus()
                    Exit Function
                End If
            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & Val.MinYearMD & " تا " & Val.MaxYearMD & " مي باشد.")
                Retrun = False
                txtDate.Focus()
                Exit Function
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Retrun = False
            txtDate.Focus()
            Exit Function
        End If


        Return Retrun
    End Function
    ''' <summary>
    ''' Validates, in order, the person, the date, the minimum and maximum loan amounts and the
    ''' minimum and maximum purchase amounts. It switches to the tab holding the first bad field,
    ''' focuses it and returns False.
    ''' </summary>
    Function StaticDataValidation() As Boolean

        Dim Retrun As Boolean = True

        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شخص را به طور كامل وارد كنيد.")
            UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
            UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowActiveTab)
            BtnPersonsProperties.Focus()
            Retrun = False
            Exit Function
        End If
        ' "/  /" is what the masked date box holds when nothing is typed, after trimming.
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowActiveTab)

            txtDate.Focus()
            Retrun = False
            Exit Function
        Else
            Dim Val As New RequireClass.ValidationData
            If Val.ValidData(txtDate.Text) = False Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & Val.MinYearMD & " و " & Val.MaxYearMD & " ميباشد.")
                UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
                UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowActiveTab)

                txtDate.Focus()
                Retrun = False
                Exit Function
            End If

        End If


        ' Zero counts as missing, because the KeyUp handlers refill an emptied price box with
        ' "0.00".
        If Not IsNumeric(UltraMskPriceVamMin.Text) OrElse CDbl(UltraMskPriceVamMin.Text) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل مبلغ وام را به طور صحيح انتخاب كنيد.")
            UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowActiveTab)

            UltraMskPriceVamMin.Focus()
            Retrun = False
            Exit Function
        End If
        If Not IsNumeric(UltraMskPriceVamMax.Text) OrElse CDbl(UltraMskPriceVamMax.Text) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداكثر مبلغ وام را به طور صحيح انتخاب كنيد.")
            UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowActiveTab)

            UltraMskPriceVamMax.Focus()
            Retrun = False
            Exit Function
        End If
        ' For example, a minimum of 5000 with a maximum of 3000 is rejected, while equal values
        ' pass.
        If Convert.ToDecimal(UltraMskPriceVamMax.Text) < Convert.ToDecimal(UltraMskPriceVamMin.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مبلغ وام از حداقل مبلغ وام كمتر مي باشد.لطفا بررسي شود.")
            UltraMskPriceVamMax.Focus()
            Retrun = False
            Exit Function
        End If
        If Not IsNumeric(UltraMskPriceMin.Text) OrElse CDbl(UltraMskPriceMin.Text) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل توان خريد را به طور صحيح انتخاب كنيد.")
            UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowActiveTab)
            UltraMskPriceMin.Focus()
            Retrun = False
            Exit Function
        End If
        If Not IsNumeric(UltraMskPriceMax.Text) OrElse CDbl(UltraMskPriceMax.Text) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداكثر توان خريد را به طور صحيح انتخاب كنيد.")
            UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            UltraTabControl1.PerformAction(Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ShowActiveTab)
            UltraMskPriceMax.Focus()
            Retrun = False
            Exit Function
        End If
        ' This last check sets False without exiting, so it falls through to the shared Return.
        If Convert.ToDecimal(UltraMskPriceMax.Text) < Convert.ToDecimal(UltraMskPriceMin.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "حداكثر توان خريد از حداقل مبلغ توان خريد كمتر مي باشد.لطفا بررسي شود.")
            UltraMskPriceMax.Focus()
            Retrun = False
        Else
        End If

        Return Retrun
    End Function
    ''' <summary>
    ''' Only the entry fields and the Accept and Clear buttons are toggled; the person boxes and
    ''' picker button stay as they are.
    ''' </summary>
    Private Sub InActive()
        UltraMskPriceMax.Enabled = False
        UltraMskPriceMin.Enabled = False
        UltraMskPriceVamMax.Enabled = False
        UltraMskPriceVamMin.Enabled = False
        txtDesc.Enabled = False
        txtDate.Enabled = False
        BtnAccept.Enabled = False
        BtnClear.Enabled = False


    End Sub
    Private Sub Active()
        UltraMskPriceMin.Enabled = True
        UltraMskPriceMax.Enabled = True
        UltraMskPriceVamMin.Enabled = True
        UltraMskPriceVamMax.Enabled = True
        txtDesc.Enabled = True
        txtDate.Enabled = True
        BtnAccept.Enabled = True
        BtnClear.Enabled = True
    End Sub


    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraMskPriceMax.KeyPress, UltraMskPriceMin.KeyPress, _
  UltraMskPriceVamMax.KeyPress, UltraMskPriceVamMin.KeyPress, txtDesc.KeyPress
        ' Enter (Chr(13)) moves focus to the next control in tab order instead of being typed.
        If e.KeyChar = Chr(13) Then Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)

    End Sub

    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ' Any key pressed in the person box opens the picker, so the name can only be set by
        ' choosing a person.
        ClickBtnPerson()
        If IsNothing(txtPersons.Tag) = False Then txtDesc.Focus()
    End Sub

    Private Sub UltraMskPriceVamMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceVamMin.KeyUp
        ' Restores "0.00" whenever the box is emptied, so the validation always sees numeric text.
        If UltraMskPriceVamMin.Text = "" Then UltraMskPriceVamMin.Text = "0.00"
    End Sub

    Private Sub UltraMskPriceVamMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceVamMax.KeyUp
        If UltraMskPriceVamMax.Text = "" Then UltraMskPriceVamMax.Text = "0.00"
    End Sub
    Private Sub UltraMskPriceMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceMin.KeyUp
        If UltraMskPriceMin.Text = "" Then UltraMskPriceMin.Text = "0.00"
    End Sub
    Private Sub UltraMskPriceMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceMax.KeyUp
        If UltraMskPriceMax.Text = "" Then UltraMskPriceMax.Text = "0.00"
    End Sub


#Region "BacgroundWorker"

    ''' <summary>
    ''' Re-enables the form on every outcome, whether error, cancel or success, and returns focus to
    ''' it afterwards.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted( _
   ByVal sender As Object, _
   ByVal e As RunWorkerCompletedEventArgs) _
   Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
                Try
                    ' Only a successful run deletes SharedPathFile, and a failed delete is
                    ' ignored.
                    If IO.File.Exists(SharedPathFile) Then
                        IO.File.Delete(SharedPathFile)
                    End If

                Catch ex As Exception

                End Try
                Me.Enabled = True
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            Me.Enabled = True
        End Try
        Me.Focus()

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged( _
       ByVal sender As Object, _
       ByVal e As ProgressChangedEventArgs) _
       Handles BackgroundWorker1.ProgressChanged

    End Sub

    Private Sub BackgroundWorker1_DoWork( _
ByVal sender As Object, _
ByVal e As DoWorkEventArgs) _
Handles BackgroundWorker1.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' The worker argument must be a PicPreview.FileWorker; CountWords receives the worker and
        ' the event args.
        Dim arg As PicPreview.FileWorker = CType(e.Argument, PicPreview.FileWorker)
        arg.CountWords(worker, e)
    End Sub

#End Region
End Class
