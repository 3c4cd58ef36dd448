' The filter of a report grid: the rows whose chosen column holds the typed text stay in the grid.
Public Class FrmSearchCreatorGridEx
    Inherits Form

    Private WithEvents CmbColumn As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
    Private WithEvents TxtValue As New TextBox With {.Dock = DockStyle.Top}
    Private WithEvents BtnFilter As New Button With {.Text = "اعمال فیلتر", .Dock = DockStyle.Bottom}
    Private Table As DataTable
    Private View As DataView

    Public Sub New()
        Me.Text = "فیلتر گزارش"
        Me.RightToLeft = RightToLeft.Yes
        Me.ClientSize = New Size(280, 90)
        Me.Controls.Add(TxtValue)
        Me.Controls.Add(CmbColumn)
        Me.Controls.Add(BtnFilter)
    End Sub

    ' The grid is the report's grid (DataSource a DataSet with DataMember, a DataTable or a DataView); the view it shows is filtered.
    Public Overloads Function ShowDialog(ByVal Grid As Object, ByVal Owner As IWin32Window) As DialogResult
        Dim Source As Object = Grid.DataSource
        If TypeOf Source Is DataSet Then Source = If(CStr(Grid.DataMember) = "", Source.Tables(0), Source.Tables(CStr(Grid.DataMember)))
        If TypeOf Source Is DataTable Then Source = CType(Source, DataTable).DefaultView
        View = TryCast(Source, DataView)
        If View Is Nothing Then Return DialogResult.Cancel
        Table = View.Table
        CmbColumn.Items.Clear()
        For Each Col As DataColumn In Table.Columns
            CmbColumn.Items.Add(Col.ColumnName)
        Next
        If CmbColumn.Items.Count > 0 Then CmbColumn.SelectedIndex = 0
        Return MyBase.ShowDialog(Owner)
    End Function

    Private Sub BtnFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnFilter.Click
        Dim Value As String = Replace(Trim(TxtValue.Text), "'", "''")
        If Value = "" Then
            View.RowFilter = ""
        Else
            View.RowFilter = "Convert([" & CmbColumn.Text & "], 'System.String') Like '%" & Value & "%'"
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
