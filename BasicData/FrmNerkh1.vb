' Shows the groups of tblNerkhGroup as children of a fixed root node in TVNerkh and the rows of
' VIEW_Nerkh in LVNerkh. Through stored procedures, the user can add, rename, delete, activate and
' deactivate groups, and add or delete rows. Selecting a node drives the list: the root loads all
' rows with a group-name column (CreateColumn1, Flag True), while a group node sets StrSearch to
' an IdNerkhGroup filter (CreateColumn2, Flag False). RefreshData then passes StrSearch to FillDs
' and Flag to FillLst, so the sub-items match the columns. When ISDoubleClickOrEnter is set the
' form acts as a picker: a double-click or Enter puts the chosen node's Tag or the selected list
' items in the form's Tag and closes it.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports RequireClass
Imports DialogDescription
Imports WinAppXml.ProjectSecurity

Public Class FrmNerkh1
    Private ConnStr As String = ""
    ''' <summary>
    ''' Name sent to InsertNerkhGroup for every new group, and the label a new node shows before the
    ''' user edits it.
    ''' </summary>
    Private TempText As String = "گروه جديد"
    Private StrSearch As String = ""
    ''' <summary>
    ''' Group Id to preselect, typed Object so that Nothing means no preselection;
    ''' FillTreeViewForView compares it with each row's Id.
    ''' </summary>
    Private TempIdGroupNerkh = Nothing
    ''' <summary>
    ''' True while the root is selected and the list shows every group with a group-name column;
    ''' FillLst and ContextMenuStripListView_Opening both read it.
    ''' </summary>
    Private Flag As Boolean = True
    Private UserName As String = ""
    Private MenuName As String = "MenuItem017"
    Private NewSalId As String = "1386"
    ''' <summary>
    ''' Row to reselect after each list fill; FillLst matches it against each row by Id.
    ''' </summary>
    Private SVNerkh As New SaveItem.PublicNerkhSaveItem
    ''' <summary>
    ''' Holds either the mouse position in tree client coordinates (set on MouseDown, tested with
    ''' GetNodeAt) or a computed menu position (set on Enter).
    ''' </summary>
    Private Templocation As New Point
    ''' <summary>
    ''' Last kind of input on the tree; the context menu is moved to Templocation only when this is
    ''' ByKeyboard.
    ''' </summary>
    Private MyStateKey As StateKey = StateKey.ByMouse
    Private RDOF As Boolean = False
    ''' <summary>
    ''' Picking mode: when True, Enter or a double-click in the tree or list returns a value through
    ''' Tag and closes the form.
    ''' </summary>
    Private DoubleClickOrEnter As Boolean = False
    Enum StateKey
        ByMouse = 0
        ByKeyboard = 1
    End Enum

#Region "Form Property"
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
    End Property

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    Public Property GetSetStrSerach() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property

    Public Property GetSetSV() As SaveItem.PublicNerkhSaveItem
        Get
            Return SVNerkh
        End Get
        Set(ByVal value As SaveItem.PublicNerkhSaveItem)
            SVNerkh = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before Load for a group to be preselected; TVRefresh_Click reuses the same value
    ''' when it rebuilds the tree.
    ''' </summary>
    Public Property GetSetIdGroupNerkh() As Object
        Get
            Return TempIdGroupNerkh
        End Get
        Set(ByVal value As Object)
            TempIdGroupNerkh = value
        End Set
    End Property

#End Region

#Region "Save Change"

    ''' <summary>
    ''' Clears the editor flag in the database, then stores the list's column widths under the
    ''' form's Name so that CreateColumn1 and CreateColumn2 can restore them.
    ''' </summary>
    Private Sub FrmNerkh1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UpdateFlagForNerkh()
        DesignClass.SaveWidthOFColumn(LVNerkh, Name)
    End Sub

#End Region

#Region "Form Load"
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OtherClass.CallHelp(sender, Me, "نرخ كميسيون")
        ' ConnStr must be read before FillTreeView, because every database method in the form
        ' builds its connection from it.
        ConnStr = (New ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
        FillTreeView()
        LoadClass.LoadDesign.LoadState(LVNerkh)
        ' When a group Id was preset and found, the selection is made inside FillTreeView on the
        ' node with that Id, so nothing more is needed here.
        If TempIdGroupNerkh IsNot Nothing AndAlso TVNerkh.SelectedNode IsNot Nothing Then

        Else
            ' Setting SelectedNode raises AfterSelect, which builds the columns and fills the
            ' list; with the root that means all rows.
            TVNerkh.SelectedNode = TVNerkh.Nodes(0)
        End If
        ' Gives the selected node a visible background while the tree lacks focus; GotFocus and
        ' LostFocus swap between the two colours.
        TVNerkh.SelectedNode.BackColor = Color.FromName("control")
        ' Starts Tag as Nothing, so a caller reading it after close gets Nothing unless an exit or
        ' a pick set it.
        Tag = Nothing
    End Sub
#End Region

#Region "FillTreeView"
    ''' <summary>
    ''' Removes only the group children, keeping the root node, then refills them; the root is
    ''' expanded only when the fill reported success.
    ''' </summary>
    Private Function FillTreeView() As Boolean
        TVNerkh.Nodes(0).Nodes.Clear()
        If FillTreeViewForView(FillDataSetTreeView, TempIdGroupNerkh) Then
            TVNerkh.Nodes(0).Expand()
        End If
    End Function

    ''' <summary>
    ''' Returns the DataSet even after a failure. An empty DataTable is added first, so Fill puts
    ''' the query rows into a second table and callers read Tables(1). After a failed query that
    ''' table is absent, and FillTreeViewForView's indexing lands in its Catch.
    ''' </summary>
    Private Function FillDataSetTreeView() As DataSet
        Dim da As New SqlDataAdapter()
        Dim cm As New SqlCommand()
        Dim cn As New SqlConnection()
        Dim dt As New DataTable()
        Dim ds As New DataSet()
        Try
            With cn
                .ConnectionString = ConnStr
            End With
            With cm
                .CommandText = "Select * From tblNerkhGroup Order By Id"
            End With
            ds.Tables.Add(dt)
            da.SelectCommand = cm
            cm.Connection = cn
            cn.Open()
            da.Fill(ds)
            cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            ' Assigned in Finally so the caller receives the DataSet on both the success and the
            ' failure path.
            FillDataSetTreeView = ds
        End Try
    End Function

    ''' <summary>
    ''' Builds one node per group row, with a PublicNerkhGroupSaveItem as its Tag. When IdGroupNerkh
    ''' is given, the node whose Id equals it becomes selected. Any exception, including a missing
    ''' Tables(1), returns False; nodes added before the error remain in the tree.
    ''' </summary>
    Public Function FillTreeViewForView(ByVal ds As DataSet, ByVal IdGroupNerkh As Object) As Boolean
        Try
            If ds.Tables(1).Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                    Dim T As New SaveItem.PublicNerkhGroupSaveItem
                    Dim N As TreeNode
                    T.Id = ds.Tables(1).Rows(i).Item("Id")
                    T.Name = ds.Tables(1).Rows(i).Item("Name")
                    T.ActiveDeActive = ds.Tables(1).Rows(i).Item("ActiveDeActive")
                    N = New TreeNode
                    N.Text = T.Name
                    N.Tag = T
                    TVNerkh.Nodes(0).Nodes.Add(N)
                    If IdGroupNerkh IsNot Nothing Then
                        ' The comparison is late-bound because IdGroupNerkh is Object; if several
                        ' rows matched, the last one would stay selected.
                        If T.Id = IdGroupNerkh Then
                            TVNerkh.SelectedNode = N
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Fill Data and Fill List"

    ''' <summary>
    ''' Uses whatever StrSearch and Flag hold at the moment, so callers set both and rebuild the
    ''' matching columns before calling.
    ''' </summary>
    Private Function RefreshData() As Boolean
        Return FillLst(FillDs(GetSetStrSerach), Flag)
    End Function

    ''' <summary>
    ''' StrSe is inserted as-is after WHERE; an empty string loads every row. Sorting by
    ''' IdNerkhGroup then PriceAz puts each group's rows in ascending PriceAz order. ExcuteDelData
    ''' and LVNew_Click both work on the last list item.
    ''' </summary>
    Private Function FillDs(ByVal StrSe As String) As DataSet
        Dim ds As New DataSet
        Dim dt As New DataTable()
        Dim da As New SqlDataAdapter()
        Dim cm As New SqlCommand()
        Dim cn As New SqlConnection()
        Try
            With cn
                .ConnectionString = ConnStr
            End With

            If StrSe = "" Then
                With cm
                    .CommandText = "Select * from VIEW_Nerkh order by IdNerkhGroup,PriceAz"
                End With
            Else
                With cm
                    ' For example, a group with Id 5 gives "Select * from VIEW_Nerkh Where
                    ' IdNerkhGroup = 5   order by IdNerkhGroup,PriceAz".
                    .CommandText = "Select * from VIEW_Nerkh Where " & StrSe & " order by IdNerkhGroup,PriceAz"
                End With
            End If
            ds.Tables.Add(dt)
            da.SelectCommand = cm
            cm.Connection = cn
            cn.Open()
            da.Fill(ds)
            cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بارگذاري اطلاعات با شكست روبه رو گرديد.")
        Finally
            ' Set in Finally, so a failed query still returns the DataSet; it then has no
            ' Tables(1), and FillLst returns False.
            FillDs = ds
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Clears the list and adds one item per row of Tables(1), with the row's PublicNerkhSaveItem
    ''' as Tag. TFlag must agree with the current columns: True for CreateColumn1, which has a
    ''' group-name column, and False for CreateColumn2.
    ''' </summary>
    Private Function FillLst(ByVal ds As DataSet, ByVal TFlag As Boolean) As Boolean

        Try
            Dim item As ListViewItem
            Dim NerkhItem As SaveItem.PublicNerkhSaveItem
            LVNerkh.Items.Clear()
            Dim ZFlag As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                NerkhItem = New SaveItem.PublicNerkhSaveItem
                NerkhItem.Id = ds.Tables(1).Rows(i).Item("Id")
                NerkhItem.NerkhGroup.Id = ds.Tables(1).Rows(i).Item("IdNerkhGroup")
                NerkhItem.NerkhGroup.Name = ds.Tables(1).Rows(i).Item("NerkhGroup")
                NerkhItem.NerkhGroup.ActiveDeActive = ds.Tables(1).Rows(i).Item("ActiveDeActive")
                NerkhItem.PriceAz = ds.Tables(1).Rows(i).Item("PriceAz")
                NerkhItem.PriceTa = ds.Tables(1).Rows(i).Item("PriceTa")
                NerkhItem.Name = ds.Tables(1).Rows(i).Item("Name")
                NerkhItem.PriceNerkh = ds.Tables(1).Rows(i).Item("PriceNerkh")
                NerkhItem.PriceTajamo = ds.Tables(1).Rows(i).Item("PriceTajamo")

                item = New ListViewItem
                ' Pads the row number to the digit count of the row total: with 120 rows the
                ' format is "{0:D3}", so the fifth row (i = 4) shows "005".
                item.Text = String.Format("{0:D" & CStr(CStr(ds.Tables(1).Rows.Count).Length) _
                    & "}", i + 1)
                If TFlag Then
                    item.SubItems.Add(NerkhItem.NerkhGroup.Name)
                End If
                item.SubItems.Add(NerkhItem.PriceAz)
                item.SubItems.Add(NerkhItem.PriceTa)
                item.SubItems.Add(NerkhItem.Name)
                item.SubItems.Add(NerkhItem.PriceNerkh)
                item.SubItems.Add(NerkhItem.PriceTajamo)
                item.StateImageIndex = 0
                item.Tag = NerkhItem

                item.BackColor = DesignClass.DefaultBackColorForListViewItem
                item.ForeColor = DesignClass.DefaultForeColorForListViewItem

                LVNerkh.Items.Add(item)
                ' Only the first item whose Id equals GetSetSV's Id is selected and highlighted;
                ' ZFlag stops any later match.
                If GetSetSV IsNot Nothing And ZFlag = False Then
                    If GetSetSV.Id = NerkhItem.Id Then
                        item.Selected = True
                        item.BackColor = Color.FromName("Control")
                        ZFlag = True
                    End If
                End If
            Next
            ' With no match, the first item is selected, so a non-empty list always has a
            ' selection after a successful fill.
            If ZFlag = False Then
                If LVNerkh.Items.Count > 0 Then
                    LVNerkh.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Changes"

    ''' <summary>
    ''' Inserts a group through InsertNerkhGroup and takes the scalar result as its new Id. It
    ''' returns a node that carries only the Tag; TVNew_Click sets the text. On any failure it
    ''' returns Nothing and no node is built.
    ''' </summary>
    Private Function InsertNodeThreeView() As TreeNode
        Dim SVThree As New SaveItem.PublicNerkhGroupSaveItem
        Dim N As New TreeNode
        Dim cn As New SqlConnection
        Dim cm As New SqlCommand
        Try
            With cn
                .ConnectionString = ConnStr
            End With
            With cm
                .CommandType = CommandType.StoredProcedure
                .Connection = cn
                .CommandText = "InsertNerkhGroup"
                .Parameters.Add("@Name", SqlDbType.VarChar, 50)
                .Parameters.Add("@ActiveDeActive", SqlDbType.Bit)
                .Parameters.Add("@MDate", SqlDbType.DateTime)
                .Parameters.Add("@SDate", SqlDbType.VarChar, 10)
                .Parameters.Add("@UserName", SqlDbType.NVarChar, 50)
                .Parameters.Add("@UserEditor", SqlDbType.NVarChar, 50)
                .Parameters("@Name").Value = Trim(TempText)
                .Parameters("@ActiveDeActive").Value = True
                ' MDate receives today's short date string; the same value, passed through
                ' GetshamsiHistory, fills SDate (VarChar 10).
                .Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
                .Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(.Parameters("@MDate").Value)
                .Parameters("@UserName").Value = GetSetUserName
                ' A new group is stored with no editor.
                .Parameters("@UserEditor").Value = System.DBNull.Value
            End With
            cn.Open()
            SVThree.Id = cm.ExecuteScalar
            SVThree.Name = Trim(TempText)
            SVThree.ActiveDeActive = True
            N.Tag = SVThree
            cn.Close()
            Return N
        Catch ex As Exception
            Return Nothing
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Renames a group through UpdateNerkhGroup; AfterLabelEdit calls it only after the user
    ''' confirms. Any exception returns False.
    ''' </summary>
    Private Function UpdateNodeTreeView(ByVal Id As Decimal, ByVal NewName As String) As Boolean
        Dim cn As New SqlConnection
        Dim cm As New SqlCommand
        Try
            With cn
                .ConnectionString = ConnStr
            End With
            With cm
                .CommandType = CommandType.StoredProcedure
                .Connection = cn
                .CommandText = "UpdateNerkhGroup"
                .Parameters.Add("@Id", SqlDbType.Decimal)
                .Parameters.Add("@Name", SqlDbType.VarChar, 50)
                .Parameters.Add("@MDate", SqlDbType.DateTime)
                .Parameters.Add("@SDate", SqlDbType.VarChar, 10)
                .Parameters.Add("@UserName", SqlDbType.VarChar, 50)
                ' Trim turns the Decimal into a string, and the Decimal parameter converts it
                ' back.
                .Parameters("@Id").Value = Trim(Id)
                .Parameters("@Name").Value = Trim(NewName)
                .Parameters("@MDate").Value = Trim(Date.Now.ToShortDateString)
                .Parameters("@SDate").Value = New ClassDateTime().GetshamsiHistory(.Parameters("@MDate").Value)
                .Parameters("@UserName").Value = GetSetUserName
            End With
            cn.Open()
            cm.ExecuteNonQuery()
            cn.Close()
            Return True
        Catch ex As Exception
            Return False
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns False on any database exception; TVDelete_Click then tells the user the group cannot
    ''' be deleted.
    ''' </summary>
    Private Function DeleteNodeTreeView(ByVal Id As Decimal) As Boolean
        Dim cn As New SqlConnection
        Dim cm As New SqlCommand
        Try
            With cn
                .ConnectionString = ConnStr
            End With
            With cm
                .CommandType = CommandType.StoredProcedure
                .Connection = cn
                .CommandText = "DeleteNerkhGroup"
                .Parameters.Add("@Id", SqlDbType.Decimal)
                .Parameters("@Id").Value = Trim(Id)
            End With
            cn.Open()
            cm.ExecuteNonQuery()
            cn.Close()
            Return True
        Catch ex As Exception
            Return False
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

