Imports System.ComponentModel
Imports System.Reflection
Imports Janus.Windows.GridEX

''' <summary>
''' The project's grid: a Janus GridEX that hands its checks and formulas to the form that holds it.
''' ParentObject is that form; where it has them, the grid calls its Public functions
''' ValidationDataWhenOneCellBeginEdit(e), ValidationDataWhenOneCellFormFocused(e),
''' ValidationDataWhenOneCellEndEdit(e), ValidationDataWhenRowWantToAdd(row),
''' ValidationDataWhenRowEndChanging(row, ShowErrorMessage) (each True when the action may go on;
''' False cancels it), OperationWhenRowAdded(sender, e) after a new row, and
''' ManageRowFormulaCreator_Record(row) / ManageRowFormulaCreator_TotalRow(row) to work out a
''' changed record's and the total row's formula cells.
''' </summary>
Public Class WinGridEX
    Inherits Janus.Windows.GridEX.GridEX

    Private mParentObject As Object = Nothing

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IContainer)
        MyClass.New()
        If Container IsNot Nothing Then Container.Add(Me)
    End Sub

    ''' <summary>The form whose functions check and complete the grid's edits (Nothing: no checks).</summary>
    <Browsable(False), DefaultValue(CType(Nothing, Object))> _
    Public Property ParentObject() As Object
        Get
            Return mParentObject
        End Get
        Set(ByVal value As Object)
            mParentObject = value
        End Set
    End Property

    ''' <summary>Calls the parent's Public method Name; Found is False when it has none.</summary>
    Private Function CallParent(ByVal Name As String, ByRef Found As Boolean, ByVal ParamArray Args() As Object) As Object
        Found = False
        If mParentObject Is Nothing Then Return Nothing
        For Each M As MethodInfo In mParentObject.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance)
            If M.Name <> Name Then Continue For
            Dim Params As ParameterInfo() = M.GetParameters()
            If Params.Length < Args.Length Then Continue For
            Dim CallArgs(Params.Length - 1) As Object
            Dim Fits As Boolean = True
            For i As Integer = 0 To Params.Length - 1
                If i < Args.Length Then
                    CallArgs(i) = Args(i)
                ElseIf Params(i).IsOptional Then
                    CallArgs(i) = Params(i).DefaultValue
                Else
                    Fits = False
                End If
            Next
            If Not Fits Then Continue For
            Found = True
            Try
                Return M.Invoke(mParentObject, CallArgs)
            Catch ex As TargetInvocationException
                Throw ex.InnerException
            End Try
        Next
        Return Nothing
    End Function

    ''' <summary>The parent's answer to a check: False only when it has the function and it said False.</summary>
    Private Function ParentAllows(ByVal Name As String, ByVal ParamArray Args() As Object) As Boolean
        Dim Found As Boolean
        Dim Answer As Object = CallParent(Name, Found, Args)
        If Not Found Then Return True
        Return Answer IsNot Nothing AndAlso CBool(Answer)
    End Function

    Private Sub WinGridEX_EditingCell(ByVal sender As Object, ByVal e As EditingCellEventArgs) Handles Me.EditingCell
        If Not ParentAllows("ValidationDataWhenOneCellBeginEdit", e) Then e.Cancel = True
    End Sub

    Private Sub WinGridEX_CurrentCellChanging(ByVal sender As Object, ByVal e As CurrentCellChangingEventArgs) Handles Me.CurrentCellChanging
        If Not ParentAllows("ValidationDataWhenOneCellFormFocused", e) Then e.Cancel = True
    End Sub

    Private Sub WinGridEX_UpdatingCell(ByVal sender As Object, ByVal e As UpdatingCellEventArgs) Handles Me.UpdatingCell
        If Not ParentAllows("ValidationDataWhenOneCellEndEdit", e) Then e.Cancel = True
    End Sub

    Private Sub WinGridEX_AddingRecord(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.AddingRecord
        If Not ParentAllows("ValidationDataWhenRowWantToAdd", CurrentRow) Then e.Cancel = True
    End Sub

    Private Sub WinGridEX_UpdatingRecord(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.UpdatingRecord
        If Not ParentAllows("ValidationDataWhenRowEndChanging", CurrentRow, True) Then e.Cancel = True
    End Sub

    Private Sub WinGridEX_RecordAdded(ByVal sender As Object, ByVal e As EventArgs) Handles Me.RecordAdded
        CallParent("OperationWhenRowAdded", Nothing, sender, e)
    End Sub

    Private Sub WinGridEX_CellUpdated(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles Me.CellUpdated
        Dim Row As GridEXRow = CurrentRow
        If Row IsNot Nothing AndAlso Row.RowType = RowType.Record Then CallParent("ManageRowFormulaCreator_Record", Nothing, Row)
    End Sub

    Private Sub WinGridEX_FormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles Me.FormattingRow
        If e.Row IsNot Nothing AndAlso e.Row.RowType = RowType.TotalRow Then CallParent("ManageRowFormulaCreator_TotalRow", Nothing, e.Row)
    End Sub

End Class
