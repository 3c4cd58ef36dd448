Namespace ProjectSecurity.UserPermissions.Business
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class FrmManageDesignReport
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
            Me.lblDesc1 = New System.Windows.Forms.Label()
            Me.txtDesc1 = New System.Windows.Forms.TextBox()
            Me.lblDesc2 = New System.Windows.Forms.Label()
            Me.txtDesc2 = New System.Windows.Forms.TextBox()
            Me.lblColumns = New System.Windows.Forms.Label()
            Me.ChkLstColumns = New System.Windows.Forms.CheckedListBox()
            Me.BtnUp = New System.Windows.Forms.Button()
            Me.BtnDown = New System.Windows.Forms.Button()
            Me.ChkSum = New System.Windows.Forms.CheckBox()
            Me.ChkLandscape = New System.Windows.Forms.CheckBox()
            Me.BtnPreview = New System.Windows.Forms.Button()
            Me.BtnPrint = New System.Windows.Forms.Button()
            Me.BtnSave = New System.Windows.Forms.Button()
            Me.BtnClose = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            '
            'lblDesc1
            '
            Me.lblDesc1.AutoSize = True
            Me.lblDesc1.Location = New System.Drawing.Point(12, 15)
            Me.lblDesc1.Name = "lblDesc1"
            Me.lblDesc1.Text = "عنوان گزارش :"
            '
            'txtDesc1
            '
            Me.txtDesc1.Location = New System.Drawing.Point(110, 12)
            Me.txtDesc1.Name = "txtDesc1"
            Me.txtDesc1.Size = New System.Drawing.Size(330, 21)
            Me.txtDesc1.TabIndex = 0
            '
            'lblDesc2
            '
            Me.lblDesc2.AutoSize = True
            Me.lblDesc2.Location = New System.Drawing.Point(12, 42)
            Me.lblDesc2.Name = "lblDesc2"
            Me.lblDesc2.Text = "توضيحات :"
            '
            'txtDesc2
            '
            Me.txtDesc2.Location = New System.Drawing.Point(110, 39)
            Me.txtDesc2.Name = "txtDesc2"
            Me.txtDesc2.Size = New System.Drawing.Size(330, 21)
            Me.txtDesc2.TabIndex = 1
            '
            'lblColumns
            '
            Me.lblColumns.AutoSize = True
            Me.lblColumns.Location = New System.Drawing.Point(12, 70)
            Me.lblColumns.Name = "lblColumns"
            Me.lblColumns.Text = "ستون هاي گزارش :"
            '
            'ChkLstColumns
            '
            Me.ChkLstColumns.CheckOnClick = True
            Me.ChkLstColumns.Location = New System.Drawing.Point(110, 70)
            Me.ChkLstColumns.Name = "ChkLstColumns"
            Me.ChkLstColumns.Size = New System.Drawing.Size(260, 196)
            Me.ChkLstColumns.TabIndex = 2
            '
            'BtnUp
            '
            Me.BtnUp.Location = New System.Drawing.Point(376, 70)
            Me.BtnUp.Name = "BtnUp"
            Me.BtnUp.Size = New System.Drawing.Size(64, 24)
            Me.BtnUp.TabIndex = 3
            Me.BtnUp.Text = "بالا"
            '
            'BtnDown
            '
            Me.BtnDown.Location = New System.Drawing.Point(376, 100)
            Me.BtnDown.Name = "BtnDown"
            Me.BtnDown.Size = New System.Drawing.Size(64, 24)
            Me.BtnDown.TabIndex = 4
            Me.BtnDown.Text = "پايين"
            '
            'ChkSum
            '
            Me.ChkSum.AutoSize = True
            Me.ChkSum.Location = New System.Drawing.Point(110, 274)
            Me.ChkSum.Name = "ChkSum"
            Me.ChkSum.TabIndex = 5
            Me.ChkSum.Text = "جمع ستون هاي عددي"
            '
            'ChkLandscape
            '
            Me.ChkLandscape.AutoSize = True
            Me.ChkLandscape.Location = New System.Drawing.Point(280, 274)
            Me.ChkLandscape.Name = "ChkLandscape"
            Me.ChkLandscape.TabIndex = 6
            Me.ChkLandscape.Text = "چاپ افقي"
            '
            'BtnPreview
            '
            Me.BtnPreview.Location = New System.Drawing.Point(12, 306)
            Me.BtnPreview.Name = "BtnPreview"
            Me.BtnPreview.Size = New System.Drawing.Size(100, 26)
            Me.BtnPreview.TabIndex = 7
            Me.BtnPreview.Text = "پيش نمايش چاپ"
            '
            'BtnPrint
            '
            Me.BtnPrint.Location = New System.Drawing.Point(118, 306)
            Me.BtnPrint.Name = "BtnPrint"
            Me.BtnPrint.Size = New System.Drawing.Size(100, 26)
            Me.BtnPrint.TabIndex = 8
            Me.BtnPrint.Text = "چاپ"
            '
            'BtnSave
            '
            Me.BtnSave.Location = New System.Drawing.Point(224, 306)
            Me.BtnSave.Name = "BtnSave"
            Me.BtnSave.Size = New System.Drawing.Size(100, 26)
            Me.BtnSave.TabIndex = 9
            Me.BtnSave.Text = "ذخيره طرح"
            '
            'BtnClose
            '
            Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.BtnClose.Location = New System.Drawing.Point(340, 306)
            Me.BtnClose.Name = "BtnClose"
            Me.BtnClose.Size = New System.Drawing.Size(100, 26)
            Me.BtnClose.TabIndex = 10
            Me.BtnClose.Text = "خروج"
            '
            'FrmManageDesignReport
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.BtnClose
            Me.ClientSize = New System.Drawing.Size(452, 344)
            Me.Controls.Add(Me.lblDesc1)
            Me.Controls.Add(Me.txtDesc1)
            Me.Controls.Add(Me.lblDesc2)
            Me.Controls.Add(Me.txtDesc2)
            Me.Controls.Add(Me.lblColumns)
            Me.Controls.Add(Me.ChkLstColumns)
            Me.Controls.Add(Me.BtnUp)
            Me.Controls.Add(Me.BtnDown)
            Me.Controls.Add(Me.ChkSum)
            Me.Controls.Add(Me.ChkLandscape)
            Me.Controls.Add(Me.BtnPreview)
            Me.Controls.Add(Me.BtnPrint)
            Me.Controls.Add(Me.BtnSave)
            Me.Controls.Add(Me.BtnClose)
            Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "FrmManageDesignReport"
            Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            Me.RightToLeftLayout = True
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "طراحي گزارش"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents lblDesc1 As System.Windows.Forms.Label
        Friend WithEvents txtDesc1 As System.Windows.Forms.TextBox
        Friend WithEvents lblDesc2 As System.Windows.Forms.Label
        Friend WithEvents txtDesc2 As System.Windows.Forms.TextBox
        Friend WithEvents lblColumns As System.Windows.Forms.Label
        Friend WithEvents ChkLstColumns As System.Windows.Forms.CheckedListBox
        Friend WithEvents BtnUp As System.Windows.Forms.Button
        Friend WithEvents BtnDown As System.Windows.Forms.Button
        Friend WithEvents ChkSum As System.Windows.Forms.CheckBox
        Friend WithEvents ChkLandscape As System.Windows.Forms.CheckBox
        Friend WithEvents BtnPreview As System.Windows.Forms.Button
        Friend WithEvents BtnPrint As System.Windows.Forms.Button
        Friend WithEvents BtnSave As System.Windows.Forms.Button
        Friend WithEvents BtnClose As System.Windows.Forms.Button
    End Class
End Namespace
