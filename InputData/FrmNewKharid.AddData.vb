' Database inserts and list-view updates for a purchase-request form: the main record, its
' property types and a row added to Lst. AddDataStatic inserts the purchase record from the form's
' inputs. AddDataMelkType stores one row per entry of ArrayOfMelkType for a given id.
' AddDirectItem builds a list row from the same inputs plus the ArrayOfMantaghe and
' ArrayOfMelkType selections. The remaining handlers reset the inputs and switch which of Panel2,
' Panel3, Panel4 and Panel6 are shown and docked.
Imports WinCreatorComponent
Imports System.Data.SqlClient
Imports RequireClass
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem
Imports BasicData.BasicFaciltyHome
Imports DialogDescription
Imports DialogDescription.Show
Imports DynamicReport
Imports SearchCreator

Partial Public Class FrmNewKharid
    Inherits System.Windows.Forms.Form

#Region "AddData"
    ''' <summary>
    ''' Opens one connection and adds the two parameters once, then reuses them for each entry of
    ''' ArrayOfMelkType, setting values and running one insert per entry. Each insert stands on its
    ''' own, so when a later entry fails, the rows already written stay and the result reports
    ''' Result False and ResultError True. An empty ArrayOfMelkType writes nothing and still reports
    ''' success.
    ''' </summary>
    Function AddDataMelkType(ByVal IdKharidFacilityHome As Decimal) As PublicResultBackProfessional
        Dim ResultNOs As New PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cnn.Open()
            Cmd.CommandText = "InsertMelkTypeForKharid"
            Cmd.Parameters.Add("@IdKharidFacilityHome", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdMelkType", SqlDbType.Decimal)
            For i As Integer = 0 To ArrayOfMelkType.Count - 1
                Dim ObjItemMantaghe As New PublicMelkTypeSaveItem
                ObjItemMantaghe = ArrayOfMelkType(i)
                Cmd.Parameters("@IdKharidFacilityHome").Value = Trim(IdKharidFacilityHome)
                Cmd.Parameters("@IdMelkType").Value = ObjItemMantaghe.Id
                Cmd.ExecuteNonQuery()
            Next
            ResultNOs.Result = True
            ResultNOs.ResultError = False
            Cnn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به نوع ملك براي خريد ملك با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            ResultNOs.Obj = Nothing
            ResultNOs.Result = False
            ResultNOs.ResultError = True
        Finally
            ' Finally runs on both paths, so the result object is returned whether or not an
            ' exception was caught, and a connection left open by a failure is closed here.
            AddDataMelkType = ResultNOs
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts the purchase record from the form's current inputs and returns whatever the
    ''' procedure yields as a scalar in Obj. On any failure, including mask text that cannot convert
    ''' to Real or Decimal or a txtPersons.Tag of Nothing, it shows the message and returns Obj
    ''' Nothing with ResultError True.
    ''' </summary>
    Function AddDataStatic() As PublicResultBackProfessional
        Dim ResultNOs As New PublicResultBackProfessional
        Dim Cmd As New SqlCommand
        Dim Cnn As New SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cmd.CommandText = "InsertKharidFacilityHome"
            Cmd.Parameters.Add("@IdSaleStatus", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdPersons", SqlDbType.Decimal)
            Cmd.Parameters.Add("@InfrastructureMin", SqlDbType.Real)
            Cmd.Parameters.Add("@InfrastructureMax", SqlDbType.Real)
            Cmd.Parameters.Add("@BedRooms", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMin", SqlDbType.Decimal)
            Cmd.Parameters.Add("@PriceMax", SqlDbType.Decimal)
            Cmd.Parameters.Add("@DateKharid", SqlDbType.DateTime)
            Cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
            Cmd.Parameters.Add("@MDate", SqlDbType.DateTime)
            Cmd.Parameters.Add("@SDate", SqlDbType.VarChar, 10)
            Cmd.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)

            ' Status id 7 is fixed here and is the same id AddDirectItem writes into the row it
            ' builds.
            Cmd.Parameters("@IdSaleStatus").Value = 7
            Cmd.Parameters("@IdPersons").Value = Trim(txtPersons.Tag.Id)
            Cmd.Parameters("@InfrastructureMin").Value = Trim(UltraMskInfrastructureMin.Text)
            Cmd.Parameters("@InfrastructureMax").Value = Trim(UltraMskInfrastructureMax.Text)
            Cmd.Parameters("@BedRooms").Value = Trim(UltraMskBedRooms.Text)
            Cmd.Parameters("@PriceMin").Value = Trim(UltraMskPriceMin.Text)
            Cmd.Parameters("@PriceMax").Value = Trim(UltraMskPriceMax.Text)
            Cmd.Parameters("@DateKharid").Value = New ClassDateTime().miladi(txtDate.Text)
            Cmd.Parameters("@Description").Value = Trim(txtDesc.Text)
            ' MDate must be set before SDate, because SDate is computed by converting the value
            ' just stored in MDate.
            Cmd.Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString())
            Cmd.Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(Cmd.Parameters("@MDate").Value)
            Cmd.Parameters("@UserName").Value = Me.GetSetUserName
            Cmd.Parameters("@UserEditor").Value = DBNull.Value

            Cnn.Open()
            ' ExecuteScalar returns the first column of the first row the procedure returns, or
            ' Nothing if it returns no rows.
            ResultNOs.Obj = Cmd.ExecuteScalar()
            ResultNOs.Result = True
            ResultNOs.ResultError = False
            Cnn.Close()
        Catch ex As Exception
            ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به خريد ملك با شكست روبه رو گرديد.")
            ResultNOs.Obj = Nothing
            ResultNOs.Result = False
            ResultNOs.ResultError = True
        Finally
            AddDataStatic = ResultNOs
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds a list row for the record identified by IdKharidFacilityHome, using the person in Sv1
    ''' and the current form inputs, and appends it to Lst highlighted as newly inserted. It returns
    ''' True when the row was added and False on any exception, without showing a message.
    ''' </summary>
    Function AddDirectItem(ByVal IdKharidFacilityHome As Object, ByVal Sv1 As PublicPersonsSaveItem) As Object
        Try
            Dim ItemSave As New Windows.Forms.ListViewItem
            Dim ObjFacility As New PublicKharidFacilityHomeStaticSaveItem
            ObjFacility.Id = IdKharidFacilityHome
            ObjFacility.Persons.Id = Sv1.Id
            ObjFacility.Persons.Name = Sv1.Name
            ObjFacility.Persons.Family = Sv1.Family
            ObjFacility.Persons.FN_LN = Sv1.FN_LN
            ObjFacility.Persons.Address = Sv1.Address
            ObjFacility.Persons.TelNumber1 = Sv1.TelNumber1
            ObjFacility.Persons.TelNumber2 = Sv1.TelNumber2
            ObjFacility.Persons.FaxNumber = Sv1.FaxNumber
            ObjFacility.Persons.Mobil = Sv1.Mobil
            ' Str is a form-level field reused for both joined strings, so it is reset before each
            ' join. Each area entry becomes a Ostan/Shahr/Mantaghe/Bolvar/Name path. Entries are
            ' separated by Seperator.SeperatorForFormatMoney, with the last entry appended without
            ' a trailing separator. For example, two entries give "path1" & separator & "path2".
            ' An empty array leaves Str as "".
            Str = ""
            If ArrayOfMantaghe.Count > 0 Then
                For i As Integer = 0 To ArrayOfMantaghe.Count - 2
                    Str = Str & (ArrayOfMantaghe(i).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(i).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(i).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(i).Bolvar.Name + "/" + ArrayOfMantaghe(i).Name) & Seperator.SeperatorForFormatMoney
                Next
                Str = Str & (ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe(ArrayOfMantaghe.Count - 1).Name)
            End If
            ObjFacility.Mantaghe = Str
            Str = ""
            ' Same join pattern for property-type names: all but the last are followed by the
            ' separator.
            If ArrayOfMelkType.Count > 0 Then
                For i As Integer = 0 To ArrayOfMelkType.Count - 2
                    Str = Str & (ArrayOfMelkType(i).Name) & Seperator.SeperatorForFormatMoney
                Next
                Str = Str & ArrayOfMelkType(ArrayOfMelkType.Count - 1).Name
            End If
            ObjFacility.MelkType = Str
            ObjFacility.BedRooms = Trim(UltraMskBedRooms.Text)
            ObjFacility.Desc = Trim(txtDesc.Text)
            ObjFacility.InfrastructureMin = Trim(UltraMskInfrastructureMin.Text)
            ObjFacility.InfrastructureMax = Trim(UltraMskInfrastructureMax.Text)
            ObjFacility.PriceMin = Trim(UltraMskPriceMin.Text)
            ObjFacility.PriceMax = Trim(UltraMskPriceMax.Text)
            ObjFacility.DateKharid = New ClassDateTime().miladi(Trim(txtDate.Text))
            ' Tel holds whichever number is present. If TelNumber1 is empty, TelNumber2 is used
            ' even if it is also empty. If only TelNumber2 is empty, TelNumber1 is used. If both
            ' are set, they are joined as "111,222".
            If ObjFacility.Persons.TelNumber1 = "" Then
                ObjFacility.Tel = ObjFacility.Persons.TelNumber2
            ElseIf ObjFacility.Persons.TelNumber2 = "" Then
                ObjFacility.Tel = ObjFacility.Persons.TelNumber1
            ElseIf ObjFacility.Persons.TelNumber1 <> "" And ObjFacility.Persons.TelNumber2 <> "" Then
                ObjFacility.Tel = ObjFacility.Persons.TelNumber1 & "," & ObjFacility.Persons.TelNumber2
            End If
            ObjFacility.KharidStatus.Id = 7
            ObjFacility.KharidStatus.Name = Trim("خريداري نشده")
            ObjFacility.UserEditor = DBNull.Value
            ItemSave.Tag = ObjFacility
            ' The row number is formatted as D with as many digits as the number itself. For
            ' example, 9 existing rows give "{0:D2}" for 10, which prints "10".
            ItemSave.Text = String.Format("{0:D" & (Lst.Items.Count + 1).ToString.Length & "}", (Lst.Items.Count + 1))
            ItemSave.SubItems.Add(New ClassDateTime().GetshamsiHistory(ObjFacility.DateKharid))
            ItemSave.SubItems.Add(ObjFacility.Persons.Name)
            ItemSave.SubItems.Add(ObjFacility.Persons.Family)
            ItemSave.SubItems.Add(ObjFacility.Mantaghe)
            ItemSave.SubItems.Add(ObjFacility.MelkType)
            ItemSave.SubItems.Add(ObjFacility.PriceMin)
            ItemSave.SubItems.Add(ObjFacility.PriceMax)
            ItemSave.SubItems.Add(ObjFacility.InfrastructureMin)
            ItemSave.SubItems.Add(ObjFacility.InfrastructureMax)
            ItemSave.SubItems.Add(ObjFacility.BedRooms)
            ItemSave.SubItems.Add(ObjFacility.Desc)
            ItemSave.SubItems.Add(ObjFacility.Persons.TelNumber1)
            ItemSave.SubItems.Add(ObjFacility.Persons.TelNumber2)
            ItemSave.SubItems.Add(ObjFacility.Persons.Mobil)
            ItemSave.SubItems.Add(ObjFacility.Persons.FaxNumber)
            ItemSave.SubItems.Add(ObjFacility.Persons.Address)
            ItemSave.SubItems.Add(ObjFacility.KharidStatus.Name)
            If ObjFacility.UserEditor IsNot DBNull.Value Then
                ItemSave.SubItems.Add(ObjFacility.UserEditor)
            Else
                ItemSave.SubItems.Add("")
            End If
            ' The text plus the 18 subitems above fill columns 0 to 18. Each further column is
            ' filled by a lookup keyed by that column's Tag and the record id, so the loop starts
            ' at 19.
            For k As Integer = 19 To Lst.Columns.Count - 1
                ItemSave.SubItems.Add(New FindItem().FindFacilityDetailsForKharid(ConnStr, Lst.Columns(k).Tag, ObjFacility.Id))
            Next
            ItemSave.StateImageIndex = 0
            Lst.Items.Add(ItemSave)
            ItemSave.Focused = True
            ItemSave.EnsureVisible()
            ItemSave.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenInsert
            ItemSave.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenInsert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Btnها"


    ''' <summary>
    ''' Runs the picker, and only if it left a selection in txtMelkType.Tag does focus move forward
    ''' to the next tab stop, wrapping at the end.
    ''' </summary>
    Private Sub BtnMelkType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMelkType.Click
        ClickBtnMelkType()
        If txtMelkType.Tag IsNot Nothing Then SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Same pattern as the property-type button, checking txtMantaghe.Tag.
    ''' </summary>
    Private Sub BtnMantaghe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Same pattern, checking txtPersons.Tag, which AddDataStatic later reads for the person id.
    ''' </summary>
    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()
    End Sub

