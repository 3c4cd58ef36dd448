<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmQuickSearchByName
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtSearch = New System.Windows.Forms.TextBox
        Me.CmbColumn = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'TxtSearch
        '
        Me.TxtSearch.Location = New System.Drawing.Point(12, 12)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(200, 21)
        Me.TxtSearch.TabIndex = 0
        '
        'CmbColumn
        '
        Me.CmbColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbColumn.Location = New System.Drawing.Point(218, 12)
        Me.CmbColumn.Name = "CmbColumn"
        Me.CmbColumn.Size = New System.Drawing.Size(130, 21)
        Me.CmbColumn.TabIndex = 1
        '
        'FrmQuickSearchByName
        '
        Me.ClientSize = New System.Drawing.Size(360, 45)
        Me.Controls.Add(Me.TxtSearch)
        Me.Controls.Add(Me.CmbColumn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmQuickSearchByName"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TxtSearch As System.Windows.Forms.TextBox
    Friend WithEvents CmbColumn As System.Windows.Forms.ComboBox
End Class
