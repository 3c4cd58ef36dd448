<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeActiveYear
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.LVSal = New System.Windows.Forms.ListView()
        Me.ColSal = New System.Windows.Forms.ColumnHeader()
        Me.ColStart = New System.Windows.Forms.ColumnHeader()
        Me.ColEnd = New System.Windows.Forms.ColumnHeader()
        Me.BtnAccept = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCurrent
        '
        Me.lblCurrent.Location = New System.Drawing.Point(12, 9)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(360, 20)
        Me.lblCurrent.TabIndex = 0
        Me.lblCurrent.Text = "سال مالي جاري :"
        '
        'LVSal
        '
        Me.LVSal.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColSal, Me.ColStart, Me.ColEnd})
        Me.LVSal.FullRowSelect = True
        Me.LVSal.GridLines = True
        Me.LVSal.HideSelection = False
        Me.LVSal.Location = New System.Drawing.Point(12, 32)
        Me.LVSal.MultiSelect = False
        Me.LVSal.Name = "LVSal"
        Me.LVSal.RightToLeftLayout = True
        Me.LVSal.Size = New System.Drawing.Size(360, 180)
        Me.LVSal.TabIndex = 1
        Me.LVSal.UseCompatibleStateImageBehavior = False
        Me.LVSal.View = System.Windows.Forms.View.Details
        '
        'ColSal
        '
        Me.ColSal.Text = "سال مالي"
        Me.ColSal.Width = 100
        '
        'ColStart
        '
        Me.ColStart.Text = "از تاريخ"
        Me.ColStart.Width = 120
        '
        'ColEnd
        '
        Me.ColEnd.Text = "تا تاريخ"
        Me.ColEnd.Width = 120
        '
        'BtnAccept
        '
        Me.BtnAccept.Location = New System.Drawing.Point(12, 220)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(90, 26)
        Me.BtnAccept.TabIndex = 2
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(108, 220)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(90, 26)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'frmChangeActiveYear
        '
        Me.AcceptButton = Me.BtnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(384, 258)
        Me.Controls.Add(Me.lblCurrent)
        Me.Controls.Add(Me.LVSal)
        Me.Controls.Add(Me.BtnAccept)
        Me.Controls.Add(Me.BtnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeActiveYear"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تغيير سال مالي"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents LVSal As System.Windows.Forms.ListView
    Friend WithEvents ColSal As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColStart As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
