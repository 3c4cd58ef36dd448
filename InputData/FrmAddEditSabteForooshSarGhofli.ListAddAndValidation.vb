' Builds, validates and lists sale records on the FrmAddEditSabteForooshSarGhofli form.
' DataValidationUltraGroupBox3, 4 and 8 each check one group of controls; on the first failure
' they show a message, focus the offending control and stop. DataValidationUltraGroupBox3 ends by
' calling ValidationMainData, which checks the date against the period loaded for GetSetNewSalId.
' AddDirectItem reads the same controls plus three save items into a PublicSabteSarGhofliSaveItem
' and appends it as a row of Lst. Its CDec conversions assume those controls hold numbers; if one
' throws, it returns False. UpdateUserEditorForSabteSarGhofli separately writes a UserEditor value
' through a stored procedure.
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports RequireClass

Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once the row is added and False when any step throws. An exception before
    ''' Lst.Items.Add, such as a CDec on non-numeric masked text, leaves the list unchanged.
    ''' </summary>
    Public Function AddDirectItem(ByVal Id As Object, ByVal Sv1 As RequireClass.SaveItem.PublicSarGhofliSaveItem, ByVal Sv2 As RequireClass.SaveItem.PublicPersonsSaveItem, ByVal Sv3 As RequireClass.SaveItem.PublicKarshenasSaveItem) As Object

        Try
            Dim MyItem As New ListViewItem
            Dim MyDI As New SaveItem.PublicSabteSarGhofliSaveItem
            ' IdSanad is read from the form's own IdSanad member, not from the Id argument.
            MyDI.IdSanad = CDec(IdSanad)
            ' Sv1 nests its person details under Persons, while Sv2 and Sv3 are flat. The copies
            ' below mirror that shape into Foroshande, Kharidar and Karshenas.
            MyDI.Foroshande.Id = Sv1.Id
            MyDI.Foroshande.Persons.Id = Sv1.Persons.Id
            MyDI.Foroshande.Persons.Name = Sv1.Persons.Name
            MyDI.Foroshande.Persons.Family = Sv1.Persons.Family
            MyDI.Foroshande.Persons.FN_LN = Sv1.Persons.FN_LN
            MyDI.Foroshande.Persons.Address = Sv1.Persons.Address
            MyDI.Foroshande.Persons.TelNumber1 = Sv1.Persons.TelNumber1
            MyDI.Foroshande.Persons.TelNumber2 = Sv1.Persons.TelNumber2
            MyDI.Foroshande.Persons.FaxNumber = Sv1.Persons.FaxNumber
            MyDI.Foroshande.Persons.Mobil = Sv1.Persons.Mobil
            MyDI.Foroshande.Address = Sv1.Address
            MyDI.Kharidar.Id = Sv2.Id
            MyDI.Kharidar.Name = Sv2.Name
            MyDI.Kharidar.Family = Sv2.Family
            MyDI.Kharidar.FN_LN = Sv2.FN_LN
            MyDI.Kharidar.Address = Sv2.Address
            MyDI.Kharidar.TelNumber1 = Sv2.TelNumber1
            MyDI.Kharidar.TelNumber2 = Sv2.TelNumber2
            MyDI.Kharidar.FaxNumber = Sv2.FaxNumber
            MyDI.Kharidar.Mobil = Sv2.Mobil
            MyDI.Karshenas.Id = Sv3.Id
            MyDI.Karshenas.Name = Sv3.Name
            MyDI.Karshenas.Family = Sv3.Family
            MyDI.Karshenas.FN_LN = Sv3.FN_LN
            ' The price text must convert to Decimal. DataValidationUltraGroupBox3 rejects text
            ' that is non-numeric or equal to zero.
            MyDI.PriceSabt = CDec(Trim(UltraMskPriceKol.Text))
            '================================================
            If CheckForoshandeNerkh.Checked = True Then
                ' Tag is read late-bound for Id and Name. When the box is checked,
                ' DataValidationUltraGroupBox4 only confirms that Tag is not Nothing.
                MyDI.NerkhForoshande.Id = CDec(txtNerkhForoshande.Tag.Id)
                MyDI.NerkhForoshande.Name = txtNerkhForoshande.Tag.Name
                MyDI.PriceNerkhForoshande = CDec(Trim(UltraMskPriceNerkhForoshande.Text))
            Else
                ' An unchecked Nerkh option stores Id 0, an empty Name and price 0. The list row
                ' then shows a blank name and 0 rather than stale values.
                MyDI.NerkhForoshande.Id = 0
                MyDI.NerkhForoshande.Name = ""
                MyDI.PriceNerkhForoshande = 0
            End If
            '================================================
            If CheckForoshandeSabet.Checked = True Then
                ' A Sabet amount is kept only when its check box is on; otherwise it is stored as
                ' 0.
                MyDI.PriceNerkhSabetForoshande = CDec(Trim(UltraMskSabetForooshande.Text))
            Else
                MyDI.PriceNerkhSabetForoshande = 0
            End If
            '================================================
            If CheckKharidarNerkh.Checked = True Then
                MyDI.NerkhKharidar.Id = CDec(txtNerkhKharidar.Tag.Id)
                MyDI.NerkhKharidar.Name = txtNerkhKharidar.Tag.Name
                MyDI.PriceNerkhKharidar = CDec(Trim(UltraMskPriceNerkhKharidar.Text))
            Else
                MyDI.NerkhKharidar.Id = 0
                MyDI.NerkhKharidar.Name = ""
                MyDI.PriceNerkhKharidar = 0
            End If
            '================================================
            If CheckKharidarSabet.Checked = True Then
                MyDI.PriceNerkhSabetKharidar = CDec(Trim(UltraMskSabetKharidar.Text))
            Else
                MyDI.PriceNerkhSabetKharidar = 0
            End If
            '================================================
            If CheckKarshenasNerkh.Checked = True Then
                MyDI.NerkhKarshenas.Id = CDec(txtNerkhKarshenas.Tag.Id)
                MyDI.NerkhKarshenas.Name = txtNerkhKarshenas.Tag.Name
                MyDI.PriceNerkhKarshenas = CDec(Trim(UltraMskPriceNerkhKarshenas.Text))
            Else
                MyDI.NerkhKarshenas.Id = 0
                MyDI.NerkhKarshenas.Name = ""
                MyDI.PriceNerkhKarshenas = 0
            End If
            '================================================
            If CheckKarshenasSabet.Checked = True Then
                MyDI.PriceNerkhSabetKarshenas = CDec(Trim(UltraMskSabetKarshenas.Text))
            Else
                MyDI.PriceNerkhSabetKarshenas = 0
            End If
            '================================================
            MyDI.DateSabt = New ClassDateTime().miladi(Trim(txtDate.Text))
            MyDI.ShomareSabt = Trim(TxtShomare.Text)
            MyDI.Description = Trim(txtDesc.Text)
            ' A new record starts with no editor, stored as DBNull.Value rather than an empty
            ' string.
            MyDI.UserEditor = DBNull.Value
            '================================================
            If MyDI.Kharidar.TelNumber1 = "" Then
                MyDI.TelKharidar = MyDI.Kharidar.TelNumber2
            ElseIf MyDI.Kharidar.TelNumber2 = "" Then
                MyDI.TelKharidar = MyDI.Kharidar.TelNumber1
            ElseIf MyDI.Kharidar.TelNumber1 <> "" And MyDI.Kharidar.TelNumber2 <> "" Then
                MyDI.TelKharidar = MyDI.Kharidar.TelNumber1 & "," & MyDI.Kharidar.TelNumber2
            End If
            '================================================
            If MyDI.Foroshande.Persons.TelNumber1 = "" Then
                MyDI.TelForoshande = MyDI.Foroshande.Persons.TelNumber2
            ElseIf MyDI.Foroshande.Persons.TelNumber2 = "" Then
                MyDI.TelForoshande = MyDI.Foroshande.Persons.TelNumber1
            ElseIf MyDI.Foroshande.Persons.TelNumber1 <> "" And MyDI.Foroshande.Persons.TelNumber2 <> "" Then
                MyDI.TelForoshande = MyDI.Foroshande.Persons.TelNumber1 & "," & MyDI.Foroshande.Persons.TelNumber2
            End If
            '================================================
            MyItem.Tag = MyDI
            ' The format width equals the digit count of the new number itself. With 9 rows
            ' already present the number is 10, the format becomes "{0:D2}" and the text is "10".
            MyItem.Text = String.Format("{0:D" & CStr(Lst.Items.Count + 1).Length & "}", Lst.Items.Count + 1)
            ' Sub-items are positional, so this order decides which column each value appears in;
            ' inserting or removing one shifts every later column.
            MyItem.SubItems.Add(CStr(MyDI.IdSanad))
            MyItem.SubItems.Add(New ClassDateTime().GetshamsiHistory(MyDI.DateSabt))
            MyItem.SubItems.Add(CStr(MyDI.Foroshande.Id))
            MyItem.SubItems.Add(MyDI.Foroshande.Persons.Name)
            MyItem.SubItems.Add(MyDI.Foroshande.Persons.Family)
            MyItem.SubItems.Add(MyDI.Foroshande.Address)
            MyItem.SubItems.Add(MyDI.Kharidar.Name)
            MyItem.SubItems.Add(MyDI.Kharidar.Family)
            MyItem.SubItems.Add(MyDI.ShomareSabt)
            MyItem.SubItems.Add(CStr(MyDI.PriceSabt))
            MyItem.SubItems.Add(MyDI.Karshenas.FN_LN)
            MyItem.SubItems.Add(MyDI.NerkhForoshande.Name)
            MyItem.SubItems.Add(CStr(MyDI.PriceNerkhForoshande))
            MyItem.SubItems.Add(CStr(MyDI.PriceNerkhSabetForoshande))
            MyItem.SubItems.Add(MyDI.NerkhKharidar.Name)
            MyItem.SubItems.Add(CStr(MyDI.PriceNerkhKharidar))
            MyItem.SubItems.Add(CStr(MyDI.PriceNerkhSabetKharidar))
            MyItem.SubItems.Add(MyDI.NerkhKarshenas.Name)
            MyItem.SubItems.Add(CStr(MyDI.PriceNerkhKarshenas))
            MyItem.SubItems.Add(CStr(MyDI.PriceNerkhSabetKarshenas))
            MyItem.SubItems.Add(MyDI.Description)
            MyItem.SubItems.Add(MyDI.Foroshande.Persons.TelNumber1)
            MyItem.SubItems.Add(MyDI.Foroshande.Persons.TelNumber2)
            MyItem.SubItems.Add(MyDI.Foroshande.Persons.Mobil)
            MyItem.SubItems.Add(MyDI.Foroshande.Persons.FaxNumber)
            MyItem.SubItems.Add(MyDI.Foroshande.Persons.Address)
            MyItem.SubItems.Add(MyDI.Kharidar.TelNumber1)
            MyItem.SubItems.Add(MyDI.Kharidar.TelNumber2)
            MyItem.SubItems.Add(MyDI.Kharidar.Mobil)
            MyItem.SubItems.Add(MyDI.Kharidar.FaxNumber)
            MyItem.SubItems.Add(MyDI.Kharidar.Address)
            ' UserEditor was just set to DBNull.Value, so a new row gets an empty last column and
            ' its column count still matches the other rows.
            If MyDI.UserEditor IsNot DBNull.Value Then MyItem.SubItems.Add(MyDI.UserEditor) Else MyItem.SubItems.Add("")
            MyItem.StateImageIndex = 0
            Lst.Items.Add(MyItem)
            ' After adding, the row is focused, scrolled into view and painted with the insert
            ' highlight colors from DesignClass.
            MyItem.Focused = True
            MyItem.EnsureVisible()
            MyItem.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
            MyItem.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs the stored procedure UpdateUserEditorForSabteSarGhofli on its own connection. Errors
    ''' are shown in a message box and not rethrown, so callers get no failure signal.
    ''' </summary>
    Private Function UpdateUserEditorForSabteSarGhofli(ByVal Id As String, ByVal UserEditor As Object)

        Dim Command As New SqlCommand
        Dim Conn As New SqlConnection
        Try

            Conn.ConnectionString = ConnStr
            Command.CommandType = CommandType.StoredProcedure
            Command.Connection = Conn
            Conn.Open()

            Command.CommandText = "UpdateUserEditorForSabteSarGhofli"
            Command.Parameters.Add("@Id", SqlDbType.Decimal)
            Command.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            ' The @Id value comes from GetSetProperties.Id, trimmed as a string, rather than from
            ' the Id argument; the parameter itself is typed Decimal.
            Command.Parameters("@Id").Value = Trim(CType(GetSetProperties.Id, String))
            Command.Parameters("@UserEditor").Value = UserEditor
            Command.ExecuteNonQuery()
            Conn.Close()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Closes the connection when an exception skipped the Close in the Try block.
            If Conn.State = ConnectionState.Open Then Conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns a result with Result False and ResultError True on any failure. On success it
    ''' returns the UcKarshenasCalc result with Result set to True.
    ''' </summary>
    Public Function DataValidationUltraGroupBox8() As ResultBack.PublicResultBackProfessional
        ' Failure flags are preset so that the early returns below report failure without further
        ' setup.
        Dim MyArr As New ResultBack.PublicResultBackProfessional
        MyArr.Result = False
        MyArr.ResultError = True
        If CheckKarshenasNerkh.Checked = True Then
            If txtNerkhKarshenas.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي كارشناس را به طور صحيح انتخاب كنيد.")
                txtNerkhKarshenas.Focus()
                Return MyArr
            End If
        End If
        '================================================
        If CheckKarshenasSabet.Checked = True Then
            ' OrElse makes the zero comparison run only on numeric text. For example, "0.00"
            ' passes IsNumeric, then equals 0 and is rejected.
            If Not IsNumeric(Trim(UltraMskSabetKarshenas.Text)) OrElse Trim(UltraMskSabetKarshenas.Text) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي كارشناس را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKarshenas.Focus()
                Return MyArr
            End If
        End If
        '================================================
        MyArr = UcKarshenasCalc.ReArrOfSVKarshenasCalc(Me.UltraGroupBoxKarshenas, True)
        If MyArr.ResultError = False Then
            Dim MyCollection As Collection(Of SaveItem.PublicSVKarshenasCalc) = MyArr.Obj
            MyArr.Result = True
            MyArr.ResultError = False
            Return MyArr
        Else
            DialogDescription.Show.ErrorMsgBox(CStr(MyArr.Obj), True, "بروز خطا در هنگام ارزيابي اطلاعات كارشناس .")
            Return MyArr
        End If

    End Function

    ''' <summary>
    ''' Checks the Foroshande and Kharidar commission options in a fixed order and returns False at
    ''' the first failure. A rate needs a selected Tag; a Sabet amount must be numeric and non-zero.
    ''' </summary>
    Public Function DataValidationUltraGroupBox4() As Boolean

        '================================================
        If CheckForoshandeNerkh.Checked = True Then
            If txtNerkhForoshande.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي فروشنده را به طور صحيح انتخاب كنيد.")
                txtNerkhForoshande.Focus()
                Return False
            End If
        End If
        '================================================
        If CheckForoshandeSabet.Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetForooshande.Text)) OrElse Trim(UltraMskSabetForooshande.Text) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي فروشنده را به طور صحيح انتخاب كنيد.")
                UltraMskSabetForooshande.Focus()
                Return False
            End If
        End If
        '================================================
        If CheckKharidarNerkh.Checked = True Then
            If txtNerkhKharidar.Tag Is Nothing Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا نرخ كميسيون براي خريدار را به طور صحيح انتخاب كنيد.")
                txtNerkhKharidar.Focus()
                Return False
            End If
        End If
        '================================================
        If CheckKharidarSabet.Checked = True Then
            If Not IsNumeric(Trim(UltraMskSabetKharidar.Text)) OrElse Trim(UltraMskSabetKharidar.Text) = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ كميسيون ثابت براي خريدار را به طور صحيح انتخاب كنيد.")
                UltraMskSabetKharidar.Focus()
                Return False
            Else

            End If
        Else

        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks, in order: date present, date format and range, contract number non-empty, and price
    ''' numeric and non-zero. It then returns the result of ValidationMainData.
    ''' </summary>
    Public Function DataValidationUltraGroupBox3() As Boolean
        Dim NotError As Boolean
        NotError = True
        '============================================
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را وارد كنيد.")
            txtDate.Focus()
            Return False
        Else
            Dim ValidData As New RequireClass.ValidationData
            If ValidData.ValidData(txtDate.Text) = False Then
                ' The message includes the accepted range from ValidData's MinYearMD and
                ' MaxYearMD.
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ قرارداد را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & ValidData.MinYearMD & " و " & ValidData.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                Return False
            End If
        End If
        '============================================
        If Trim(TxtShomare.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا شماره قرارداد را به طور كامل وارد كنيد.")
            TxtShomare.Focus()
            Return False
        End If
        '============================================
        If Not IsNumeric(Trim(UltraMskPriceKol.Text)) OrElse Trim(UltraMskPriceKol.Text) = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا مبلغ فروش را به طور صحيح انتخاب كنيد.")
            UltraMskPriceKol.Focus()
            Return False
        End If
        '============================================
        If ValidationMainData() = True Then
            NotError = True
        Else
            NotError = False
        End If
        '============================================
        Return NotError
    End Function

    ''' <summary>
    ''' Checks that the date lies inside the period loaded for GetSetNewSalId and that the period is
    ''' active. Every failure, including a failed load, shows a message, focuses txtDate and yields
    ''' False.
    ''' </summary>
    Public Function ValidationMainData() As Boolean
        Dim ResultBack As ResultBack.PublicResultBackProfessional
        Dim ErrorMessage As String
        ErrorMessage = ""
        Dim MySalSaveItem As New SaveItem.PublicSalSaveItem
        Dim NoError As Boolean = True
        If Not Trim(txtDate.Text) = "/  /" Then
            Dim ValidData As New RequireClass.ValidationData
            If ValidData.ValidData(Trim(txtDate.Text)) = True Then
                ' Loads the period from the database on each call. A load that returns Result
                ' False or ResultError True is reported as a connection problem.
                ResultBack = New LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                If ResultBack.Result = True And ResultBack.ResultError = False Then
                    MySalSaveItem = ResultBack.Obj
                    ' The trimmed date text is compared directly with StartDay and EndDay, both
                    ' ends inclusive.
                    If Trim(txtDate.Text) >= MySalSaveItem.StartDay And Trim(txtDate.Text) <= MySalSaveItem.EndDay Then
                        ' A date inside the range is still refused when the period's IsActive is
                        ' False.
                        If MySalSaveItem.IsActive = False Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            NoError = False
                            txtDate.Focus()
                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & MySalSaveItem.StartDay & " تا " & MySalSaveItem.EndDay & " مي باشد.")
                        NoError = False
                        txtDate.Focus()
                    End If
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    NoError = False
                    txtDate.Focus()
                End If
            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & ValidData.MinYearMD & " تا " & ValidData.MaxYearMD & " مي باشد.")
                NoError = False
                txtDate.Focus()
            End If
        Else
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            NoError = False
            txtDate.Focus()
        End If
        Return NoError
    End Function

End Class
