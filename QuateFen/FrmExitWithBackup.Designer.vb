<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExitWithBackup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnExit = New System.Windows.Forms.Button
        Me.BtnExitAndBackup = New System.Windows.Forms.Button
        Me.BtnChangeUser = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(236, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "نحوه خروج از نرم افزار را انتخاب نماييد :"
        '
        'BtnExit
        '
        Me.BtnExit.Location = New System.Drawing.Point(12, 36)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(236, 28)
        Me.BtnExit.TabIndex = 1
        Me.BtnExit.Text = "خروج"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'BtnExitAndBackup
        '
        Me.BtnExitAndBackup.Location = New System.Drawing.Point(12, 70)
        Me.BtnExitAndBackup.Name = "BtnExitAndBackup"
        Me.BtnExitAndBackup.Size = New System.Drawing.Size(236, 28)
        Me.BtnExitAndBackup.TabIndex = 2
        Me.BtnExitAndBackup.Text = "خروج و پشتيبان گيري از اطلاعات"
        Me.BtnExitAndBackup.UseVisualStyleBackColor = True
        '
        'BtnChangeUser
        '
        Me.BtnChangeUser.Location = New System.Drawing.Point(12, 104)
        Me.BtnChangeUser.Name = "BtnChangeUser"
        Me.BtnChangeUser.Size = New System.Drawing.Size(236, 28)
        Me.BtnChangeUser.TabIndex = 3
        Me.BtnChangeUser.Text = "تغيير كاربر"
        Me.BtnChangeUser.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(12, 138)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(236, 28)
        Me.BtnCancel.TabIndex = 4
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'FrmExitWithBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(260, 180)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnChangeUser)
        Me.Controls.Add(Me.BtnExitAndBackup)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmExitWithBackup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "خروج از برنامه"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents BtnExitAndBackup As System.Windows.Forms.Button
    Friend WithEvents BtnChangeUser As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
