' Collects a person, one or more street selections, area and price ranges, a date and a
' description, then stores them as one header row plus one row per selected street through stored
' procedures and appends the new record to a list view supplied by the caller. Load reads the
' connection string, shows today's shamsi date and disables the inputs, and they stay disabled
' until a person is picked through FrmPersons. Picking streets through FrmStreet fills
' ArrayOfMantaghe. Accept runs StaticDataValidation, then ValidationMainData, asks for
' confirmation, and calls AddDataStatic, whose returned id feeds AddDateMantaghe and
' AddDirectItem. GetSetLst, GetSetNewSalId and GetSetUserName must be set before a save can
' finish.
Imports WinAppXml.ProjectSecurity
Imports RequireClass.ResultBack
Imports RequireClass.LoadClass
Imports RequireClass.SaveItem
Imports RequireClass.ValidationData
Imports RequireClass
Imports System.Data.SqlClient
Imports DialogDescription
Imports BasicData
Imports System.IO
Imports ScanData
Imports PicPreview

Public Class FrmNewKharidSarGhofli
    ''' <summary>
    ''' Filled in Load; every database method reads it, so none of them can work before the form has
    ''' loaded.
    ''' </summary>
    Dim ConnStr As String = ""
    Dim StrSe As String = ""
    ''' <summary>
    ''' Shared text buffer rebuilt by ClickBtnMantaghe and AddDirectItem; each resets it to ""
    ''' before building its display text.
    ''' </summary>
    Dim Str As String = ""
    ''' <summary>
    ''' Holds one PublicStreetSaveItem per selected street. A non-empty street pick replaces its
    ''' contents, and ClearData empties it. AddDateMantaghe inserts one row per element, and
    ''' AddDirectItem builds the list summary from it.
    ''' </summary>
    Public ArrayOfMantaghe As New ArrayList
    Dim FlagStatus As Boolean = False
    ''' <summary>
    ''' The file that the worker's completion handler deletes on success, if it exists.
    ''' </summary>
    Dim SharedPathFile As String = ""
    Dim UserName As String = ""

    ''' <summary>
    ''' Target list for AddDirectItem, which reads Lst.Items.Count and adds to it, so the caller
    ''' must set it before the first successful save.
    ''' </summary>
    Private Lst As ListView
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal Value As ListView)
            Lst = Value
        End Set
    End Property

    ''' <summary>
    ''' Key used by ValidationMainData to load the working period that the date must fall in; the
    ''' setter trims it.
    ''' </summary>
    Private NewSalId As String = ""
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property


    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property

    ''' <summary>
    ''' Shows the date as shamsi text converted from today, then calls InActive so that only person
    ''' selection is usable at first.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        txtDate.Text = New ClassDateTime().GetshamsiHistory(DateTime.Now.ToShortDateString)
        InActive()
    End Sub

    ''' <summary>
    ''' Runs the cheap field checks first, then the period check, which reads the database, and only
    ''' then the confirmation prompt. The header insert must succeed first because its scalar result
    ''' is the id that both the street insert and the new list row use.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If Not StaticDataValidation() Then Exit Sub
        If Not ValidationMainData() Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> DialogResult.OK Then Exit Sub
        Dim Result As PublicResultBackProfessional = AddDataStatic()
        ' AddDataStatic has already shown its own error box, so this only stops.
        If Not Result.Result OrElse Result.ResultError Then Exit Sub
        ' Each insert opens its own connection, so if this step reports failure, the header row
        ' written by AddDataStatic stays in the database.
        Dim ResultBack2 As PublicResultBackProfessional = AddDateMantaghe(Result.Obj)
        If Not ResultBack2.Result OrElse ResultBack2.ResultError Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات براي فروش سرقفلي با شكست روبرو گرديد.")
            Exit Sub
        End If
        DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        ' Must run before ClearData, because it reads the form fields, ArrayOfMantaghe and the
        ' person held in txtPersons.Tag, which ClickBtnPerson set.
        AddDirectItem(Result.Obj, txtPersons.Tag)
        ClearData()
    End Sub

    ''' <summary>
    ''' Calls InsertKharidSarGhofli with trimmed text values, which ADO.NET converts to the declared
    ''' parameter types. The shamsi date text is converted to miladi, MDate and SDate are today in
    ''' both calendars, and UserEditor is null. On success Obj holds the scalar result. On any
    ''' exception it shows the error, sets Obj to Nothing, Result to False and ResultError to True.
    ''' </summary>
    Function AddDataStatic() As PublicResultBackProfessional
        Dim ResultBack As New PublicResultBackProfessional
        Dim SqlCmd As New SqlCommand
        Dim CN As New SqlConnection
        Try
            CN.ConnectionString = ConnStr
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Connection = CN
            SqlCmd.CommandText = "InsertKharidSarGhofli"
            SqlCmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            SqlCmd.Parameters.Add("@AreaMin", SqlDbType.Real)
            SqlCmd.Parameters.Add("@AreaMax", SqlDbType.Real)
            SqlCmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            SqlCmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            SqlCmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            SqlCmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            SqlCmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            SqlCmd.Parameters("@IdPersons").Value = Trim(txtPersons.Tag.Id)
            SqlCmd.Parameters("@DateOperation").Value = New ClassDateTime().miladi(txtDate.Text)
            SqlCmd.Parameters("@AreaMin").Value = Trim(UltraMskAreaMin.Text)
            SqlCmd.Parameters("@AreaMax").Value = Trim(UltraMskAreaMax.Text)
            SqlCmd.Parameters("@Description").Value = Trim(txtDesc.Text)
            SqlCmd.Parameters("@PriceMin").Value = Trim(UltraMskPriceMin.Text)
            SqlCmd.Parameters("@PriceMax").Value = Trim(UltraMskPriceMax.Text)
            ' Fixed status id; AddDirectItem writes the same "5" into the list row so the
            ' displayed status matches what was stored.
            SqlCmd.Parameters("@IdSaleStatus").Value = 5
            SqlCmd.Parameters("@MDate").Value = Trim(DateTime.Now.ToShortDateString)
            ' Derived from the MDate value set on the line above, so both columns describe the
            ' same day.
            SqlCmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(SqlCmd.Parameters("@MDate").Value)
            SqlCmd.Parameters("@UserName").Value = GetSetUserName
            SqlCmd.Parameters("@UserEditor").Value = System.DBNull.Value
            CN.Open()
            ' Obj holds the first column of the first row returned; the caller passes it to
            ' AddDateMantaghe as Decimal and stores it as the new record's id.
            ResultBack.Obj = SqlCmd.ExecuteScalar
            ResultBack.Result = True
            ResultBack.ResultError = False
            CN.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به سرقفلي ملك با شكست روبه رو گرديد.")
            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            ' Assigning to the function name inside Finally sets the return value on both the
            ' success path and the error path.
            AddDataStatic = ResultBack
            If CN.State = ConnectionState.Open Then
                CN.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Opens one connection, declares the two parameters once and reuses the command for each
    ''' street, changing only the values. An empty ArrayOfMantaghe runs no inserts and still returns
    ''' success. The first failing insert ends the loop, and the rows inserted before it remain.
    ''' </summary>
    Function AddDateMantaghe(ByVal IdKharidSarGhofli As Decimal) As PublicResultBackProfessional

        Dim ResultBack As New PublicResultBackProfessional
        Dim SqlCmd As New SqlCommand
        Dim CN As New SqlConnection
        Try
            CN.ConnectionString = ConnStr
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Connection = CN
            CN.Open()
            SqlCmd.CommandText = "InsertMantagheForKharidSarGhofli"
            SqlCmd.Parameters.Add("@IdKharidSarGhofli", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            For i As Integer = 0 To ArrayOfMantaghe.Count - 1
                Dim Sv As New PublicStreetSaveItem
                ' The assignment works only while every element is a PublicStreetSaveItem, which
                ' is what ClickBtnMantaghe adds.
                Sv = ArrayOfMantaghe(i)
                SqlCmd.Parameters("@IdKharidSarGhofli").Value = Trim(IdKharidSarGhofli)
                SqlCmd.Parameters("@IdStreet").Value = Sv.Id
                SqlCmd.ExecuteNonQuery()
            Next
            ResultBack.Result = True
            ResultBack.ResultError = False
            CN.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي خريد سرقفلي با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            ResultBack.Obj = Nothing
            ResultBack.Result = False
            ResultBack.ResultError = True
        Finally
            AddDateMantaghe = ResultBack
            If CN.State = ConnectionState.Open Then
                CN.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds a PublicKharidSarGhofliSaveItem for the record just saved from the current form
    ''' fields instead of reloading it, and appends it to Lst. Any exception, for example Lst never
    ''' being set, is swallowed, and the function returns False.
    ''' </summary>
    Function AddDirectItem(ByVal Id As Object, ByVal Sv1 As PublicPersonsSaveItem)
        Try
            Dim LstVItem As New ListViewItem
            Dim Sv As New PublicKharidSarGhofliSaveItem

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

            ' Joins the streets with the separator placed only between them. Each entry is the
            ' Ostan, Shahr, Mantaghe, Bolvar and street names joined by "/". With three streets a,
            ' b and c the result is a + sep + b + sep + c.
            Str = ""
            If ArrayOfMantaghe.Count > 0 Then
                For i As Integer = 0 To ArrayOfMantaghe.Count - 2
                    Str = Str & (ArrayOfMantaghe(i).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(i).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(i).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(i).Bolvar.Name + "/" + ArrayOfMantaghe(i).Name) & RequireClass.Seperator.SeperatorForFormatMoney
                Next
                ' The last entry is appended without a trailing separator; the Count > 0 guard
                ' keeps this index from being -1.
                Str = Str & (ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name)
            End If
            Sv.Mantaghe = Str
            Sv.AreaMin = Trim(UltraMskAreaMin.Text)
            Sv.AreaMax = Trim(UltraMskAreaMax.Text)
            Sv.DateOperation = New ClassDateTime().miladi(Trim(txtDate.Text))
            Sv.Description = Trim(txtDesc.Text)
            Sv.PriceMin = Trim(UltraMskPriceMin.Text)
            Sv.PriceMax = Trim(UltraMskPriceMax.Text)
            ' If the first number is empty, the second is used, even if it is also empty. If only
            ' the second is empty, the first is used. Otherwise both are joined, so "111" and
            ' "222" give "111,222". The third branch is reached only when both are filled.
            If Sv.Persons.TelNumber1 = "" Then
                Sv.Tel = Sv.Persons.TelNumber2
            ElseIf Sv.Persons.TelNumber2 = "" Then
                Sv.Tel = Sv.Persons.TelNumber1
            ElseIf Sv.Persons.TelNumber1 <> "" And Sv.Persons.TelNumber2 <> "" Then
                Sv.Tel = Sv.Persons.TelNumber1 + "," + Sv.Persons.TelNumber2
            End If
            Sv.SarGhofliStatus.Id = "5"
            Sv.SarGhofliStatus.Name = Trim("سرقفلي نشده")

            ' Matches the null UserEditor sent on insert.
            Sv.UserEditor = System.DBNull.Value

            LstVItem.Tag = Sv
            ' The format width equals the digit count of the number itself, so no zero padding
            ' appears. With 9 existing items the next is 10, the format becomes "{0:D2}", and the
            ' text is "10".
            LstVItem.Text = String.Format("{0:D" + CStr(CStr(Lst.Items.Count + 1).Length) + "}", Lst.Items.Count + 1)
            ' Converts the miladi date built above back to shamsi for display.
            LstVItem.SubItems.Add(New ClassDateTime().GetshamsiHistory(Sv.DateOperation))
            LstVItem.SubItems.Add(Sv.Persons.Name)
            LstVItem.SubItems.Add(Sv.Persons.Family)
            LstVItem.SubItems.Add(Sv.Mantaghe)
            LstVItem.SubItems.Add(Sv.PriceMin)
            LstVItem.SubItems.Add(Sv.PriceMax)
            LstVItem.SubItems.Add(Sv.AreaMin)
            LstVItem.SubItems.Add(Sv.AreaMax)
            LstVItem.SubItems.Add(Sv.Description)
            LstVItem.SubItems.Add(Sv.Persons.TelNumber1)
            LstVItem.SubItems.Add(Sv.Persons.TelNumber2)
            LstVItem.SubItems.Add(Sv.Persons.Mobil)
            LstVItem.SubItems.Add(Sv.Persons.FaxNumber)
            LstVItem.SubItems.Add(Sv.Persons.Address)
            LstVItem.SubItems.Add(Sv.SarGhofliStatus.Name)
            ' UserEditor was just set to DBNull, so this adds an empty cell and keeps the column
            ' count in step with the list's other rows.
            If Sv.UserEditor IsNot System.DBNull.Value Then
                LstVItem.SubItems.Add(Sv.UserEditor)
            Else
                LstVItem.SubItems.Add("")
            End If
            LstVItem.StateImageIndex = 0

            Lst.Items.Add(LstVItem)
            ' Focuses and scrolls to the new row; the colours below mark it as freshly inserted.
            LstVItem.Focused = True
            LstVItem.EnsureVisible()

            LstVItem.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            LstVItem.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Focus moves to the next control only when the street dialog returned a selection.
    ''' </summary>
    Private Sub BtnMantaghe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Focus moves on only when a person was chosen in the dialog.
    ''' </summary>
    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()
    End Sub


    ''' <summary>
    ''' Returns the form to its post-load state: masked numbers show "0.00", the date is today and
    ''' the street selection is gone. It ends with InActive, so a person must be picked again before
    ''' the next save.
    ''' </summary>
    Private Sub ClearData()
        txtPersons.Clear()
        txtPersonsFax.Clear()
        txtPersonsMobil.Clear()
        TxtPersonsPhone.Clear()
        TxtAddressPersons.Clear()
        txtMantaghe.Clear()
        txtMantaghe.Tag = Nothing
        ArrayOfMantaghe.Clear()
        UltraMskAreaMin.Text = "0.00"
        UltraMskAreaMax.Text = "0.00"
        txtDate.Text = New ClassDateTime().GetshamsiHistory(DateTime.Now.ToShortDateString)
        UltraMskPriceMax.Text = "0.00"
        UltraMskPriceMin.Text = "0.00"
        txtDesc.Text = ""
        ' Unchecks every item in ListView1.
        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = False
        Next
        For i As Integer = 0 To LVDataMainPic.Items.Count - 1
            LVDataMainPic.Items.Clear()
        Next
        InActive()
    End Sub
    ''' <summary>
    ''' Opens FrmPersons modally, with the current person as its starting selection, and reads the
    ''' chosen items from its Tag.
    ''' </summary>
    Private Sub ClickBtnPerson()
        Dim FrmPersons As New FrmPersons
        FrmPersons.ISDoubleClickOrEnter = True
        FrmPersons.GetSetUserName = GetSetUserName
        FrmPersons.GetSetSV = txtPersons.Tag
        FrmPersons.ShowDialog()
        ' A non-Nothing Tag enables the inputs and copies the first selected person into the
        ' display fields and txtPersons.Tag. A Nothing Tag disables the inputs and clears the
        ' person. If the Tag is an empty collection, the inputs are enabled and the earlier person
        ' is kept.
        If FrmPersons.Tag IsNot Nothing Then
            Active()

            Dim Lst As ListView.SelectedListViewItemCollection = FrmPersons.Tag
            If Lst.Count > 0 Then
                Dim Sv As PublicPersonsSaveItem = Lst(0).Tag
                txtPersons.Text = Sv.FN_LN
                txtPersonsMobil.Text = Sv.Mobil
                txtPersonsFax.Text = Sv.FaxNumber
                ' Same choice as in AddDirectItem, but two numbers are shown joined with " , ".
                If Sv.TelNumber1 = "" Then
                    TxtPersonsPhone.Text = Sv.TelNumber2
                ElseIf Sv.TelNumber2 = "" Then
                    TxtPersonsPhone.Text = Sv.TelNumber1
                ElseIf Sv.TelNumber1 <> "" And Sv.TelNumber2 <> "" Then
                    TxtPersonsPhone.Text = Sv.TelNumber1 & " , " & Sv.TelNumber2
                End If
                TxtAddressPersons.Text = Sv.Address
                txtPersons.Tag = Sv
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
    ''' Opens FrmStreet modally; its Tag holds the selected items. On a selection, Str and
    ''' ArrayOfMantaghe are rebuilt from scratch, and txtMantaghe.Tag keeps the collection itself,
    ''' which StaticDataValidation tests for Nothing. On cancel only the text and Tag are cleared,
    ''' so ArrayOfMantaghe keeps its earlier contents.
    ''' </summary>
    Private Sub ClickBtnMantaghe()
        Dim FrmStreet As New FrmStreet
        FrmStreet.ISDoubleClickOrEnter = True
        FrmStreet.GetSetUserName = GetSetUserName
        FrmStreet.ShowDialog()
        If FrmStreet.Tag IsNot Nothing Then
            Str = ""
            ArrayOfMantaghe.Clear()

            Dim Lst1 As ListView.SelectedListViewItemCollection = FrmStreet.Tag
            ' An empty selection leaves Str as "" and ArrayOfMantaghe empty, but the Tag is still
            ' set, so validation passes and AddDateMantaghe inserts no rows.
            If Lst1.Count > 0 Then
                ' Entries are separated by vbNewLine, one street per line in the text box, with no
                ' newline after the last entry.
                For i As Integer = 0 To Lst1.Count - 2
                    Dim Sv As PublicStreetSaveItem = Lst1(i).Tag
                    Str = Str + (Sv.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + Sv.Bolvar.Mantaghe.Shahr.Name + "/" + Sv.Bolvar.Mantaghe.Name + "/" + Sv.Bolvar.Name + "/" + Sv.Name + vbNewLine)
                    Me.ArrayOfMantaghe.Add(Sv)
                Next
                Str = Str & (Lst1(Lst1.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + Lst1(Lst1.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Name + "/" + Lst1(Lst1.Count - 1).Tag.Bolvar.Mantaghe.Name + "/" + Lst1(Lst1.Count - 1).Tag.Bolvar.Name + "/" + Lst1(Lst1.Count - 1).Tag.Name)
                Me.ArrayOfMantaghe.Add(Lst1(Lst1.Count - 1).Tag)
            End If
            txtMantaghe.Text = Str
            txtMantaghe.Tag = Lst1
        Else
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Stops at the first failure, shows why and focuses the date. The date must not be the empty
    ''' mask, must pass ValidationData, must lie within the working period loaded by NewSalId, and
    ''' that period must be active.
    ''' </summary>
    Function ValidationMainData() As Boolean
        Dim ResultBack As PublicResultBackProfessional
        Dim StrMessage As String = ""
        Dim SarGhofliOperationSaveItem As New PublicSalSaveItem
        Dim IsComplete As Boolean = True

        ' "/  /" is what the masked date box shows when nothing has been typed.
        If Trim(txtDate.Text) <> "/  /" Then
            Dim ValidationData As New ValidationData()

            If ValidationData.ValidData(Trim(txtDate.Text)) = True Then
                ' A failed load, for example a lost database connection, ends in the generic
                ' load-error message below.
                ResultBack = New LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                If ResultBack.Result = True AndAlso ResultBack.ResultError = False Then
                    SarGhofliOperationSaveItem = ResultBack.Obj
                    ' Compares the trimmed date text with StartDay and EndDay. If these are
                    ' strings, the order is by character, so it follows the calendar only when
                    ' both use the same zero-padded year/month/day layout, as in "1390/05/12"
                    ' against "1390/11/01".
                    If Trim(txtDate.Text) >= SarGhofliOperationSaveItem.StartDay And Trim(txtDate.Text) <= SarGhofliOperationSaveItem.EndDay Then
                        If Not SarGhofliOperationSaveItem.IsActive Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            IsComplete = False
                            txtDate.Focus()
                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & SarGhofliOperationSaveItem.StartDay & " تا " & SarGhofliOperationSaveItem.EndDay & " مي باشد.")
                        IsComplete = False
                        txtDate.Focus()
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    IsComplete = False
                    txtDate.Focus()
                End If
            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & ValidationData.MinYearMD & " تا " & ValidationData.MaxYearMD & " مي باشد.")
                IsComplete = False
                txtDate.Focus()
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            IsComplete = False
            txtDate.Focus()
        End If

        Return IsComplete
    End Function

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, so one click reports only
    ''' one problem. Each branch shows a message, switches to the tab holding the field (tab 0 for
    ''' the person, tab 1 for the rest) and focuses it. The two max-below-min branches do not switch
    ''' tabs.
    ''' </summary>
    Function StaticDataValidation() As Boolean
        Dim ReturnValue As Boolean = True

        If txtPersons.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام شخص را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(0)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            BtnPersonsProperties.Focus()
            ReturnValue = False
        ElseIf txtMantaghe.Tag Is Nothing Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا نام منطقه را به طور كامل وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            txtMantaghe.Focus()
            ReturnValue = False
        ElseIf Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            txtDate.Focus()
            ReturnValue = False
        ElseIf New ValidationData().ValidData(txtDate.Text) = False Then
            Dim Str As String
            Str = "لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & New ValidationData().MinYearMD & " و " & New ValidationData().MaxYearMD & " ميباشد."
            DialogDescription.Show.ErrorMsgBox("", False, Str)
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            txtDate.Focus()
            ReturnValue = False
        ElseIf Not IsNumeric(UltraMskAreaMin.Text) OrElse UltraMskAreaMin.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل مساحت را به طور صحيح وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            UltraMskAreaMin.Focus()
            ReturnValue = False
        ElseIf Not IsNumeric(UltraMskAreaMax.Text) OrElse UltraMskAreaMax.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداكثر مساحت را به طور صحيح وارد كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            UltraMskAreaMax.Focus()
            ReturnValue = False
        ElseIf Convert.ToDecimal(UltraMskAreaMax.Text) < Convert.ToDecimal(UltraMskAreaMin.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مساحت از حداقل مساحت كمتر مي باشد.لطفا بررسي شود.")
            UltraMskAreaMax.Focus()
            ReturnValue = False
        ElseIf Not IsNumeric(UltraMskPriceMin.Text) OrElse UltraMskPriceMin.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداقل مبلغ سرقفلي را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            UltraMskPriceMin.Focus()
            ReturnValue = False
        ElseIf Not IsNumeric(UltraMskPriceMax.Text) OrElse UltraMskPriceMax.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  حداكثر مبلغ سرقفلي را به طور صحيح انتخاب كنيد.")
            Me.UltraTabControl1.ActiveTab = Me.UltraTabControl1.Tabs(1)
            Me.UltraTabControl1.PerformAction(CType(17, Infragistics.Win.UltraWinTabControl.UltraTabControlAction))
            UltraMskPriceMax.Focus()
            ReturnValue = False
        ElseIf Convert.ToDecimal(UltraMskPriceMax.Text) < Convert.ToDecimal(UltraMskPriceMin.Text) Then
            DialogDescription.Show.ErrorMsgBox("", False, "حداكثر مبلغ سرقفلي از حداقل مبلغ سرقفلي كمتر مي باشد.لطفا بررسي شود.")
            UltraMskPriceMax.Focus()
            ReturnValue = False
        Else

        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Disables every input except person selection, so nothing can be entered or saved until a
    ''' person is chosen; Active reverses each of these.
    ''' </summary>
    Private Sub InActive()
        UltraMskPriceMax.Enabled = False
        UltraMskPriceMin.Enabled = False
        txtDesc.Enabled = False
        txtDate.Enabled = False
        BtnMantaghe.Enabled = False
        UltraMskAreaMin.Enabled = False
        UltraMskAreaMax.Enabled = False
        BtnAccept.Enabled = False
        BtnClear.Enabled = False

    End Sub

    Private Sub Active()
        UltraMskPriceMin.Enabled = True
        UltraMskPriceMax.Enabled = True
        txtDesc.Enabled = True
        txtDate.Enabled = True
        BtnMantaghe.Enabled = True
        UltraMskAreaMin.Enabled = True
        UltraMskAreaMax.Enabled = True
        BtnAccept.Enabled = True
        BtnClear.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter in these fields moves focus to the next control in tab order instead of typing a
    ''' character.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraMskPriceMax.KeyPress, UltraMskPriceMin.KeyPress, UltraMskAreaMin.KeyPress, txtDesc.KeyPress, UltraMskAreaMax.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any key press in the person box opens the person dialog instead of editing the text. On a
    ''' successful pick, focus jumps to the street box.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then
            txtMantaghe.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Any key press in the street box opens the street dialog. On a selection, focus moves to the
    ''' minimum area.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then
            UltraMskAreaMin.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This and the next three handlers put "0.00" back whenever a field is emptied, so it never
    ''' stays blank; StaticDataValidation still rejects that zero.
    ''' </summary>
    Private Sub UltraMskareaMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskAreaMin.KeyUp
        If UltraMskAreaMin.Text = "" Then
            UltraMskAreaMin.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskAreaMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskAreaMax.KeyUp
        If UltraMskAreaMax.Text = "" Then
            UltraMskAreaMax.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskPriceMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceMin.KeyUp
        If UltraMskPriceMin.Text = "" Then
            UltraMskPriceMin.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskPriceMax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceMax.KeyUp
        If UltraMskPriceMax.Text = "" Then
            UltraMskPriceMax.Text = "0.00"
        End If
    End Sub

    ''' <summary>
    ''' An error shows a message, a cancellation only re-enables the form, and success deletes
    ''' SharedPathFile if it exists and ignores any failure to delete. Every path sets Me.Enabled
    ''' back to True before focusing the form.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing Then
                DialogDescription.Show.ErrorMsgBox("Error: " & e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
                Try
                    If File.Exists(SharedPathFile) Then
                        File.Delete(SharedPathFile)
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

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on a background thread; e.Argument must be a FileWorker, which receives the worker and
    ''' the event arguments.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = sender
        Dim IO As FileWorker
        IO = e.Argument
        IO.CountWords(worker, e)
    End Sub

End Class
