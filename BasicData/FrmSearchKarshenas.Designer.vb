<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSearchKarshenas
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim _Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim _Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim _Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ChkLikeMobil = New WinCreatorComponent.BravotroCheckBox
        Me.ChkLikePhon2 = New WinCreatorComponent.BravotroCheckBox
        Me.ChkLikeDescription = New WinCreatorComponent.BravotroCheckBox
        Me.ChkLikeAddress = New WinCreatorComponent.BravotroCheckBox
        Me.ChkLikeFax = New WinCreatorComponent.BravotroCheckBox
        Me.ChkLikePhon1 = New WinCreatorComponent.BravotroCheckBox
        Me.ChkLikeFamily = New WinCreatorComponent.BravotroCheckBox
        Me.ChkLikeName = New WinCreatorComponent.BravotroCheckBox
        Me.txtAddress = New WinCreatorComponent.BravotroTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtFax = New WinCreatorComponent.BravotroTextBox
        Me.txtPhon1 = New WinCreatorComponent.BravotroTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtDescription = New WinCreatorComponent.BravotroTextBox
        Me.txtPhon2 = New WinCreatorComponent.BravotroTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtMobil = New WinCreatorComponent.BravotroTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtFamily = New WinCreatorComponent.BravotroTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtname = New WinCreatorComponent.BravotroTextBox
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChkLikeMobil
        '
        Me.ChkLikeMobil.AutoSize = True
        Me.ChkLikeMobil.BackColor = System.Drawing.Color.Transparent
        Me.ChkLikeMobil.Checked = True
        Me.ChkLikeMobil.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLikeMobil.Location = New System.Drawing.Point(9, 104)
        Me.ChkLikeMobil.Name = "ChkLikeMobil"
        Me.ChkLikeMobil.Size = New System.Drawing.Size(77, 17)
        Me.ChkLikeMobil.TabIndex = 9
        Me.ChkLikeMobil.Text = "متن مشابه"
        Me.ChkLikeMobil.UseVisualStyleBackColor = False
        '
        'ChkLikePhon2
        '
        Me.ChkLikePhon2.AutoSize = True
        Me.ChkLikePhon2.BackColor = System.Drawing.Color.Transparent
        Me.ChkLikePhon2.Checked = True
        Me.ChkLikePhon2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLikePhon2.Location = New System.Drawing.Point(9, 80)
        Me.ChkLikePhon2.Name = "ChkLikePhon2"
        Me.ChkLikePhon2.Size = New System.Drawing.Size(77, 17)
        Me.ChkLikePhon2.TabIndex = 7
        Me.ChkLikePhon2.Text = "متن مشابه"
        Me.ChkLikePhon2.UseVisualStyleBackColor = False
        '
        'ChkLikeDescription
        '
        Me.ChkLikeDescription.AutoSize = True
        Me.ChkLikeDescription.BackColor = System.Drawing.Color.Transparent
        Me.ChkLikeDescription.Checked = True
        Me.ChkLikeDescription.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLikeDescription.Location = New System.Drawing.Point(9, 218)
        Me.ChkLikeDescription.Name = "ChkLikeDescription"
        Me.ChkLikeDescription.Size = New System.Drawing.Size(77, 17)
        Me.ChkLikeDescription.TabIndex = 15
        Me.ChkLikeDescription.Text = "متن مشابه"
        Me.ChkLikeDescription.UseVisualStyleBackColor = False
        '
        'ChkLikeAddress
        '
        Me.ChkLikeAddress.AutoSize = True
        Me.ChkLikeAddress.BackColor = System.Drawing.Color.Transparent
        Me.ChkLikeAddress.Checked = True
        Me.ChkLikeAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLikeAddress.Location = New System.Drawing.Point(9, 153)
        Me.ChkLikeAddress.Name = "ChkLikeAddress"
        Me.ChkLikeAddress.Size = New System.Drawing.Size(77, 17)
        Me.ChkLikeAddress.TabIndex = 13
        Me.ChkLikeAddress.Text = "متن مشابه"
        Me.ChkLikeAddress.UseVisualStyleBackColor = False
        '
        'ChkLikeFax
        '
        Me.ChkLikeFax.AutoSize = True
        Me.ChkLikeFax.BackColor = System.Drawing.Color.Transparent
        Me.ChkLikeFax.Checked = True
        Me.ChkLikeFax.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLikeFax.Location = New System.Drawing.Point(9, 128)
        Me.ChkLikeFax.Name = "ChkLikeFax"
        Me.ChkLikeFax.Size = New System.Drawing.Size(77, 17)
        Me.ChkLikeFax.TabIndex = 11
        Me.ChkLikeFax.Text = "متن مشابه"
        Me.ChkLikeFax.UseVisualStyleBackColor = False
        '
        'ChkLikePhon1
        '
        Me.ChkLikePhon1.AutoSize = True
        Me.ChkLikePhon1.BackColor = System.Drawing.Color.Transparent
        Me.ChkLikePhon1.Checked = True
        Me.ChkLikePhon1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLikePhon1.Location = New System.Drawing.Point(9, 56)
        Me.ChkLikePhon1.Name = "ChkLikePhon1"
        Me.ChkLikePhon1.Size = New System.Drawing.Size(77, 17)
        Me.ChkLikePhon1.TabIndex = 5
        Me.ChkLikePhon1.Text = "متن مشابه"
        Me.ChkLikePhon1.UseVisualStyleBackColor = False
        '
        'ChkLikeFamily
        '
        Me.ChkLikeFamily.AutoSize = True
        Me.ChkLikeFamily.BackColor = System.Drawing.Color.Transparent
        Me.ChkLikeFamily.Checked = True
        Me.ChkLikeFamily.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLikeFamily.Location = New System.Drawing.Point(9, 32)
        Me.ChkLikeFamily.Name = "ChkLikeFamily"
        Me.ChkLikeFamily.Size = New System.Drawing.Size(77, 17)
        Me.ChkLikeFamily.TabIndex = 3
        Me.ChkLikeFamily.Text = "متن مشابه"
        Me.ChkLikeFamily.UseVisualStyleBackColor = False
        '
        'ChkLikeName
        '
        Me.ChkLikeName.AutoSize = True
        Me.ChkLikeName.BackColor = System.Drawing.Color.Transparent
        Me.ChkLikeName.Checked = True
        Me.ChkLikeName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLikeName.Location = New System.Drawing.Point(9, 8)
        Me.ChkLikeName.Name = "ChkLikeName"
        Me.ChkLikeName.Size = New System.Drawing.Size(77, 17)
        Me.ChkLikeName.TabIndex = 1
        Me.ChkLikeName.Text = "متن مشابه"
        Me.ChkLikeName.UseVisualStyleBackColor = False
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(95, 153)
        Me.txtAddress.MaxLength = 500
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddress.Size = New System.Drawing.Size(233, 62)
        Me.txtAddress.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(328, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 62)
        Me.Label5.TabIndex = 108
        Me.Label5.Text = "آدرس"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(328, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 21)
        Me.Label7.TabIndex = 102
        Me.Label7.Text = "فاكس"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtFax
        '
        Me.TxtFax.Location = New System.Drawing.Point(133, 128)
        Me.TxtFax.MaxLength = 50
        Me.TxtFax.Name = "TxtFax"
        Me.TxtFax.Size = New System.Drawing.Size(195, 21)
        Me.TxtFax.TabIndex = 10
        '
        'txtPhon1
        '
        Me.txtPhon1.Location = New System.Drawing.Point(204, 56)
        Me.txtPhon1.Name = "txtPhon1"
        Me.txtPhon1.Size = New System.Drawing.Size(124, 21)
        Me.txtPhon1.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(328, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 21)
        Me.Label6.TabIndex = 105
        Me.Label6.Text = "تلفن1"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(328, 218)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 62)
        Me.Label9.TabIndex = 101
        Me.Label9.Text = "شرح"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(95, 218)
        Me.txtDescription.MaxLength = 500
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(233, 62)
        Me.txtDescription.TabIndex = 14
        '
        'txtPhon2
        '
        Me.txtPhon2.Location = New System.Drawing.Point(204, 80)
        Me.txtPhon2.MaxLength = 50
        Me.txtPhon2.Name = "txtPhon2"
        Me.txtPhon2.Size = New System.Drawing.Size(124, 21)
        Me.txtPhon2.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(328, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 21)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "تلفن2"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMobil
        '
        Me.txtMobil.Location = New System.Drawing.Point(133, 104)
        Me.txtMobil.MaxLength = 50
        Me.txtMobil.Name = "txtMobil"
        Me.txtMobil.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMobil.Size = New System.Drawing.Size(195, 21)
        Me.txtMobil.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(328, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 21)
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "همراه"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFamily
        '
        Me.txtFamily.Location = New System.Drawing.Point(133, 32)
        Me.txtFamily.Name = "txtFamily"
        Me.txtFamily.Size = New System.Drawing.Size(195, 21)
        Me.txtFamily.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(328, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 21)
        Me.Label2.TabIndex = 106
        Me.Label2.Text = "نام خانوادگي"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(328, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 21)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "نام"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtname
        '
        Me.txtname.Location = New System.Drawing.Point(204, 8)
        Me.txtname.MaxLength = 50
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(124, 21)
        Me.txtname.TabIndex = 0
        '
        'BtnAccept
        '
        Me.BtnAccept.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnAccept.Location = New System.Drawing.Point(330, 286)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(75, 23)
        Me.BtnAccept.TabIndex = 16
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'UltraGroupBox1
        '
        _Appearance1.BackColor = System.Drawing.Color.AliceBlue
        _Appearance1.BackColor2 = System.Drawing.Color.LightSteelBlue
        _Appearance1.BorderColor = System.Drawing.Color.Silver
        _Appearance1.BorderColor2 = System.Drawing.Color.Silver
        _Appearance1.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = _Appearance1
        _Appearance2.BackColor = System.Drawing.Color.AliceBlue
        _Appearance2.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = _Appearance2
        Me.UltraGroupBox1.Controls.Add(Me.ChkLikeMobil)
        Me.UltraGroupBox1.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox1.Controls.Add(Me.ChkLikePhon2)
        Me.UltraGroupBox1.Controls.Add(Me.txtFamily)
        Me.UltraGroupBox1.Controls.Add(Me.ChkLikeDescription)
        Me.UltraGroupBox1.Controls.Add(Me.txtname)
        Me.UltraGroupBox1.Controls.Add(Me.ChkLikeAddress)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.ChkLikeFax)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.ChkLikePhon1)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.ChkLikeFamily)
        Me.UltraGroupBox1.Controls.Add(Me.txtMobil)
        Me.UltraGroupBox1.Controls.Add(Me.ChkLikeName)
        Me.UltraGroupBox1.Controls.Add(Me.Label4)
        Me.UltraGroupBox1.Controls.Add(Me.txtAddress)
        Me.UltraGroupBox1.Controls.Add(Me.txtPhon2)
        Me.UltraGroupBox1.Controls.Add(Me.Label5)
        Me.UltraGroupBox1.Controls.Add(Me.txtDescription)
        Me.UltraGroupBox1.Controls.Add(Me.Label7)
        Me.UltraGroupBox1.Controls.Add(Me.Label9)
        Me.UltraGroupBox1.Controls.Add(Me.TxtFax)
        Me.UltraGroupBox1.Controls.Add(Me.Label6)
        Me.UltraGroupBox1.Controls.Add(Me.txtPhon1)
        _Appearance.BackColor = System.Drawing.Color.AliceBlue
        _Appearance.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = _Appearance
        Me.UltraGroupBox1.Location = New System.Drawing.Point(-1, -3)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(410, 314)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.VisualStudio2005
        '
        'FrmSearchKarshenas
        '
        Me.AcceptButton = Me.BtnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 309)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSearchPersons"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "جستجو در اطلاعات معرفي اشخاص"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtAddress As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtFax As WinCreatorComponent.BravotroTextBox
    Friend WithEvents txtPhon1 As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As WinCreatorComponent.BravotroTextBox
    Friend WithEvents txtPhon2 As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMobil As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFamily As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtname As WinCreatorComponent.BravotroTextBox
    Friend WithEvents ChkLikeFax As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents ChkLikePhon1 As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents ChkLikeFamily As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents ChkLikeName As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents ChkLikeDescription As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents ChkLikeAddress As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents ChkLikeMobil As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents ChkLikePhon2 As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
End Class
