' Stand-in for Janus Systems' Janus.Windows.GridEX.GridEX (the GridEX grid control), built on a WinForms
' DataGridView: it shows the rows and columns of the bound list (DataSource / DataMember), builds its columns
' with RetrieveStructure, lets the user edit where AllowEdit allows it, raises the grid's events, and shows a
' total row under the columns that have an AggregateFunction.
Imports System.ComponentModel

Namespace Janus.Windows.GridEX

    Public Class GridEX
        Inherits UserControl
        Implements ISupportInitialize

        Private WithEvents mInner As GridEXView
        Private WithEvents mTotalsBar As TotalsBar
        Private mRoot As GridEXTable
        Private mDataSource As Object = Nothing
        Private mDataMember As String = ""
        Private mInitializing As Boolean = False
        Private mAutoStructure As Boolean = False
        Friend mBinding As Boolean = False
        Private mEditRowIsNew As Boolean = False
        Private mPending As KeyValuePair(Of DataGridViewCell, Object)? = Nothing


        Public Event EditingCell As EditingCellEventHandler
        Public Event UpdatingCell As UpdatingCellEventHandler
        Public Event CellUpdated As ColumnActionEventHandler
        Public Event CurrentCellChanging As CurrentCellChangingEventHandler
        Public Event FormattingRow As RowLoadEventHandler
        Public Event AddingRecord As CancelEventHandler
        Public Event RecordAdded As EventHandler
        Public Event UpdatingRecord As CancelEventHandler

        Public Sub New()
            mRoot = New GridEXTable(Me)
            mInner = New GridEXView(Me)
            mInner.Dock = DockStyle.Fill
            mInner.AutoGenerateColumns = False
            mInner.AllowUserToAddRows = False
            mInner.AllowUserToDeleteRows = False
            mInner.BackgroundColor = SystemColors.Window
            mInner.RowHeadersWidth = 24
            mInner.MultiSelect = True
            mTotalsBar = New TotalsBar(Me)
            mTotalsBar.Dock = DockStyle.Bottom
            mTotalsBar.Visible = False
            Controls.Add(mInner)
            Controls.Add(mTotalsBar)
            Size = New Size(300, 200)
        End Sub

