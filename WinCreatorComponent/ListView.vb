Imports System.ComponentModel

''' <summary>
''' Holds the project's list control. The list stands in a module so that WinCreatorComponent.ListView
''' (a module's members are found through its namespace) names it, while a file that imports both
''' System.Windows.Forms and WinCreatorComponent still reads a plain ListView as the WinForms one
''' instead of finding two.
''' </summary>
Public Module CssComponent

    ''' <summary>
    ''' The project's list: a ListView (the forms fill it in Details view, one row per record with the
    ''' record in the item's Tag) that sorts its rows by a column when the user clicks the column's
    ''' header and AllowSorting is on; a second click on the same column reverses the order. Numbers
    ''' (also with thousands separators) sort by value, other text (Shamsi dates yyyy/MM/dd too) as text.
    ''' </summary>
    Public Class ListView
        Inherits System.Windows.Forms.ListView

        Private mAllowSorting As Boolean = False
        Private SortColumn As Integer = -1
        Private SortAscending As Boolean = True

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyClass.New()
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        <DefaultValue(False)> _
        Public Property AllowSorting() As Boolean
            Get
                Return mAllowSorting
            End Get
            Set(ByVal value As Boolean)
                mAllowSorting = value
            End Set
        End Property

        Protected Overrides Sub OnColumnClick(ByVal e As ColumnClickEventArgs)
            MyBase.OnColumnClick(e)
            If Not mAllowSorting Then Return
            If e.Column = SortColumn Then
                SortAscending = Not SortAscending
            Else
                SortColumn = e.Column
                SortAscending = True
            End If
            ' The comparer sorts once and is then removed, so rows that the forms add later keep their place.
            Me.ListViewItemSorter = New ItemComparer(SortColumn, SortAscending)
            Me.Sort()
            Me.ListViewItemSorter = Nothing
        End Sub

        Private Class ItemComparer
            Implements IComparer

            Private ReadOnly Column As Integer
            Private ReadOnly Ascending As Boolean

            Public Sub New(ByVal Column As Integer, ByVal Ascending As Boolean)
                Me.Column = Column
                Me.Ascending = Ascending
            End Sub

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
                Dim Result As Integer = CompareText(CellText(CType(x, ListViewItem)), CellText(CType(y, ListViewItem)))
                Return If(Ascending, Result, -Result)
            End Function

            Private Function CellText(ByVal Item As ListViewItem) As String
                If Item Is Nothing OrElse Column >= Item.SubItems.Count Then Return ""
                Return Item.SubItems(Column).Text
            End Function

            Private Shared Function CompareText(ByVal A As String, ByVal B As String) As Integer
                Dim NA, NB As Decimal
                If ToNumber(A, NA) AndAlso ToNumber(B, NB) Then Return NA.CompareTo(NB)
                Return String.Compare(A, B, StringComparison.CurrentCulture)
            End Function

            Private Shared Function ToNumber(ByVal Text As String, ByRef Value As Decimal) As Boolean
                If String.IsNullOrEmpty(Text) Then Return False
                Return Decimal.TryParse(Text.Replace(",", "").Trim(), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, Value)
            End Function
        End Class

    End Class

End Module
