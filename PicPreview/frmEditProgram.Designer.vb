<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditProgram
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditProgram))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnEllipse = New System.Windows.Forms.Button()
        Me.txtNewProgramPath = New WinCreatorComponent.BravotroTextBox()
        Me.txtNewProgramName = New WinCreatorComponent.BravotroTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Executable Files(*.exe;*.com)|*.exe;*.com"
        '
        'btnEllipse
        '
        Me.btnEllipse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEllipse.Location = New System.Drawing.Point(46, 21)
        Me.btnEllipse.Name = "btnEllipse"
        Me.btnEllipse.Size = New System.Drawing.Size(28, 25)
        Me.btnEllipse.TabIndex = 0
        Me.btnEllipse.Text = "..."
        Me.btnEllipse.UseVisualStyleBackColor = True
        '
        'txtNewProgramPath
        '
        Me.txtNewProgramPath.Location = New System.Drawing.Point(79, 21)
        Me.txtNewProgramPath.MaxLength = 2000
        Me.txtNewProgramPath.Multiline = True
        Me.txtNewProgramPath.Name = "txtNewProgramPath"
        Me.txtNewProgramPath.ReadOnly = True
        Me.txtNewProgramPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNewProgramPath.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNewProgramPath.Size = New System.Drawing.Size(247, 39)
        Me.txtNewProgramPath.TabIndex = 1
        '
        'txtNewProgramName
        '
        Me.txtNewProgramName.Location = New System.Drawing.Point(79, 66)
        Me.txtNewProgramName.MaxLength = 50
        Me.txtNewProgramName.Name = "txtNewProgramName"
        Me.txtNewProgramName.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNewProgramName.Size = New System.Drawing.Size(247, 22)
        Me.txtNewProgramName.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(332, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "مسير نرم افزار جديد"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(332, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "نام نمايشي"
        '
        'btnRegister
        '
        Me.btnRegister.Location = New System.Drawing.Point(345, 94)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(87, 25)
        Me.btnRegister.TabIndex = 4
        Me.btnRegister.Text = "ثبت"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'btnReturn
        '
        Me.btnReturn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnReturn.Location = New System.Drawing.Point(25, 94)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(87, 25)
        Me.btnReturn.TabIndex = 1
        Me.btnReturn.Text = "بازگشت"
        Me.btnReturn.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnReturn)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btnRegister)
        Me.Panel1.Controls.Add(Me.txtNewProgramName)
        Me.Panel1.Controls.Add(Me.txtNewProgramPath)
        Me.Panel1.Controls.Add(Me.btnEllipse)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(449, 130)
        Me.Panel1.TabIndex = 0
        '
        'frmEditProgram
        '
        Me.AcceptButton = Me.btnRegister
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnReturn
        Me.ClientSize = New System.Drawing.Size(449, 130)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmEditProgram"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ويرايش نرم افزار"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnEllipse As System.Windows.Forms.Button
    Friend WithEvents txtNewProgramPath As WinCreatorComponent.BravotroTextBox
    Friend WithEvents txtNewProgramName As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnReturn As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
