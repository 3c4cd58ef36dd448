' Builds the search criteria for this form and returns them to the caller as one filter string in
' Me.Tag. CreateLst turns each facility row into a label and a checkbox ListView and fills each
' list with that facility's details. The picker buttons open modal lookup forms and copy the
' chosen records into txtPersons, txtMantaghe and txtMelkType, plus ArrayOfPersons,
' ArrayOfMantaghe and ArrayOfMelkType. BtnAccept_Click combines the checked lists in
' ArryOfListView and ArryOfListView1 with the static fields. The menu handlers rearrange Panel2,
' Panel3, Panel4 and Panel6, and double-clicking LVDataMainPic opens the stored file.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Data

Imports ScanData
Partial Public Class FrmSearchForosh
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each row of ds.Tables(1) becomes one facility (Id, Name, TypeFacility) with a label above
    ''' its own ListView, laid out left to right on mPanel and wrapping to a new row when the next
    ''' list would not fit.
    ''' </summary>
    Private Function CreateLst(ByVal ds As DataSet, ByVal mPanel As Panel)
        Try
            ' Only the tracking list is reset here; controls already on mPanel stay until
            ' something else disposes them, as ToolStripMenuItem1_Click does.
            ArryOfListView.Clear()
            Dim mAddPointX As Integer = 30
            Dim mAddPointY As Integer = 50
            Dim mSpace As Integer = 10

            Dim mVerticalSpace As Integer = 30
            Dim mListWidth As Integer = 157
            Dim mListHeight As Integer = 80

            Dim Mfirst As Boolean = False

            For i = 0 To ds.Tables(1).Rows.Count - 1 Step 1
                Dim Lst As New WinCreatorComponent.ListView
                Dim lbl As New Label
                Dim Item As New RequireClass.ListItem
                Dim savePic As New RequireClass.SaveItem.PublicFacilitySaveItem
                AddHandler Lst.ItemChecked, AddressOf LstChecked_ItemChecked
                savePic.Id = ds.Tables(1).Rows(i).Item("Id")
                savePic.Name = ds.Tables(1).Rows(i).Item("Name")
                savePic.TypeFacility = ds.Tables(1).Rows(i).Item("TypeFacility")

                ' Item.Tag holds the facility record, Tag3 the list and Tag4 the label, and both
                ' controls point back to Item. Later code reaches the record through late binding
                ' as Lst.Tag.Tag.
                Item.Tag = savePic

                Item.Tag3 = Lst
                Item.Tag4 = lbl
                Lst.Tag = Item
                lbl.Tag = Item
                lbl.Parent = mPanel

                lbl.Text = Lst.Tag.Tag.Name
                lbl.RightToLeft = RightToLeft.Yes
                lbl.BorderStyle = BorderStyle.Fixed3D
                lbl.BringToFront()
                lbl.TextAlign = ContentAlignment.TopCenter
                lbl.ForeColor = Color.Brown
                Lst.Parent = mPanel
                Lst.BringToFront()
                Lst.RightToLeftLayout = True
                Lst.CheckBoxes = True
                Lst.View = View.List
                Lst.Scrollable = True
                Lst.ContextMenuStrip = ContextMenuStrip2

                ' Loads only the detail rows of this facility that have ViewFacility=1. The Id is
                ' concatenated directly into the quoted filter text.
                StrSe = " ( IdFacility = '" & Lst.Tag.Tag.Id & "' and ViewFacility=1)"

                FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacilityDetails(Me.ConnStr, "", StrSe, False), Lst)

                Mfirst = True

                ' The label keeps its default height, and the list is placed directly below it, at
                ' Y plus the label height.
                lbl.Size = New Size(mListWidth, lbl.Height)
                Lst.Size = New Size(mListWidth, mListHeight)

                lbl.Location = New Point(mAddPointX, mAddPointY)
                Lst.Location = New Point(mAddPointX, mAddPointY + lbl.Height)

                ' Worked example with a 600-pixel panel: X=30 gives 30+334=364<600, so X becomes
                ' 197; 197+334=531<600 gives 364; 364+334=698 does not fit, so X resets to 30 and
                ' Y goes from 50 to 50+80+30=160. That puts three lists in each row, and every new
                ' row is 110 pixels lower.
                If mAddPointX + (2 * Lst.Width + 2 * mSpace) < mPanel.Width Then
                    mAddPointX = mAddPointX + Lst.Width + mSpace
                Else
                    mAddPointX = 30
                    mAddPointY = mVerticalSpace + mListHeight + mAddPointY

                End If

                ' ArryOfListView is later read by BtnAccept_Click to build the query and by
                ' ClearData to uncheck items.
                ArryOfListView.Add(Lst)
            Next

        Catch ex As Exception
            ' An exception stops the loop, so the lists created before the failing row stay on the
            ' panel and in ArryOfListView.
            DialogDescription.Show.ErrorMsgBox((Err.Number & " : " & Err.Description), True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Function

    ''' <summary>
    ''' This handler has no Handles clause. It expects the button's Tag to be a ListItem whose Tag3
    ''' is a ComboBox. Unlike CreateLst, its filter has no ViewFacility condition, and it fills Lst
    ''' rather than a list found from the sender.
    ''' </summary>
    Private Sub BtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim btn As Button = sender
        Dim Item As RequireClass.ListItem = btn.Tag
        Dim cmb As ComboBox = Item.Tag3
        StrSe = " ( IdFacility = '" & cmb.Tag.Tag.Id & "')"

        FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacilityDetails(Me.ConnStr, "", StrSe, False), Lst)

    End Sub
    ''' <summary>
    ''' Str1 and str2 are built before validation, but str3 is built only when StaticDataValidation
    ''' passes. The two list filters are joined with "or", and the static part is joined with "And".
    ''' Example: Str1="A", str2="", str3="B" gives "(A ) And (B)".
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        Dim NewStr As String = ""
        Dim Str1 As String = CreateAllDynamicSearchFormAllList(ArryOfListView)
        Dim str2 As String = CreateAllDynamicSearchFormAllList(ArryOfListView1)
        If StaticDataValidation() Then
            Dim str3 As String = Me.CreateAllStaticSearch("IdStreet", "IdPersons", "IdMelkType", "Area", "Estates", "OfStates", "BedRooms", "Infrastructure", "Price", "PriceMin", "PriceMinRahn", "PriceRahn", "Okaziyon", "Vam", "DateForosh")

            If Not Str1 = "" Then
                If Not str2 = "" Then
                    If Not str3 = "" Then
                        NewStr = "(" & Str1 & " or " & str2 & " ) And (" & str3 & ")"
                    Else
                        NewStr = "(" & Str1 & " or " & str2 & " ) "
                    End If
                Else
                    If Not str3 = "" Then
                        NewStr = "(" & Str1 & " ) And (" & str3 & ")"
                    Else
                        NewStr = "(" & Str1 & " )"
                    End If
                End If
            Else
                If Not str2 = "" Then
                    If Not str3 = "" Then
                        NewStr = "( " & str2 & " ) And (" & str3 & ")"


                    Else
                        NewStr = "( " & str2 & " ) "

                    End If
                Else
                    If Not str3 = "" Then
                        NewStr = "(" & str3 & ")"

                    Else
                        NewStr = ""
                    End If
                End If
            End If
            ' The caller reads the result from Me.Tag; it is an empty string when nothing was
            ' selected. If validation fails, the form stays open and Tag is unchanged.
            Me.Tag = NewStr
            Me.Close()
        End If

    End Sub
    Private Sub BtnMelkType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMelkType.Click

        ClickBtnMelkType()
        If Not txtMelkType.Tag Is Nothing Then
            ' Focus moves past the button only when the picker returned a selection, which is
            ' recorded as a non-Nothing Tag on the text box.
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub BtnMantaghe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
        If Not txtMantaghe.Tag Is Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub
    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        If Not txtPersons.Tag Is Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If

    End Sub
    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()

    End Sub
    ''' <summary>
    ''' Clears the text boxes and unchecks every item in both list arrays. ArrayOfPersons,
    ''' ArrayOfMantaghe and ArrayOfMelkType keep their contents.
    ''' </summary>
    Private Sub ClearData()
        Me.txtPersons.Clear()
        Me.txtMantaghe.Clear()
        Me.txtMelkType.Clear()
        UltraMskArea1.Text = ""
        UltraMskArea2.Text = ""
        UltraMskBedRoom1.Text = ""
        UltraMskBedRoom2.Text = ""
        UltraMskEstates1.Text = ""
        UltraMskEstates2.Text = ""
        UltraMskOfStates1.Text = ""
        UltraMskOfStates2.Text = ""
        UltraMskInfrastructure1.Text = ""
        UltraMskInfrastructure2.Text = ""
        UltraMskPriceEjareMax.Text = ""
        UltraMskPriceEjareMin.Text = ""
        For i = 0 To ArryOfListView.Count - 1 Step 1
            Dim Lst As ListView = ArryOfListView.Item(i)
            For j = 0 To Lst.Items.Count - 1 Step 1
                Lst.Items(j).Checked = False
            Next
        Next


        For i = 0 To ArryOfListView1.Count - 1 Step 1
            Dim Lst As ListView = ArryOfListView1.Item(i)
            For j = 0 To Lst.Items.Count - 1 Step 1
                Lst.Items(j).Checked = False
            Next
        Next
        DateRahnEjare1.Text = ""
        DateRahnEjare2.Text = ""
        RBtnChAll.Checked = True
        UltraVam1.Text = ""
        UltraVam2.Text = ""

    End Sub


    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Disposing a control removes it from Panel2.Controls, so the loop runs from the last
        ' index down to avoid skipping entries. The facility lists are then rebuilt from scratch.
        For i = Panel2.Controls.Count - 1 To 0 Step -1
            Panel2.Controls(i).Dispose()
        Next
        Panel2.Controls.Clear()
        RefreshDataDynamicListViewFacility()
    End Sub

    ''' <summary>
    ''' Shows Panel2 alone and enables ToolStripMenuItem7, which is the way back to the full layout.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ToolStripMenuItem7.Enabled = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel6.Visible = False
        Panel2.Dock = DockStyle.Fill


    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Panel3.Visible = False
        Panel2.Visible = False
        Panel6.Visible = False
        Panel4.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Restores all four panels, with Panel2 filling the space and Panel6 and Panel4 docked at the
    ''' bottom, then disables itself until a single-panel view enables it again.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ToolStripMenuItem7.Enabled = False
        Panel3.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom

    End Sub

    ''' <summary>
    ''' Shows the same full layout as ToolStripMenuItem7_Click and ToolStripMenuItem11_Click, but
    ''' leaves ToolStripMenuItem7's Enabled state unchanged.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom
    End Sub

    ''' <summary>
    ''' Shows Panel6 alone, filling the form.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = False
        Panel4.Visible = False
        Panel2.Visible = False
        Panel6.Dock = DockStyle.Fill
    End Sub

    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom
    End Sub

    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Try

            ' Sender's Owner is ContextMenuStrip2, and its SourceControl is the ListView that was
            ' right-clicked, so only that list is affected. Each item whose state changes raises
            ' ItemChecked.
            Dim Lst As ListView = sender.Owner.SourceControl
            For i = 0 To Lst.Items.Count - 1 Step 1
                Lst.Items(i).Checked = True

            Next
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox((Err.Number & " : " & Err.Description), True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click

        Try

            Dim Lst As ListView = sender.Owner.SourceControl
            For i = 0 To Lst.Items.Count - 1 Step 1
                Lst.Items(i).Checked = False

            Next


        Catch ex As Exception


            DialogDescription.Show.ErrorMsgBox((Err.Number & " : " & Err.Description), True, "بروز خطا در هنگام انجام عمليات .")
        End Try

    End Sub
    ''' <summary>
    ''' The selected items collection comes back in mfrm.Tag. All items except the last are appended
    ''' with a line break, and the last one without, so three people A, B, C give "A", "B", "C" on
    ''' three lines. A Nothing Tag, as when the dialog is closed without a choice, clears the text
    ''' box but not ArrayOfPersons.
    ''' </summary>
    Private Sub ClickBtnPerson()

        Dim mfrm As New BasicData.FrmPersons()
        mfrm.ISDoubleClickOrEnter = True
        mfrm.GetSetUserName = GetSetUserName
        mfrm.ShowDialog()
        If Not mfrm.Tag Is Nothing Then

            Dim str As String = ""
            ArrayOfPersons.Clear()
            Dim ColListView As ListView.SelectedListViewItemCollection = mfrm.Tag
            If ColListView.Count > 0 Then
                For i = 0 To ColListView.Count - 2 Step 1
                    Dim savePic As RequireClass.SaveItem.PublicPersonsSaveItem = ColListView(i).Tag
                    str = str & savePic.FN_LN & vbNewLine
                    ArrayOfPersons.Add(savePic)
                Next

                str = str & ColListView(ColListView.Count - 1).Tag.FN_LN
                ArrayOfPersons.Add(ColListView(ColListView.Count - 1).Tag)

            End If
            txtPersons.Text = str
            ' The collection kept in Tag is what BtnPersonsProperties_Click tests to decide
            ' whether to move focus on.
            txtPersons.Tag = ColListView
        Else
            txtPersons.Text = ""
            txtPersons.Tag = Nothing
        End If


    End Sub

    Private Sub ClickBtnMantaghe()

        Dim mfrm As New BasicData.FrmStreet()
        mfrm.ISDoubleClickOrEnter = True
        mfrm.GetSetUserName = GetSetUserName
        mfrm.ShowDialog()
        If Not mfrm.Tag Is Nothing Then

            ' Str here is a form-level field, not a local. Each street is shown as a path
            ' Ostan/Shahr/Mantaghe/Bolvar/street name.
            Str = ""
            ArrayOfMantaghe.Clear()
            Dim ColListView As ListView.SelectedListViewItemCollection = mfrm.Tag
            If ColListView.Count > 0 Then
                For i = 0 To ColListView.Count - 2 Step 1
                    Dim savePic As RequireClass.SaveItem.PublicStreetSaveItem = ColListView(i).Tag
                    Str = Str & savePic.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & savePic.Bolvar.Mantaghe.Shahr.Name & "/" & savePic.Bolvar.Mantaghe.Name & "/" & savePic.Bolvar.Name & "/" & savePic.Name & vbNewLine
                    ArrayOfMantaghe.Add(savePic)
                Next

                Str = Str & (ColListView(ColListView.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ColListView(ColListView.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Name + "/" + ColListView(ColListView.Count - 1).Tag.Bolvar.Mantaghe.Name + "/" + ColListView(ColListView.Count - 1).Tag.Bolvar.Name + "/" + ColListView(ColListView.Count - 1).Tag.Name)
                ArrayOfMantaghe.Add(ColListView(ColListView.Count - 1).Tag)
            End If
            txtMantaghe.Text = Str
            txtMantaghe.Tag = ColListView


        Else
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
        End If

    End Sub
    Private Sub ClickBtnMelkType()

        Dim mfrm As New BasicData.FrmMelkType()
        mfrm.ISDoubleClickOrEnter = True
        mfrm.GetSetUserName = GetSetUserName
        mfrm.ShowDialog()
        If Not mfrm.Tag Is Nothing Then

            Str = ""
            ArrayOfMelkType.Clear()
            Dim ColListView As ListView.SelectedListViewItemCollection = mfrm.Tag
            If ColListView.Count > 0 Then
                For i = 0 To ColListView.Count - 2 Step 1
                    Dim savePic As RequireClass.SaveItem.PublicMelkTypeSaveItem = ColListView(i).Tag
                    ' Property type names are separated by
                    ' RequireClass.Seperator.SeperatorForFormatMoney instead of by line breaks.
                    Str = Str & savePic.Name & RequireClass.Seperator.SeperatorForFormatMoney
                    ArrayOfMelkType.Add(savePic)
                Next

                Str = Str & ColListView(ColListView.Count - 1).Tag.Name
                ArrayOfMelkType.Add(ColListView(ColListView.Count - 1).Tag)

            End If
            txtMelkType.Text = Str
            txtMelkType.Tag = ColListView
        Else
            txtMelkType.Text = ""
            txtMelkType.Tag = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Opens one modal preview per selected item, in selection order, each showing that item's PIC
    ''' bytes and row text.
    ''' </summary>
    Public Function ClickOnPerview(ByVal sender As Object) As Boolean
        Dim Lst As ListView = sender
        For i = 0 To Lst.SelectedItems.Count - 1 Step 1
            Dim savePic As RequireClass.SaveItem.FileSaveItem = Lst.SelectedItems(i).Tag
            Dim mfrm As New PicPreview.frmPerviewOnlyImageOfCustomer
            mfrm.GetSetFile = savePic.PIC
            mfrm.GetSetRow = Lst.SelectedItems(i).Text
            mfrm.GetSetUserName = Trim(GetSetUserName)
            mfrm.ShowDialog()

        Next
    End Function

    ''' <summary>
    ''' Only the first selected item is opened. Its bytes are written to Temp\ViewFile with the
    ''' item's extension under the startup folder, so each double-click overwrites the previous temp
    ''' file.
    ''' </summary>
    Private Sub LVDataMainPic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVDataMainPic.DoubleClick
        Try


            Dim Lst As ListView = sender
            SharedPathFile = ""
            Try
                If Lst.SelectedItems.Count > 0 Then
                    Dim savePic As RequireClass.SaveItem.FileSaveItem = Lst.SelectedItems(0).Tag

                    Dim TmpPicPath As String = ""

                    If Not savePic.FileType Is Nothing AndAlso Not Trim(savePic.FileType) = "" Then
                        TmpPicPath = Application.StartupPath & "\Temp\" & "ViewFile" & "." & savePic.FileType
                    Else
                        TmpPicPath = Application.StartupPath & "\Temp\ViewFile.jpg"
                        savePic.FileType = "jpg"
                    End If

                    SharedPathFile = TmpPicPath

                    Dim CheckOpenFile As Boolean
                    Dim mRet_Sof As String = ""

                    If Trim(savePic.FileType) = "" Then

                        ClickOnPerview(sender)

                        Exit Sub
                    Else
                        Dim cls As New ScanData.CSSReg
                        Dim ClassFileOperation As New RequireClass.ClassFileOperation
                        ' When the file is written, it is opened through
                        ' RequireClass.ShellExecuted.RunOnForms. When it cannot be written, the
                        ' preview dialog is shown instead.
                        CheckOpenFile = ClassFileOperation.SaveFile(TmpPicPath, savePic.PIC)
                        If CheckOpenFile = True Then
                            mRet_Sof = cls.RetSof(savePic.FileType)

                            Dim MRes As RequireClass.ResultBack.PublicResultBackProfessional = RequireClass.ShellExecuted.RunOnForms(TmpPicPath, Me, sender)
                        Else
                            ClickOnPerview(sender)
                        End If

                    End If


                End If
            Catch ex As Exception
                ' Any failure while saving or opening the file falls back to the built-in preview
                ' and re-enables the form.
                ClickOnPerview(sender)
                Me.Enabled = True
            End Try

        Catch ex As Exception
            Me.Enabled = True
        End Try
    End Sub
End Class
