<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrintShape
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
        Me.lblCName = New System.Windows.Forms.Label()
        Me.txtCName = New System.Windows.Forms.TextBox()
        Me.GrpDown = New System.Windows.Forms.GroupBox()
        Me.lblRDownRight = New System.Windows.Forms.Label()
        Me.txtRDownRight = New System.Windows.Forms.TextBox()
        Me.lblRDownCenter = New System.Windows.Forms.Label()
        Me.txtRDownCenter = New System.Windows.Forms.TextBox()
        Me.lblRDownLeft = New System.Windows.Forms.Label()
        Me.txtRDownLeft = New System.Windows.Forms.TextBox()
        Me.ChkIsDate = New System.Windows.Forms.CheckBox()
        Me.ChkIsPCount = New System.Windows.Forms.CheckBox()
        Me.BtnAccept = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.GrpDown.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCName
        '
        Me.lblCName.AutoSize = True
        Me.lblCName.Location = New System.Drawing.Point(12, 15)
        Me.lblCName.Name = "lblCName"
        Me.lblCName.Text = "عنوان بالاي صفحه :"
        '
        'txtCName
        '
        Me.txtCName.Location = New System.Drawing.Point(130, 12)
        Me.txtCName.MaxLength = 200
        Me.txtCName.Name = "txtCName"
        Me.txtCName.Size = New System.Drawing.Size(290, 21)
        Me.txtCName.TabIndex = 0
        '
        'GrpDown
        '
        Me.GrpDown.Controls.Add(Me.lblRDownRight)
        Me.GrpDown.Controls.Add(Me.txtRDownRight)
        Me.GrpDown.Controls.Add(Me.lblRDownCenter)
        Me.GrpDown.Controls.Add(Me.txtRDownCenter)
        Me.GrpDown.Controls.Add(Me.lblRDownLeft)
        Me.GrpDown.Controls.Add(Me.txtRDownLeft)
        Me.GrpDown.Location = New System.Drawing.Point(12, 42)
        Me.GrpDown.Name = "GrpDown"
        Me.GrpDown.Size = New System.Drawing.Size(408, 110)
        Me.GrpDown.TabIndex = 1
        Me.GrpDown.TabStop = False
        Me.GrpDown.Text = "متن پايين صفحه"
        '
        'lblRDownRight
        '
        Me.lblRDownRight.AutoSize = True
        Me.lblRDownRight.Location = New System.Drawing.Point(10, 24)
        Me.lblRDownRight.Name = "lblRDownRight"
        Me.lblRDownRight.Text = "سمت راست :"
        '
        'txtRDownRight
        '
        Me.txtRDownRight.Location = New System.Drawing.Point(118, 21)
        Me.txtRDownRight.Name = "txtRDownRight"
        Me.txtRDownRight.Size = New System.Drawing.Size(280, 21)
        Me.txtRDownRight.TabIndex = 0
        '
        'lblRDownCenter
        '
        Me.lblRDownCenter.AutoSize = True
        Me.lblRDownCenter.Location = New System.Drawing.Point(10, 51)
        Me.lblRDownCenter.Name = "lblRDownCenter"
        Me.lblRDownCenter.Text = "وسط :"
        '
        'txtRDownCenter
        '
        Me.txtRDownCenter.Location = New System.Drawing.Point(118, 48)
        Me.txtRDownCenter.Name = "txtRDownCenter"
        Me.txtRDownCenter.Size = New System.Drawing.Size(280, 21)
        Me.txtRDownCenter.TabIndex = 1
        '
        'lblRDownLeft
        '
        Me.lblRDownLeft.AutoSize = True
        Me.lblRDownLeft.Location = New System.Drawing.Point(10, 78)
        Me.lblRDownLeft.Name = "lblRDownLeft"
        Me.lblRDownLeft.Text = "سمت چپ :"
        '
        'txtRDownLeft
        '
        Me.txtRDownLeft.Location = New System.Drawing.Point(118, 75)
        Me.txtRDownLeft.Name = "txtRDownLeft"
        Me.txtRDownLeft.Size = New System.Drawing.Size(280, 21)
        Me.txtRDownLeft.TabIndex = 2
        '
        'ChkIsDate
        '
        Me.ChkIsDate.AutoSize = True
        Me.ChkIsDate.Location = New System.Drawing.Point(12, 162)
        Me.ChkIsDate.Name = "ChkIsDate"
        Me.ChkIsDate.TabIndex = 2
        Me.ChkIsDate.Text = "چاپ تاريخ"
        '
        'ChkIsPCount
        '
        Me.ChkIsPCount.AutoSize = True
        Me.ChkIsPCount.Location = New System.Drawing.Point(160, 162)
        Me.ChkIsPCount.Name = "ChkIsPCount"
        Me.ChkIsPCount.TabIndex = 3
        Me.ChkIsPCount.Text = "چاپ شماره صفحه"
        '
        'BtnAccept
        '
        Me.BtnAccept.Location = New System.Drawing.Point(12, 194)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(90, 26)
        Me.BtnAccept.TabIndex = 4
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(108, 194)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(90, 26)
        Me.BtnCancel.TabIndex = 5
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'FrmPrintShape
        '
        Me.AcceptButton = Me.BtnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(432, 232)
        Me.Controls.Add(Me.lblCName)
        Me.Controls.Add(Me.txtCName)
        Me.Controls.Add(Me.GrpDown)
        Me.Controls.Add(Me.ChkIsDate)
        Me.Controls.Add(Me.ChkIsPCount)
        Me.Controls.Add(Me.BtnAccept)
        Me.Controls.Add(Me.BtnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPrintShape"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تنظيمات چاپ"
        Me.GrpDown.ResumeLayout(False)
        Me.GrpDown.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCName As System.Windows.Forms.Label
    Friend WithEvents txtCName As System.Windows.Forms.TextBox
    Friend WithEvents GrpDown As System.Windows.Forms.GroupBox
    Friend WithEvents lblRDownRight As System.Windows.Forms.Label
    Friend WithEvents txtRDownRight As System.Windows.Forms.TextBox
    Friend WithEvents lblRDownCenter As System.Windows.Forms.Label
    Friend WithEvents txtRDownCenter As System.Windows.Forms.TextBox
    Friend WithEvents lblRDownLeft As System.Windows.Forms.Label
    Friend WithEvents txtRDownLeft As System.Windows.Forms.TextBox
    Friend WithEvents ChkIsDate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIsPCount As System.Windows.Forms.CheckBox
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
