<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewNerkh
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
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtname = New WinCreatorComponent.BravotroTextBox
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraMskPriceTa = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraMskPriceAz = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(139, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 21)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "نرخ كميسيون"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtname
        '
        Me.txtname.Location = New System.Drawing.Point(12, 64)
        Me.txtname.MaxLength = 50
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(126, 21)
        Me.txtname.TabIndex = 1
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(4, 95)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnAccept
        '
        Me.BtnAccept.Location = New System.Drawing.Point(174, 95)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(75, 23)
        Me.BtnAccept.TabIndex = 2
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'UltraGroupBox1
        '
        Appearance37.BackColor = System.Drawing.Color.AliceBlue
        Appearance37.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Appearance37.BorderColor2 = System.Drawing.Color.Silver
        Appearance37.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance37
        Appearance38.BackColor = System.Drawing.Color.AliceBlue
        Appearance38.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance38
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskPriceTa)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskPriceAz)
        Me.UltraGroupBox1.Controls.Add(Me.Label33)
        Me.UltraGroupBox1.Controls.Add(Me.Label37)
        Me.UltraGroupBox1.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox1.Controls.Add(Me.txtname)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance39.BackColor = System.Drawing.Color.AliceBlue
        Appearance39.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance39
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(259, 128)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraMskPriceTa
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraMskPriceTa.Appearance = Appearance1
        Me.UltraMskPriceTa.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceTa.InputMask = "nnn,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceTa.Location = New System.Drawing.Point(12, 40)
        Me.UltraMskPriceTa.Name = "UltraMskPriceTa"
        Me.UltraMskPriceTa.NullText = ""
        Me.UltraMskPriceTa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceTa.Size = New System.Drawing.Size(126, 21)
        Me.UltraMskPriceTa.TabIndex = 0
        Me.UltraMskPriceTa.Text = "0"
        '
        'UltraMskPriceAz
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraMskPriceAz.Appearance = Appearance3
        Me.UltraMskPriceAz.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceAz.InputMask = "{LOC}nnn,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceAz.Location = New System.Drawing.Point(12, 15)
        Me.UltraMskPriceAz.Name = "UltraMskPriceAz"
        Me.UltraMskPriceAz.NullText = ""
        Me.UltraMskPriceAz.ReadOnly = True
        Me.UltraMskPriceAz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceAz.Size = New System.Drawing.Size(126, 21)
        Me.UltraMskPriceAz.TabIndex = 4
        Me.UltraMskPriceAz.Text = "0"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Location = New System.Drawing.Point(139, 40)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(95, 21)
        Me.Label33.TabIndex = 6
        Me.Label33.Text = "تا مبلغ"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Location = New System.Drawing.Point(139, 15)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(95, 21)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "از مبلغ"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmNewNerkh
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(259, 128)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNewNerkh"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " نام جديد"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtname As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraMskPriceTa As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceAz As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
End Class
