Namespace DialogClass
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmMessageBox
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
            Me.PicIcon = New System.Windows.Forms.PictureBox()
            Me.lblMessage = New System.Windows.Forms.Label()
            Me.txtDetail = New System.Windows.Forms.TextBox()
            Me.PnlButtons = New System.Windows.Forms.FlowLayoutPanel()
            Me.BtnCancel = New System.Windows.Forms.Button()
            Me.BtnNo = New System.Windows.Forms.Button()
            Me.BtnOk = New System.Windows.Forms.Button()
            CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.PnlButtons.SuspendLayout()
            Me.SuspendLayout()
            '
            'PicIcon
            '
            Me.PicIcon.Location = New System.Drawing.Point(12, 12)
            Me.PicIcon.Name = "PicIcon"
            Me.PicIcon.Size = New System.Drawing.Size(40, 40)
            Me.PicIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
            Me.PicIcon.TabIndex = 0
            Me.PicIcon.TabStop = False
            '
            'lblMessage
            '
            Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblMessage.Location = New System.Drawing.Point(60, 12)
            Me.lblMessage.Name = "lblMessage"
            Me.lblMessage.Size = New System.Drawing.Size(320, 60)
            Me.lblMessage.TabIndex = 1
            Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'txtDetail
            '
            Me.txtDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtDetail.Location = New System.Drawing.Point(12, 78)
            Me.txtDetail.Multiline = True
            Me.txtDetail.Name = "txtDetail"
            Me.txtDetail.ReadOnly = True
            Me.txtDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.txtDetail.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Me.txtDetail.Size = New System.Drawing.Size(368, 70)
            Me.txtDetail.TabIndex = 2
            Me.txtDetail.TabStop = False
            '
            'PnlButtons
            '
            Me.PnlButtons.Controls.Add(Me.BtnOk)
            Me.PnlButtons.Controls.Add(Me.BtnNo)
            Me.PnlButtons.Controls.Add(Me.BtnCancel)
            Me.PnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.PnlButtons.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
            Me.PnlButtons.Location = New System.Drawing.Point(0, 156)
            Me.PnlButtons.Name = "PnlButtons"
            Me.PnlButtons.Padding = New System.Windows.Forms.Padding(6)
            Me.PnlButtons.Size = New System.Drawing.Size(392, 42)
            Me.PnlButtons.TabIndex = 3
            '
            'BtnOk
            '
            Me.BtnOk.Name = "BtnOk"
            Me.BtnOk.Size = New System.Drawing.Size(80, 26)
            Me.BtnOk.TabIndex = 0
            Me.BtnOk.UseVisualStyleBackColor = True
            '
            'BtnNo
            '
            Me.BtnNo.Name = "BtnNo"
            Me.BtnNo.Size = New System.Drawing.Size(80, 26)
            Me.BtnNo.TabIndex = 1
            Me.BtnNo.UseVisualStyleBackColor = True
            '
            'BtnCancel
            '
            Me.BtnCancel.Name = "BtnCancel"
            Me.BtnCancel.Size = New System.Drawing.Size(80, 26)
            Me.BtnCancel.TabIndex = 2
            Me.BtnCancel.UseVisualStyleBackColor = True
            '
            'frmMessageBox
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(392, 198)
            Me.Controls.Add(Me.PnlButtons)
            Me.Controls.Add(Me.txtDetail)
            Me.Controls.Add(Me.lblMessage)
            Me.Controls.Add(Me.PicIcon)
            Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmMessageBox"
            Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            Me.RightToLeftLayout = True
            Me.ShowIcon = False
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.TopMost = True
            CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).EndInit()
            Me.PnlButtons.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents PicIcon As System.Windows.Forms.PictureBox
        Friend WithEvents lblMessage As System.Windows.Forms.Label
        Friend WithEvents txtDetail As System.Windows.Forms.TextBox
        Friend WithEvents PnlButtons As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents BtnOk As System.Windows.Forms.Button
        Friend WithEvents BtnNo As System.Windows.Forms.Button
        Friend WithEvents BtnCancel As System.Windows.Forms.Button
    End Class
End Namespace
