' Lets the user pick a person, streets and property types for a rent-and-mortgage order, and saves
' the picked streets and property types against an order id. Each picker opens a modal form and
' reads that form's Tag. It writes the chosen items into text boxes, their Tags and the
' ArrayOfMantaghe or ArrayOfMelkType lists. EditDataMantaghe and EditDataMelkType insert one row
' per item those lists hold when called, so the pickers have to fill them first. The other
' handlers reset inputs, switch which panels fill the form, check or uncheck list views from a
' context menu, and open attached files.
Imports System.Data.SqlClient
Imports BasicData
Imports RequireClass.SaveItem
Imports WinCreatorComponent
Imports RequireClass
Imports ScanData
Imports System.IO
Imports System.ComponentModel

Partial Public Class FrmEditRahn_EjareOrder
    Inherits System.Windows.Forms.Form

#Region "Save Mantaghe"
    ''' <summary>
    ''' Inserts one row per street in ArrayOfMantaghe, each linked to the given id, through one open
    ''' connection and one reused command. Returns True once every insert has run. If an insert or
    ''' cast throws, it shows the message and returns False. Rows inserted before the failure stay
    ''' in the database, because the loop is not wrapped in a transaction.
    ''' </summary>
    Public Function EditDataMantaghe(ByVal IdRahnEjareForOrderFacilityHome As Decimal) As Boolean
        Dim res As New ResultBack.PublicResultBackProfessional
        Dim cmd As New SqlCommand
        Dim scn As New SqlConnection
        Try
            scn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = scn
            scn.Open()

            cmd.CommandText = "InsertMantagheForRahnEjareForOrder"
            ' The two parameters are added once, before the loop; each pass changes only their
            ' values.
            cmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)

            ' An empty list skips the loop and still returns True. For example, three picked
            ' streets give three ExecuteNonQuery calls.
            For i As Integer = 0 To ArrayOfMantaghe.Count - 1

                Dim Street As New PublicStreetSaveItem
                ' The cast replaces the object created on the previous line; an element of any
                ' other type throws, and the Catch returns False.
                Street = CType(ArrayOfMantaghe(i), PublicStreetSaveItem)


                cmd.Parameters("@IdRahnEjareForOrderFacilityHome").Value = Trim(IdRahnEjareForOrderFacilityHome)
                cmd.Parameters("@IdStreet").Value = Street.Id


                cmd.ExecuteNonQuery()

            Next

            EditDataMantaghe = True

            scn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به منطقه براي متقاضي رهن و اجاره با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            EditDataMantaghe = False
        Finally
            ' Closes the connection on the error path too, where the Close inside Try is skipped.
            If scn.State = ConnectionState.Open Then
                scn.Close()
            End If
        End Try
    End Function
#End Region
#Region "Delete Melk Type"
    ''' <summary>
    ''' Runs a stored procedure that deletes the property-type rows linked to the given id. Returns
    ''' True when it completes; otherwise it shows the error and returns False.
    ''' </summary>
    Public Function DeleteDataMelkType(ByVal IdRahnEjareForOrderFacilityHome As Decimal) As Boolean
        Dim cmd As New SqlCommand
        Dim scn As New SqlConnection
        Try
            scn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = scn
            cmd.CommandText = "DeleteMelkTypeForRahnEjareForOrder"
            scn.Open()
            cmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            cmd.Parameters("@IdRahnEjareForOrderFacilityHome").Value = IdRahnEjareForOrderFacilityHome
            cmd.ExecuteNonQuery()
            DeleteDataMelkType = True
        Catch ex As Exception
            DeleteDataMelkType = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "حذف اطلاعات مربوط به نوع ملك براي خريد در به روز رساني با شكست مواجه گرديد.")
        Finally
            If scn.State = ConnectionState.Open Then
                scn.Close()
            End If
        End Try

    End Function
