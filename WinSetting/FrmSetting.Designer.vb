<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetting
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
        Me.GrpLook = New System.Windows.Forms.GroupBox()
        Me.lblStyle = New System.Windows.Forms.Label()
        Me.CmbStyle = New System.Windows.Forms.ComboBox()
        Me.lblViewStyle = New System.Windows.Forms.Label()
        Me.CmbViewStyle = New System.Windows.Forms.ComboBox()
        Me.GrpBackup = New System.Windows.Forms.GroupBox()
        Me.txtPathToSave = New System.Windows.Forms.TextBox()
        Me.BtnBrowse = New System.Windows.Forms.Button()
        Me.GrpDown = New System.Windows.Forms.GroupBox()
        Me.lblRDownRight = New System.Windows.Forms.Label()
        Me.txtRDownRight = New System.Windows.Forms.TextBox()
        Me.lblRDownCenter = New System.Windows.Forms.Label()
        Me.txtRDownCenter = New System.Windows.Forms.TextBox()
        Me.lblRDownLeft = New System.Windows.Forms.Label()
        Me.txtRDownLeft = New System.Windows.Forms.TextBox()
        Me.BtnAccept = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.GrpLook.SuspendLayout()
        Me.GrpBackup.SuspendLayout()
        Me.GrpDown.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpLook
        '
        Me.GrpLook.Controls.Add(Me.lblStyle)
        Me.GrpLook.Controls.Add(Me.CmbStyle)
        Me.GrpLook.Controls.Add(Me.lblViewStyle)
        Me.GrpLook.Controls.Add(Me.CmbViewStyle)
        Me.GrpLook.Location = New System.Drawing.Point(12, 8)
        Me.GrpLook.Name = "GrpLook"
        Me.GrpLook.Size = New System.Drawing.Size(420, 82)
        Me.GrpLook.TabIndex = 0
        Me.GrpLook.TabStop = False
        Me.GrpLook.Text = "ظاهر منوي كناري"
        '
        'lblStyle
        '
        Me.lblStyle.AutoSize = True
        Me.lblStyle.Location = New System.Drawing.Point(10, 24)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Text = "نوع منو :"
        '
        'CmbStyle
        '
        Me.CmbStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStyle.Location = New System.Drawing.Point(130, 21)
        Me.CmbStyle.Name = "CmbStyle"
        Me.CmbStyle.Size = New System.Drawing.Size(280, 21)
        Me.CmbStyle.TabIndex = 0
        '
        'lblViewStyle
        '
        Me.lblViewStyle.AutoSize = True
        Me.lblViewStyle.Location = New System.Drawing.Point(10, 51)
        Me.lblViewStyle.Name = "lblViewStyle"
        Me.lblViewStyle.Text = "شكل نمايش :"
        '
        'CmbViewStyle
        '
        Me.CmbViewStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbViewStyle.Location = New System.Drawing.Point(130, 48)
        Me.CmbViewStyle.Name = "CmbViewStyle"
        Me.CmbViewStyle.Size = New System.Drawing.Size(280, 21)
        Me.CmbViewStyle.TabIndex = 1
        '
        'GrpBackup
        '
        Me.GrpBackup.Controls.Add(Me.txtPathToSave)
        Me.GrpBackup.Controls.Add(Me.BtnBrowse)
        Me.GrpBackup.Location = New System.Drawing.Point(12, 96)
        Me.GrpBackup.Name = "GrpBackup"
        Me.GrpBackup.Size = New System.Drawing.Size(420, 56)
        Me.GrpBackup.TabIndex = 1
        Me.GrpBackup.TabStop = False
        Me.GrpBackup.Text = "مسير پيش فرض پشتيبان گيري"
        '
        'txtPathToSave
        '
        Me.txtPathToSave.Location = New System.Drawing.Point(10, 22)
        Me.txtPathToSave.Name = "txtPathToSave"
        Me.txtPathToSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPathToSave.Size = New System.Drawing.Size(330, 21)
        Me.txtPathToSave.TabIndex = 0
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Location = New System.Drawing.Point(346, 21)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(64, 23)
        Me.BtnBrowse.TabIndex = 1
        Me.BtnBrowse.Text = "انتخاب..."
        Me.BtnBrowse.UseVisualStyleBackColor = True
        '
        'GrpDown
        '
        Me.GrpDown.Controls.Add(Me.lblRDownRight)
        Me.GrpDown.Controls.Add(Me.txtRDownRight)
        Me.GrpDown.Controls.Add(Me.lblRDownCenter)
        Me.GrpDown.Controls.Add(Me.txtRDownCenter)
        Me.GrpDown.Controls.Add(Me.lblRDownLeft)
        Me.GrpDown.Controls.Add(Me.txtRDownLeft)
        Me.GrpDown.Location = New System.Drawing.Point(12, 158)
        Me.GrpDown.Name = "GrpDown"
        Me.GrpDown.Size = New System.Drawing.Size(420, 110)
        Me.GrpDown.TabIndex = 2
        Me.GrpDown.TabStop = False
        Me.GrpDown.Text = "متن پايين گزارش ها"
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
        Me.txtRDownRight.Location = New System.Drawing.Point(130, 21)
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
        Me.txtRDownCenter.Location = New System.Drawing.Point(130, 48)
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
        Me.txtRDownLeft.Location = New System.Drawing.Point(130, 75)
        Me.txtRDownLeft.Name = "txtRDownLeft"
        Me.txtRDownLeft.Size = New System.Drawing.Size(280, 21)
        Me.txtRDownLeft.TabIndex = 2
        '
        'BtnAccept
        '
        Me.BtnAccept.Location = New System.Drawing.Point(12, 278)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(90, 26)
        Me.BtnAccept.TabIndex = 3
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(108, 278)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(90, 26)
        Me.BtnCancel.TabIndex = 4
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'FrmSetting
        '
        Me.AcceptButton = Me.BtnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(444, 316)
        Me.Controls.Add(Me.GrpLook)
        Me.Controls.Add(Me.GrpBackup)
        Me.Controls.Add(Me.GrpDown)
        Me.Controls.Add(Me.BtnAccept)
        Me.Controls.Add(Me.BtnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSetting"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تنظيمات نرم افزار"
        Me.GrpLook.ResumeLayout(False)
        Me.GrpLook.PerformLayout()
        Me.GrpBackup.ResumeLayout(False)
        Me.GrpBackup.PerformLayout()
        Me.GrpDown.ResumeLayout(False)
        Me.GrpDown.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpLook As System.Windows.Forms.GroupBox
    Friend WithEvents lblStyle As System.Windows.Forms.Label
    Friend WithEvents CmbStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblViewStyle As System.Windows.Forms.Label
    Friend WithEvents CmbViewStyle As System.Windows.Forms.ComboBox
    Friend WithEvents GrpBackup As System.Windows.Forms.GroupBox
    Friend WithEvents txtPathToSave As System.Windows.Forms.TextBox
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents GrpDown As System.Windows.Forms.GroupBox
    Friend WithEvents lblRDownRight As System.Windows.Forms.Label
    Friend WithEvents txtRDownRight As System.Windows.Forms.TextBox
    Friend WithEvents lblRDownCenter As System.Windows.Forms.Label
    Friend WithEvents txtRDownCenter As System.Windows.Forms.TextBox
    Friend WithEvents lblRDownLeft As System.Windows.Forms.Label
    Friend WithEvents txtRDownLeft As System.Windows.Forms.TextBox
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
