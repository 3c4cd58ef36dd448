<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReportGridEX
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReportGridEX))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TMGridPropertice = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMReportDesigner = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.WinGridEX1 = New WinCreatorComponent.WinGridEX(Me.components)
        Me.BtnExit = New System.Windows.Forms.Button
        Me.UltraGroupBox2 = New WinCreatorComponent.UltraGroupBox(Me.components)
        Me.GBDetail = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.BtnExit2 = New System.Windows.Forms.Button
        Me.TSMReportStatic = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.WinGridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.GBDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TMGridPropertice, Me.ToolStripSeparator1, Me.TSMFilter, Me.ToolStripSeparator2, Me.TSMReportDesigner, Me.TSMReportStatic, Me.ToolStripSeparator3, Me.TSMPrintPreview})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(321, 154)
        '
        'TMGridPropertice
        '
        Me.TMGridPropertice.Name = "TMGridPropertice"
        Me.TMGridPropertice.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.TMGridPropertice.Size = New System.Drawing.Size(320, 22)
        Me.TMGridPropertice.Text = "خصوصيات گريد"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(317, 6)
        '
        'TSMFilter
        '
        Me.TSMFilter.Name = "TSMFilter"
        Me.TSMFilter.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.TSMFilter.Size = New System.Drawing.Size(320, 22)
        Me.TSMFilter.Text = "جستجوي پيشرفته در گريد (فيلتر تركيبي)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(317, 6)
        '
        'TSMReportDesigner
        '
        Me.TSMReportDesigner.Name = "TSMReportDesigner"
        Me.TSMReportDesigner.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.TSMReportDesigner.Size = New System.Drawing.Size(320, 22)
        Me.TSMReportDesigner.Text = "گزارشات طراحي شده"
        '
        'TSMPrintPreview
        '
        Me.TSMPrintPreview.Name = "TSMPrintPreview"
        Me.TSMPrintPreview.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.TSMPrintPreview.Size = New System.Drawing.Size(320, 22)
        Me.TSMPrintPreview.Text = "پيش نمايش چاپ گزارش"
        '
        'WinGridEX1
        '
        Me.WinGridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinGridEX1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.WinGridEX1.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.WinGridEX1.GroupByBoxVisible = False
        Me.WinGridEX1.Location = New System.Drawing.Point(4, 13)
        Me.WinGridEX1.Name = "WinGridEX1"
        Me.WinGridEX1.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.BottomRow
        Me.WinGridEX1.ParentObject = Nothing
        Me.WinGridEX1.Size = New System.Drawing.Size(692, 414)
        Me.WinGridEX1.TabIndex = 0
        Me.WinGridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.CellNavigation
        Me.WinGridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnExit.Location = New System.Drawing.Point(4, 439)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(75, 23)
        Me.BtnExit.TabIndex = 2
        Me.BtnExit.Text = "خروج"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.GBDetail)
        Me.UltraGroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox2.MovableG = False
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(708, 470)
        Me.UltraGroupBox2.TabIndex = 0
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'GBDetail
        '
        Me.GBDetail.BackColor = System.Drawing.Color.Transparent
        Me.GBDetail.Controls.Add(Me.BtnExit)
        Me.GBDetail.Controls.Add(Me.Label2)
        Me.GBDetail.Controls.Add(Me.WinGridEX1)
        Me.GBDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GBDetail.Location = New System.Drawing.Point(3, 0)
        Me.GBDetail.Name = "GBDetail"
        Me.GBDetail.Size = New System.Drawing.Size(702, 467)
        Me.GBDetail.TabIndex = 1
        Me.GBDetail.TabStop = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(7, 430)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(687, 3)
        Me.Label2.TabIndex = 3
        '
        'BtnExit2
        '
        Me.BtnExit2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnExit2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnExit2.Location = New System.Drawing.Point(-200, -206)
        Me.BtnExit2.Name = "BtnExit2"
        Me.BtnExit2.Size = New System.Drawing.Size(75, 23)
        Me.BtnExit2.TabIndex = 6
        Me.BtnExit2.Text = "خروج"
        Me.BtnExit2.UseVisualStyleBackColor = True
        '
        'TSMReportStatic
        '
        Me.TSMReportStatic.Image = CType(resources.GetObject("TSMReportStatic.Image"), System.Drawing.Image)
        Me.TSMReportStatic.Name = "TSMReportStatic"
        Me.TSMReportStatic.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.TSMReportStatic.Size = New System.Drawing.Size(320, 22)
        Me.TSMReportStatic.Text = "پيش نمايش ثابت"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(317, 6)
        '
        'FrmReportGridEX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnExit2
        Me.ClientSize = New System.Drawing.Size(708, 470)
        Me.Controls.Add(Me.BtnExit2)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(724, 508)
        Me.Name = "FrmReportGridEX"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "گزارش"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.WinGridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.GBDetail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WinGridEX1 As WinCreatorComponent.WinGridEX = New WinCreatorComponent.WinGridEX
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TMGridPropertice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGroupBox2 As WinCreatorComponent.UltraGroupBox
    Friend WithEvents GBDetail As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnExit2 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMReportDesigner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMReportStatic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
End Class
