<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReportSelectData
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
        Me.ChkColumns = New System.Windows.Forms.CheckedListBox
        Me.RdbAll = New System.Windows.Forms.RadioButton
        Me.RdbSelected = New System.Windows.Forms.RadioButton
        Me.BtnShow = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ChkColumns
        '
        Me.ChkColumns.CheckOnClick = True
        Me.ChkColumns.Location = New System.Drawing.Point(12, 12)
        Me.ChkColumns.Name = "ChkColumns"
        Me.ChkColumns.Size = New System.Drawing.Size(268, 214)
        Me.ChkColumns.TabIndex = 0
        '
        'RdbAll
        '
        Me.RdbAll.Checked = True
        Me.RdbAll.Location = New System.Drawing.Point(150, 232)
        Me.RdbAll.Name = "RdbAll"
        Me.RdbAll.Size = New System.Drawing.Size(130, 24)
        Me.RdbAll.TabIndex = 1
        Me.RdbAll.Text = "همه ردیف ها"
        '
        'RdbSelected
        '
        Me.RdbSelected.Location = New System.Drawing.Point(12, 232)
        Me.RdbSelected.Name = "RdbSelected"
        Me.RdbSelected.Size = New System.Drawing.Size(130, 24)
        Me.RdbSelected.TabIndex = 2
        Me.RdbSelected.Text = "ردیف های انتخاب شده"
        '
        'BtnShow
        '
        Me.BtnShow.Location = New System.Drawing.Point(180, 264)
        Me.BtnShow.Name = "BtnShow"
        Me.BtnShow.Size = New System.Drawing.Size(100, 28)
        Me.BtnShow.TabIndex = 3
        Me.BtnShow.Text = "نمایش گزارش"
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(12, 264)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(100, 28)
        Me.BtnCancel.TabIndex = 4
        Me.BtnCancel.Text = "انصراف"
        '
        'FrmReportSelectData
        '
        Me.ClientSize = New System.Drawing.Size(292, 304)
        Me.Controls.Add(Me.ChkColumns)
        Me.Controls.Add(Me.RdbAll)
        Me.Controls.Add(Me.RdbSelected)
        Me.Controls.Add(Me.BtnShow)
        Me.Controls.Add(Me.BtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmReportSelectData"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ChkColumns As System.Windows.Forms.CheckedListBox
    Friend WithEvents RdbAll As System.Windows.Forms.RadioButton
    Friend WithEvents RdbSelected As System.Windows.Forms.RadioButton
    Friend WithEvents BtnShow As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