#End Region

#Region "ListView - Show - Delete - Edit - Save"

    ''' <summary>
    ''' Deletes the first selected row. At least one item must be selected; the list menu enables
    ''' delete only in that case. On failure it shows the row number and the reason.
    ''' </summary>
    Public Sub DelDataListView()
        Dim ca As String = ""
        Dim MsgText As String = ""
        Dim rb As ResultBack.PublicResultBack

        rb = ExcuteDelData(LVNerkh.SelectedItems(0).Tag.Id)

        ' When the row is not the last one, ExcuteDelData leaves Description unset, so the message
        ' carries only the row number.
        If Not rb.Result Then
            ca = ca & "امكان حذف اطلاعات موجود در رديف " & LVNerkh.SelectedItems(0).Text & " وجود ندارد." & vbNewLine
            MsgText = MsgText & "رديف " & LVNerkh.SelectedItems(0).Text & " :" & rb.Description & vbNewLine
        End If

        If ca <> "" Then
            DialogDescription.Show.ErrorMsgBox(MsgText, True, ca)
        End If
    End Sub

    ''' <summary>
    ''' Deletes only when the selected item is the last item in the list. Because rows sort by
    ''' PriceAz within a group, a group's rows can be removed only from the highest PriceAz down.
    ''' The outcome goes into a PublicResultBack; exceptions put their message in Description.
    ''' </summary>
    Public Function ExcuteDelData(ByVal Id As Decimal) As ResultBack.PublicResultBack
        Dim R As New ResultBack.PublicResultBack
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            If LVNerkh.SelectedItems(0) Is LVNerkh.Items.Item(LVNerkh.Items.Count - 1) Then
                With cn
                    .ConnectionString = ConnStr
                End With
                With cm
                    .CommandType = CommandType.StoredProcedure
                    .Connection = cn
                    .CommandText = "DeleteNerkh"
                    .Parameters.Add("@Id", SqlDbType.Decimal)
                    .Parameters("@Id").Value = Id
                End With
                cn.Open()
                cm.ExecuteNonQuery()
                cn.Close()
                R.Result = True
            Else
                R.Result = False
            End If

        Catch ex As Exception
            R.Description = ex.Message
            R.Result = False
        Finally
            ' Assigned in Finally, so the result object is returned on success, refusal and
            ' exception alike.
            ExcuteDelData = R
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' AcDeAc is the group's current state, and the opposite value is stored: an active group
    ''' (AcDeAc True) is written as False. Errors are shown here and return False.
    ''' </summary>
    Public Function EditData(ByVal Id As String, ByVal AcDeAc As Boolean) As Boolean
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            With cn
                .ConnectionString = ConnStr
            End With
            With cm
                .CommandType = CommandType.StoredProcedure
                .Connection = cn
                .CommandText = "UpdateNerkhGroupActiveDeActive"
                .Parameters.Add("@Id", SqlDbType.Decimal)
                .Parameters.Add("@ActiveDeActive", SqlDbType.Bit)
                .Parameters("@Id").Value = Trim(Id)
                If AcDeAc = True Then
                    .Parameters("@ActiveDeActive").Value = False
                Else
                    .Parameters("@ActiveDeActive").Value = True
                End If
            End With
            cn.Open()
            cm.ExecuteNonQuery()
            cn.Close()
            Return True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت اطلاعات با شكست روبه رو گرديد.")
            Return False
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs on close. It calls UpdateUserEditorForNerkh with FlagForNerkh False and a null editor;
    ''' no Id is sent. Errors are shown but do not stop the form from closing.
    ''' </summary>
    Private Function UpdateFlagForNerkh()
        Dim cm As New SqlCommand
        Dim cn As New SqlConnection
        Try
            With cn
                .ConnectionString = ConnStr
            End With
            With cm
                .CommandType = CommandType.StoredProcedure
                .Connection = cn
            End With
            cn.Open()
            With cm
                .CommandText = "UpdateUserEditorForNerkh"
                .Parameters.Add("@FlagForNerkh", SqlDbType.Bit)
                .Parameters.Add("@UserEditorForNerkh", SqlDbType.VarChar, 50)
                .Parameters("@FlagForNerkh").Value = False
                .Parameters("@UserEditorForNerkh").Value = System.DBNull.Value
            End With
            cm.ExecuteNonQuery()
            cn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Function

#End Region

#Region "Click"

    ''' <summary>
    ''' The database row is created first, so the node already has a real Id when the user starts
    ''' typing; AfterLabelEdit then stores the typed name.
    ''' </summary>
    Private Sub TVNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVNew.Click
        Try
            Dim NewNode As System.Windows.Forms.TreeNode = InsertNodeThreeView()
            If NewNode IsNot Nothing Then
                NewNode.Text = TempText
                ' TreeNode.BeginEdit throws unless LabelEdit is True, so LabelEdit is enabled
                ' before the edit starts.
                TVNerkh.LabelEdit = True
                TVNerkh.Nodes(0).Nodes.Add(NewNode)
                NewNode.Parent.Expand()
                NewNode.BeginEdit()
            Else
                DialogDescription.Show.InfoMsgBox("ثبت اطلاعات با شكست روبه رو گرديد.")
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub TVEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVEdit.Click
        Try
            If TVNerkh.SelectedNode IsNot Nothing Then
                ' The root node carries no group and is never put into edit mode.
                If TVNerkh.SelectedNode IsNot TVNerkh.Nodes(0) Then
                    TVNerkh.LabelEdit = True
                    TVNerkh.SelectedNode.BeginEdit()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TVDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVDelete.Click
        If TVNerkh.SelectedNode IsNot Nothing Then
            If DialogDescription.Show.QuestionMsgBox("آيا از حذف مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
                Try
                    Dim sp As SaveItem.PublicNerkhGroupSaveItem = TVNerkh.SelectedNode.Tag
                    ' The root cannot be deleted; the node is removed from the tree only after the
                    ' database delete succeeds.
                    If TVNerkh.SelectedNode IsNot TVNerkh.Nodes(0) Then
                        If DeleteNodeTreeView(sp.Id) Then
                            TVNerkh.SelectedNode.Remove()
                        Else
                            DialogDescription.Show.InfoMsgBox("امكان حذف اين گروه وجود ندارد" & vbNewLine & "زيرا اين گروه داراي گردش مي باشد.")
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub TVExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVExit.Click
        Me.Close()
    End Sub

    Private Sub TVUpdateActiveDeActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVUpdateActiveDeActive.Click
        ' The root and an empty selection carry no group item, so there is nothing to toggle.
        If TVNerkh.SelectedNode Is Nothing OrElse TVNerkh.SelectedNode Is TVNerkh.Nodes(0) Then Exit Sub
        Dim sp As SaveItem.PublicNerkhGroupSaveItem = TVNerkh.SelectedNode.Tag
        Dim Flag As Boolean
        ' After a successful toggle, the menu text names the next action, matching what
        ' ContextMenuStripTreeView_Opening shows.
        If sp.ActiveDeActive = True Then
            Flag = EditData(sp.Id, True)
            If Flag Then
                DialogDescription.Show.InfoMsgBox("گروه مورد نظر با موفقيت غيرفعال گرديد.")
                TVUpdateActiveDeActive.Text = "غيرفعال"
                sp.ActiveDeActive = False
            End If
        Else
            Flag = EditData(sp.Id, False)
            If Flag Then
                DialogDescription.Show.InfoMsgBox("گروه مورد نظر با موفقيت فعال گرديد.")
                TVUpdateActiveDeActive.Text = "فعال"
                sp.ActiveDeActive = True
            End If
        End If
    End Sub

    Private Sub TVRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVRefresh.Click
        ' The root is selected before the group nodes are cleared, so the selection never rests on
        ' a removed node; FillTreeView may then reselect the TempIdGroupNerkh node.
        TVNerkh.SelectedNode = TVNerkh.Nodes(0)
        FillTreeView()
    End Sub

    Private Sub LVRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVRefresh.Click
        Try
            ' Repeats the AfterSelect logic: the root loads all rows, a group loads its filtered
            ' rows; with no selection the list is left as it is.
            If TVNerkh.SelectedNode Is TVNerkh.Nodes(0) Then
                StrSearch = ""
                Flag = True
                CreateColumn1()
                RefreshData()
            Else
                If TVNerkh.SelectedNode Is Nothing Then

                Else
                    StrSearch = "IdNerkhGroup = " & TVNerkh.SelectedNode.Tag.Id & "  "
                    Flag = False
                    CreateColumn2()
                    RefreshData()
                End If
            End If
            TVNerkh.LabelEdit = False
        Catch ex As Exception
            ' If the refresh throws, the list is emptied rather than left half-filled.
            LVNerkh.Items.Clear()
            TVNerkh.LabelEdit = False
        End Try
    End Sub

    Private Sub LVNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVNew.Click
        Try
            If TVNerkh.SelectedNode IsNot Nothing Then
                If TVNerkh.SelectedNode Is TVNerkh.Nodes(0) Then
                    DialogDescription.Show.InfoMsgBox("لطفا ابتدا گروه مورد نظر خود را انتخاب نمائيد سپس جديد را بزنيد.")
                Else
                    ' Opens FrmNewNerkh modally with the user, the selected group's item, the list
                    ' view and the last list item (Nothing when the group has no rows). Afterwards
                    ' the list is refreshed so new rows appear.
                    Dim FNewNerkh As New FrmNewNerkh
                    FNewNerkh.GetSetUserName = GetSetUserName
                    FNewNerkh.GetSetTV = TVNerkh.SelectedNode.Tag
                    FNewNerkh.GetSetLst = LVNerkh
                    If LVNerkh.Items.Count > 0 Then
                        FNewNerkh.GetSetItem = LVNerkh.Items(LVNerkh.Items.Count - 1).Tag
                    Else
                        FNewNerkh.GetSetItem = Nothing
                    End If

                    FNewNerkh.ShowDialog()
                    RefreshData()
                End If
            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub

    Private Sub LVDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVDelete.Click

        If DialogDescription.Show.QuestionMsgBox("آيا از حذف اطلاعات مطمئن هستيد؟", False) = Windows.Forms.DialogResult.OK Then
            DelDataListView()
            ' The list is refreshed whether or not the delete succeeded.
            RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Both the menu item and BtnExit hand the selected ListView items (or Nothing) to the caller
    ''' through Tag before closing.
    ''' </summary>
    Private Sub LVExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVExit.Click, BtnExit.Click
        If LVNerkh.SelectedItems.Count > 0 Then
            Tag = LVNerkh.SelectedItems
        Else
            Tag = Nothing
        End If
        Me.Close()
    End Sub

#End Region

#Region "AfterLabelEdit In TVNerkh"

    ''' <summary>
    ''' e.Label is Nothing when an edit ends without a change, and then nothing happens. The new
    ''' label is shown at once and used as the confirmation text. On refusal or a failed update, the
    ''' old text comes back and the edit is cancelled.
    ''' </summary>
    Private Sub TVNerkh_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TVNerkh.AfterLabelEdit
        Try
            If e.Label IsNot Nothing Then
                Dim sp As SaveItem.PublicNerkhGroupSaveItem = e.Node.Tag
                Dim OldText As String = e.Node.Text
                e.Node.Text = e.Label
                If DialogDescription.Show.QuestionMsgBox(e.Label, False) = Windows.Forms.DialogResult.OK Then
                    If UpdateNodeTreeView(sp.Id, e.Label) Then
                        sp.Name = e.Label
                        ' The group item is updated only after the database rename succeeds, so
                        ' Tag and database stay in step.
                        e.Node.Tag = sp
                    Else
                        DialogDescription.Show.InfoMsgBox("امكان به روز درآوري اين خانه وجود ندارد.")
                        ' The old text is restored and the edit cancelled when the database
                        ' update fails.
                        e.Node.Text = OldText
                        e.CancelEdit = True
                    End If
                Else
                    ' The user declined, so the label goes back to its old text.
                    e.Node.Text = OldText
                    e.CancelEdit = True
                End If
            End If
        Catch ex As Exception
            ' Any exception cancels the edit, so the new label is not kept.
            e.CancelEdit = True
        End Try
    End Sub

