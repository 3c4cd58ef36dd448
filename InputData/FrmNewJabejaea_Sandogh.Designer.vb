<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewJabejaea_Sandogh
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
        Me.LblCashierP = New System.Windows.Forms.Label
        Me.txtCashierP = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnCashierP = New System.Windows.Forms.Button
        Me.LblCashierD = New System.Windows.Forms.Label
        Me.txtCashierD = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnCashierD = New System.Windows.Forms.Button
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
        'LblCashierP
        '
        Me.LblCashierP.Location = New System.Drawing.Point(262, 15)
        Me.LblCashierP.Name = "LblCashierP"
        Me.LblCashierP.Size = New System.Drawing.Size(110, 17)
        Me.LblCashierP.Text = "از صندوق"
        '
        'txtCashierP
        '
        Me.txtCashierP.Location = New System.Drawing.Point(40, 12)
        Me.txtCashierP.Name = "txtCashierP"
        Me.txtCashierP.ReadOnly = True
        Me.txtCashierP.Size = New System.Drawing.Size(216, 21)
        Me.txtCashierP.TabIndex = 0
        Me.txtCashierP.TabStop = False
        '
        'BtnCashierP
        '
        Me.BtnCashierP.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCashierP.Location = New System.Drawing.Point(14, 11)
        Me.BtnCashierP.Name = "BtnCashierP"
        Me.BtnCashierP.Size = New System.Drawing.Size(24, 23)
        Me.BtnCashierP.TabIndex = 1
        Me.BtnCashierP.Text = "..."
        '
        'LblCashierD
        '
        Me.LblCashierD.Location = New System.Drawing.Point(262, 43)
        Me.LblCashierD.Name = "LblCashierD"
        Me.LblCashierD.Size = New System.Drawing.Size(110, 17)
        Me.LblCashierD.Text = "به صندوق"
        '
        'txtCashierD
        '
        Me.txtCashierD.Location = New System.Drawing.Point(40, 40)
        Me.txtCashierD.Name = "txtCashierD"
        Me.txtCashierD.ReadOnly = True
        Me.txtCashierD.Size = New System.Drawing.Size(216, 21)
        Me.txtCashierD.TabIndex = 2
        Me.txtCashierD.TabStop = False
        '
        'BtnCashierD
        '
        Me.BtnCashierD.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCashierD.Location = New System.Drawing.Point(14, 39)
        Me.BtnCashierD.Name = "BtnCashierD"
        Me.BtnCashierD.Size = New System.Drawing.Size(24, 23)
        Me.BtnCashierD.TabIndex = 3
        Me.BtnCashierD.Text = "..."
        '
        'LblDate
        '
        Me.LblDate.Location = New System.Drawing.Point(262, 71)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.Size = New System.Drawing.Size(110, 17)
        Me.LblDate.Text = "تاريخ"
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(156, 68)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDate.Size = New System.Drawing.Size(100, 21)
        Me.txtDate.TabIndex = 4
        '
        'LblPrice
        '
        Me.LblPrice.Location = New System.Drawing.Point(262, 99)
        Me.LblPrice.Name = "LblPrice"
        Me.LblPrice.Size = New System.Drawing.Size(110, 17)
        Me.LblPrice.Text = "مبلغ"
        '
        'UltraMskPrice
        '
        Me.UltraMskPrice.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseSpecifiedMask
        Me.UltraMskPrice.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPrice.Location = New System.Drawing.Point(116, 96)
        Me.UltraMskPrice.Name = "UltraMskPrice"
        Me.UltraMskPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPrice.Size = New System.Drawing.Size(140, 21)
        Me.UltraMskPrice.TabIndex = 5
        Me.UltraMskPrice.Text = "0"
        '
        'LblDesc
        '
        Me.LblDesc.Location = New System.Drawing.Point(262, 127)
        Me.LblDesc.Name = "LblDesc"
        Me.LblDesc.Size = New System.Drawing.Size(110, 17)
        Me.LblDesc.Text = "توضيحات"
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(14, 124)
        Me.txtDesc.MaxLength = 200
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(242, 42)
        Me.txtDesc.TabIndex = 6
        '
        'BtnAccept
        '
        Me.BtnAccept.Location = New System.Drawing.Point(196, 177)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(80, 25)
        Me.BtnAccept.TabIndex = 7
        Me.BtnAccept.Text = "ثبت"
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(110, 177)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 25)
        Me.BtnCancel.TabIndex = 8
        Me.BtnCancel.Text = "انصراف"
        '
        'FrmNewJabejaea_Sandogh
        '
        Me.AcceptButton = Me.BtnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(386, 213)
        Me.Controls.Add(Me.LblCashierP)
        Me.Controls.Add(Me.txtCashierP)
        Me.Controls.Add(Me.BtnCashierP)
        Me.Controls.Add(Me.LblCashierD)
        Me.Controls.Add(Me.txtCashierD)
        Me.Controls.Add(Me.BtnCashierD)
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
        Me.Name = "FrmNewJabejaea_Sandogh"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ثبت جابجايي وجه صندوق"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblCashierP As System.Windows.Forms.Label
    Friend WithEvents txtCashierP As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnCashierP As System.Windows.Forms.Button
    Friend WithEvents LblCashierD As System.Windows.Forms.Label
    Friend WithEvents txtCashierD As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnCashierD As System.Windows.Forms.Button
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents txtDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LblPrice As System.Windows.Forms.Label
    Friend WithEvents UltraMskPrice As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents LblDesc As System.Windows.Forms.Label
    Friend WithEvents txtDesc As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
