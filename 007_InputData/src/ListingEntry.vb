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

    ''' <summary>Checks that a Shamsi date was typed; says so and focuses the box when not.</summary>
    Public Function ValidDate(ByVal Txt As TextBox) As Boolean
        If New RequireClass.ClassDateTime().miladi(Trim(Txt.Text)) = "" Then
            DialogDescription.Show.InfoMsgBox("تاريخ وارد شده معتبر نيست.")
            Txt.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Brings a list row up to date from the list's view after its record was edited: each column
    ''' whose Tag names a view column gets that column's new value.
    ''' </summary>
    Public Sub UpdateListItem(ByVal ConnStr As String, ByVal ViewName As String, ByVal Item As ListViewItem)
        If Item Is Nothing OrElse Item.ListView Is Nothing Then Exit Sub
        Dim Row As DataRow = LoadRow(ConnStr, ViewName, Item.Tag.Id)
        If Row Is Nothing Then Exit Sub
        For I As Integer = 1 To Item.ListView.Columns.Count - 1
            Dim Col As RequireClass.SaveItem.PublicDataTypeForColumn = TryCast(Item.ListView.Columns(I).Tag, RequireClass.SaveItem.PublicDataTypeForColumn)
            If Col Is Nothing OrElse I >= Item.SubItems.Count Then Continue For
            Dim Name As String = Col.ColumnName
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