#End Region
#Region "Save Melk Type"
    Public Function EditDataMelkType(ByVal IdRahnEjareForOrderFacilityHome As Decimal) As Boolean
        Dim res As New ResultBack.PublicResultBackProfessional
        Dim cmd As New SqlCommand
        Dim scn As New SqlConnection
        Try
            scn.ConnectionString = ConnStr
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = scn
            scn.Open()

            cmd.CommandText = "InsertMelkTypeForRahnEjareForOrder"
            cmd.Parameters.Add("@IdRahnEjareForOrderFacilityHome", SqlDbType.Decimal)
            cmd.Parameters.Add("@IdMelkType", SqlDbType.Decimal)

            For i As Integer = 0 To ArrayOfMelkType.Count - 1
                ' The variable is named Street, but here it holds a property-type item.
                Dim Street As New PublicMelkTypeSaveItem
                Street = CType(ArrayOfMelkType(i), PublicMelkTypeSaveItem)
                cmd.Parameters("@IdRahnEjareForOrderFacilityHome").Value = Trim(IdRahnEjareForOrderFacilityHome)
                cmd.Parameters("@IdMelkType").Value = Street.Id
                cmd.ExecuteNonQuery()
            Next

            EditDataMelkType = True

            scn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به نوع ملك براي متقاضي رهن و اجاره با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            EditDataMelkType = False
        Finally
            If scn.State = ConnectionState.Open Then
                scn.Close()
            End If
        End Try
    End Function
