<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListProgram
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LVData = New System.Windows.Forms.ListView
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnReturn = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'LVData
        '
        Me.LVData.Columns.Add("رديف", 50)
        Me.LVData.Columns.Add("نام نرم افزار", 150)
        Me.LVData.Columns.Add("مسير", 250)
        Me.LVData.FullRowSelect = True
        Me.LVData.Location = New System.Drawing.Point(12, 12)
        Me.LVData.MultiSelect = False
        Me.LVData.Name = "LVData"
        Me.LVData.Size = New System.Drawing.Size(460, 220)
        Me.LVData.TabIndex = 0
        Me.LVData.View = System.Windows.Forms.View.Details
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(372, 240)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 28)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "جديد"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(266, 240)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(100, 28)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "ويرايش"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(160, 240)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 28)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "حذف"
        '
        'btnReturn
        '
        Me.btnReturn.Location = New System.Drawing.Point(12, 240)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(100, 28)
        Me.btnReturn.TabIndex = 4
        Me.btnReturn.Text = "بازگشت"
        '
        'frmListProgram
        '
        Me.ClientSize = New System.Drawing.Size(484, 280)
        Me.Controls.Add(Me.LVData)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnReturn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmListProgram"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "نرم افزارهاي نمايش فايل"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents LVData As System.Windows.Forms.ListView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnReturn As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
