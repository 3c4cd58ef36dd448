<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcKarshenasCalc
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.CheckAllowUC = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.txtKarshenas = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnKarshenas = New System.Windows.Forms.Button
        Me.CheckKarshenasNerkh = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.txtNerkhKarshenas = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnNerkhKarshenas = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraMskPriceNerkhKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.CheckKarshenasSabet = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.UltraMskSabetKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.UltraMskPriceKolKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.SuspendLayout()
        '
        'CheckAllowUC
        '
        Me.CheckAllowUC.AutoSize = True
        Me.CheckAllowUC.BackColor = System.Drawing.Color.Transparent
        Me.CheckAllowUC.Location = New System.Drawing.Point(222, 6)
        Me.CheckAllowUC.Name = "CheckAllowUC"
        Me.CheckAllowUC.Size = New System.Drawing.Size(72, 17)
        Me.CheckAllowUC.TabIndex = 0
        Me.CheckAllowUC.Text = "كارشناس"
        Me.CheckAllowUC.UseVisualStyleBackColor = False
        '
        'txtKarshenas
        '
        Me.txtKarshenas.Enabled = False
        Me.txtKarshenas.Location = New System.Drawing.Point(53, 4)
        Me.txtKarshenas.Name = "txtKarshenas"
        Me.txtKarshenas.ReadOnly = True
        Me.txtKarshenas.Size = New System.Drawing.Size(160, 21)
        Me.txtKarshenas.TabIndex = 1
        Me.txtKarshenas.TabStop = False
        '
        'BtnKarshenas
        '
        Me.BtnKarshenas.Enabled = False
        Me.BtnKarshenas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnKarshenas.Location = New System.Drawing.Point(31, 3)
        Me.BtnKarshenas.Name = "BtnKarshenas"
        Me.BtnKarshenas.Size = New System.Drawing.Size(20, 23)
        Me.BtnKarshenas.TabIndex = 2
        Me.BtnKarshenas.Text = "..."
        '
        'CheckKarshenasNerkh
        '
        Me.CheckKarshenasNerkh.AutoSize = True
        Me.CheckKarshenasNerkh.BackColor = System.Drawing.Color.Transparent
        Me.CheckKarshenasNerkh.Enabled = False
        Me.CheckKarshenasNerkh.Location = New System.Drawing.Point(198, 33)
        Me.CheckKarshenasNerkh.Name = "CheckKarshenasNerkh"
        Me.CheckKarshenasNerkh.Size = New System.Drawing.Size(88, 17)
        Me.CheckKarshenasNerkh.TabIndex = 3
        Me.CheckKarshenasNerkh.Text = "نرخ كميسيون"
        Me.CheckKarshenasNerkh.UseVisualStyleBackColor = False
        '
        'txtNerkhKarshenas
        '
        Me.txtNerkhKarshenas.Enabled = False
        Me.txtNerkhKarshenas.Location = New System.Drawing.Point(53, 31)
        Me.txtNerkhKarshenas.Name = "txtNerkhKarshenas"
        Me.txtNerkhKarshenas.ReadOnly = True
        Me.txtNerkhKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.txtNerkhKarshenas.TabIndex = 4
        Me.txtNerkhKarshenas.TabStop = False
        '
        'BtnNerkhKarshenas
        '
        Me.BtnNerkhKarshenas.Enabled = False
        Me.BtnNerkhKarshenas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnNerkhKarshenas.Location = New System.Drawing.Point(31, 30)
        Me.BtnNerkhKarshenas.Name = "BtnNerkhKarshenas"
        Me.BtnNerkhKarshenas.Size = New System.Drawing.Size(20, 23)
        Me.BtnNerkhKarshenas.TabIndex = 5
        Me.BtnNerkhKarshenas.Text = "..."
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(168, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 21)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "مبلغ نرخ كميسيون"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceNerkhKarshenas
        '
        Me.UltraMskPriceNerkhKarshenas.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceNerkhKarshenas.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceNerkhKarshenas.Location = New System.Drawing.Point(53, 56)
        Me.UltraMskPriceNerkhKarshenas.Name = "UltraMskPriceNerkhKarshenas"
        Me.UltraMskPriceNerkhKarshenas.ReadOnly = True
        Me.UltraMskPriceNerkhKarshenas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceNerkhKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceNerkhKarshenas.TabIndex = 7
        Me.UltraMskPriceNerkhKarshenas.TabStop = False
        Me.UltraMskPriceNerkhKarshenas.Text = "0"
        '
        'CheckKarshenasSabet
        '
        Me.CheckKarshenasSabet.AutoSize = True
        Me.CheckKarshenasSabet.BackColor = System.Drawing.Color.Transparent
        Me.CheckKarshenasSabet.Enabled = False
        Me.CheckKarshenasSabet.Location = New System.Drawing.Point(193, 84)
        Me.CheckKarshenasSabet.Name = "CheckKarshenasSabet"
        Me.CheckKarshenasSabet.Size = New System.Drawing.Size(92, 17)
        Me.CheckKarshenasSabet.TabIndex = 8
        Me.CheckKarshenasSabet.Text = "كميسيون ثابت"
        Me.CheckKarshenasSabet.UseVisualStyleBackColor = False
        '
        'UltraMskSabetKarshenas
        '
        Me.UltraMskSabetKarshenas.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskSabetKarshenas.Enabled = False
        Me.UltraMskSabetKarshenas.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskSabetKarshenas.Location = New System.Drawing.Point(53, 82)
        Me.UltraMskSabetKarshenas.Name = "UltraMskSabetKarshenas"
        Me.UltraMskSabetKarshenas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskSabetKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskSabetKarshenas.TabIndex = 9
        Me.UltraMskSabetKarshenas.Text = "0"
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(168, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 21)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "كل كميسيون كارشناس"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceKolKarshenas
        '
        Me.UltraMskPriceKolKarshenas.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceKolKarshenas.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKolKarshenas.Location = New System.Drawing.Point(53, 110)
        Me.UltraMskPriceKolKarshenas.Name = "UltraMskPriceKolKarshenas"
        Me.UltraMskPriceKolKarshenas.ReadOnly = True
        Me.UltraMskPriceKolKarshenas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKolKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceKolKarshenas.TabIndex = 11
        Me.UltraMskPriceKolKarshenas.TabStop = False
        Me.UltraMskPriceKolKarshenas.Text = "0"
        '
        'UcKarshenasCalc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CheckAllowUC)
        Me.Controls.Add(Me.txtKarshenas)
        Me.Controls.Add(Me.BtnKarshenas)
        Me.Controls.Add(Me.CheckKarshenasNerkh)
        Me.Controls.Add(Me.txtNerkhKarshenas)
        Me.Controls.Add(Me.BtnNerkhKarshenas)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UltraMskPriceNerkhKarshenas)
        Me.Controls.Add(Me.CheckKarshenasSabet)
        Me.Controls.Add(Me.UltraMskSabetKarshenas)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UltraMskPriceKolKarshenas)
        Me.Name = "UcKarshenasCalc"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(303, 152)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckAllowUC As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents txtKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnKarshenas As System.Windows.Forms.Button
    Friend WithEvents CheckKarshenasNerkh As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents txtNerkhKarshenas As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnNerkhKarshenas As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraMskPriceNerkhKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents CheckKarshenasSabet As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraMskSabetKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UltraMskPriceKolKarshenas As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit

End Class
