' Event handlers and members that no other piece of FrmNewKharid holds: the properties
' the list form sets and Load, which builds the facility lists and leaves only the person picker
' usable until an applicant is chosen, and BtnAccept, which saves the request.
Partial Public Class FrmNewKharid
    Inherits System.Windows.Forms.Form

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property

    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal Value As ListView)
            Lst = Value
        End Set
    End Property

    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
        RefreshDataDynamicListViewFacility()
        RefreshDataDynamicCheckBox()
        InActive()
    End Sub

    ''' <summary>
    ''' Saves a new purchase request: the request row, then its regions, property types and
    ''' facilities under the id the insert returned. The steps use separate connections and no
    ''' transaction, so a failed later step keeps the rows already written and says so.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If Not StaticDataValidation() Then Exit Sub
        If Not ValidationMainData() Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> DialogResult.OK Then Exit Sub
        Dim Result As RequireClass.ResultBack.PublicResultBackProfessional = AddDataStatic()
        If Not Result.Result OrElse Result.ResultError Then Exit Sub
        Dim ResultMantaghe As RequireClass.ResultBack.PublicResultBackProfessional = AddDateMantaghe(Result.Obj)
        Dim ResultMelkType As RequireClass.ResultBack.PublicResultBackProfessional = AddDataMelkType(Result.Obj)
        If Not ResultMantaghe.Result OrElse ResultMantaghe.ResultError OrElse Not ResultMelkType.Result OrElse ResultMelkType.ResultError OrElse Not AddDataDynamic(Result.Obj) Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات درخواست خريد كامل نشد، اين ركورد را ويرايش كنيد.")
        Else
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با موفقيت صورت گرفت.")
        End If
        AddDirectItem(Result.Obj, txtPersons.Tag)
        ClearData()
    End Sub

    ''' <summary>
    ''' Writes the request's facilities with InsertKharidHome, as
    ''' FrmEditKharid.EditDataDynamic does: each checked detail of every list on Panel2
    ''' (a list with nothing checked stores its facility's default detail), then each yes/no
    ''' facility of ListView1 with the detail named 1 or 0.
    ''' </summary>
    Private Function AddDataDynamic(ByVal IdKharidFacilityHome As Object) As Boolean
        Dim Cmd As New System.Data.SqlClient.SqlCommand
        Dim Cnn As New System.Data.SqlClient.SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertKharidHome"
            Cmd.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)
            Cnn.Open()
            For Each Lv As ListView In ArryOfListView
                If Lv.CheckedItems.Count > 0 Then
                    For Each Checked As ListViewItem In Lv.CheckedItems
                        Dim Details As RequireClass.SaveItem.PublicFacilityDetailsSaveItem = Checked.Tag
                        Cmd.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome
                        Cmd.Parameters("@IdFacility").Value = Details.Facility.Id
                        Cmd.Parameters("@IdFacilityDetails").Value = Details.Id
                        Cmd.ExecuteNonQuery()
                    Next
                Else
                    Dim Facility = Lv.Tag.Tag
                    Cmd.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome
                    Cmd.Parameters("@IdFacility").Value = Facility.Id
                    Cmd.Parameters("@IdFacilityDetails").Value = (New RequireClass.FindItem).FindIdFacilityDetailsForKharidHome(ConnStr, Facility.Id)
                    Cmd.ExecuteNonQuery()
                End If
            Next
            For Each Item As ListViewItem In ListView1.Items
                If Item.Checked Then
                    StrSe = " ( IdFacility = '" & CDec(Item.Tag.Id) & "')and (Name=1)"
                Else
                    StrSe = " ( IdFacility = '" & CDec(Item.Tag.Id) & "')and (Name=0)"
                End If
                Dim DsFacilityDetails As DataSet = (New RequireClass.LoadClass.LoadDSTable.FillDs).FillDsFacilityDetails(ConnStr, "", StrSe, False)
                Cmd.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome
                Cmd.Parameters("@IdFacility").Value = Item.Tag.Id
                Cmd.Parameters("@IdFacilityDetails").Value = DsFacilityDetails.Tables(1).Rows(0).Item("Id")
                Cmd.ExecuteNonQuery()
            Next
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به امكانات درخواست خريد با شكست روبه رو گرديد.")
            Return False
        Finally
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes the request's regions (streets) with InsertMantagheForKharid, one row per street in
    ''' ArrayOfMantaghe.
    ''' </summary>
    Function AddDateMantaghe(ByVal IdKharidFacilityHome As Decimal) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Result As New RequireClass.ResultBack.PublicResultBackProfessional
        Dim Cmd As New System.Data.SqlClient.SqlCommand
        Dim Cnn As New System.Data.SqlClient.SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertMantagheForKharid"
            Cmd.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            Cnn.Open()
            For Each Street As RequireClass.SaveItem.PublicStreetSaveItem In ArrayOfMantaghe
                Cmd.Parameters("@IdKharidFacilityHome").Value = IdKharidFacilityHome
                Cmd.Parameters("@IdStreet").Value = Street.Id
                Cmd.ExecuteNonQuery()
            Next
            Result.Result = True
            Result.ResultError = False
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي خريد ملك با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            Result.Obj = Nothing
            Result.Result = False
            Result.ResultError = True
        Finally
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return Result
    End Function

    Private Function RefreshDataDynamicListViewFacility() As Boolean
        ' Facilities with details (type 2) each get their own check list on Panel2.
        CreateLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, " TypeFacility ='2' ", False), Panel2)
    End Function

    Private Function RefreshDataDynamicCheckBox() As Boolean
        ' Yes/no facilities (type 1) are the items of ListView1.
        FillCheck(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, " TypeFacility ='1' ", False))
    End Function

    ''' <summary>
    ''' Lists the yes/no facilities in ListView1, each item carrying its PublicFacilitySaveItem in
    ''' Tag, and keeps the items in ArrayOfCheck.
    ''' </summary>
    Private Function FillCheck(ByVal dsChk As System.Data.DataSet) As Boolean
        Try
            ArrayOfCheck.Clear()
            ListView1.Items.Clear()
            For i As Integer = 0 To dsChk.Tables(1).Rows.Count - 1
                Dim Item As New RequireClass.SaveItem.PublicFacilitySaveItem
                Item.Id = dsChk.Tables(1).Rows(i).Item("Id")
                Item.Name = dsChk.Tables(1).Rows(i).Item("Name")
                Dim LvItem As New ListViewItem
                LvItem.SubItems.Add(Item.Name)
                LvItem.StateImageIndex = 0
                LvItem.Text = Item.Name
                LvItem.Tag = Item
                ListView1.Items.Add(LvItem)
                ArrayOfCheck.Add(LvItem)
            Next
            If ListView1.Items.Count > 0 Then
                ListView1.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills one facility's list with its details, each item carrying its
    ''' PublicFacilityDetailsSaveItem in Tag. With YesNo the stored "0"/"1" show as
    ''' "ندارد"/"دارد". Returns False on any error.
    ''' </summary>
    Private Function FillLst(ByVal dsLst As System.Data.DataSet, ByVal Lst As System.Windows.Forms.ListView, Optional ByVal YesNo As Boolean = False) As Boolean
        Try
            Lst.Items.Clear()
            For i As Integer = 0 To dsLst.Tables(1).Rows.Count - 1
                Dim Item As New RequireClass.SaveItem.PublicFacilityDetailsSaveItem
                Item.Id = dsLst.Tables(1).Rows(i)("Id")
                Item.Name = dsLst.Tables(1).Rows(i)("Name")
                If YesNo Then
                    If Item.Name = "0" Then
                        Item.Name = "ندارد"
                    ElseIf Item.Name = "1" Then
                        Item.Name = "دارد"
                    End If
                End If
                Item.Facility.Id = dsLst.Tables(1).Rows(i)("IdFacility")
                Item.Facility.Name = dsLst.Tables(1).Rows(i)("Facility")
                Item.ViewFacility = dsLst.Tables(1).Rows(i)("ViewFacility")
                Dim LvItem As New ListViewItem
                LvItem.SubItems.Add(Item.Name)
                LvItem.StateImageIndex = 0
                LvItem.Text = Item.Name
                LvItem.Tag = Item
                Lst.Items.Add(LvItem)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one captioned check list per facility row of ds.Tables(1) on mPanel, in rows of
    ''' 157-pixel columns, and keeps them in ArryOfListView. Label and list share one ListItem whose Tag is
    ''' the facility and whose Tag3/Tag4 are the list and the label.
    ''' </summary>
    Private Function CreateLst(ByVal ds As System.Data.DataSet, ByVal mPanel As System.Windows.Forms.Panel) As Boolean
        Try
            ArryOfListView.Clear()
            Dim myTop As Integer = 50
            Dim myLeft As Integer = 30
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim Lst As New WinCreatorComponent.ListView
                Dim Lbl As New Label
                Dim TagLable As New RequireClass.ListItem
                Dim Facility As New RequireClass.SaveItem.PublicFacilitySaveItem
                Facility.Id = ds.Tables(1).Rows(i)("Id")
                Facility.Name = ds.Tables(1).Rows(i)("Name")
                Facility.TypeFacility = ds.Tables(1).Rows(i)("TypeFacility")
                TagLable.Tag = Facility
                TagLable.Tag3 = Lst
                TagLable.Tag4 = Lbl
                Lst.Tag = TagLable
                Lbl.Tag = TagLable

                Lbl.Parent = mPanel
                Lbl.Text = Facility.Name
                Lbl.RightToLeft = Windows.Forms.RightToLeft.Yes
                Lbl.BorderStyle = BorderStyle.Fixed3D
                Lbl.TextAlign = ContentAlignment.TopCenter
                Lbl.ForeColor = Color.Brown
                Lbl.BringToFront()

                Lst.Parent = mPanel
                Lst.RightToLeftLayout = True
                Lst.CheckBoxes = True
                Lst.View = View.List
                Lst.Scrollable = True
                Lst.ContextMenuStrip = ContextMenuStrip2
                Lst.BringToFront()
                StrSe = " ( IdFacility = '" & Facility.Id & "' and ViewFacility=1)"
                FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacilityDetails(ConnStr, "", StrSe, False), Lst)

                Lbl.Size = New Size(157, Lbl.Height)
                Lst.Size = New Size(157, 80)
                Lbl.Location = New Point(myLeft, myTop)
                Lst.Location = New Point(myLeft, myTop + Lbl.Height)
                If myLeft + (2 * Lst.Width) + 20 < mPanel.Width Then
                    myLeft = myLeft + Lst.Width + 10
                Else
                    myLeft = 30
                    myTop = myTop + 80 + 30
                End If
                ArryOfListView.Add(Lst)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
