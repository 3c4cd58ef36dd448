Imports Janus.Windows.GridEX

''' <summary>
''' Sets the columns of a report grid: which are shown (ShowColumnList) and their captions and
''' widths (ShowColumnSet). The changes go to Grid's columns on OK; the caller keeps them for the
''' form ParentFormName.
''' </summary>
Public Class FrmGridDialog

    Public ParentFormName As String = ""
    ''' <summary>
    ''' False hides the visibility column, and BtnAccept_Click then leaves Col.Visible untouched.
    ''' </summary>
    Public ShowColumnList As Boolean = True
    ''' <summary>
    ''' False makes captions read-only, hides widths, and skips writing both back.
    ''' </summary>
    Public ShowColumnSet As Boolean = True
    Public Grid As GridEX

    Private Sub FrmGridDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ColVisible.Visible = ShowColumnList
        ColCaption.ReadOnly = Not ShowColumnSet
        ColWidth.Visible = ShowColumnSet
        DGColumns.Rows.Clear()
        If Grid Is Nothing Then Exit Sub
        For Each Col As GridEXColumn In Grid.RootTable.Columns
            Dim i As Integer = DGColumns.Rows.Add(Col.Key, Col.Visible, Col.Caption, Col.Width)
            ' The row keeps the GridEXColumn itself, so BtnAccept_Click writes to the grid's own
            ' column objects.
            DGColumns.Rows(i).Tag = Col
        Next
    End Sub

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        ' Commits the cell being edited, so its typed value is read in the loop.
        DGColumns.EndEdit()
        For Each Row As DataGridViewRow In DGColumns.Rows
            Dim Col As GridEXColumn = TryCast(Row.Tag, GridEXColumn)
            If Col Is Nothing Then Continue For
            ' An empty check cell counts as hidden.
            If ShowColumnList Then Col.Visible = CBool(If(Row.Cells(ColVisible.Index).Value, False))
            If ShowColumnSet Then
                Col.Caption = CStr(If(Row.Cells(ColCaption.Index).Value, ""))
                Dim W As Integer
                ' A width must parse to an integer above 0. "0" or "abc" shows an error, focuses
                ' that cell and keeps the dialog open. Rows before it have already been written to
                ' Grid.
                If Integer.TryParse(CStr(If(Row.Cells(ColWidth.Index).Value, "")), W) AndAlso W > 0 Then
                    Col.Width = W
                Else
                    DialogDescription.Show.ErrorMsgBox("", False, "عرض ستون " & Col.Key & " را به طور صحيح وارد كنيد.")
                    DGColumns.CurrentCell = Row.Cells(ColWidth.Index)
                    Exit Sub
                End If
            End If
        Next
        DialogResult = DialogResult.OK
    End Sub
End Class
