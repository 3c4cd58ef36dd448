<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSearchCreator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(
            ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSearchCreator))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnSearch = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnNewCompare = New System.Windows.Forms.Button()
        Me.BtnDeleteLastComapare = New System.Windows.Forms.Button()
        Me.NuCreateQuery = New WinCreatorComponent.NumericUpDown()
        Me.NuDeleteQuery = New WinCreatorComponent.NumericUpDown()
        Me.BtnWithOutSearch = New System.Windows.Forms.Button()
        Me.UltraGroupBox1 = New WinCreatorComponent.UltraGroupBox(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.NuCreateQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NuDeleteQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(0, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(676, 216)
        Me.Panel1.TabIndex = 0
        '
        'BtnSearch
        '
        Me.BtnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSearch.Location = New System.Drawing.Point(603, 249)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(70, 26)
        Me.BtnSearch.TabIndex = 1
        Me.BtnSearch.Text = "ت&اييد"
        Me.BtnSearch.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(527, 249)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(70, 26)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "ا&نصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnNewCompare
        '
        Me.BtnNewCompare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnNewCompare.Location = New System.Drawing.Point(153, 249)
        Me.BtnNewCompare.Name = "BtnNewCompare"
        Me.BtnNewCompare.Size = New System.Drawing.Size(70, 26)
        Me.BtnNewCompare.TabIndex = 5
        Me.BtnNewCompare.Text = "&شرط جديد"
        Me.BtnNewCompare.UseVisualStyleBackColor = True
        '
        'BtnDeleteLastComapare
        '
        Me.BtnDeleteLastComapare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDeleteLastComapare.Enabled = False
        Me.BtnDeleteLastComapare.Location = New System.Drawing.Point(6, 249)
        Me.BtnDeleteLastComapare.Name = "BtnDeleteLastComapare"
        Me.BtnDeleteLastComapare.Size = New System.Drawing.Size(104, 26)
        Me.BtnDeleteLastComapare.TabIndex = 7
        Me.BtnDeleteLastComapare.Text = "&حذف آخرين شرايط"
        Me.BtnDeleteLastComapare.UseVisualStyleBackColor = True
        '
        'NuCreateQuery
        '
        Me.NuCreateQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NuCreateQuery.Location = New System.Drawing.Point(226, 252)
        Me.NuCreateQuery.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NuCreateQuery.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NuCreateQuery.Name = "NuCreateQuery"
        Me.NuCreateQuery.Size = New System.Drawing.Size(36, 21)
        Me.NuCreateQuery.TabIndex = 4
        Me.NuCreateQuery.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NuDeleteQuery
        '
        Me.NuDeleteQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NuDeleteQuery.Enabled = False
        Me.NuDeleteQuery.Location = New System.Drawing.Point(113, 252)
        Me.NuDeleteQuery.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NuDeleteQuery.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NuDeleteQuery.Name = "NuDeleteQuery"
        Me.NuDeleteQuery.Size = New System.Drawing.Size(36, 21)
        Me.NuDeleteQuery.TabIndex = 6
        Me.NuDeleteQuery.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'BtnWithOutSearch
        '
        Me.BtnWithOutSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnWithOutSearch.Location = New System.Drawing.Point(418, 249)
        Me.BtnWithOutSearch.Name = "BtnWithOutSearch"
        Me.BtnWithOutSearch.Size = New System.Drawing.Size(103, 26)
        Me.BtnWithOutSearch.TabIndex = 3
        Me.BtnWithOutSearch.Text = "بر&داشتن شرط"
        Me.BtnWithOutSearch.UseVisualStyleBackColor = True
        '
        'UltraGroupBox1
        '
        Appearance1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.UltraGroupBox1.Appearance = Appearance1
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Me.UltraGroupBox1.Controls.Add(Me.Label4)
        Me.UltraGroupBox1.Controls.Add(Me.NuDeleteQuery)
        Me.UltraGroupBox1.Controls.Add(Me.BtnWithOutSearch)
        Me.UltraGroupBox1.Controls.Add(Me.NuCreateQuery)
        Me.UltraGroupBox1.Controls.Add(Me.Panel1)
        Me.UltraGroupBox1.Controls.Add(Me.BtnDeleteLastComapare)
        Me.UltraGroupBox1.Controls.Add(Me.BtnNewCompare)
        Me.UltraGroupBox1.Controls.Add(Me.BtnSearch)
        Me.UltraGroupBox1.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox1.ForeColor = System.Drawing.Color.Black
        Me.UltraGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.MovableG = True
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraGroupBox1.Size = New System.Drawing.Size(679, 284)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "جستجو در اطلاعات"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(-22, 241)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(716, 3)
        Me.Label4.TabIndex = 8
        '
        'FrmSearchCreator
        '
        Me.AcceptButton = Me.BtnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(679, 284)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSearchCreator"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "جستجو در اطلاعات"
        Me.TopMost = True
        CType(Me.NuCreateQuery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NuDeleteQuery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnSearch As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnNewCompare As System.Windows.Forms.Button
    Friend WithEvents BtnDeleteLastComapare As System.Windows.Forms.Button
    Friend WithEvents NuCreateQuery As WinCreatorComponent.NumericUpDown
    Friend WithEvents NuDeleteQuery As WinCreatorComponent.NumericUpDown
    Friend WithEvents BtnWithOutSearch As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox1 As WinCreatorComponent.UltraGroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
