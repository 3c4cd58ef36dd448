Imports System.Data.SqlClient
Imports RequireClass
Imports RequireClass.LoadClass
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem

' The save path that BtnAccept_Click calls and no other piece of FrmEditKharidSarGhofli holds,
' mirroring FrmNewKharidSarGhofli: the date check, the update of the request, its areas and the
' list row.
Partial Public Class FrmEditKharidSarGhofli

    ''' <summary>
    ''' Accepts only a valid date inside the working year GetSetNewSalId while that year is active.
    ''' </summary>
    Function ValidationMainData() As Boolean
        ' Assigned only once the typed date has passed ValidData.
        Dim ResultBack As PublicResultBackProfessional
        Dim SalSaveItem As New PublicSalSaveItem
        ' Starts True. Each failing branch shows its own message, sets False and puts focus back
        ' on the date box, so only the first problem found is reported.
        Dim IsComplete As Boolean = True
        ' Text made only of the separators, "/  /", counts as no date typed.
        If Trim(txtDate.Text) <> "/  /" Then
            Dim Validation As New ValidationData()
            If Validation.ValidData(Trim(txtDate.Text)) = True Then
                ' The working year is read from the database on each check, so a change to its
                ' range or active flag is seen at once.
                ResultBack = New LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                If ResultBack.Result = True AndAlso ResultBack.ResultError = False Then
                    SalSaveItem = ResultBack.Obj
                    ' The dates are compared as text, character by character, so the typed date
                    ' must share the layout of StartDay and EndDay. Both bounds are inclusive.
                    If Trim(txtDate.Text) >= SalSaveItem.StartDay And Trim(txtDate.Text) <= SalSaveItem.EndDay Then
                        ' A date inside the range is still refused while the year is inactive.
                        If Not SalSaveItem.IsActive Then
                            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            IsComplete = False
                            txtDate.Focus()
                        End If
                    Else
                        DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & SalSaveItem.StartDay & " تا " & SalSaveItem.EndDay & " مي باشد.")
                        IsComplete = False
                        txtDate.Focus()
                    End If
                Else
                    ' Reached when LoadOneSal reports failure or an error. The save is then
                    ' blocked instead of going ahead without a range.
                    DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    IsComplete = False
                    txtDate.Focus()
                End If
            Else
                DialogDescription.Show.ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & Validation.MinYearMD & " تا " & Validation.MaxYearMD & " مي باشد.")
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

    ''' <summary>Saves the request's own fields (UpdateKharidSarGhofli); its status and editor stay.</summary>
    Function EditDataStatic(ByVal Id As Object) As Boolean
        ' Each call opens and closes its own connection, which is not shared with
        ' DeleteDataMantaghe or EditDataMantaghe. The three steps are therefore separate writes.
        Dim SqlCmd As New SqlCommand
        Dim CN As New SqlConnection
        Try
            CN.ConnectionString = ConnStr
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Connection = CN
            SqlCmd.CommandText = "UpdateKharidSarGhofli"
            SqlCmd.Parameters.Add("@Id", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@DateOperation", SqlDbType.DateTime)
            SqlCmd.Parameters.Add("@AreaMin", SqlDbType.Real)
            SqlCmd.Parameters.Add("@AreaMax", SqlDbType.Real)
            SqlCmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            SqlCmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            SqlCmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            SqlCmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            SqlCmd.Parameters("@Id").Value = Id
            ' Tag must hold an object that has an Id. BtnAccept_Click runs StaticDataValidation
            ' before this.
            SqlCmd.Parameters("@IdPersons").Value = Trim(txtPersons.Tag.Id)
            ' The displayed date is converted back through ClassDateTime.miladi before it is
            ' saved.
            SqlCmd.Parameters("@DateOperation").Value = New ClassDateTime().miladi(txtDate.Text)
            ' Areas and prices are passed as trimmed text and become Real and Decimal only when
            ' the command runs. Text that does not convert raises there, lands in the Catch, and
            ' the function returns False.
            SqlCmd.Parameters("@AreaMin").Value = Trim(UltraMskAreaMin.Text)
            SqlCmd.Parameters("@AreaMax").Value = Trim(UltraMskAreaMax.Text)
            SqlCmd.Parameters("@Description").Value = Trim(txtDesc.Text)
            SqlCmd.Parameters("@PriceMin").Value = Trim(UltraMskPriceMin.Text)
            SqlCmd.Parameters("@PriceMax").Value = Trim(UltraMskPriceMax.Text)
            ' @MDate is today's short date and @SDate is derived from it, so both stamp the same
            ' day.
            SqlCmd.Parameters("@MDate").Value = Trim(DateTime.Now.ToShortDateString)
            SqlCmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(SqlCmd.Parameters("@MDate").Value)
            SqlCmd.Parameters("@UserName").Value = GetSetUserName
            CN.Open()
            SqlCmd.ExecuteNonQuery()
            CN.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات مربوط به خريد سرقفلي با شكست روبه رو گرديد.")
            Return False
        Finally
            If CN.State = ConnectionState.Open Then CN.Close()
        End Try
    End Function

    ''' <summary>Removes the request's areas (DeleteMantagheForKharidSarGhofli) before EditDataMantaghe writes them again.</summary>
    Function DeleteDataMantaghe(ByVal Id As Object) As Boolean
        Dim SqlCmd As New SqlCommand
        Dim CN As New SqlConnection
        Try
            CN.ConnectionString = ConnStr
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Connection = CN
            SqlCmd.CommandText = "DeleteMantagheForKharidSarGhofli"
            ' Deletes every area row tied to this Id, so the inserts that follow do not store a
            ' street twice.
            SqlCmd.Parameters.Add("@IdKharidSarGhofli", SqlDbType.Decimal).Value = Id
            CN.Open()
            SqlCmd.ExecuteNonQuery()
            CN.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات منطقه با شكست روبه رو گرديد.")
            Return False
        Finally
            If CN.State = ConnectionState.Open Then CN.Close()
        End Try
    End Function

    ''' <summary>Writes one row per street of ArrayOfMantaghe (InsertMantagheForKharidSarGhofli).</summary>
    Function EditDataMantaghe(ByVal Id As Object) As Boolean
        ' Writes from ArrayOfMantaghe, not from txtMantaghe.Tag. LoadDataStatic and
        ' ClickBtnMantaghe both keep that list current.
        Dim SqlCmd As New SqlCommand
        Dim CN As New SqlConnection
        Try
            CN.ConnectionString = ConnStr
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Connection = CN
            SqlCmd.CommandText = "InsertMantagheForKharidSarGhofli"
            SqlCmd.Parameters.Add("@IdKharidSarGhofli", SqlDbType.Decimal)
            SqlCmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            ' One connection serves every insert, and the same two parameters are reused for each
            ' street. An empty list inserts nothing and still returns True, leaving the request
            ' with no areas after DeleteDataMantaghe.
            CN.Open()
            For i As Integer = 0 To ArrayOfMantaghe.Count - 1
                SqlCmd.Parameters("@IdKharidSarGhofli").Value = Id
                SqlCmd.Parameters("@IdStreet").Value = ArrayOfMantaghe(i).Id
                ' A failure part-way leaves the streets before it already stored; the Catch
                ' returns False and BtnAccept_Click reports it.
                SqlCmd.ExecuteNonQuery()
            Next
            CN.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي خريد سرقفلي با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            Return False
        Finally
            If CN.State = ConnectionState.Open Then CN.Close()
        End Try
    End Function

    ''' <summary>Puts the edited values on the list row and its Tag, marked as just changed.</summary>
    Sub UpdateDirectItem(ByVal Item As ListViewItem, ByVal Sv1 As PublicPersonsSaveItem)
        ' Runs after the save, so a missing row only skips the display update.
        If Item Is Nothing Then Exit Sub
        Try
            ' The row's Tag must be a PublicKharidSarGhofliSaveItem. Anything else throws, and the
            ' empty Catch ends the update.
            Dim Sv As PublicKharidSarGhofliSaveItem = Item.Tag
            ' Sv1 is txtPersons.Tag, the person loaded or picked on this form.
            Sv.Persons = Sv1
            Sv.AreaMin = Trim(UltraMskAreaMin.Text)
            Sv.AreaMax = Trim(UltraMskAreaMax.Text)
            Sv.PriceMin = Trim(UltraMskPriceMin.Text)
            Sv.PriceMax = Trim(UltraMskPriceMax.Text)
            ' Values are read from the form, not the database, so they match what was just sent to
            ' UpdateKharidSarGhofli.
            Sv.DateOperation = New ClassDateTime().miladi(Trim(txtDate.Text))
            Sv.Description = Trim(txtDesc.Text)
            ' Refreshes the row's columns from VIEW_KharidSarGhofli before the two area columns
            ' are overwritten below.
            InputData.ListingEntry.UpdateListItem(ConnStr, "VIEW_KharidSarGhofli", Item)
            ' Both area columns of FrmKharidSarGhofli name "Area", which the view lacks: they are
            ' set from the form (columns "7" and "7_1").
            Dim IMin As Integer = Item.ListView.Columns.IndexOfKey("7")
            ' IndexOfKey gives -1 for a missing key. The tests below also skip column 0 and any
            ' index beyond the row's subitems, so a list without these columns is left alone.
            Dim IMax As Integer = Item.ListView.Columns.IndexOfKey("7_1")
            If IMin > 0 AndAlso IMin < Item.SubItems.Count Then Item.SubItems(IMin).Text = Sv.AreaMin
            If IMax > 0 AndAlso IMax < Item.SubItems.Count Then Item.SubItems(IMax).Text = Sv.AreaMax
        Catch ex As Exception
        End Try
    End Sub
End Class