#End Region

#Region "AfterSelect In TVNerkh"

    Private Sub TVNerkh_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVNerkh.AfterSelect
        ' The root shows every row and allows no label editing; a group node enables label editing
        ' and filters the list to its Id.
        If e.Node Is TVNerkh.Nodes(0) Then
            TVNerkh.LabelEdit = False
            StrSearch = ""
            Flag = True
            CreateColumn1()
            RefreshData()
        Else
            TVNerkh.LabelEdit = True
            ' SelectedNode is already e.Node here, so the filter uses the group just selected.
            StrSearch = "IdNerkhGroup = " & TVNerkh.SelectedNode.Tag.Id & "  "
            Flag = False
            CreateColumn2()
            RefreshData()
        End If
    End Sub

#End Region

#Region "GotFocus In TVNerkh"

    Private Sub TVNerkh_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TVNerkh.GotFocus
        If TVNerkh.SelectedNode IsNot Nothing Then
            ' With focus on the tree, the node goes back to the tree's own background and the
            ' normal selection highlight shows instead.
            TVNerkh.SelectedNode.BackColor = TVNerkh.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Enter picks a group only in picking mode. Like a double-click, it hands back the node's
    ''' Tag.
    ''' </summary>
    Private Sub TVNerkh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TVNerkh.KeyDown

        ' Any key press marks keyboard input, so a menu opened from the keyboard is placed at
        ' Templocation instead of the mouse position.
        MyStateKey = StateKey.ByKeyboard
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then
                If TVNerkh.SelectedNode IsNot TVNerkh.Nodes(0) Then
                    ' Example: form at (100,50), tree at (10,20), node at (0,40), menu height 120
                    ' gives (110, 50+20+40+120-15) = (110,215).
                    Templocation = Me.Location + TVNerkh.Location + _
                        TVNerkh.SelectedNode.Bounds.Location + _
                        New Size(0, ContextMenuStripTreeView.Size.Height) - _
                        New Size(0, 15)
                    Me.Tag = TVNerkh.SelectedNode.Tag
                    Me.Close()
                Else
                    Me.Tag = Nothing
                    ' The root is not pickable; Enter on it only expands it.
                    TVNerkh.Nodes(0).Expand()
                End If
            End If
        End If
    End Sub

    Private Sub TVNerkh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TVNerkh.KeyPress
        MyStateKey = StateKey.ByKeyboard
    End Sub

    Private Sub TVNerkh_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TVNerkh.LostFocus
        If TVNerkh.SelectedNode IsNot Nothing Then
            ' Keeps the selected node visible after focus leaves the tree.
            TVNerkh.SelectedNode.BackColor = Color.FromName("control")
        End If
    End Sub