#Region "Binding and structure"

        ''' <summary>The list the grid shows: a DataSet (with DataMember), a DataTable, a DataView or any IList.</summary>
        <DefaultValue(CType(Nothing, Object)), AttributeProvider(GetType(IListSource))>
        Public Property DataSource() As Object
            Get
                Return mDataSource
            End Get
            Set(ByVal value As Object)
                mDataSource = value
                Bind()
            End Set
        End Property

        <DefaultValue("")>
        Public Property DataMember() As String
            Get
                Return mDataMember
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mDataMember = value
                Bind()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property RootTable() As GridEXTable
            Get
                Return mRoot
            End Get
        End Property

        ''' <summary>
        ''' This stub always returns the root table, unlike GridEX, where CurrentTable is the table
        ''' of the current row and can be a child table in a hierarchical grid.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property CurrentTable() As GridEXTable
            Get
                Return mRoot
            End Get
        End Property

        Friend ReadOnly Property InnerGrid() As DataGridView
            Get
                Return mInner
            End Get
        End Property

        Private Sub Bind()
            If mInitializing Then Return
            mBinding = True
            Try
                mInner.DataSource = Nothing
                ' A table is shown through its DefaultView, so a RowFilter or Sort set there shows in the grid.
                Dim L As IList = BoundList()
                If L IsNot Nothing Then
                    mInner.DataSource = L
                    If mRoot.Columns.Count = 0 OrElse mAutoStructure Then
                        RetrieveStructure()
                        mAutoStructure = True
                    End If
                End If
            Finally
                mBinding = False
            End Try
            RefreshTotals()
        End Sub

        ''' <summary>Drops the columns and builds one column for each field of the bound list.</summary>
        Public Sub RetrieveStructure()
            Dim Keep As Boolean = mBinding
            mBinding = True
            Try
                Dim Cols As New List(Of GridEXColumn)
                Dim Table As DataTable = BoundTable()
                If mDataSource IsNot Nothing AndAlso Not (TypeOf mDataSource Is DataSet AndAlso mDataMember = "") Then
                    For Each P As PropertyDescriptor In ItemProperties()
                        ' This stub drops list-typed properties (child lists) and builds no
                        ' columns for them, whereas GridEX can build child tables from them for a
                        ' hierarchical grid.
                        If GetType(IList).IsAssignableFrom(P.PropertyType) AndAlso Not P.PropertyType.IsArray Then Continue For
                        Dim C As New GridEXColumn(P.Name)
                        C.Type = If(Nullable.GetUnderlyingType(P.PropertyType), P.PropertyType)
                        If Table IsNot Nothing AndAlso Table.Columns.Contains(P.Name) Then
                            C.Caption = Table.Columns(P.Name).Caption
                            C.Type = Table.Columns(P.Name).DataType
                        End If
                        Cols.Add(C)
                    Next
                End If
                mRoot.Columns.Clear()
                For Each C As GridEXColumn In Cols
                    C.mTable = mRoot
                    mRoot.Columns.AddWithoutBuild(C)
                Next
                BuildInnerColumns()
            Finally
                mBinding = Keep
            End Try
            mAutoStructure = False
            RefreshTotals()
        End Sub

        ''' <summary>The list that DataSource and DataMember name.</summary>
        Private Function BoundList() As IList
            Dim S As Object = mDataSource
            If S Is Nothing Then Return Nothing
            If TypeOf S Is DataSet Then
                Dim D As DataSet = CType(S, DataSet)
                If mDataMember <> "" AndAlso D.Tables.Contains(mDataMember) Then Return D.Tables(mDataMember).DefaultView
                Return Nothing
            End If
            If TypeOf S Is DataTable Then Return CType(S, DataTable).DefaultView
            If TypeOf S Is IListSource Then S = CType(S, IListSource).GetList()
            Return TryCast(S, IList)
        End Function

        ''' <summary>The fields of the bound list's items.</summary>
        Private Function ItemProperties() As PropertyDescriptorCollection
            Dim L As IList = BoundList()
            If L Is Nothing Then Return PropertyDescriptorCollection.Empty
            If TypeOf L Is ITypedList Then Return CType(L, ITypedList).GetItemProperties(Nothing)
            If L.Count > 0 AndAlso L(0) IsNot Nothing Then Return TypeDescriptor.GetProperties(L(0))
            Return PropertyDescriptorCollection.Empty
        End Function

        ''' <summary>The DataTable behind the bound list, when there is one.</summary>
        Friend Function BoundTable() As DataTable
            Dim L As IList = BoundList()
            If TypeOf L Is DataView Then Return CType(L, DataView).Table
            Return Nothing
        End Function

        ''' <summary>Makes the DataGridView's columns again from the GridEX columns.</summary>
        Friend Sub BuildInnerColumns()
            If mInner Is Nothing Then Return
            ' The list is bound again once the columns stand, so every row is made with all its cells.
            Dim Source As Object = mInner.DataSource
            Dim Keep As Boolean = mBinding
            mBinding = True
            mInner.DataSource = Nothing
            mInner.Columns.Clear()
            For Each C As GridEXColumn In mRoot.Columns
                Dim D As DataGridViewColumn
                If C.IsImage Then
                    Dim I As New DataGridViewImageColumn
                    I.ImageLayout = DataGridViewImageCellLayout.Zoom
                    D = I
                ElseIf C.Type Is GetType(Boolean) Then
                    D = New DataGridViewCheckBoxColumn
                Else
                    D = New DataGridViewTextBoxColumn
                End If
                D.SortMode = DataGridViewColumnSortMode.Automatic
                C.mInner = D
                mInner.Columns.Add(D)
                C.Key = C.Key
                C.DataMember = C.DataMember
                C.Caption = C.Caption
                C.Width = C.Width
                C.Visible = C.Visible
                C.FormatString = C.FormatString
                C.HeaderAlignment = C.HeaderAlignment
            Next
            mInner.DataSource = Source
            mBinding = Keep
            For Each C As GridEXColumn In mRoot.Columns
                C.ApplyImageSize()
            Next
        End Sub

        Private Function ColumnOf(ByVal Index As Integer) As GridEXColumn
            If Index < 0 OrElse Index >= mInner.Columns.Count Then Return Nothing
            For Each C As GridEXColumn In mRoot.Columns
                If C.mInner Is mInner.Columns(Index) Then Return C
            Next
            Return Nothing
        End Function

        ''' <summary>The visible columns in the order the grid shows them.</summary>
        Friend Function VisibleColumns() As List(Of GridEXColumn)
            Dim L As New List(Of GridEXColumn)
            For Each C As GridEXColumn In mRoot.Columns
                If C.Visible Then L.Add(C)
            Next
            L.Sort(Function(A As GridEXColumn, B As GridEXColumn) A.Position.CompareTo(B.Position))
            Return L
        End Function