#End Region

    Private Sub BtnMelkType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMelkType.Click
        ClickBtnMelkType()
        ' Focus moves on only when the picker left something in the Tag; after a cancel, focus
        ' stays on the button.
        If txtMelkType.Tag IsNot Nothing Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
    Private Sub BtnMantaghe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()
    End Sub

    ''' <summary>
    ''' Resets the person fields, the location and property-type text, the numeric masks and the
    ''' description, and sets the date to today's Shamsi date via ClassDateTime. It then unchecks
    ''' every item in ListView1 and in each list view of ArryOfListView, and finally calls InActive.
    ''' </summary>
    Private Sub ClearData()

        txtPersons.Clear()
        txtPersonsFax.Clear()
        txtPersonsMobil.Clear()
        TxtPersonsPhone.Clear()
        TxtAddressPersons.Clear()
        txtMantaghe.Clear()
        txtMelkType.Clear()
        ' Bedrooms default to 1, and the money and area masks default to "0.00".
        UltraMskBedRooms.Text = 1
        UltraMskInfrastructure.Text = "0.00"
        txtDate.Text = (New ClassDateTime).GetshamsiHistory(Date.Now.ToShortDateString)
        UltraMskPriceEjareMax.Text = "0.00"
        UltraMskPriceEjareMin.Text = "0.00"
        UltraMskPriceRahnMax.Text = "0.00"
        UltraMskPriceRahnMin.Text = "0.00"
        txtDesc.Text = ""
        For index As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(index).Checked = False 'فقط براي ليستوي اولي
        Next
        For Each lstv As ListView In ArryOfListView
            For i As Integer = 0 To lstv.Items.Count - 1
                lstv.Items.Item(i).Checked = False
            Next
        Next
        InActive()
    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Empties Panel2 so that RefreshDataDynamicListViewFacility rebuilds its list views on an
        ' empty panel.
        Panel2.Controls.Clear()
        RefreshDataDynamicListViewFacility()
    End Sub
    ''' <summary>
    ''' Lets Panel2 fill the form alone and enables ToolStripMenuItem7, which restores the full
    ''' layout.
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
    ''' Restores the default layout: every panel is visible, Panel2 fills the space, and Panel6 and
    ''' Panel4 sit at the bottom. The item disables itself while this layout is shown.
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

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom
    End Sub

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
            ' The late-bound sender.Owner.SourceControl gives the control the context menu was
            ' opened on. If it is not a ListView, the cast throws and the error box is shown.
            Dim lst As ListView = CType(sender.Owner.SourceControl, ListView)
            For i As Integer = 0 To lst.Items.Count - 1
                lst.Items.Item(i).Checked = True
            Next
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Try
            Dim lst As ListView = CType(sender.Owner.SourceControl, ListView)
            For i As Integer = 0 To lst.Items.Count - 1
                lst.Items.Item(i).Checked = False
            Next
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(Err.Number & " : " & Err.Description, True, "بروز خطا در هنگام انجام عمليات .")
        End Try
    End Sub

    ''' <summary>
    ''' Opens FrmPersons modally, passing the person currently held in txtPersons.Tag. If the dialog
    ''' sets its Tag, the first selected person fills the contact fields and is stored in
    ''' txtPersons.Tag. If the dialog leaves its Tag empty, the fields and the Tag are cleared and
    ''' InActive runs.
    ''' </summary>
    Private Sub ClickBtnPerson()
        Dim frmP As New FrmPersons

        frmP.ISDoubleClickOrEnter = True
        frmP.GetSetUserName = GetSetUserName
        frmP.GetSetSV = CType(txtPersons.Tag, PublicPersonsSaveItem)
        frmP.ShowDialog()

        If frmP.Tag IsNot Nothing Then           'اگر فرم باز شد با لامپ کليد بشود
            'ارايه دادگان

            Active()

            Dim SelectedItem As ListView.SelectedListViewItemCollection
            SelectedItem = CType(frmP.Tag, ListView.SelectedListViewItemCollection)          'لامپ کليد شود
            If SelectedItem.Count > 0 Then
                Dim sv As PublicPersonsSaveItem = CType(SelectedItem(0).Tag, PublicPersonsSaveItem)
                txtPersons.Text = sv.FN_LN
                txtPersonsMobil.Text = sv.Mobil
                txtPersonsFax.Text = sv.FaxNumber
                ' Phone examples: TelNumber1 "" and TelNumber2 "22" give "22"; both set give "11 ,
                ' 22"; both empty take the first branch and give "".
                If sv.TelNumber1 = "" Then
                    TxtPersonsPhone.Text = sv.TelNumber2
                ElseIf sv.TelNumber2 = "" Then
                    TxtPersonsPhone.Text = sv.TelNumber1
                ElseIf sv.TelNumber1 <> "" And sv.TelNumber2 <> "" Then
                    TxtPersonsPhone.Text = sv.TelNumber1 & " , " & sv.TelNumber2
                End If

                TxtAddressPersons.Text = sv.Address
                txtPersons.Tag = sv
            End If

        Else            'در غير اينصوتورت غيرفعال شود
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
    ''' Opens FrmStreet modally. For each selected street it adds one line
    ''' "Ostan/Shahr/Mantaghe/Bolvar/Street" to the text and rebuilds ArrayOfMantaghe from scratch
    ''' with the street objects. A cancelled dialog clears the text and the Tag but leaves
    ''' ArrayOfMantaghe unchanged.
    ''' </summary>
    Private Sub ClickBtnMantaghe()
        Dim frm As New FrmStreet

        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        frm.ShowDialog()
        If frm.Tag IsNot Nothing Then      'اگر فرم باز شد با لامپ کليد بشود
            Str = ""
            ArrayOfMantaghe.Clear()
            Dim SelectedItem As ListView.SelectedListViewItemCollection
            SelectedItem = CType(frm.Tag, ListView.SelectedListViewItemCollection)

            If SelectedItem.Count > 0 Then
                ' The loop stops one item short. With three selected, items 0 and 1 get a trailing
                ' newline and item 2 is appended below without one.
                For i As Integer = 0 To SelectedItem.Count - 2
                    Dim Street As PublicStreetSaveItem = CType(SelectedItem(i).Tag, PublicStreetSaveItem)
                    Str = Str & Street.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & Street.Bolvar.Mantaghe.Shahr.Name & "/" & Street.Bolvar.Mantaghe.Name & "/" & Street.Bolvar.Name & "/" & Street.Name & vbNewLine
                    ArrayOfMantaghe.Add(Street)
                Next

                ' The last item is reached through late binding on Tag, so its object only needs
                ' these properties, not a cast.
                Str &= _
              SelectedItem(SelectedItem.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + _
              SelectedItem(SelectedItem.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Name + "/" + _
              SelectedItem(SelectedItem.Count - 1).Tag.Bolvar.Mantaghe.Name + "/" + _
              SelectedItem(SelectedItem.Count - 1).Tag.Bolvar.Name + "/" + _
              SelectedItem(SelectedItem.Count - 1).Tag.Name

                ArrayOfMantaghe.Add(SelectedItem(SelectedItem.Count - 1).Tag)

            End If
            txtMantaghe.Text = Str
            ' The Tag holds the whole selection collection, even when it has no items.
            ' BtnMantaghe_Click only tests that the Tag is non-null.
            txtMantaghe.Tag = SelectedItem
        Else
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmMelkType and works like ClickBtnMantaghe, but joins the names with
    ''' Seperator.SeperatorForFormatMoney instead of newlines and fills ArrayOfMelkType.
    ''' </summary>
    Private Sub ClickBtnMelkType()
        Dim frm As New FrmMelkType

        frm.ISDoubleClickOrEnter = True
        frm.GetSetUserName = GetSetUserName
        frm.ShowDialog()
        If frm.Tag IsNot Nothing Then      'اگر فرم باز شد با لامپ کليد بشود
            Str = ""
            ArrayOfMelkType.Clear()
            Dim SelectedItem As ListView.SelectedListViewItemCollection
            SelectedItem = CType(frm.Tag, ListView.SelectedListViewItemCollection)

            If SelectedItem.Count > 0 Then
                For i As Integer = 0 To SelectedItem.Count - 2
                    Dim Street As PublicMelkTypeSaveItem = CType(SelectedItem(i).Tag, PublicMelkTypeSaveItem)
                    Str = Str & Street.Name & Seperator.SeperatorForFormatMoney
                    ArrayOfMelkType.Add(Street)
                Next
                Str &= SelectedItem(SelectedItem.Count - 1).Tag.Name
                ArrayOfMelkType.Add(SelectedItem(SelectedItem.Count - 1).Tag)
            End If
            txtMelkType.Text = Str
            txtMelkType.Tag = SelectedItem
        Else
            txtMelkType.Text = ""
            txtMelkType.Tag = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Opens one modal preview per selected item in turn, each showing that item's PIC bytes with
    ''' the item text as the row label.
    ''' </summary>
    Public Function ClickOnPerview(ByVal sender As Object) As Boolean
        Dim L As ListView = CType(sender, ListView)
        For i As Integer = 0 To L.SelectedItems.Count - 1
            Dim Pf As FileSaveItem = CType(L.SelectedItems.Item(i).Tag, FileSaveItem)

            Dim frm As New PicPreview.frmPerviewOnlyImageOfCustomer()
            frm.GetSetFile = Pf.PIC
            frm.GetSetRow = L.SelectedItems.Item(i).Text
            frm.GetSetUserName = Trim(GetSetUserName)
            frm.ShowDialog()
        Next
    End Function

#Region " Show "


    ''' <summary>
    ''' On double-click, saves the first selected attachment's bytes to Temp\ViewFile.&lt;type&gt;
    ''' under the start-up folder, using jpg when the file has no type. It then opens that file with
    ''' ShellExecuted.RunOnForms. If anything in that step throws, it falls back to the built-in
    ''' image preview and enables the form again.
    ''' </summary>
    Private Sub LVDataMainPic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVDataMainPic.DoubleClick
        Try
            Dim lst As ListView = CType(sender, ListView)
            SharedPathFile = ""

            Try
                If lst.SelectedItems.Count > 0 Then
                    Dim Pf As FileSaveItem = CType(lst.SelectedItems.Item(0).Tag, FileSaveItem)
                    Dim path As String = ""


                    If Pf.FileType IsNot Nothing AndAlso Trim(Pf.FileType) <> "" Then
                        path = Application.StartupPath & "\Temp\ViewFile." & Pf.FileType
                    Else
                        path = Application.StartupPath & "\Temp\ViewFile.jpg"
                        ' This writes "jpg" back onto the item's own FileSaveItem, so later reads
                        ' of that item see the new type.
                        Pf.FileType = "jpg"
                    End If
                    SharedPathFile = path

                    Dim FF As String = ""
                    If Trim(Pf.FileType) = "" Then

                        ClickOnPerview(sender)

                    Else
                        Dim SS As New CSSReg
                        Dim scl As New ClassFileOperation
                        ' The file is opened only when SaveFile reports that the temp copy was
                        ' written.
                        If scl.SaveFile(path, Pf.PIC) Then 'ابتدا درون فولدر Temp ذخيره شود
                            FF = SS.RetSof(Pf.FileType)
                            Dim resUlt As ResultBack.PublicResultBackProfessional = ShellExecuted.RunOnForms(path, Me, sender)
                        End If
                    End If
                End If
            Catch ex As Exception
                ClickOnPerview(sender)
                ' Sets the form back to enabled after the failure, whatever state the failed step
                ' left it in.
                Me.Enabled = True

            End Try

        Catch ex As Exception
            Me.Enabled = True
        End Try

    End Sub
#End Region


End Class