#End Region

#Region "MouseDown In TVNerkh"

    Private Sub TVNerkh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TVNerkh.MouseDown
        ' Stored in tree client coordinates; ContextMenuStripTreeView_Opening passes it to
        ' GetNodeAt to detect a right-click on empty space.
        Templocation = e.Location
        MyStateKey = StateKey.ByMouse
    End Sub

    Private Sub TVNerkh_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVNerkh.NodeMouseClick
        Try
            ' Makes any clicked node, including one clicked with the right button, the selected
            ' node before the context menu opens, so the menu items act on it.
            TVNerkh.SelectedNode = e.Node
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "MouseDoubleClick Or Enter in TVNerkh , LVNerkh"


    ''' <summary>
    ''' When True, both context menus disable their editing items as they open.
    ''' </summary>
    Public Property ReadOnlyForm As Boolean
        Get
            Return RDOF
        End Get
        Set(ByVal value As Boolean)
            RDOF = value
        End Set
    End Property

    Public Property ISDoubleClickOrEnter As Boolean
        Get
            Return DoubleClickOrEnter
        End Get
        Set(ByVal value As Boolean)
            DoubleClickOrEnter = value
        End Set
    End Property

    ''' <summary>
    ''' In picking mode, Enter returns the selected items (or Nothing) through Tag and closes the
    ''' form.
    ''' </summary>
    Private Sub LVData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LVNerkh.KeyDown
        If DoubleClickOrEnter = True Then
            If e.KeyCode = Keys.Enter Then

                If LVNerkh.SelectedItems.Count > 0 Then
                    Tag = LVNerkh.SelectedItems
                Else
                    Tag = Nothing
                End If
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The mouse counterpart of LVData_KeyDown, with the same result in Tag.
    ''' </summary>
    Private Sub LVData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LVNerkh.MouseDoubleClick
        If DoubleClickOrEnter = True Then

            If LVNerkh.SelectedItems.Count > 0 Then
                Tag = LVNerkh.SelectedItems
            Else
                Tag = Nothing
            End If
            Me.Close()
        End If
    End Sub

    Private Sub TVNerkh_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TVNerkh.MouseDoubleClick
        If DoubleClickOrEnter = True Then
            ' A double-click on the root picks nothing and keeps the root expanded.
            If TVNerkh.SelectedNode IsNot TVNerkh.Nodes(0) Then
                Tag = TVNerkh.SelectedNode.Tag
                Me.Close()
            Else
                Tag = Nothing
                TVNerkh.Nodes(0).Expand()
            End If
        End If
    End Sub