#End Region

#Region "Rows"

        Private Function RecordCount() As Integer
            Dim N As Integer = mInner.Rows.Count
            If mInner.AllowUserToAddRows AndAlso N > 0 Then N -= 1
            Return N
        End Function

        ''' <summary>The row that holds the current cell; Nothing when the grid has none.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property CurrentRow() As GridEXRow
            Get
                If mInner.CurrentRow Is Nothing Then Return Nothing
                Return GetRow(mInner.CurrentRow.Index)
            End Get
        End Property

        Friend Function GetRow(ByVal Position As Integer) As GridEXRow
            Dim T As RowType = RowType.Record
            If mInner.Rows(Position).IsNewRow Then T = RowType.NewRecord
            Return New GridEXRow(Me, Position, T)
        End Function

        ''' <summary>The record rows in the order the grid shows them.</summary>
        Public Function GetRows() As GridEXRow()
            Dim L As New List(Of GridEXRow)
            For i As Integer = 0 To RecordCount() - 1
                L.Add(New GridEXRow(Me, i, RowType.Record))
            Next
            Return L.ToArray
        End Function

        ''' <summary>The total row: the AggregateFunction of each column over the record rows.</summary>
        Friend Function GetTotalRow() As GridEXRow
            Dim T As New GridEXRow(Me, -1, RowType.TotalRow)
            T.mTotals = New Dictionary(Of GridEXColumn, Object)
            Dim Rows As GridEXRow() = GetRows()
            For Each C As GridEXColumn In mRoot.Columns
                If C.AggregateFunction = AggregateFunction.None Then Continue For
                Dim Count As Integer = 0
                Dim Sum As Decimal = 0
                Dim Best As Object = Nothing
                For Each R As GridEXRow In Rows
                    Dim V As Object = R.Cells(C).Value
                    If V Is Nothing OrElse V Is DBNull.Value Then Continue For
                    Count += 1
                    If C.AggregateFunction = AggregateFunction.Max OrElse C.AggregateFunction = AggregateFunction.Min Then
                        If Best Is Nothing Then
                            Best = V
                        ElseIf TypeOf V Is IComparable Then
                            Dim Cmp As Integer = CType(V, IComparable).CompareTo(Best)
                            If (C.AggregateFunction = AggregateFunction.Max AndAlso Cmp > 0) OrElse (C.AggregateFunction = AggregateFunction.Min AndAlso Cmp < 0) Then Best = V
                        End If
                    ElseIf IsNumeric(V) Then
                        Sum += CDec(V)
                    End If
                Next
                Select Case C.AggregateFunction
                    Case AggregateFunction.Sum
                        T.mTotals(C) = Sum
                    Case AggregateFunction.Count
                        T.mTotals(C) = Count
                    Case AggregateFunction.Average
                        T.mTotals(C) = If(Count = 0, CObj(DBNull.Value), CObj(Sum / Count))
                    Case Else
                        T.mTotals(C) = If(Best, DBNull.Value)
                End Select
            Next
            RaiseEvent FormattingRow(Me, New RowLoadEventArgs(T))
            Return T
        End Function

        ''' <summary>Whether the total row shows: when a visible column has an AggregateFunction.</summary>
        Friend ReadOnly Property ShowsTotalRow() As Boolean
            Get
                For Each C As GridEXColumn In mRoot.Columns
                    If C.Visible AndAlso C.AggregateFunction <> AggregateFunction.None Then Return True
                Next
                Return False
            End Get
        End Property

        Friend Sub RefreshTotals()
            If mTotalsBar Is Nothing Then Return
            mTotalsBar.Height = Font.Height + 10
            mTotalsBar.Visible = ShowsTotalRow
            mTotalsBar.Invalidate()
        End Sub

