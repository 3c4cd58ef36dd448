' Stand-in for Janus Systems' Janus.Windows.GridEX (GridEX grid control): a row of the grid and its cells.
' A record row reads and writes the bound DataRowView; the total row holds the column totals.
Namespace Janus.Windows.GridEX

    Public Class GridEXRow
        Private mGrid As GridEX
        Private mIndex As Integer
        Private mRowType As RowType
        Private mCells As GridEXCellCollection
        Friend mTotals As Dictionary(Of GridEXColumn, Object)

        Friend Sub New(ByVal Grid As GridEX, ByVal Index As Integer, ByVal RowType As RowType)
            mGrid = Grid
            mIndex = Index
            mRowType = RowType
            mCells = New GridEXCellCollection(Me)
        End Sub

        Friend ReadOnly Property GridEX() As GridEX
            Get
                Return mGrid
            End Get
        End Property

        Public ReadOnly Property RowType() As RowType
            Get
                Return mRowType
            End Get
        End Property

        ''' <summary>The row's place among the grid's rows (-1 for the total row).</summary>
        Friend ReadOnly Property RowIndex() As Integer
            Get
                Return mIndex
            End Get
        End Property

        ''' <summary>The bound item (a DataRowView for a DataTable source).</summary>
        Friend ReadOnly Property DataRow() As Object
            Get
                If mRowType = RowType.TotalRow Then Return Nothing
                Return mGrid.InnerGrid.Rows(mIndex).DataBoundItem
            End Get
        End Property

        Public ReadOnly Property Cells() As GridEXCellCollection
            Get
                Return mCells
            End Get
        End Property

        Public Sub BeginEdit()
            Dim V As DataRowView = TryCast(DataRow, DataRowView)
            If V IsNot Nothing Then V.BeginEdit()
        End Sub

        Public Sub EndEdit()
            Dim V As DataRowView = TryCast(DataRow, DataRowView)
            If V IsNot Nothing Then V.EndEdit()
            If mRowType <> RowType.TotalRow AndAlso mIndex < mGrid.InnerGrid.Rows.Count Then mGrid.InnerGrid.InvalidateRow(mIndex)
            mGrid.RefreshTotals()
        End Sub


    End Class

    Public Class GridEXCellCollection
        Private mRow As GridEXRow

        Friend Sub New(ByVal Row As GridEXRow)
            mRow = Row
        End Sub

        Default Public ReadOnly Property Item(ByVal Key As String) As GridEXCell
            Get
                Dim C As GridEXColumn = mRow.GridEX.RootTable.Columns(Key)
                If C Is Nothing Then Throw New ArgumentException("ستون " & Key & " در گريد وجود ندارد .")
                Return New GridEXCell(mRow, C)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As GridEXCell
            Get
                Return New GridEXCell(mRow, mRow.GridEX.RootTable.Columns(Index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Column As GridEXColumn) As GridEXCell
            Get
                Return New GridEXCell(mRow, Column)
            End Get
        End Property
    End Class

    Public Class GridEXCell
        Private mRow As GridEXRow
        Private mColumn As GridEXColumn

        Friend Sub New(ByVal Row As GridEXRow, ByVal Column As GridEXColumn)
            mRow = Row
            mColumn = Column
        End Sub

        Public Property Value() As Object
            Get
                If mRow.RowType = RowType.TotalRow Then
                    Dim V As Object = Nothing
                    If mRow.mTotals IsNot Nothing AndAlso mRow.mTotals.TryGetValue(mColumn, V) Then Return V
                    Return Nothing
                End If
                Dim D As DataRowView = TryCast(mRow.DataRow, DataRowView)
                If D IsNot Nothing Then Return D.Item(mColumn.DataMember)
                Dim Item As Object = mRow.DataRow
                If Item Is Nothing Then Return Nothing
                Dim P As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(Item).Find(mColumn.DataMember, True)
                If P Is Nothing Then Return Nothing
                Return P.GetValue(Item)
            End Get
            Set(ByVal value As Object)
                If mRow.RowType = RowType.TotalRow Then
                    If mRow.mTotals IsNot Nothing Then mRow.mTotals(mColumn) = value
                    Return
                End If
                If value Is Nothing Then value = DBNull.Value
                Dim D As DataRowView = TryCast(mRow.DataRow, DataRowView)
                If D IsNot Nothing Then
                    D.Item(mColumn.DataMember) = value
                Else
                    Dim Item As Object = mRow.DataRow
                    Dim P As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(Item).Find(mColumn.DataMember, True)
                    If P IsNot Nothing Then P.SetValue(Item, value)
                End If
            End Set
        End Property

        ''' <summary>The value as the grid shows it (with the column's format).</summary>
        Public ReadOnly Property Text() As String
            Get
                If mRow.RowType = RowType.TotalRow Then
                    Return mColumn.FormatValue(Value, IIf(mColumn.TotalFormatString <> "", mColumn.TotalFormatString, mColumn.FormatString))
                End If
                Return mColumn.FormatValue(Value, mColumn.FormatString)
            End Get
        End Property
    End Class

End Namespace
