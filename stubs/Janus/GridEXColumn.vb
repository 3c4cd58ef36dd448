' Stand-in for Janus Systems' Janus.Windows.GridEX (GridEX grid control): the table of a grid, its columns
' and their collection. A column keeps its settings and shows them on the DataGridView column behind it.
Imports System.ComponentModel

Namespace Janus.Windows.GridEX

    Public Class GridEXTable
        Private mGrid As GridEX
        Private mColumns As GridEXColumnCollection

        Friend Sub New(ByVal Grid As GridEX)
            mGrid = Grid
            mColumns = New GridEXColumnCollection(Me)
        End Sub

        Friend ReadOnly Property GridEX() As GridEX
            Get
                Return mGrid
            End Get
        End Property

        Public ReadOnly Property Columns() As GridEXColumnCollection
            Get
                Return mColumns
            End Get
        End Property
    End Class

    Public Class GridEXColumnCollection
        Implements IEnumerable

        Private mTable As GridEXTable
        Private mList As New List(Of GridEXColumn)

        Friend Sub New(ByVal Table As GridEXTable)
            mTable = Table
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As GridEXColumn
            Get
                Return mList(Index)
            End Get
        End Property

        ''' <summary>The column whose Key (or else DataMember) is Key; Nothing when there is none.</summary>
        Default Public ReadOnly Property Item(ByVal Key As String) As GridEXColumn
            Get
                For Each C As GridEXColumn In mList
                    If String.Compare(C.Key, Key, True) = 0 Then Return C
                Next
                For Each C As GridEXColumn In mList
                    If String.Compare(C.DataMember, Key, True) = 0 Then Return C
                Next
                Return Nothing
            End Get
        End Property

        Friend Sub AddWithoutBuild(ByVal Column As GridEXColumn)
            mList.Add(Column)
        End Sub

        Friend Sub Clear()
            mList.Clear()
            If mTable IsNot Nothing AndAlso mTable.GridEX IsNot Nothing Then mTable.GridEX.BuildInnerColumns()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class GridEXColumn
        Friend mTable As GridEXTable
        Friend mInner As DataGridViewColumn

        Private mKey As String = ""
        Private mDataMember As String = ""
        Private mCaption As String = ""
        Private mWidth As Integer = 100
        Private mVisible As Boolean = True
        Private mFormatString As String = ""
        Private mTotalFormatString As String = ""
        Private mAggregate As AggregateFunction = AggregateFunction.None
        Private mHeaderAlignment As TextAlignment = TextAlignment.Empty
        Private mBoundImageSize As Size = Size.Empty
        Private mType As Type = GetType(String)
        Private mPosition As Integer = -1

        Friend Sub New(ByVal Key As String)
            mKey = Key
            mDataMember = Key
            mCaption = Key
        End Sub

        Public Property Key() As String
            Get
                Return mKey
            End Get
            Set(ByVal value As String)
                mKey = value
                If mInner IsNot Nothing Then mInner.Name = value
            End Set
        End Property

        ''' <summary>The name of the bound field whose values the column shows.</summary>
        Public Property DataMember() As String
            Get
                Return mDataMember
            End Get
            Set(ByVal value As String)
                mDataMember = value
                If mInner IsNot Nothing Then mInner.DataPropertyName = value
            End Set
        End Property

        Public Property Caption() As String
            Get
                Return mCaption
            End Get
            Set(ByVal value As String)
                mCaption = value
                If mInner IsNot Nothing Then mInner.HeaderText = value
            End Set
        End Property

        Public Property Width() As Integer
            Get
                If mInner IsNot Nothing Then mWidth = mInner.Width
                Return mWidth
            End Get
            Set(ByVal value As Integer)
                mWidth = Math.Max(value, 2)
                If mInner IsNot Nothing Then mInner.Width = mWidth
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                If mInner IsNot Nothing Then mInner.Visible = value
                RefreshTotals()
            End Set
        End Property

        ''' <summary>The display order among the columns (DisplayIndex of the column behind it).</summary>
        Public Property Position() As Integer
            Get
                If mInner IsNot Nothing Then Return mInner.DisplayIndex
                Return mPosition
            End Get
            Set(ByVal value As Integer)
                mPosition = value
                If mInner IsNot Nothing AndAlso value >= 0 AndAlso mInner.DataGridView IsNot Nothing AndAlso value < mInner.DataGridView.Columns.Count Then mInner.DisplayIndex = value
            End Set
        End Property

        ''' <summary>A .NET format string applied to the cell values (e.g. "#,##0").</summary>
        Public Property FormatString() As String
            Get
                Return mFormatString
            End Get
            Set(ByVal value As String)
                mFormatString = value
                If mInner IsNot Nothing Then mInner.DefaultCellStyle.Format = value
            End Set
        End Property

        Public Property TotalFormatString() As String
            Get
                Return mTotalFormatString
            End Get
            Set(ByVal value As String)
                mTotalFormatString = value
                RefreshTotals()
            End Set
        End Property

        ''' <summary>What the total row shows under this column.</summary>
        Public Property AggregateFunction() As AggregateFunction
            Get
                Return mAggregate
            End Get
            Set(ByVal value As AggregateFunction)
                mAggregate = value
                RefreshTotals()
            End Set
        End Property

        Public Property HeaderAlignment() As TextAlignment
            Get
                Return mHeaderAlignment
            End Get
            Set(ByVal value As TextAlignment)
                mHeaderAlignment = value
                If mInner IsNot Nothing Then mInner.HeaderCell.Style.Alignment = ToCellAlignment(value)
            End Set
        End Property

        ''' <summary>The size an image column draws its pictures at; the rows grow to its height.</summary>
        Public Property BoundImageSize() As Size
            Get
                Return mBoundImageSize
            End Get
            Set(ByVal value As Size)
                mBoundImageSize = value
                ApplyImageSize()
            End Set
        End Property

        ''' <summary>The data type of the bound field.</summary>
        Public Property Type() As Type
            Get
                Return mType
            End Get
            Set(ByVal value As Type)
                mType = value
            End Set
        End Property


        Friend ReadOnly Property IsImage() As Boolean
            Get
                Return mType Is GetType(Byte()) OrElse GetType(Image).IsAssignableFrom(mType)
            End Get
        End Property

        Friend Sub ApplyImageSize()
            If mInner Is Nothing OrElse mBoundImageSize.IsEmpty Then Return
            If mBoundImageSize.Width > mInner.Width Then mInner.Width = mBoundImageSize.Width
            Dim G As DataGridView = mInner.DataGridView
            If G IsNot Nothing AndAlso G.RowTemplate.Height < mBoundImageSize.Height Then
                G.RowTemplate.Height = mBoundImageSize.Height
                For Each R As DataGridViewRow In G.Rows
                    R.Height = mBoundImageSize.Height
                Next
            End If
        End Sub

        ''' <summary>The cell value shown as text with this column's format.</summary>
        Friend Function FormatValue(ByVal Value As Object, ByVal Format As String) As String
            If Value Is Nothing OrElse Value Is DBNull.Value Then Return ""
            If Format <> "" AndAlso TypeOf Value Is IFormattable Then
                Return CType(Value, IFormattable).ToString(Format, Nothing)
            End If
            Return Value.ToString()
        End Function

        Friend Shared Function ToCellAlignment(ByVal Value As TextAlignment) As DataGridViewContentAlignment
            Select Case Value
                Case TextAlignment.Near
                    Return DataGridViewContentAlignment.MiddleLeft
                Case TextAlignment.Center
                    Return DataGridViewContentAlignment.MiddleCenter
                Case TextAlignment.Far
                    Return DataGridViewContentAlignment.MiddleRight
                Case Else
                    Return DataGridViewContentAlignment.NotSet
            End Select
        End Function

        Private Sub RefreshTotals()
            If mTable IsNot Nothing AndAlso mTable.GridEX IsNot Nothing Then mTable.GridEX.RefreshTotals()
        End Sub
    End Class

End Namespace