#End Region

#Region "Behaviour settings"

        ''' <summary>NextCell: Enter moves to the next cell as Tab does; NextRow: to the row below.</summary>
        <DefaultValue(GetType(EnterKeyBehavior), "NextRow")>
        Public Property EnterKeyBehavior() As EnterKeyBehavior = EnterKeyBehavior.NextRow

        ''' <summary>
        ''' This stub keeps only the DataGridView's StandardTab flag, so setting ColumnNavigation
        ''' acts and reads back as CellNavigation; in GridEX, ColumnNavigation stays a mode of its
        ''' own.
        ''' </summary>
        <DefaultValue(GetType(TabKeyBehavior), "CellNavigation")>
        Public Property TabKeyBehavior() As TabKeyBehavior
            Get
                Return If(mInner.StandardTab, TabKeyBehavior.ControlNavigation, TabKeyBehavior.CellNavigation)
            End Get
            Set(ByVal value As TabKeyBehavior)
                mInner.StandardTab = (value = TabKeyBehavior.ControlNavigation)
            End Set
        End Property

        ''' <summary>The new-record row is always the grid's last row here.</summary>
        <DefaultValue(GetType(NewRowPosition), "BottomRow")>
        Public Property NewRowPosition() As NewRowPosition = NewRowPosition.BottomRow

        ''' <summary>
        ''' This stub stores the value but never reads it, so the grid keeps the DataGridView's
        ''' look; GridEX draws itself in the chosen style.
        ''' </summary>
        <DefaultValue(GetType(VisualStyle), "Standard")>
        Public Property VisualStyle() As VisualStyle = VisualStyle.Standard

        ''' <summary>Grouping is not offered, so the group-by box never shows.</summary>
        <DefaultValue(True)>
        Public Property GroupByBoxVisible() As Boolean = True

#End Region

#Region "ISupportInitialize"

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            If mDataSource IsNot Nothing Then Bind()
        End Sub

#End Region

