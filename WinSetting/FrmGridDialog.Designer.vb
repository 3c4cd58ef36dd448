<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGridDialog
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
        Me.DGColumns = New System.Windows.Forms.DataGridView()
        Me.ColKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColVisible = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColCaption = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColWidth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtnAccept = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        CType(Me.DGColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGColumns
        '
        Me.DGColumns.AllowUserToAddRows = False
        Me.DGColumns.AllowUserToDeleteRows = False
        Me.DGColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColKey, Me.ColVisible, Me.ColCaption, Me.ColWidth})
        Me.DGColumns.Location = New System.Drawing.Point(12, 12)
        Me.DGColumns.Name = "DGColumns"
        Me.DGColumns.RowHeadersVisible = False
        Me.DGColumns.Size = New System.Drawing.Size(420, 300)
        Me.DGColumns.TabIndex = 0
        '
        'ColKey
        '
        Me.ColKey.HeaderText = "ستون"
        Me.ColKey.Name = "ColKey"
        Me.ColKey.ReadOnly = True
        Me.ColKey.Width = 110
        '
        'ColVisible
        '
        Me.ColVisible.HeaderText = "نمايش"
        Me.ColVisible.Name = "ColVisible"
        Me.ColVisible.Width = 50
        '
        'ColCaption
        '
        Me.ColCaption.HeaderText = "عنوان"
        Me.ColCaption.Name = "ColCaption"
        Me.ColCaption.Width = 170
        '
        'ColWidth
        '
        Me.ColWidth.HeaderText = "عرض"
        Me.ColWidth.Name = "ColWidth"
        Me.ColWidth.Width = 60
        '
        'BtnAccept
        '
        Me.BtnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAccept.Location = New System.Drawing.Point(12, 320)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(90, 26)
        Me.BtnAccept.TabIndex = 1
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(108, 320)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(90, 26)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'FrmGridDialog
        '
        Me.AcceptButton = Me.BtnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(444, 358)
        Me.Controls.Add(Me.DGColumns)
        Me.Controls.Add(Me.BtnAccept)
        Me.Controls.Add(Me.BtnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MinimizeBox = False
        Me.Name = "FrmGridDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تنظيم ستون هاي جدول"
        CType(Me.DGColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGColumns As System.Windows.Forms.DataGridView
    Friend WithEvents ColKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColVisible As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColCaption As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColWidth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