#End Region

#Region "Functions"
    ''' <summary>
    ''' Resets the inputs to their defaults: 1 bedroom, 0.00 for the area and price limits, and
    ''' today's date converted by GetshamsiHistory. It then unchecks every item in ListView1 and in
    ''' each list view held in ArryOfListView, and finally calls InActive.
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

        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString())

        UltraMskPriceMax.Text = "0.00"
        UltraMskPriceMin.Text = "0.00"
        txtDesc.Text = ""
        For I As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(I).Checked = False
        Next
        For s As Integer = 0 To ArryOfListView.Count - 1
            For j As Integer = 0 To CType(ArryOfListView.Item(s), ListView).Items.Count - 1
                CType(ArryOfListView.Item(s), ListView).Items(j).Checked = False
            Next
        Next
        InActive()
    End Sub
#End Region

#Region "Panel Function"
    ''' <summary>
    ''' Clears the controls in Panel2 before RefreshDataDynamicListViewFacility rebuilds its
    ''' contents, so earlier contents do not remain beside the new ones.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Panel2.Controls.Clear()
        RefreshDataDynamicListViewFacility()
    End Sub

    ''' <summary>
    ''' Gives Panel2 the whole area by hiding the other three panels, and enables ToolStripMenuItem7
    ''' so the full layout can be restored.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ToolStripMenuItem7.Enabled = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel6.Visible = False
        Panel2.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Hides the other panels so Panel4 fills the area alone.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = False
        Panel2.Visible = False
        Panel6.Visible = False
        Panel4.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Restores the full layout with all four panels visible: Panel2 fills the area, and Panel6 and
    ''' Panel4 are docked at the bottom. It disables itself until another view enables it again.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ToolStripMenuItem7.Enabled = False
        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom
    End Sub

    ''' <summary>
    ''' Restores the same full layout as ToolStripMenuItem7, but leaves ToolStripMenuItem7's enabled
    ''' state as it is.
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
    ''' Hides the other panels so Panel6 fills the area alone.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = False
        Panel4.Visible = False
        Panel2.Visible = False
        Panel6.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Restores the same full layout as ToolStripMenuItem8.
    ''' </summary>
    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = True
        Panel2.Visible = True
        Panel4.Visible = True
        Panel6.Visible = True
        Panel2.Dock = DockStyle.Fill
        Panel6.Dock = DockStyle.Bottom
        Panel4.Dock = DockStyle.Bottom
    End Sub
#End Region

End Class