#End Region

#Region "Open Context Menu Item"

    Private Sub ContextMenuStripTreeView_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStripTreeView.Opened
        If MyStateKey = StateKey.ByKeyboard Then
            ' Applies the keyboard position again once the menu has been shown.
            ContextMenuStripTreeView.Location = Templocation
        End If
    End Sub

    Private Sub ContextMenuStripTreeView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripTreeView.Opening
        ' In read-only mode only the editing items are disabled; refresh and exit keep their
        ' previous state.
        If ReadOnlyForm Then
            TVNew.Enabled = False
            TVEdit.Enabled = False
            TVDelete.Enabled = False
            TVStatus.Enabled = False
            TVUpdateActiveDeActive.Enabled = False
        Else
            ' A mouse right-click with no node under it clears the selection and the list, so the
            ' no-selection branch below applies.
            If TVNerkh.GetNodeAt(Templocation) Is Nothing And MyStateKey = StateKey.ByMouse Then
                TVNerkh.SelectedNode = Nothing
                LVNerkh.Items.Clear()
            ElseIf MyStateKey = StateKey.ByKeyboard Then
                ContextMenuStripTreeView.Location = Templocation
            End If

            If TVNerkh.SelectedNode Is TVNerkh.Nodes(0) Then
                TVRefresh.Enabled = True
                TVExit.Enabled = True
                TVNew.Enabled = True
                TVEdit.Enabled = False
                TVDelete.Enabled = False
                ' The toggle item stays enabled here; TVUpdateActiveDeActive_Click ignores the
                ' root and an empty selection.
                TVUpdateActiveDeActive.Text = "بدون وضعيت"
            ElseIf TVNerkh.SelectedNode Is Nothing Then
                TVRefresh.Enabled = True
                TVExit.Enabled = True
                TVEdit.Enabled = False
                TVDelete.Enabled = False
                TVNew.Enabled = False
                TVUpdateActiveDeActive.Text = "بدون وضعيت"
            Else
                TVRefresh.Enabled = True
                TVNew.Enabled = True
                TVEdit.Enabled = True
                TVDelete.Enabled = True
                TVExit.Enabled = True
                Dim sp As SaveItem.PublicNerkhGroupSaveItem = TVNerkh.SelectedNode.Tag
                ' The item text names the action a click would take: deactivate for an active
                ' group, activate for an inactive one.
                If sp.ActiveDeActive Then
                    TVUpdateActiveDeActive.Text = "غيرفعال"
                Else
                    TVUpdateActiveDeActive.Text = "فعال"
                End If
            End If
        End If
    End Sub

    Private Sub ContextMenuStripListView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripListView.Opening

        ' Read-only mode disables only New and Delete in the list menu.
        If ReadOnlyForm Then
            LVNew.Enabled = False
            LVDelete.Enabled = False
        Else
            If LVNerkh.SelectedItems.Count > 0 Then
                ' With the root selected or nothing selected, rows can be neither added nor
                ' deleted; only refresh and exit stay on.
                If TVNerkh.SelectedNode Is TVNerkh.Nodes(0) Then
                    LVRefresh.Enabled = True
                    LVExit.Enabled = True
                    LVNew.Enabled = False
                    LVDelete.Enabled = False
                ElseIf TVNerkh.SelectedNode Is Nothing Then
                    LVRefresh.Enabled = True
                    LVExit.Enabled = True
                    LVDelete.Enabled = False
                    LVNew.Enabled = False
                Else
                    Dim sp As SaveItem.PublicNerkhGroupSaveItem = TVNerkh.SelectedNode.Tag
                    If LVNerkh.SelectedItems.Count > 0 Then
                        LVRefresh.Enabled = True
                        LVNew.Enabled = True
                        LVDelete.Enabled = True
                        LVExit.Enabled = True
                    Else
                        LVRefresh.Enabled = True
                        LVNew.Enabled = True
                        LVDelete.Enabled = False
                        LVExit.Enabled = True
                    End If
                    ' An inactive group's rows can be neither added nor deleted, whatever the
                    ' selection.
                    If sp.ActiveDeActive = False Then
                        LVNew.Enabled = False
                        LVDelete.Enabled = False
                    End If
                End If
            Else
                ' With no list item selected, New is off in the all-groups view but on in a
                ' single-group view, even for an inactive group.
                If Flag Then
                    LVDelete.Enabled = False
                    LVNew.Enabled = False
                Else
                    LVDelete.Enabled = False
                    LVNew.Enabled = True
                End If
            End If
        End If
    End Sub
