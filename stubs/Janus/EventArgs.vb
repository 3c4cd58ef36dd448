' Stand-in for Janus Systems' Janus.Windows.GridEX (GridEX grid control): the arguments of the grid's events.
Imports System.ComponentModel

Namespace Janus.Windows.GridEX

    ''' <summary>A cell is about to enter edit mode; Cancel keeps it read-only.</summary>
    Public Class EditingCellEventArgs
        Inherits CancelEventArgs
        Public Sub New(ByVal Column As GridEXColumn, ByVal Value As Object)
            Me.Column = Column
            Me.Value = Value
        End Sub
        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property Value As Object
    End Class

    ''' <summary>An edited value is about to be written to its cell; the handler may change Value or Cancel.</summary>
    Public Class UpdatingCellEventArgs
        Inherits CancelEventArgs
        Public Sub New(ByVal Column As GridEXColumn, ByVal InitialValue As Object, ByVal Value As Object)
            Me.Column = Column
            Me.InitialValue = InitialValue
            Me.Value = Value
        End Sub
        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property InitialValue As Object
        Public Property Value As Object
    End Class

    ''' <summary>The current cell is about to move to Column of Row; Cancel keeps it where it is.</summary>
    Public Class CurrentCellChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(ByVal Row As GridEXRow, ByVal Column As GridEXColumn)
            Me.Row = Row
            Me.Column = Column
        End Sub
        Public ReadOnly Property Row As GridEXRow
        Public ReadOnly Property Column As GridEXColumn
    End Class

    Public Class ColumnActionEventArgs
        Inherits EventArgs
        Public Sub New(ByVal Column As GridEXColumn)
            Me.Column = Column
        End Sub
        Public ReadOnly Property Column As GridEXColumn
    End Class

    ''' <summary>A row (a record or the total row) is being formatted for display.</summary>
    Public Class RowLoadEventArgs
        Inherits EventArgs
        Public Sub New(ByVal Row As GridEXRow)
            Me.Row = Row
        End Sub
        Public ReadOnly Property Row As GridEXRow
    End Class

End Namespace
