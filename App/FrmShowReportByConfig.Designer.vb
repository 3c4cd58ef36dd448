<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmShowReportByConfig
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmShowReportByConfig))
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.UltraGroupBox1 = New WinCreatorComponent.UltraGroupBox(Me.components)
        Me.txtDesc2 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDesc1 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnPageOption = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RBPageLandscape = New WinCreatorComponent.BravotroRadioButton(Me.components)
        Me.RBPagePortriat = New WinCreatorComponent.BravotroRadioButton(Me.components)
        Me.pageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 125)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(56, 23)
        Me.BtnCancel.TabIndex = 10
        Me.BtnCancel.Text = "ا&نصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.Location = New System.Drawing.Point(240, 125)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(114, 23)
        Me.BtnOk.TabIndex = 9
        Me.BtnOk.Text = "پيش نمايش چاپ"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'UltraGroupBox1
        '
        Appearance1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.UltraGroupBox1.Appearance = Appearance1
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Me.UltraGroupBox1.Controls.Add(Me.txtDesc2)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.txtDesc1)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.BtnPageOption)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox1.Controls.Add(Me.BtnOk)
        Me.UltraGroupBox1.Controls.Add(Me.Label6)
        Me.UltraGroupBox1.Controls.Add(Me.RBPageLandscape)
        Me.UltraGroupBox1.Controls.Add(Me.RBPagePortriat)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UltraGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.MovableG = True
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraGroupBox1.Size = New System.Drawing.Size(365, 155)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "پيش نمايش گزارش"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txtDesc2
        '
        Me.txtDesc2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc2.Location = New System.Drawing.Point(12, 55)
        Me.txtDesc2.Name = "txtDesc2"
        Me.txtDesc2.Size = New System.Drawing.Size(280, 21)
        Me.txtDesc2.TabIndex = 1
        Me.txtDesc2.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Arabi_Farsi_Yeh__Kaf
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(299, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "توضيحات 2"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'txtDesc1
        '
        Me.txtDesc1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc1.Location = New System.Drawing.Point(12, 27)
        Me.txtDesc1.Name = "txtDesc1"
        Me.txtDesc1.Size = New System.Drawing.Size(280, 21)
        Me.txtDesc1.TabIndex = 0
        Me.txtDesc1.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Arabi_Farsi_Yeh__Kaf
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(299, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "توضيحات 1"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'BtnPageOption
        '
        Me.BtnPageOption.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPageOption.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPageOption.Location = New System.Drawing.Point(259, 87)
        Me.BtnPageOption.Name = "BtnPageOption"
        Me.BtnPageOption.Size = New System.Drawing.Size(20, 20)
        Me.BtnPageOption.TabIndex = 5
        Me.BtnPageOption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnPageOption.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(279, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "تنظيمات صفحه"
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(-6, 118)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(377, 3)
        Me.Label6.TabIndex = 8
        '
        'RBPageLandscape
        '
        Me.RBPageLandscape.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RBPageLandscape.AutoSize = True
        Me.RBPageLandscape.BackColor = System.Drawing.Color.Transparent
        Me.RBPageLandscape.ForeColor = System.Drawing.Color.Maroon
        Me.RBPageLandscape.Location = New System.Drawing.Point(110, 98)
        Me.RBPageLandscape.Name = "RBPageLandscape"
        Me.RBPageLandscape.Size = New System.Drawing.Size(143, 19)
        Me.RBPageLandscape.TabIndex = 7
        Me.RBPageLandscape.Text = "صفحه افقي (Landscape)"
        Me.RBPageLandscape.UseCompatibleTextRendering = True
        Me.RBPageLandscape.UseVisualStyleBackColor = False
        '
        'RBPagePortriat
        '
        Me.RBPagePortriat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RBPagePortriat.AutoSize = True
        Me.RBPagePortriat.BackColor = System.Drawing.Color.Transparent
        Me.RBPagePortriat.Checked = True
        Me.RBPagePortriat.ForeColor = System.Drawing.Color.Maroon
        Me.RBPagePortriat.Location = New System.Drawing.Point(116, 79)
        Me.RBPagePortriat.Name = "RBPagePortriat"
        Me.RBPagePortriat.Size = New System.Drawing.Size(137, 19)
        Me.RBPagePortriat.TabIndex = 6
        Me.RBPagePortriat.TabStop = True
        Me.RBPagePortriat.Text = "صفحه عمودي (Portriat)"
        Me.RBPagePortriat.UseCompatibleTextRendering = True
        Me.RBPagePortriat.UseVisualStyleBackColor = False
        '
        'pageSetupDialog1
        '
        Me.pageSetupDialog1.EnableMetric = True
        Me.pageSetupDialog1.MinMargins = New System.Drawing.Printing.Margins(0, 0, 30, 0)
        Me.pageSetupDialog1.ShowHelp = True
        '
        'FrmShowReportByConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(365, 155)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmShowReportByConfig"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "طراحي گزارش جديد"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox1 As WinCreatorComponent.UltraGroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BtnPageOption As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents txtDesc2 As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDesc1 As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RBPageLandscape As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents RBPagePortriat As WinCreatorComponent.BravotroRadioButton
End Class
