' Builds a search form whose result is a filter string handed back through the form's Tag. On load
' it reads the connection string and builds two panels of checkable lists: Panel2 gets one list
' per facility of type '2', and Panel4 gets one list per facility of type '1'. Each list holds
' that facility's detail rows, and every list is remembered in ArryOfListView or ArryOfListView1.
' BtnAccept_Click turns the checked items of both collections and the static fields into one
' condition, stores it in Me.Tag and closes the form, so the caller reads Tag after the form
' closes. Menu handlers rebuild Panel2 or switch which panels are visible and docked.
Partial Class FrmSearchKharid
    Inherits System.Windows.Forms.Form

#Region "Property"
    ''' <summary>
    ''' Exposes the UserName field. The setter trims the value, so leading and trailing spaces never
    ''' reach the field.
    ''' </summary>
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set

    End Property
    ''' <summary>
    ''' Exposes the NewSalId field, trimmed on set like GetSetUserName.
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set

    End Property
    ''' <summary>
    ''' Gives callers direct access to the form's Lst list view, the list that BtnRefresh_Click
    ''' refills.
    ''' </summary>
    Public Property GetSetLst() As System.Windows.Forms.ListView
        Get
            Return Lst
        End Get
        Set(ByVal Value As System.Windows.Forms.ListView)
            Lst = Value
        End Set

    End Property
