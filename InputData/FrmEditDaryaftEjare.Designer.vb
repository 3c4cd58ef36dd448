<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditDaryaftEjare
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.LblMostajer = New System.Windows.Forms.Label
        Me.txtMostajer = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnMostajer = New System.Windows.Forms.Button
        Me.LblMalek = New System.Windows.Forms.Label
        Me.txtMalek = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnMalek = New System.Windows.Forms.Button
        Me.LblCashier = New System.Windows.Forms.Label
        Me.txtCashier = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnCashier = New System.Windows.Forms.Button
        Me.LblDate = New System.Windows.Forms.Label
        Me.txtDate = New System.Windows.Forms.MaskedTextBox
        Me.LblPrice = New System.Windows.Forms.Label
        Me.UltraMskPrice = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.LblDesc = New System.Windows.Forms.Label
        Me.txtDesc = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LblMostajer
        '
        Me.LblMostajer.Location = New System.Drawing.Point(262, 15)
        Me.LblMostajer.Name = "LblMostajer"
        Me.LblMostajer.Size = New System.Drawing.Size(110, 17)
        Me.LblMostajer.Text = "مستاجر"
        '
        'txtMostajer
        '
        Me.txtMostajer.Location = New System.Drawing.Point(40, 12)
        Me.txtMostajer.Name = "txtMostajer"
        Me.txtMostajer.ReadOnly = True
        Me.txtMostajer.Size = New System.Drawing.Size(216, 21)
        Me.txtMostajer.TabIndex = 0
        Me.txtMostajer.TabStop = False
        '
        'BtnMostajer
        '
        Me.BtnMostajer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnMostajer.Location = New System.Drawing.Point(14, 11)
        Me.BtnMostajer.Name = "BtnMostajer"
        Me.BtnMostajer.Size = New System.Drawing.Size(24, 23)
        Me.BtnMostajer.TabIndex = 1
        Me.BtnMostajer.Text = "..."
        '
        'LblMalek
        '
        Me.LblMalek.Location = New System.Drawing.Point(262, 43)
        Me.LblMalek.Name = "LblMalek"
        Me.LblMalek.Size = New System.Drawing.Size(110, 17)
        Me.LblMalek.Text = "مالك"
        '
        'txtMalek
        '
        Me.txtMalek.Location = New System.Drawing.Point(40, 40)
        Me.txtMalek.Name = "txtMalek"
        Me.txtMalek.ReadOnly = True
        Me.txtMalek.Size = New System.Drawing.Size(216, 21)
        Me.txtMalek.TabIndex = 2
        Me.txtMalek.TabStop = False
        '
        'BtnMalek
        '
        Me.BtnMalek.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnMalek.Location = New System.Drawing.Point(14, 39)
        Me.BtnMalek.Name = "BtnMalek"
        Me.BtnMalek.Size = New System.Drawing.Size(24, 23)
        Me.BtnMalek.TabIndex = 3
        Me.BtnMalek.Text = "..."
        '
        'LblCashier
        '
        Me.LblCashier.Location = New System.Drawing.Point(262, 71)
        Me.LblCashier.Name = "LblCashier"
        Me.LblCashier.Size = New System.Drawing.Size(110, 17)
        Me.LblCashier.Text = "صندوق"
        '
        'txtCashier
        '
        Me.txtCashier.Location = New System.Drawing.Point(40, 68)
        Me.txtCashier.Name = "txtCashier"
        Me.txtCashier.ReadOnly = True
        Me.txtCashier.Size = New System.Drawing.Size(216, 21)
        Me.txtCashier.TabIndex = 4
        Me.txtCashier.TabStop = False
        '
        'BtnCashier
        '
        Me.BtnCashier.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCashier.Location = New System.Drawing.Point(14, 67)
        Me.BtnCashier.Name = "BtnCashier"
        Me.BtnCashier.Size = New System.Drawing.Size(24, 23)
        Me.BtnCashier.TabIndex = 5
        Me.BtnCashier.Text = "..."
        '
        'LblDate
        '
        Me.LblDate.Location = New System.Drawing.Point(262, 99)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.Size = New System.Drawing.Size(110, 17)
        Me.LblDate.Text = "تاريخ"
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(156, 96)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDate.Size = New System.Drawing.Size(100, 21)
        Me.txtDate.TabIndex = 6
        '
        'LblPrice
        '
        Me.LblPrice.Location = New System.Drawing.Point(262, 127)
        Me.LblPrice.Name = "LblPrice"
        Me.LblPrice.Size = New System.Drawing.Size(110, 17)
        Me.LblPrice.Text = "مبلغ دريافتي"
        '
        'UltraMskPrice
        '
        Me.UltraMskPrice.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseSpecifiedMask
        Me.UltraMskPrice.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPrice.Location = New System.Drawing.Point(116, 124)
        Me.UltraMskPrice.Name = "UltraMskPrice"
        Me.UltraMskPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPrice.Size = New System.Drawing.Size(140, 21)
        Me.UltraMskPrice.TabIndex = 7
        Me.UltraMskPrice.Text = "0"
        '
        'LblDesc
        '
        Me.LblDesc.Location = New System.Drawing.Point(262, 155)
        Me.LblDesc.Name = "LblDesc"
        Me.LblDesc.Size = New System.Drawing.Size(110, 17)
        Me.LblDesc.Text = "توضيحات"
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(14, 152)
        Me.txtDesc.MaxLength = 200
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(242, 42)
        Me.txtDesc.TabIndex = 8
        '
        'BtnAccept
        '
        Me.BtnAccept.Location = New System.Drawing.Point(196, 205)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(80, 25)
        Me.BtnAccept.TabIndex = 9
        Me.BtnAccept.Text = "ثبت"
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(110, 205)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 25)
        Me.BtnCancel.TabIndex = 10
        Me.BtnCancel.Text = "انصراف"
        '
        'FrmEditDaryaftEjare
        '
        Me.AcceptButton = Me.BtnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(386, 241)
        Me.Controls.Add(Me.LblMostajer)
        Me.Controls.Add(Me.txtMostajer)
        Me.Controls.Add(Me.BtnMostajer)
        Me.Controls.Add(Me.LblMalek)
        Me.Controls.Add(Me.txtMalek)
        Me.Controls.Add(Me.BtnMalek)
        Me.Controls.Add(Me.LblCashier)
        Me.Controls.Add(Me.txtCashier)
        Me.Controls.Add(Me.BtnCashier)
        Me.Controls.Add(Me.LblDate)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.LblPrice)
        Me.Controls.Add(Me.UltraMskPrice)
        Me.Controls.Add(Me.LblDesc)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.BtnAccept)
        Me.Controls.Add(Me.BtnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEditDaryaftEjare"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ويرايش دريافت اجاره از مستاجر"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblMostajer As System.Windows.Forms.Label
    Friend WithEvents txtMostajer As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnMostajer As System.Windows.Forms.Button
    Friend WithEvents LblMalek As System.Windows.Forms.Label
    Friend WithEvents txtMalek As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnMalek As System.Windows.Forms.Button
    Friend WithEvents LblCashier As System.Windows.Forms.Label
    Friend WithEvents txtCashier As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnCashier As System.Windows.Forms.Button
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents txtDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LblPrice As System.Windows.Forms.Label
    Friend WithEvents UltraMskPrice As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents LblDesc As System.Windows.Forms.Label
    Friend WithEvents txtDesc As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