#Region "Events of the DataGridView"

        Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            mInner.ContextMenuStrip = ContextMenuStrip
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            RefreshTotals()
        End Sub

        Friend Function RaiseCurrentCellChanging(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer) As Boolean
            Dim C As GridEXColumn = ColumnOf(ColumnIndex)
            If C Is Nothing OrElse RowIndex >= mInner.Rows.Count Then Return True
            Dim E As New CurrentCellChangingEventArgs(GetRow(RowIndex), C)
            RaiseEvent CurrentCellChanging(Me, E)
            Return Not E.Cancel
        End Function

        Private Sub mInner_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles mInner.CellBeginEdit
            Dim C As GridEXColumn = ColumnOf(e.ColumnIndex)
            If C Is Nothing Then Return
            Dim R As DataGridViewRow = mInner.Rows(e.RowIndex)
            mEditRowIsNew = R.IsNewRow
            Dim A As New EditingCellEventArgs(C, R.Cells(e.ColumnIndex).Value)
            RaiseEvent EditingCell(Me, A)
            If A.Cancel Then e.Cancel = True
        End Sub

        ''' <summary>An edited cell is about to be written: UpdatingCell may change the value or cancel the edit.</summary>
        Private Sub mInner_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles mInner.CellValidating
            mPending = Nothing
            If mBinding OrElse Not mInner.IsCurrentCellInEditMode Then Return
            Dim C As GridEXColumn = ColumnOf(e.ColumnIndex)
            If C Is Nothing Then Return
            Dim Cell As DataGridViewCell = mInner.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Dim Initial As Object = If(Cell.Value, DBNull.Value)
            Dim Value As Object = e.FormattedValue
            If TypeOf Value Is String Then
                If CStr(Value).Trim = "" Then
                    Value = DBNull.Value
                ElseIf C.Type IsNot GetType(String) AndAlso C.Type IsNot GetType(Object) AndAlso Not C.IsImage Then
                    Try
                        Value = Convert.ChangeType(CStr(Value).Replace(",", ""), C.Type)
                    Catch ex As Exception
                        Return
                    End Try
                End If
            End If
            If Object.Equals(Value, Initial) Then Return
            Dim A As New UpdatingCellEventArgs(C, Initial, Value)
            RaiseEvent UpdatingCell(Me, A)
            If A.Cancel Then
                mInner.CancelEdit()
                mPending = New KeyValuePair(Of DataGridViewCell, Object)(Cell, Initial)
            ElseIf Not Object.Equals(A.Value, Value) Then
                mPending = New KeyValuePair(Of DataGridViewCell, Object)(Cell, If(A.Value, DBNull.Value))
            End If
        End Sub

        Private Sub mInner_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles mInner.CellValueChanged
            If mBinding OrElse e.RowIndex < 0 Then Return
            Dim C As GridEXColumn = ColumnOf(e.ColumnIndex)
            If C IsNot Nothing Then RaiseEvent CellUpdated(Me, New ColumnActionEventArgs(C))
            RefreshTotals()
        End Sub

        Private Sub mInner_RowValidating(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles mInner.RowValidating
            If mBinding OrElse Not mInner.IsCurrentRowDirty Then Return
            Dim V As DataRowView = TryCast(mInner.Rows(e.RowIndex).DataBoundItem, DataRowView)
            mEditRowIsNew = (V IsNot Nothing AndAlso V.IsNew) OrElse mInner.Rows(e.RowIndex).IsNewRow
            Dim A As New CancelEventArgs
            If mEditRowIsNew Then
                RaiseEvent AddingRecord(Me, A)
            Else
                RaiseEvent UpdatingRecord(Me, A)
            End If
            If A.Cancel Then e.Cancel = True
        End Sub

        Private Sub mInner_RowValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles mInner.RowValidated
            If mBinding Then Return
            If mEditRowIsNew Then
                mEditRowIsNew = False
                RaiseEvent RecordAdded(Me, EventArgs.Empty)
                RefreshTotals()
            End If
        End Sub

        Private Sub mInner_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles mInner.CellEndEdit
            ' The value UpdatingCell's handler put in place of the typed one.
            If mPending.HasValue Then
                Dim P As KeyValuePair(Of DataGridViewCell, Object) = mPending.Value
                mPending = Nothing
                P.Key.Value = P.Value
            End If
        End Sub

        Private Sub mInner_RowPrePaint(ByVal sender As Object, ByVal e As DataGridViewRowPrePaintEventArgs) Handles mInner.RowPrePaint
            If e.RowIndex < 0 OrElse e.RowIndex >= mInner.Rows.Count OrElse mInner.Rows(e.RowIndex).IsNewRow Then Return
            RaiseEvent FormattingRow(Me, New RowLoadEventArgs(GetRow(e.RowIndex)))
        End Sub

        Private Sub mInner_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles mInner.DataError
            ' A value the column can't take (or a picture that can't be read) stays out of the row;
            ' the row shows why instead of an exception dialog.
            e.ThrowException = False
            If (e.Context And DataGridViewDataErrorContexts.Commit) <> 0 AndAlso e.RowIndex >= 0 Then
                mInner.Rows(e.RowIndex).ErrorText = e.Exception.Message
            End If
        End Sub

        Private Sub mInner_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mInner.DataBindingComplete, mInner.Scroll, mInner.ColumnWidthChanged, mInner.ColumnDisplayIndexChanged, mInner.RowsRemoved, mInner.RowsAdded, mInner.Sorted
            If mTotalsBar IsNot Nothing AndAlso mTotalsBar.Visible Then mTotalsBar.Invalidate()
        End Sub

        Private Sub mInner_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mInner.KeyDown
            OnKeyDown(e)
        End Sub

        Private Sub mInner_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mInner.KeyPress
            OnKeyPress(e)
        End Sub

        Private Sub mInner_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mInner.KeyUp
            OnKeyUp(e)
        End Sub

        Private Sub mInner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mInner.Click
            OnClick(e)
        End Sub

        Private Sub mInner_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles mInner.DoubleClick
            OnDoubleClick(e)
        End Sub

        Private Sub mInner_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mInner.MouseDown
            OnMouseDown(e)
        End Sub

        Private Sub mInner_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mInner.MouseUp
            OnMouseUp(e)
        End Sub

#End Region

#Region "Inner controls"

        ''' <summary>The DataGridView behind the grid: Enter moves as EnterKeyBehavior says, and moving the
        ''' current cell asks CurrentCellChanging first.</summary>
        Private Class GridEXView
            Inherits DataGridView

            Private mOwner As GridEX

            Public Sub New(ByVal Owner As GridEX)
                mOwner = Owner
            End Sub

            Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
                ' Only NextCell is handled here, so EnterKeyBehavior.None falls to the
                ' DataGridView's default and Enter still moves down a row, unlike GridEX, where
                ' None gives Enter no navigation.
                If (keyData And Keys.KeyCode) = Keys.Enter AndAlso mOwner.EnterKeyBehavior = EnterKeyBehavior.NextCell Then
                    Return ProcessTabKey((keyData And Keys.Modifiers) Or Keys.Tab)
                End If
                Return MyBase.ProcessDialogKey(keyData)
            End Function

            Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
                If e.KeyCode = Keys.Enter AndAlso mOwner.EnterKeyBehavior = EnterKeyBehavior.NextCell Then
                    Return ProcessTabKey(e.Modifiers Or Keys.Tab)
                End If
                Return MyBase.ProcessDataGridViewKey(e)
            End Function

            Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
                If Not mOwner.mBinding AndAlso columnIndex >= 0 AndAlso rowIndex >= 0 AndAlso (columnIndex <> CurrentCellAddress.X OrElse rowIndex <> CurrentCellAddress.Y) Then
                    If Not mOwner.RaiseCurrentCellChanging(columnIndex, rowIndex) Then Return False
                End If
                Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
            End Function
        End Class

        ''' <summary>The strip under the rows that shows the total row, each total under its column.</summary>
        Private Class TotalsBar
            Inherits Control

            Private mOwner As GridEX

            Public Sub New(ByVal Owner As GridEX)
                mOwner = Owner
                SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
                BackColor = SystemColors.Control
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                MyBase.OnPaint(e)
                Dim G As DataGridView = mOwner.mInner
                Dim T As GridEXRow = mOwner.GetTotalRow()
                Dim B As New Font(mOwner.Font, FontStyle.Bold)
                Dim Flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
                e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Width, 0)
                If G.RowHeadersVisible Then
                    ' The row headers are on the right when the columns start away from the left edge.
                    Dim OnRight As Boolean = G.RightToLeft = RightToLeft.Yes
                    For Each D As DataGridViewColumn In G.Columns
                        If D.Visible AndAlso D.DisplayIndex = 0 Then
                            OnRight = G.GetColumnDisplayRectangle(D.Index, False).Left > G.RowHeadersWidth + 4
                            Exit For
                        End If
                    Next
                    Dim HX As Integer = If(OnRight, Width - G.RowHeadersWidth, 0)
                    TextRenderer.DrawText(e.Graphics, "جمع", B, New Rectangle(HX, 0, G.RowHeadersWidth, Height), ForeColor, Flags Or TextFormatFlags.HorizontalCenter)
                End If
                For Each C As GridEXColumn In mOwner.RootTable.Columns
                    If C.mInner Is Nothing OrElse Not C.Visible OrElse C.AggregateFunction = AggregateFunction.None Then Continue For
                    Dim R As Rectangle = G.GetColumnDisplayRectangle(C.mInner.Index, False)
                    If R.Width <= 0 Then Continue For
                    R = New Rectangle(R.X, 0, R.Width, Height)
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, R.X, R.Y, R.Width - 1, R.Height - 1)
                    TextRenderer.DrawText(e.Graphics, T.Cells(C).Text, B, Rectangle.Inflate(R, -3, 0), ForeColor, Flags Or TextFormatFlags.HorizontalCenter)
                Next
                B.Dispose()
            End Sub
        End Class

#End Region

    End Class

    Public Delegate Sub EditingCellEventHandler(ByVal sender As Object, ByVal e As EditingCellEventArgs)
    Public Delegate Sub UpdatingCellEventHandler(ByVal sender As Object, ByVal e As UpdatingCellEventArgs)
    Public Delegate Sub CurrentCellChangingEventHandler(ByVal sender As Object, ByVal e As CurrentCellChangingEventArgs)
    Public Delegate Sub ColumnActionEventHandler(ByVal sender As Object, ByVal e As ColumnActionEventArgs)
    Public Delegate Sub RowLoadEventHandler(ByVal sender As Object, ByVal e As RowLoadEventArgs)

End Namespace