#End Region

    ''' <summary>
    ''' The connection string must be set before the two refresh calls, because both pass ConnStr to
    ''' the data loader.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        RefreshDataDynamicListViewFacility()
        RefreshDataDynamicListView()
    End Sub

    ''' <summary>
    ''' Builds Panel2 from facilities whose TypeFacility is '2', using CreateLst, so those lists end
    ''' up in ArryOfListView.
    ''' </summary>
    Private Function RefreshDataDynamicListViewFacility() As Boolean
        CreateLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, " TypeFacility ='2' ", False), Panel2)
    End Function

    ''' <summary>
    ''' Builds Panel4 from facilities whose TypeFacility is '1', using CreateLst1 and FillLst1, so
    ''' those lists end up in ArryOfListView1.
    ''' </summary>
    Private Function RefreshDataDynamicListView() As Boolean
        CreateLst1(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, " TypeFacility ='1' ", False), Panel4)
    End Function

    ''' <summary>
    ''' Works like FillLst, but the Name column is treated as a flag: "0" and "1" become two fixed
    ''' captions. A row with any other value leaves tag.Name as the new item's default. Any
    ''' exception makes the function return False, and rows added before the failure stay in the
    ''' list.
    ''' </summary>
    Private Function FillLst1(ByVal dsLst As System.Data.DataSet, ByVal Lst As System.Windows.Forms.ListView) As Boolean
        Try
            Lst.Items.Clear()
            Dim i As Integer
            ' Reads the second table of the dataset (index 1), as every loader result in this form
            ' does.
            For i = 0 To dsLst.Tables(1).Rows.Count - 1

                Dim tag As New RequireClass.SaveItem.PublicFacilityDetailsSaveItem
                tag.Id = dsLst.Tables(1).Rows(i)("Id")
                If dsLst.Tables(1).Rows(i)("Name") = "0" Then
                    tag.Name = "ندارد"
                ElseIf dsLst.Tables(1).Rows(i)("Name") = "1" Then
                    tag.Name = "دارد"
                End If
                tag.Facility.Id = dsLst.Tables(1).Rows(i)("IdFacility")
                tag.Facility.Name = dsLst.Tables(1).Rows(i)("Facility")
                tag.ViewFacility = dsLst.Tables(1).Rows(i)("ViewFacility")
                Dim lvTag As New ListViewItem
                lvTag.SubItems.Add(tag.Name)
                lvTag.StateImageIndex = 0
                lvTag.Text = tag.Name
                ' The full detail object rides on the item's Tag so later code can read Id and
                ' Facility from a checked item.
                lvTag.Tag = tag
                Lst.Items.Add(lvTag)
            Next
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears the list, then adds one item per detail row, captioned with the stored Name. It
    ''' returns False on the first exception, which leaves a partly filled list.
    ''' </summary>
    Private Function FillLst(ByVal dsLst As System.Data.DataSet, ByVal Lst As System.Windows.Forms.ListView) As Boolean
        Try
            Lst.Items.Clear()
            Dim i As Integer
            For i = 0 To dsLst.Tables(1).Rows.Count - 1

                Dim tag As New RequireClass.SaveItem.PublicFacilityDetailsSaveItem
                tag.Id = dsLst.Tables(1).Rows(i)("Id")
                tag.Name = dsLst.Tables(1).Rows(i)("Name")
                tag.Facility.Id = dsLst.Tables(1).Rows(i)("IdFacility")
                tag.Facility.Name = dsLst.Tables(1).Rows(i)("Facility")
                tag.ViewFacility = dsLst.Tables(1).Rows(i)("ViewFacility")
                Dim lvTag As New ListViewItem
                lvTag.SubItems.Add(tag.Name)
                lvTag.StateImageIndex = 0
                lvTag.Text = tag.Name
                lvTag.Tag = tag
                Lst.Items.Add(lvTag)
            Next
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Lays out one label and one checkable list per facility row in the given panel. The label and
    ''' list share one ListItem whose Tag is the facility record, Tag3 the list and Tag4 the label,
    ''' so a handler holding either control can reach the other and the facility Id. It does not
    ''' remove the panel's existing controls; ToolStripMenuItem1_Click disposes them before calling
    ''' it again.
    ''' </summary>
    Private Function CreateLst(ByVal ds As System.Data.DataSet, ByVal mPanel As System.Windows.Forms.Panel)
        Try
            ' Resetting the collection keeps ArryOfListView in step with the lists built in this
            ' pass only, which is what BtnAccept_Click and ClearData walk.
            ArryOfListView.Clear()
            Dim myTop As Integer = 50
            Dim myLeft As Integer = 30
            Dim myHorizentalSpace As Integer = 10
            Dim myVerticalSpace As Integer = 30
            Dim myWidth As Integer = 157
            Dim myHeight As Integer = 80
            Dim mCreate As Boolean = False
            Dim i As Integer
            For i = 0 To ds.Tables(1).Rows.Count - 1

                Dim lst As New WinCreatorComponent.ListView
                Dim lbl As New Label
                Dim TagLable As New RequireClass.ListItem
                Dim SaveTage As New RequireClass.SaveItem.PublicFacilitySaveItem
                ' Every dynamic list routes its check changes to LstChecked_ItemChecked.
                AddHandler lst.ItemChecked, AddressOf LstChecked_ItemChecked



                SaveTage.Id = ds.Tables(1).Rows(i)("Id")
                SaveTage.Name = ds.Tables(1).Rows(i)("Name")
                SaveTage.TypeFacility = ds.Tables(1).Rows(i)("TypeFacility")
                TagLable.Tag = SaveTage
                TagLable.Tag3 = lst
                TagLable.Tag4 = lbl
                lst.Tag = TagLable
                lbl.Tag = TagLable

                lbl.Parent = mPanel
                lbl.Text = lst.Tag.Tag.Name
                lbl.RightToLeft = Windows.Forms.RightToLeft.Yes
                lbl.BorderStyle = BorderStyle.Fixed3D
                lbl.BringToFront()
                lbl.TextAlign = ContentAlignment.TopCenter
                lbl.ForeColor = Color.Brown


                lst.Parent = mPanel
                lst.BringToFront()
                lst.RightToLeftLayout = True
                lst.CheckBoxes = True
                lst.View = View.List
                lst.Scrollable = True
                lst.ContextMenuStrip = ContextMenuStrip2
                ' The facility Id is concatenated into the filter inside quotes. Only details with
                ' ViewFacility=1 are loaded into the list.
                StrSe = " ( IdFacility = '" & lst.Tag.Tag.Id & "' and ViewFacility=1)"
                FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacilityDetails(ConnStr, "", StrSe, False), lst)
                mCreate = True
                lbl.Size = New Size(myWidth, lbl.Height)
                lst.Size = New Size(myWidth, myHeight)
                lbl.Location = New Point(myLeft, myTop)
                ' The list sits directly under its label, so the 30-pixel vertical gap between
                ' rows has to hold the next row's label.
                lst.Location = New Point(myLeft, myTop + lbl.Height)
                ' This checks whether one more list still fits after this one. With a panel 500
                ' wide: 30+314+20=364<500, so myLeft becomes 197. Then 197+334=531 is not below
                ' 500, so the next list wraps to myLeft 30 and myTop 50+80+30=160, giving two
                ' columns.
                If myLeft + (2 * lst.Width) + (2 * myHorizentalSpace) < mPanel.Width Then
                    myLeft = myLeft + lst.Width + myHorizentalSpace
                Else
                    myLeft = 30
                    myTop = myVerticalSpace + myHeight + myTop
                End If
                ArryOfListView.Add(lst)
            Next
        Catch ex As Exception
            ' Any error stops the remaining rows and shows the error number and description in a
            ' message box. Controls already placed stay in the panel.
            DialogDescription.Show.ErrorMsgBox(CStr(Err.Number) & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try

    End Function

    ''' <summary>
    ''' Mirrors CreateLst for Panel4 and ArryOfListView1 but fills each list through FillLst1. An
    ''' exception here ends the loop without any message.
    ''' </summary>
    Private Function CreateLst1(ByVal ds As System.Data.DataSet, ByVal mPanel As System.Windows.Forms.Panel)
        Try
            ArryOfListView1.Clear()
            Dim myTop As Integer = 50
            Dim myLeft As Integer = 30
            Dim myHorizentalSpace As Integer = 10
            Dim myVerticalSpace As Integer = 30
            Dim myWidth As Integer = 157
            Dim myHeight As Integer = 80
            Dim mCreate As Boolean = False
            Dim i As Integer
            For i = 0 To ds.Tables(1).Rows.Count - 1

                Dim lst As New WinCreatorComponent.ListView
                Dim lbl As New Label
                Dim TagLable As New RequireClass.ListItem
                Dim SaveTage As New RequireClass.SaveItem.PublicFacilitySaveItem
                AddHandler lst.ItemChecked, AddressOf LstChecked_ItemChecked

                SaveTage.Id = ds.Tables(1).Rows(i)("Id")
                SaveTage.Name = ds.Tables(1).Rows(i)("Name")
                SaveTage.TypeFacility = ds.Tables(1).Rows(i)("TypeFacility")
                TagLable.Tag = SaveTage
                TagLable.Tag3 = lst
                TagLable.Tag4 = lbl
                lst.Tag = TagLable
                lbl.Tag = TagLable

                lbl.Parent = mPanel
                lbl.Text = lst.Tag.Tag.Name
                lbl.RightToLeft = Windows.Forms.RightToLeft.Yes
                lbl.BorderStyle = BorderStyle.Fixed3D
                lbl.BringToFront()
                lbl.TextAlign = ContentAlignment.TopCenter
                lbl.ForeColor = Color.Brown


                lst.Parent = mPanel
                lst.BringToFront()
                lst.RightToLeftLayout = True
                lst.CheckBoxes = True
                lst.View = View.List
                lst.Scrollable = True
                lst.ContextMenuStrip = ContextMenuStrip2
                StrSe = " ( IdFacility = '" & lst.Tag.Tag.Id & "' and ViewFacility=1)"
                FillLst1(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacilityDetails(ConnStr, "", StrSe, False), lst)
                mCreate = True
                lbl.Size = New Size(myWidth, lbl.Height)
                lst.Size = New Size(myWidth, myHeight)
                lbl.Location = New Point(myLeft, myTop)
                lst.Location = New Point(myLeft, myTop + lbl.Height)
                If myLeft + (2 * lst.Width) + (2 * myHorizentalSpace) < mPanel.Width Then
                    myLeft = myLeft + lst.Width + myHorizentalSpace
                Else
                    myLeft = 30
                    myTop = myVerticalSpace + myHeight + myTop
                End If
                ArryOfListView1.Add(lst)
            Next
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Reads the control stored in Tag3 of the button's ListItem. It then reloads the form's Lst
    ''' with every detail of that facility, with no ViewFacility condition.
    ''' </summary>
    Private Sub BtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Btn As Button = sender
        Dim TagBtn As RequireClass.ListItem = Btn.Tag
        Dim tagLst As ComboBox = TagBtn.Tag3
        StrSe = " ( IdFacility = '" & tagLst.Tag.Tag.Id & "')"
        FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacilityDetails(ConnStr, "", StrSe, False), Lst)

    End Sub

    ''' <summary>
    ''' Both dynamic conditions are built before validation, but they are used only if
    ''' StaticDataValidation returns True. Otherwise the form stays open and Tag is left unchanged.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click

        Dim retValStr As String = ""
        Dim mFacility As String = CreateAllDynamicSearchFormAllList(ArryOfListView)
        Dim mFacilityDetails As String = CreateAllDynamicSearchFormAllList(ArryOfListView1)

        If StaticDataValidation() = True Then

            ' The field names passed in are the column names the static condition is built
            ' against.
            Dim mStatic As String = CreateAllStaticSearch("IdStreet", "IdPersons", "IdMelkType", "BedRooms", "InfrastructureMin", "InfrastructureMax", "PriceMin", "PriceMax", "DateKharid")
            ' The facility and facility-detail conditions are joined with "or", and that group is
            ' joined with the static condition by "And". Any empty part is left out. For example,
            ' mFacility "A", no details and mStatic "S" give "(A ) And (S)". All three empty give
            ' "", which is still stored in Tag.
            If mFacility <> "" Then
                If mFacilityDetails <> "" Then
                    If mStatic <> "" Then
                        retValStr = "(" & mFacility & " or " & mFacilityDetails & " ) And (" & mStatic & ")"
                    Else
                        retValStr = "(" & mFacility & " or " & mFacilityDetails & " ) "
                    End If
                Else
                    If mStatic <> "" Then
                        retValStr = "(" & mFacility & " ) And (" & mStatic & ")"
                    Else
                        retValStr = "(" & mFacility & " )"
                    End If
                End If
            Else
                If mFacilityDetails <> "" Then
                    If mStatic <> "" Then
                        retValStr = "( " & mFacilityDetails & " ) And (" & mStatic & ")"
                    Else
                        retValStr = "( " & mFacilityDetails & " ) "
                    End If
                Else
                    If mStatic <> "" Then
                        retValStr = "(" & mStatic & ")"
                    Else
                        retValStr = ""
                    End If
                End If
            End If
            ' The caller gets the filter from Me.Tag after the form closes.
            Me.Tag = retValStr
            Me.Close()
        Else
            Return
        End If

    End Sub
    Private Sub BtnMelkType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMelkType.Click
        ' A non-Nothing Tag on the text box after the picker means a value was chosen, and only
        ' then does focus move on to the next control.
        ClickBtnMelkType()
        If txtMelkType.Tag IsNot Nothing Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub BtnMantaghe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()
    End Sub

    ''' <summary>
    ''' Resets the text inputs and unchecks every item in both list collections. Each Checked change
    ''' goes through the ItemChecked handler attached in CreateLst and CreateLst1.
    ''' </summary>
    Private Sub ClearData()

        txtPersons.Clear()
        txtMantaghe.Clear()
        txtMelkType.Clear()
        Me.UltraMskBedRoom1.Text = ""
        Me.UltraMskBedRoom2.Text = ""
        Me.UltraMskInfrastructure1.Text = ""
        Me.UltraMskInfrastructure2.Text = ""
        Me.UltraMskPriceEjareMax.Text = ""
        Me.UltraMskPriceEjareMin.Text = ""

        Dim j, i As Integer




        For j = 0 To ArryOfListView.Count - 1

            Dim CurrentListView As ListView = ArryOfListView(j)

            For i = 0 To CurrentListView.Items.Count - 1

                CurrentListView.Items(i).Checked = False

            Next

        Next

        For j = 0 To ArryOfListView1.Count - 1

            Dim CurrentListView As ListView = ArryOfListView1(j)

            For i = 0 To CurrentListView.Items.Count - 1

                CurrentListView.Items(i).Checked = False

            Next

        Next

        Me.DateRahnEjare1.Text = ""
        Me.DateRahnEjare2.Text = ""


    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Disposing from the last index down keeps the remaining indexes valid while controls
        ' leave the collection. The lists are then rebuilt from fresh data, and CreateLst resets
        ' ArryOfListView.
        For k As Integer = Me.Panel2.Controls.Count - 1 To 0 Step -1
            Me.Panel2.Controls(k).Dispose()
        Next
        Me.Panel2.Controls.Clear()
        Me.RefreshDataDynamicListViewFacility()
    End Sub


    ''' <summary>
    ''' Gives Panel2 the whole form by hiding the other panels, and enables ToolStripMenuItem7 so
    ''' the full layout can be restored.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.ToolStripMenuItem7.Enabled = True
        Me.Panel3.Visible = False
        Me.Panel4.Visible = False
        Me.Panel6.Visible = False
        Me.Panel2.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Hides the other panels and fills the form with Panel4.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Panel3.Visible = False
        Me.Panel2.Visible = False
        Me.Panel6.Visible = False
        Me.Panel4.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Restores all panels, with Panel2 filling the space and Panel6 and Panel4 docked at the
    ''' bottom. It then disables itself until another view is chosen.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click

        Me.ToolStripMenuItem7.Enabled = False
        Me.Panel3.Visible = True
        Me.Panel4.Visible = True
        Me.Panel6.Visible = True

        Me.Panel2.Dock = DockStyle.Fill
        Me.Panel6.Dock = DockStyle.Bottom
        Me.Panel4.Dock = DockStyle.Bottom

    End Sub

    ''' <summary>
    ''' Applies the same full layout as ToolStripMenuItem7 but leaves that item's Enabled state
    ''' alone.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Panel3.Visible = True
        Me.Panel2.Visible = True
        Me.Panel4.Visible = True
        Me.Panel6.Visible = True

        Me.Panel2.Dock = DockStyle.Fill
        Me.Panel6.Dock = DockStyle.Bottom
        Me.Panel4.Dock = DockStyle.Bottom

    End Sub


    ''' <summary>
    ''' Hides the other panels and fills the form with Panel6.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Panel3.Visible = False
        Me.Panel4.Visible = False
        Me.Panel2.Visible = False
        Me.Panel6.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Same layout as ToolStripMenuItem8: all panels visible, Panel2 filling, Panel6 and Panel4 at
    ''' the bottom.
    ''' </summary>
    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Panel3.Visible = True
        Me.Panel2.Visible = True
        Me.Panel4.Visible = True
        Me.Panel6.Visible = True

        Me.Panel2.Dock = DockStyle.Fill
        Me.Panel6.Dock = DockStyle.Bottom
        Me.Panel4.Dock = DockStyle.Bottom

    End Sub

End Class