#End Region

#Region "Create Column"
    ''' <summary>
    ''' Builds seven columns. The row-number column has no Tag; each other column's Tag names its
    ''' VIEW_Nerkh field with a String type. The order must match the sub-items FillLst adds when
    ''' TFlag is True.
    ''' </summary>
    Private Sub CreateColumn1()
        LVNerkh.Columns.Clear()

        LVNerkh.Columns.Add("0", "رديف", 60)
        LVNerkh.Columns("0").Tag = Nothing

        LVNerkh.Columns.Add("1", "نام گروه", 80)
        Dim A1 As New SaveItem.PublicDataTypeForColumn
        A1.ColumnName = "NerkhGroup"
        A1.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("1").Tag = A1

        LVNerkh.Columns.Add("2", "از مبلغ", 100)
        Dim A2 As New SaveItem.PublicDataTypeForColumn
        A2.ColumnName = "PriceAz"
        A2.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("2").Tag = A2


        LVNerkh.Columns.Add("3", "تا مبلغ", 100)
        Dim A3 As New SaveItem.PublicDataTypeForColumn
        A3.ColumnName = "PriceTa"
        A3.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("3").Tag = A3

        LVNerkh.Columns.Add("4", "نرخ كميسيون", 100)
        Dim A4 As New SaveItem.PublicDataTypeForColumn
        A4.ColumnName = "Name"
        A4.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("4").Tag = A4

        LVNerkh.Columns.Add("5", "مبلغ كميسيون", 100)
        Dim A5 As New SaveItem.PublicDataTypeForColumn
        A5.ColumnName = "PriceNerkh"
        A5.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("5").Tag = A5

        LVNerkh.Columns.Add("6", "تجمعي_پلكاني", 100)
        Dim A6 As New SaveItem.PublicDataTypeForColumn
        A6.ColumnName = "PriceTajamo"
        A6.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("6").Tag = A6

        ' Restores the widths stored under the form's Name when it closed, replacing the default
        ' widths above.
        DesignClass.LoadWidthOFColumn(LVNerkh, Name)
    End Sub

    ''' <summary>
    ''' Same as CreateColumn1 without the group-name column, with the keys renumbered 1 to 5; it
    ''' matches FillLst when TFlag is False.
    ''' </summary>
    Private Sub CreateColumn2()
        LVNerkh.Columns.Clear()

        LVNerkh.Columns.Add("0", "رديف", 60)
        LVNerkh.Columns("0").Tag = Nothing

        LVNerkh.Columns.Add("1", "از مبلغ", 100)
        Dim A2 As New SaveItem.PublicDataTypeForColumn
        A2.ColumnName = "PriceAz"
        A2.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("1").Tag = A2


        LVNerkh.Columns.Add("2", "تا مبلغ", 100)
        Dim A3 As New SaveItem.PublicDataTypeForColumn
        A3.ColumnName = "PriceTa"
        A3.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("2").Tag = A3

        LVNerkh.Columns.Add("3", "نرخ كميسيون", 100)
        Dim A4 As New SaveItem.PublicDataTypeForColumn
        A4.ColumnName = "Name"
        A4.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("3").Tag = A4

        LVNerkh.Columns.Add("4", "مبلغ كميسيون", 100)
        Dim A5 As New SaveItem.PublicDataTypeForColumn
        A5.ColumnName = "PriceNerkh"
        A5.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("4").Tag = A5

        LVNerkh.Columns.Add("5", "تجمعي_پلكاني", 100)
        Dim A6 As New SaveItem.PublicDataTypeForColumn
        A6.ColumnName = "PriceTajamo"
        A6.DataType = CssEnum.ShareCssEnum.DataType.String
        LVNerkh.Columns("5").Tag = A6

        DesignClass.LoadWidthOFColumn(LVNerkh, Name)
    End Sub
#End Region

End Class
