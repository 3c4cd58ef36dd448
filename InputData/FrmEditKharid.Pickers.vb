' Holds the pickers, layout toggles and checks of the purchase edit form. ClearData resets every
' input and unchecks all list views. The ClickBtn methods each open a lookup dialog modally and
' read the chosen rows back from that dialog's Tag, so Tag being Nothing means nothing was picked.
' The ClickBtn handlers for regions and property types share the class-level Str field, and
' ArrayOfMantaghe and ArrayOfMelkType are rebuilt on each pick. ValidationMainData checks the
' entered date against the working period loaded from the database before data is stored.
Imports System.Data.SqlClient
Imports BasicData
Imports RequireClass.Seperator
Imports RequireClass.ServerPaths
Imports DialogDescription.Show
Imports RequireClass.GetOldWinForm
Imports RequireClass.LoadClass
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack

Partial Public Class FrmEditKharid
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the form to its blank state: person fields emptied, bedrooms set to 1, price and
    ''' area bounds set to zero, and the date set to today as returned by GetshamsiHistory.
    ''' </summary>
    Private Sub ClearData()
        txtPersons.Clear()
        txtPersonsFax.Clear()
        txtPersonsMobil.Clear()
        TxtPersonsPhone.Clear()
        TxtAddressPersons.Clear()
        txtMantaghe.Clear()
        txtMelkType.Clear()
        UltraMskBedRooms.Text = 1
        UltraMskInfrastructureMin.Text = "0.00"
        UltraMskInfrastructureMax.Text = "0.00"
        txtDate.Text = (New RequireClass.ClassDateTime).GetshamsiHistory(Date.Now.ToShortDateString)
        UltraMskPriceMax.Text = "0.00"
        UltraMskPriceMin.Text = "0.00"
        txtDesc.Text = ""
        Dim lv As ListView
        ' Unchecks the fixed ListView1 and then every dynamic list view held in ArryOfListView, so
        ' no facility stays selected from the previous entry.
        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = False
        Next
        For i As Integer = 0 To ArryOfListView.Count - 1
            lv = CType(ArryOfListView.Item(i), ListView)
            For j As Integer = 0 To lv.Items.Count - 1
                lv.Items(j).Checked = False
            Next
        Next
        ' InActive runs last, after all fields are reset.
        InActive()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        ' Walks backwards because disposing a child control removes it from Panel2.Controls; a
        ' forward index would skip every other control.
        For i As Integer = Panel2.Controls.Count - 1 To 0 Step -1
            Panel2.Controls(i).Dispose()
        Next
        ' Clears any remaining references before RefreshDataDynamicListViewFacility is called.
        Panel2.Controls.Clear()
        RefreshDataDynamicListViewFacility()
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Shows only Panel2 filled, and enables ToolStripMenuItem7 so the full layout can be
        ' restored.
        ToolStripMenuItem7.Enabled = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel6.Visible = False
        Panel2.Dock = DockStyle.Fill
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As EventArgs)
        Panel3.Visible = False
        Panel2.Visible = False
        Panel6.Visible = False
        Panel4.Dock = DockStyle.Fill
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem7.Click
        ' Restores the full layout and disables itself until another layout is chosen: Panel2
        ' fills the space, and Panel6 and Panel4 are docked at the bottom.
        ToolStripMenuItem7.Enabled = False
        Panel3.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As EventArgs)
        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom
    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As Object, ByVal e As EventArgs)
        Panel3.Visible = False
        Panel4.Visible = False
        Panel2.Visible = False
        Panel6.Dock = DockStyle.Fill
    End Sub

    Private Sub ToolStripMenuItem11_Click(ByVal sender As Object, ByVal e As EventArgs)
        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom
    End Sub

    Private Sub ToolStripMenuItem15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem15.Click
        ' Checks every item in whichever list view opened the context menu;
        ' sender.Owner.SourceControl is resolved by late binding.
        Dim lv As ListView
        Try
            lv = CType(sender.Owner.SourceControl, ListView)
            For i As Integer = 0 To lv.Items.Count - 1
                lv.Items(i).Checked = True
            Next
        Catch ex As Exception
            ' Any failure, including a source control that is not a ListView, is reported with the
            ' Err number and description instead of being thrown.
            ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

    Private Sub ToolStripMenuItem16_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem16.Click
        ' Mirror of the check-all handler: unchecks every item in the list view that opened the
        ' menu.
        Dim lv As ListView
        Try
            lv = CType(sender.Owner.SourceControl, ListView)
            For i As Integer = 0 To lv.Items.Count - 1
                lv.Items(i).Checked = False
            Next
        Catch ex As Exception
            ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

    Private Sub ClickBtnPerson()
        ' The current person in txtPersons.Tag is passed to the dialog, so it can open on the
        ' earlier choice.
        Dim Frm As New FrmPersons
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = Me.GetSetUserName
        Frm.GetSetSV = CType(txtPersons.Tag, PublicPersonsSaveItem)
        Frm.ShowDialog()
        ' A non-Nothing Tag holds the dialog's selected items; only the first selected person is
        ' used.
        If Not Frm.Tag Is Nothing Then
            Active()
            Dim lvs As ListView.SelectedListViewItemCollection = CType(Frm.Tag, ListView.SelectedListViewItemCollection)
            If lvs.Count > 0 Then
                Dim sv As PublicPersonsSaveItem = CType(lvs.Item(0).Tag, PublicPersonsSaveItem)
                txtPersons.Text = sv.FN_LN
                txtPersonsMobil.Text = sv.Mobil
                txtPersonsFax.Text = sv.FaxNumber
                ' Phone choice: if the first number is empty the second is shown (even if also
                ' empty), if the second is empty the first is shown, otherwise both are joined,
                ' e.g. "111" and "222" give "111 , 222".
                If sv.TelNumber1 = "" Then
                    TxtPersonsPhone.Text = sv.TelNumber2
                ElseIf sv.TelNumber2 = "" Then
                    TxtPersonsPhone.Text = sv.TelNumber1
                ElseIf sv.TelNumber1 <> "" And sv.TelNumber2 <> "" Then
                    TxtPersonsPhone.Text = sv.TelNumber1 & " , " & sv.TelNumber2
                End If
                TxtAddressPersons.Text = sv.Address
                ' Keeping the chosen item in the Tag lets the next call pass it back to the
                ' dialog.
                txtPersons.Tag = sv
            Else
            End If
        Else
            ' A cancelled dialog clears all person fields and the Tag, undoing any earlier choice.
            InActive()
            txtPersons.Text = ""
            TxtAddressPersons.Text = ""
            txtPersonsMobil.Text = ""
            TxtPersonsPhone.Text = ""
            txtPersonsFax.Text = ""
            txtPersons.Tag = Nothing
        End If
        ' The dialog is disposed only after its Tag has been read.
        Frm.Dispose()
    End Sub

    Private Sub ClickBtnMantaghe()
        Dim Frm As New FrmStreet
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = Me.GetSetUserName
        Frm.ShowDialog()
        If Not Frm.Tag Is Nothing Then
            ' Str is the shared class field, so it is reset here, and ArrayOfMantaghe is emptied
            ' so it only holds this pick.
            Str = ""
            ArrayOfMantaghe.Clear()
            Dim lvs As ListView.SelectedListViewItemCollection = CType(Frm.Tag, ListView.SelectedListViewItemCollection)
            If lvs.Count > 0 Then
                ' Every item but the last is written as province/city/region/boulevard/street
                ' followed by a line break; the last is added without one so the text has no
                ' trailing break. Two picks give "A/B/C/D/E" and "A/B/C/D/F" on two lines.
                For i As Integer = 0 To lvs.Count - 2
                    Dim ipsv As PublicStreetSaveItem = CType(lvs(i).Tag, PublicStreetSaveItem)
                    Str &= ipsv.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & ipsv.Bolvar.Mantaghe.Shahr.Name & "/" & ipsv.Bolvar.Mantaghe.Name & "/" & ipsv.Bolvar.Name & "/" & ipsv.Name & vbCrLf
                    ArrayOfMantaghe.Add(ipsv)
                Next
                ' The last item is read through late binding on Tag rather than the typed cast
                ' used in the loop.
                Str = Str & lvs(lvs.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + lvs(lvs.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Name + "/" + lvs(lvs.Count - 1).Tag.Bolvar.Mantaghe.Name + "/" + lvs(lvs.Count - 1).Tag.Bolvar.Name + "/" + lvs(lvs.Count - 1).Tag.Name
                ArrayOfMantaghe.Add(lvs(lvs.Count - 1).Tag)
            End If
            txtMantaghe.Text = Str
            ' The Tag keeps the whole selected collection, while ArrayOfMantaghe keeps the street
            ' items in selection order.
            txtMantaghe.Tag = lvs
        Else
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
        End If
    End Sub

    Private Sub ClickBtnMelkType()
        Dim Frm As New FrmMelkType
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = Me.GetSetUserName
        Frm.ShowDialog()
        If Not Frm.Tag Is Nothing Then
            ' Same pattern as the region picker, but names are joined with SeperatorForFormatMoney
            ' on one line, e.g. three types give n1, separator, n2, separator, n3.
            Str = ""
            ArrayOfMelkType.Clear()
            Dim lvs As ListView.SelectedListViewItemCollection = CType(Frm.Tag, ListView.SelectedListViewItemCollection)
            If lvs.Count > 0 Then
                For i As Integer = 0 To lvs.Count - 2
                    Dim ipsv As PublicMelkTypeSaveItem = CType(lvs(i).Tag, PublicMelkTypeSaveItem)
                    Str += ipsv.Name & SeperatorForFormatMoney
                    ArrayOfMelkType.Add(ipsv)
                Next
                Str = Str & lvs(lvs.Count - 1).Tag.Name
                ArrayOfMelkType.Add(lvs(lvs.Count - 1).Tag)
            End If
            txtMelkType.Text = Str
            txtMelkType.Tag = lvs
        Else
            txtMelkType.Text = ""
            txtMelkType.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens one modal preview per selected item, in turn, passing the item's PIC bytes, its text
    ''' as the row and the trimmed user name.
    ''' </summary>
    Function ClickOnPerview(ByVal sender As Object) As Boolean
        Dim lvSender As ListView = CType(sender, ListView)
        For i As Integer = 0 To lvSender.SelectedItems.Count - 1
            Dim tagsfs As FileSaveItem = DirectCast(lvSender.SelectedItems(i).Tag, FileSaveItem)
            Dim FrmPerview As New PicPreview.frmPerviewOnlyImageOfCustomer
            FrmPerview.GetSetFile = tagsfs.PIC
            FrmPerview.GetSetRow = lvSender.SelectedItems(i).Text
            FrmPerview.GetSetUserName = Trim(Me.GetSetUserName)
            FrmPerview.ShowDialog()
            FrmPerview.Dispose()
        Next
    End Function

    Private Sub LVDataMainPic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVDataMainPic.DoubleClick
        Try
            Dim lv As ListView = CType(sender, ListView)
            ' SharedPathFile is cleared first, so it only holds a path when an item was selected.
            SharedPathFile = ""
            Try
                If lv.SelectedItems.Count > 0 Then
                    Dim tag As FileSaveItem = CType(lv.SelectedItems(0).Tag, FileSaveItem)
                    Dim Path As String = ""
                    ' The file is written to Temp\ViewFile with the item's own extension; a blank
                    ' type falls back to jpg and writes "jpg" back into the item's tag.
                    If Not tag.FileType Is Nothing AndAlso Not (Trim(tag.FileType) = "") Then
                        Path = Application.StartupPath & "\Temp\ViewFile." & tag.FileType
                    Else
                        Path = Application.StartupPath & "\Temp\ViewFile.jpg"
                        tag.FileType = "jpg"
                    End If
                    SharedPathFile = Path
                    Dim ExtStr As String = ""
                    If Trim(tag.FileType) = "" Then
                        ClickOnPerview(sender)
                    Else
                        Dim CSS As New ScanData.CSSReg
                        Dim CFC As New RequireClass.ClassFileOperation
                        ' The external viewer is started through RunOnForms only if SaveFile
                        ' reports success.
                        If CFC.SaveFile(Path, tag.PIC) Then
                            ExtStr = CSS.RetSof(tag.FileType)
                            Dim PPC As PublicResultBackProfessional = RequireClass.ShellExecuted.RunOnForms(Path, Me, sender)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any error in saving or opening falls back to the built-in image preview and sets
                ' Me.Enabled back to True.
                ClickOnPerview(sender)
                Me.Enabled = True
            End Try
        Catch ex As Exception
            Me.Enabled = True
        End Try
    End Sub

    Public Function ValidationMainData() As Boolean
        Dim Str As String = ""
        Dim value As New PublicSalSaveItem
        Dim Flg As Boolean = True
        ' "/  /" is the date box with nothing typed in its mask, so it counts as a missing date.
        If Not (Trim(txtDate.Text) = "/  /") Then
            Dim vs As New RequireClass.ValidationData
            If vs.ValidData(Trim(txtDate.Text)) Then
                ' Loads the working period for GetSetNewSalId; a false Result or a set ResultError
                ' means the period could not be read, and the date is rejected.
                Dim pr As PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(GetSetNewSalId, ConnStr)
                If pr.Result And Not pr.ResultError Then
                    value = DirectCast(pr.Obj, PublicSalSaveItem)
                    ' The date must lie within StartDay to EndDay inclusive, compared as strings;
                    ' a date in range is then refused if the period has been switched off.
                    If Trim(txtDate.Text) >= value.StartDay And Trim(txtDate.Text) <= value.EndDay Then
                        If value.IsActive = False Then
                            ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
                            Flg = False
                            txtDate.Focus()
                        Else
                        End If
                    Else
                        ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & value.StartDay & " تا " & value.EndDay & " مي باشد.")
                        Flg = False
                        txtDate.Focus()
                    End If
                Else
                    ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است. اين به دليل قطع ارتباط با بانك اطلاعاتي يا عدم و جود بانك اطلاعاتي مي باشد.مجددا تلاش نماييد.")
                    Flg = False
                    txtDate.Focus()
                End If
            Else
                ErrorMsgBox("", False, "تاريخ وارد شده معتبر نمي باشد. محدوده اعتبار تاريخ بين " & vs.MinYearMD & " تا " & vs.MaxYearMD & " مي باشد.")
                Flg = False
                txtDate.Focus()
            End If
        Else
            ErrorMsgBox("", False, "لطفا تاريخ مورد نظر خود را براي انجام عمليات وارد نماييد.")
            Flg = False
            txtDate.Focus()
        End If
        ' Every failing branch shows a message, focuses txtDate and leaves Flg False, so a True
        ' result means all checks passed.
        Return Flg
    End Function

End Class
