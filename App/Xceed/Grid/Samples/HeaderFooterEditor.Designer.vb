Namespace Xceed.Grid.Samples
	<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
	Partial Class HeaderFooterEditor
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

		<System.Diagnostics.DebuggerStepThrough()> _
		Private Sub InitializeComponent()
			Me.Label1 = New System.Windows.Forms.Label()
			Me.txtHeader = New System.Windows.Forms.TextBox()
			Me.Label2 = New System.Windows.Forms.Label()
			Me.txtFooter = New System.Windows.Forms.TextBox()
			Me.BtnOk = New System.Windows.Forms.Button()
			Me.BtnCancel = New System.Windows.Forms.Button()
			Me.SuspendLayout()
			'
			'Label1
			'
			Me.Label1.AutoSize = True
			Me.Label1.Location = New System.Drawing.Point(290, 15)
			Me.Label1.Name = "Label1"
			Me.Label1.Text = "سر صفحه :"
			'
			'txtHeader
			'
			Me.txtHeader.Location = New System.Drawing.Point(12, 12)
			Me.txtHeader.Name = "txtHeader"
			Me.txtHeader.Size = New System.Drawing.Size(270, 21)
			Me.txtHeader.TabIndex = 0
			'
			'Label2
			'
			Me.Label2.AutoSize = True
			Me.Label2.Location = New System.Drawing.Point(290, 44)
			Me.Label2.Name = "Label2"
			Me.Label2.Text = "پا صفحه :"
			'
			'txtFooter
			'
			Me.txtFooter.Location = New System.Drawing.Point(12, 41)
			Me.txtFooter.Name = "txtFooter"
			Me.txtFooter.Size = New System.Drawing.Size(270, 21)
			Me.txtFooter.TabIndex = 1
			'
			'BtnOk
			'
			Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.BtnOk.Location = New System.Drawing.Point(207, 74)
			Me.BtnOk.Name = "BtnOk"
			Me.BtnOk.Size = New System.Drawing.Size(75, 25)
			Me.BtnOk.TabIndex = 2
			Me.BtnOk.Text = "تاييد"
			'
			'BtnCancel
			'
			Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
			Me.BtnCancel.Location = New System.Drawing.Point(126, 74)
			Me.BtnCancel.Name = "BtnCancel"
			Me.BtnCancel.Size = New System.Drawing.Size(75, 25)
			Me.BtnCancel.TabIndex = 3
			Me.BtnCancel.Text = "انصراف"
			'
			'HeaderFooterEditor
			'
			Me.AcceptButton = Me.BtnOk
			Me.CancelButton = Me.BtnCancel
			Me.ClientSize = New System.Drawing.Size(372, 110)
			Me.Controls.Add(Me.BtnCancel)
			Me.Controls.Add(Me.BtnOk)
			Me.Controls.Add(Me.txtFooter)
			Me.Controls.Add(Me.Label2)
			Me.Controls.Add(Me.txtHeader)
			Me.Controls.Add(Me.Label1)
			Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
			Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
			Me.MaximizeBox = False
			Me.MinimizeBox = False
			Me.Name = "HeaderFooterEditor"
			Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
			Me.ShowInTaskbar = False
			Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
			Me.Text = "سر صفحه و پا صفحه"
			Me.ResumeLayout(False)
			Me.PerformLayout()
		End Sub
		Friend WithEvents Label1 As System.Windows.Forms.Label
		Friend WithEvents txtHeader As System.Windows.Forms.TextBox
		Friend WithEvents Label2 As System.Windows.Forms.Label
		Friend WithEvents txtFooter As System.Windows.Forms.TextBox
		Friend WithEvents BtnOk As System.Windows.Forms.Button
		Friend WithEvents BtnCancel As System.Windows.Forms.Button
	End Class
End Namespace
