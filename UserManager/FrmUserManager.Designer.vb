<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUserManager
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
        Me.GrpUsers = New System.Windows.Forms.GroupBox()
        Me.LVUsers = New System.Windows.Forms.ListView()
        Me.ColRadif = New System.Windows.Forms.ColumnHeader()
        Me.ColUserName = New System.Windows.Forms.ColumnHeader()
        Me.ColCanChangePass = New System.Windows.Forms.ColumnHeader()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.lblPass1 = New System.Windows.Forms.Label()
        Me.txtPass1 = New System.Windows.Forms.TextBox()
        Me.lblPass2 = New System.Windows.Forms.Label()
        Me.txtPass2 = New System.Windows.Forms.TextBox()
        Me.ChkCanChangePass = New System.Windows.Forms.CheckBox()
        Me.BtnNewUser = New System.Windows.Forms.Button()
        Me.BtnSaveUser = New System.Windows.Forms.Button()
        Me.BtnDeleteUser = New System.Windows.Forms.Button()
        Me.GrpPermissions = New System.Windows.Forms.GroupBox()
        Me.TVMenus = New System.Windows.Forms.TreeView()
        Me.ChkCanNew = New System.Windows.Forms.CheckBox()
        Me.ChkCanEdit = New System.Windows.Forms.CheckBox()
        Me.ChkCanDelete = New System.Windows.Forms.CheckBox()
        Me.BtnSavePermissions = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.GrpUsers.SuspendLayout()
        Me.GrpPermissions.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpUsers
        '
        Me.GrpUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GrpUsers.Controls.Add(Me.LVUsers)
        Me.GrpUsers.Controls.Add(Me.lblUserName)
        Me.GrpUsers.Controls.Add(Me.txtUserName)
        Me.GrpUsers.Controls.Add(Me.lblPass1)
        Me.GrpUsers.Controls.Add(Me.txtPass1)
        Me.GrpUsers.Controls.Add(Me.lblPass2)
        Me.GrpUsers.Controls.Add(Me.txtPass2)
        Me.GrpUsers.Controls.Add(Me.ChkCanChangePass)
        Me.GrpUsers.Controls.Add(Me.BtnNewUser)
        Me.GrpUsers.Controls.Add(Me.BtnSaveUser)
        Me.GrpUsers.Controls.Add(Me.BtnDeleteUser)
        Me.GrpUsers.Location = New System.Drawing.Point(12, 8)
        Me.GrpUsers.Name = "GrpUsers"
        Me.GrpUsers.Size = New System.Drawing.Size(330, 440)
        Me.GrpUsers.TabIndex = 0
        Me.GrpUsers.TabStop = False
        Me.GrpUsers.Text = "كاربران"
        '
        'LVUsers
        '
        Me.LVUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LVUsers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColRadif, Me.ColUserName, Me.ColCanChangePass})
        Me.LVUsers.FullRowSelect = True
        Me.LVUsers.GridLines = True
        Me.LVUsers.HideSelection = False
        Me.LVUsers.Location = New System.Drawing.Point(10, 20)
        Me.LVUsers.MultiSelect = False
        Me.LVUsers.Name = "LVUsers"
        Me.LVUsers.RightToLeftLayout = True
        Me.LVUsers.Size = New System.Drawing.Size(310, 240)
        Me.LVUsers.TabIndex = 0
        Me.LVUsers.UseCompatibleStateImageBehavior = False
        Me.LVUsers.View = System.Windows.Forms.View.Details
        '
        'ColRadif
        '
        Me.ColRadif.Text = "رديف"
        Me.ColRadif.Width = 45
        '
        'ColUserName
        '
        Me.ColUserName.Text = "نام كاربري"
        Me.ColUserName.Width = 150
        '
        'ColCanChangePass
        '
        Me.ColCanChangePass.Text = "تغيير رمز"
        Me.ColCanChangePass.Width = 80
        '
        'lblUserName
        '
        Me.lblUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(10, 273)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Text = "نام كاربري :"
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(110, 270)
        Me.txtUserName.MaxLength = 50
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(210, 21)
        Me.txtUserName.TabIndex = 1
        '
        'lblPass1
        '
        Me.lblPass1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPass1.AutoSize = True
        Me.lblPass1.Location = New System.Drawing.Point(10, 300)
        Me.lblPass1.Name = "lblPass1"
        Me.lblPass1.Text = "رمز عبور :"
        '
        'txtPass1
        '
        Me.txtPass1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPass1.Location = New System.Drawing.Point(110, 297)
        Me.txtPass1.Name = "txtPass1"
        Me.txtPass1.Size = New System.Drawing.Size(210, 21)
        Me.txtPass1.TabIndex = 2
        Me.txtPass1.UseSystemPasswordChar = True
        '
        'lblPass2
        '
        Me.lblPass2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPass2.AutoSize = True
        Me.lblPass2.Location = New System.Drawing.Point(10, 327)
        Me.lblPass2.Name = "lblPass2"
        Me.lblPass2.Text = "تكرار رمز عبور :"
        '
        'txtPass2
        '
        Me.txtPass2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPass2.Location = New System.Drawing.Point(110, 324)
        Me.txtPass2.Name = "txtPass2"
        Me.txtPass2.Size = New System.Drawing.Size(210, 21)
        Me.txtPass2.TabIndex = 3
        Me.txtPass2.UseSystemPasswordChar = True
        '
        'ChkCanChangePass
        '
        Me.ChkCanChangePass.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkCanChangePass.AutoSize = True
        Me.ChkCanChangePass.Checked = True
        Me.ChkCanChangePass.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkCanChangePass.Location = New System.Drawing.Point(110, 352)
        Me.ChkCanChangePass.Name = "ChkCanChangePass"
        Me.ChkCanChangePass.TabIndex = 4
        Me.ChkCanChangePass.Text = "اجازه تغيير رمز عبور"
        '
        'BtnNewUser
        '
        Me.BtnNewUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnNewUser.Location = New System.Drawing.Point(10, 400)
        Me.BtnNewUser.Name = "BtnNewUser"
        Me.BtnNewUser.Size = New System.Drawing.Size(96, 26)
        Me.BtnNewUser.TabIndex = 5
        Me.BtnNewUser.Text = "كاربر جديد"
        Me.BtnNewUser.UseVisualStyleBackColor = True
        '
        'BtnSaveUser
        '
        Me.BtnSaveUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnSaveUser.Location = New System.Drawing.Point(112, 400)
        Me.BtnSaveUser.Name = "BtnSaveUser"
        Me.BtnSaveUser.Size = New System.Drawing.Size(96, 26)
        Me.BtnSaveUser.TabIndex = 6
        Me.BtnSaveUser.Text = "ثبت كاربر"
        Me.BtnSaveUser.UseVisualStyleBackColor = True
        '
        'BtnDeleteUser
        '
        Me.BtnDeleteUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDeleteUser.Location = New System.Drawing.Point(214, 400)
        Me.BtnDeleteUser.Name = "BtnDeleteUser"
        Me.BtnDeleteUser.Size = New System.Drawing.Size(96, 26)
        Me.BtnDeleteUser.TabIndex = 7
        Me.BtnDeleteUser.Text = "حذف كاربر"
        Me.BtnDeleteUser.UseVisualStyleBackColor = True
        '
        'GrpPermissions
        '
        Me.GrpPermissions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpPermissions.Controls.Add(Me.TVMenus)
        Me.GrpPermissions.Controls.Add(Me.ChkCanNew)
        Me.GrpPermissions.Controls.Add(Me.ChkCanEdit)
        Me.GrpPermissions.Controls.Add(Me.ChkCanDelete)
        Me.GrpPermissions.Controls.Add(Me.BtnSavePermissions)
        Me.GrpPermissions.Location = New System.Drawing.Point(350, 8)
        Me.GrpPermissions.Name = "GrpPermissions"
        Me.GrpPermissions.Size = New System.Drawing.Size(380, 440)
        Me.GrpPermissions.TabIndex = 1
        Me.GrpPermissions.TabStop = False
        Me.GrpPermissions.Text = "دسترسي كاربر به منوها"
        '
        'TVMenus
        '
        Me.TVMenus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TVMenus.CheckBoxes = True
        Me.TVMenus.HideSelection = False
        Me.TVMenus.Location = New System.Drawing.Point(10, 20)
        Me.TVMenus.Name = "TVMenus"
        Me.TVMenus.RightToLeftLayout = True
        Me.TVMenus.Size = New System.Drawing.Size(360, 340)
        Me.TVMenus.TabIndex = 0
        '
        'ChkCanNew
        '
        Me.ChkCanNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkCanNew.AutoSize = True
        Me.ChkCanNew.Location = New System.Drawing.Point(10, 370)
        Me.ChkCanNew.Name = "ChkCanNew"
        Me.ChkCanNew.TabIndex = 1
        Me.ChkCanNew.Text = "جديد"
        '
        'ChkCanEdit
        '
        Me.ChkCanEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkCanEdit.AutoSize = True
        Me.ChkCanEdit.Location = New System.Drawing.Point(110, 370)
        Me.ChkCanEdit.Name = "ChkCanEdit"
        Me.ChkCanEdit.TabIndex = 2
        Me.ChkCanEdit.Text = "ويرايش"
        '
        'ChkCanDelete
        '
        Me.ChkCanDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkCanDelete.AutoSize = True
        Me.ChkCanDelete.Location = New System.Drawing.Point(210, 370)
        Me.ChkCanDelete.Name = "ChkCanDelete"
        Me.ChkCanDelete.TabIndex = 3
        Me.ChkCanDelete.Text = "حذف"
        '
        'BtnSavePermissions
        '
        Me.BtnSavePermissions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnSavePermissions.Location = New System.Drawing.Point(10, 400)
        Me.BtnSavePermissions.Name = "BtnSavePermissions"
        Me.BtnSavePermissions.Size = New System.Drawing.Size(120, 26)
        Me.BtnSavePermissions.TabIndex = 4
        Me.BtnSavePermissions.Text = "ثبت دسترسي ها"
        Me.BtnSavePermissions.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.Location = New System.Drawing.Point(12, 456)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(96, 26)
        Me.BtnClose.TabIndex = 2
        Me.BtnClose.Text = "خروج"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'FrmUserManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 494)
        Me.Controls.Add(Me.GrpUsers)
        Me.Controls.Add(Me.GrpPermissions)
        Me.Controls.Add(Me.BtnClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "FrmUserManager"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Text = "مديريت كاربران"
        Me.GrpUsers.ResumeLayout(False)
        Me.GrpUsers.PerformLayout()
        Me.GrpPermissions.ResumeLayout(False)
        Me.GrpPermissions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpUsers As System.Windows.Forms.GroupBox
    Friend WithEvents LVUsers As System.Windows.Forms.ListView
    Friend WithEvents ColRadif As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColUserName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColCanChangePass As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPass1 As System.Windows.Forms.Label
    Friend WithEvents txtPass1 As System.Windows.Forms.TextBox
    Friend WithEvents lblPass2 As System.Windows.Forms.Label
    Friend WithEvents txtPass2 As System.Windows.Forms.TextBox
    Friend WithEvents ChkCanChangePass As System.Windows.Forms.CheckBox
    Friend WithEvents BtnNewUser As System.Windows.Forms.Button
    Friend WithEvents BtnSaveUser As System.Windows.Forms.Button
    Friend WithEvents BtnDeleteUser As System.Windows.Forms.Button
    Friend WithEvents GrpPermissions As System.Windows.Forms.GroupBox
    Friend WithEvents TVMenus As System.Windows.Forms.TreeView
    Friend WithEvents ChkCanNew As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanEdit As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanDelete As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSavePermissions As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
End Class
