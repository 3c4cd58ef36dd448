Imports System.Data.SqlClient

''' <summary>
''' What the listing and applicant entry forms (FrmNewForosh, FrmEditForosh, FrmNewForoshVam, ...)
''' share: the pickers for the owner and the street, the lookup combo boxes, reading a row by its
''' Id, the one-editor-at-a-time mark, and bringing a list row up to date after an edit.
''' </summary>
Friend Module ListingEntry

    ''' <summary>Fills a combo box with Id/Name of a lookup table (tblMelkType, tblJahat, ...).</summary>
    Public Sub FillCombo(ByVal Cmb As ComboBox, ByVal ConnStr As String, ByVal Table As String)
        Try
            Dim Da As New SqlDataAdapter("Select Id, Name from " & Table & " Order By Id", ConnStr)
            Dim Dt As New DataTable
            Da.Fill(Dt)
            Cmb.DropDownStyle = ComboBoxStyle.DropDownList
            Cmb.DisplayMember = "Name"
            Cmb.ValueMember = "Id"
            Cmb.DataSource = Dt
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات پايه با شكست روبه رو گرديد.")
        End Try
    End Sub

    ''' <summary>Selects the combo item whose Id is Value (the Id types of the table and the row may differ).</summary>
    Public Sub SelectValue(ByVal Cmb As ComboBox, ByVal Value As Object)
        If Value Is Nothing OrElse IsDBNull(Value) OrElse Cmb.DataSource Is Nothing Then Exit Sub
        Dim Dt As DataTable = Cmb.DataSource
        For I As Integer = 0 To Dt.Rows.Count - 1
            If CDec(Dt.Rows(I)("Id")) = CDec(Value) Then
                Cmb.SelectedIndex = I
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>Opens the persons list to pick the owner or applicant; the pick goes to Txt.Tag.</summary>
    Public Sub PickPerson(ByVal Txt As TextBox, ByVal UserName As String)
        Dim Frm As New BasicData.FrmPersons
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.GetSetSV = Txt.Tag
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing AndAlso CType(Frm.Tag, ListView.SelectedListViewItemCollection).Count > 0 Then
            SetPerson(Txt, CType(Frm.Tag, ListView.SelectedListViewItemCollection)(0).Tag)
        End If
    End Sub

    Public Sub SetPerson(ByVal Txt As TextBox, ByVal Sv As RequireClass.SaveItem.PublicPersonsSaveItem)
        Txt.Tag = Sv
        Txt.Text = If(Sv Is Nothing, "", CStr(Sv.FN_LN))
    End Sub

    ''' <summary>Opens the streets list to pick the street of the listing; the pick goes to Txt.Tag.</summary>
    Public Sub PickStreet(ByVal Txt As TextBox, ByVal UserName As String)
        Dim Frm As New BasicData.FrmStreet
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing AndAlso CType(Frm.Tag, ListView.SelectedListViewItemCollection).Count > 0 Then
            SetStreet(Txt, CType(Frm.Tag, ListView.SelectedListViewItemCollection)(0).Tag)
        End If
    End Sub

    Public Sub SetStreet(ByVal Txt As TextBox, ByVal Sv As RequireClass.SaveItem.PublicStreetSaveItem)
        Txt.Tag = Sv
        Txt.Text = If(Sv Is Nothing, "", CStr(Sv.Name))
    End Sub

    ''' <summary>Opens the streets list to pick the areas an applicant looks in; Txt.Tag holds them as an ArrayList.</summary>
    Public Sub PickStreets(ByVal Txt As TextBox, ByVal UserName As String)
        Dim Frm As New BasicData.FrmStreet
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = UserName
        Frm.ShowDialog()
        If Frm.Tag IsNot Nothing Then
            Dim Arr As New ArrayList
            For Each It As ListViewItem In CType(Frm.Tag, ListView.SelectedListViewItemCollection)
                Arr.Add(It.Tag)
            Next
            SetStreets(Txt, Arr)
        End If
    End Sub

    Public Sub SetStreets(ByVal Txt As TextBox, ByVal Arr As ArrayList)
        If Arr Is Nothing Then Arr = New ArrayList
        Txt.Tag = Arr
        Dim Names As New List(Of String)
        For Each Sv As Object In Arr
            Names.Add(NzText(Sv.Name))
        Next
        Txt.Text = String.Join(" , ", Names.ToArray())
    End Sub

    ''' <summary>
    ''' Saves the areas of an applicant: DeleteProc (when given) removes the old ones, InsertProc adds
    ''' each street of Arr with OwnerParam = Id.
    ''' </summary>
    Public Function SaveStreets(ByVal ConnStr As String, ByVal DeleteProc As String, ByVal InsertProc As String, ByVal OwnerParam As String, ByVal Id As Object, ByVal Arr As ArrayList) As Boolean
        Dim Cnn As New SqlConnection(ConnStr)
        Try
            Cnn.Open()
            If DeleteProc <> "" Then
                Dim CmdDel As New SqlCommand(DeleteProc, Cnn)
                CmdDel.CommandType = CommandType.StoredProcedure
                CmdDel.Parameters.Add(OwnerParam, SqlDbType.Decimal).Value = Id
                CmdDel.ExecuteNonQuery()
            End If
            Dim Cmd As New SqlCommand(InsertProc, Cnn)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.Add(OwnerParam, SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdStreet", SqlDbType.Decimal)
            For Each Sv As Object In Arr
                Cmd.Parameters(OwnerParam).Value = Id
                Cmd.Parameters("@IdStreet").Value = Sv.Id
                Cmd.ExecuteNonQuery()
            Next
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به مناطق درخواستي با شكست روبه رو گرديد.لطفاآن را ويرايش نمائيد")
            Return False
        Finally
            Cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists the facilities a listing can have, one check box each: a detail of a facility with a
    ''' list of details (TypeFacility 2) as "facility: detail", a yes/no facility (TypeFacility 1) by
    ''' its name for its detail "1". Each item's Tag is {IdFacility, IdFacilityDetails}.
    ''' </summary>
    Public Sub FillFacilities(ByVal Lst As ListView, ByVal ConnStr As String)
        Try
            Dim Da As New SqlDataAdapter("Select Id, IdFacility, Facility, TypeFacility, Name from VIEWAllFacilityDetails Order By IdFacility, Id", ConnStr)
            Dim Dt As New DataTable
            Da.Fill(Dt)
            Lst.Items.Clear()
            Lst.CheckBoxes = True
            Lst.View = View.List
            For Each Row As DataRow In Dt.Rows
                Dim Text As String
                If NzText(Row("TypeFacility")) = "1" Then
                    If NzText(Row("Name")) <> "1" Then Continue For
                    Text = NzText(Row("Facility"))
                Else
                    Text = NzText(Row("Facility")) & ": " & NzText(Row("Name"))
                End If
                Dim It As New ListViewItem(Text)
                It.Tag = New Object() {Row("IdFacility"), Row("Id")}
                Lst.Items.Add(It)
            Next
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري امكانات با شكست روبه رو گرديد.")
        End Try
    End Sub

    ''' <summary>Ticks the facilities a listing holds (the rows of LinkTable whose LinkColumn is Id).</summary>
    Public Sub CheckFacilities(ByVal Lst As ListView, ByVal ConnStr As String, ByVal LinkTable As String, ByVal LinkColumn As String, ByVal Id As Object)
        Try
            Dim Da As New SqlDataAdapter("Select IdFacilityDetails from " & LinkTable & " Where " & LinkColumn & " = @Id", ConnStr)
            Da.SelectCommand.Parameters.Add("@Id", SqlDbType.Decimal).Value = Id
            Dim Dt As New DataTable
            Da.Fill(Dt)
            For Each It As ListViewItem In Lst.Items
                It.Checked = False
                For Each Row As DataRow In Dt.Rows
                    If CDec(Row("IdFacilityDetails")) = CDec(It.Tag(1)) Then It.Checked = True
                Next
            Next
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري امكانات با شكست روبه رو گرديد.")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the ticked facilities of a listing: DeleteProc (when given) removes the old ones,
    ''' InsertProc adds each ticked one with OwnerParam = Id.
    ''' </summary>
    Public Function SaveFacilities(ByVal ConnStr As String, ByVal DeleteProc As String, ByVal InsertProc As String, ByVal OwnerParam As String, ByVal Id As Object, ByVal Lst As ListView) As Boolean
        Dim Cnn As New SqlConnection(ConnStr)
        Try
            Cnn.Open()
            If DeleteProc <> "" Then
                Dim CmdDel As New SqlCommand(DeleteProc, Cnn)
                CmdDel.CommandType = CommandType.StoredProcedure
                CmdDel.Parameters.Add(OwnerParam, SqlDbType.Decimal).Value = Id
                CmdDel.ExecuteNonQuery()
            End If
            Dim Cmd As New SqlCommand(InsertProc, Cnn)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.Add(OwnerParam, SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacility", SqlDbType.Decimal)
            Cmd.Parameters.Add("@IdFacilityDetails", SqlDbType.Decimal)
            For Each It As ListViewItem In Lst.CheckedItems
                Cmd.Parameters(OwnerParam).Value = Id
                Cmd.Parameters("@IdFacility").Value = It.Tag(0)
                Cmd.Parameters("@IdFacilityDetails").Value = It.Tag(1)
                Cmd.ExecuteNonQuery()
            Next
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات مربوط به امكانات ملك با شكست روبه رو گرديد. به منظور ثبت امكانات اطلاعات مربوط به اين ملك را ويرايش كنيد.")
            Return False
        Finally
            Cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Brings a list row's facility columns (the columns whose Tag is a facility's Id) up to date:
    ''' Details gives a facility's detail names for the row.
    ''' </summary>
    Public Sub UpdateFacilityCells(ByVal Item As ListViewItem, ByVal Details As Func(Of Object, String))
        If Item Is Nothing OrElse Item.ListView Is Nothing Then Exit Sub
        For I As Integer = 1 To Math.Min(Item.ListView.Columns.Count, Item.SubItems.Count) - 1
            Dim Tag As Object = Item.ListView.Columns(I).Tag
            If Tag Is Nothing OrElse TypeOf Tag Is RequireClass.SaveItem.PublicDataTypeForColumn OrElse Not IsNumeric(Tag) Then Continue For
            Item.SubItems(I).Text = Details(Tag)
        Next
    End Sub

    ''' <summary>The street of an Id, for an edit form that shows the street a row already has.</summary>
    Public Function FindStreet(ByVal ConnStr As String, ByVal Id As Object) As RequireClass.SaveItem.PublicStreetSaveItem
        Dim Row As DataRow = LoadRow(ConnStr, "tblStreet", Id)
        If Row Is Nothing Then Return Nothing
        Dim Sv As New RequireClass.SaveItem.PublicStreetSaveItem
        Sv.Id = Row("Id")
        Sv.Name = Row("Name")
        Return Sv
    End Function

    ''' <summary>One row of a table by its Id, or Nothing.</summary>
    Public Function LoadRow(ByVal ConnStr As String, ByVal Table As String, ByVal Id As Object) As DataRow
        Try
            Dim Da As New SqlDataAdapter("Select * from " & Table & " Where Id = @Id", ConnStr)
            Da.SelectCommand.Parameters.Add("@Id", SqlDbType.Decimal).Value = Id
            Dim Dt As New DataTable
            Da.Fill(Dt)
            If Dt.Rows.Count = 0 Then Return Nothing
            Return Dt.Rows(0)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
            Return Nothing
        End Try
    End Function

    ''' <summary>Runs one of the UpdateUserEditorFor... procedures: the user who has the row open, DBNull when no one.</summary>
    Public Sub UpdateUserEditor(ByVal ConnStr As String, ByVal ProcName As String, ByVal Id As Object, ByVal UserEditor As Object)
        Dim Cnn As New SqlConnection(ConnStr)
        Try
            Dim Cmd As New SqlCommand(ProcName, Cnn)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = Id
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50).Value = UserEditor
            Cnn.Open()
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            Cnn.Close()
        End Try
    End Sub

    ''' <summary>A number typed in an entry box; an empty box is 0.</summary>
    Public Function Num(ByVal Text As String) As Decimal
        Dim S As String = Trim(Replace(Text, ",", ""))
        If S = "" Then Return 0
        Return CDec(Val(S))
    End Function

    ''' <summary>A Shamsi date typed in an entry box, as the Miladi date the database keeps.</summary>
    Public Function MiladiDate(ByVal Text As String) As Object
        Dim S As String = New RequireClass.ClassDateTime().miladi(Trim(Text))
        If S = "" Then Return DBNull.Value
        Return S
    End Function

    Public Function ShamsiDate(ByVal Value As Object) As String
        Return New RequireClass.ClassDateTime().GetshamsiHistory(Value)
    End Function

    Public Function NzText(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return ""
        Return CStr(Value)
    End Function

    ''' <summary>
    ''' Checks that a Shamsi date was typed and, when SalId (the working year the list hands the
    ''' form) is given, that it lies in that year while the year is active, as the sibling forms'
    ''' ValidationMainData does; says so and focuses the box when not.
    ''' </summary>
    Public Function ValidDate(ByVal Txt As TextBox, Optional ByVal ConnStr As String = "", Optional ByVal SalId As String = "") As Boolean
        If New RequireClass.ClassDateTime().miladi(Trim(Txt.Text)) = "" Then
            DialogDescription.Show.InfoMsgBox("تاريخ وارد شده معتبر نيست.")
            Txt.Focus()
            Return False
        End If
        If SalId = "" Then Return True
        Dim Rb As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadComboSal().LoadOneSal(SalId, ConnStr)
        If Rb.Result = False OrElse Rb.ResultError = True Then
            DialogDescription.Show.ErrorMsgBox("", False, "بروز خطا در هنگام بار گزاري اطلاعات دوره جاري. اطلاعات دوره جاري كاري از بانك اطلاعاتي دريافت نشده است.مجددا تلاش نماييد.")
            Txt.Focus()
            Return False
        End If
        Dim Sal As RequireClass.SaveItem.PublicSalSaveItem = Rb.Obj
        If Trim(Txt.Text) < Sal.StartDay Or Trim(Txt.Text) > Sal.EndDay Then
            DialogDescription.Show.ErrorMsgBox("", False, "محدوده تاريخ در دوره كاري جاري بين " & Sal.StartDay & " تا " & Sal.EndDay & " مي باشد.")
            Txt.Focus()
            Return False
        End If
        If Not Sal.IsActive Then
            DialogDescription.Show.ErrorMsgBox("", False, "دوره كاري جاري از سوي مدير سيستم غير فعال شده است. از اين رو امكان ثبت اطلاعات در اين تاريخ وجود ندارد.")
            Txt.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Brings a list row up to date from the list's view after its record was edited: each column
    ''' whose Tag names a view column gets that column's new value. Pairs maps a list column's name
    ''' to the view column it shows where the two differ ("MetrPrice", "PriceEjare", ...).
    ''' </summary>
    Public Sub UpdateListItem(ByVal ConnStr As String, ByVal ViewName As String, ByVal Item As ListViewItem, ByVal ParamArray Pairs() As String)
        If Item Is Nothing OrElse Item.ListView Is Nothing Then Exit Sub
        Dim Row As DataRow = LoadRow(ConnStr, ViewName, Item.Tag.Id)
        If Row Is Nothing Then Exit Sub
        For I As Integer = 1 To Item.ListView.Columns.Count - 1
            Dim Col As RequireClass.SaveItem.PublicDataTypeForColumn = TryCast(Item.ListView.Columns(I).Tag, RequireClass.SaveItem.PublicDataTypeForColumn)
            If Col Is Nothing OrElse I >= Item.SubItems.Count Then Continue For
            Dim Name As String = Col.ColumnName
            For P As Integer = 0 To Pairs.Length - 2 Step 2
                If Pairs(P) = Name Then Name = Pairs(P + 1)
            Next
            If Not Row.Table.Columns.Contains(Name) Then Continue For
            Dim V As Object = Row(Name)
            If IsDBNull(V) Then
                Item.SubItems(I).Text = ""
            ElseIf TypeOf V Is Date Then
                Item.SubItems(I).Text = ShamsiDate(V)
            ElseIf TypeOf V Is Boolean Then
                Item.SubItems(I).Text = If(CBool(V), "هست", "نيست")
            Else
                Item.SubItems(I).Text = CStr(V)
            End If
        Next
        Item.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenInsert
        Item.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenInsert
    End Sub
End Module
