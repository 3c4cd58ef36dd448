<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrintPreviewGrid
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPrintPreviewGrid))
        Me.tblPageOption = New System.Windows.Forms.ToolBarButton()
        Me.toolbarImages = New System.Windows.Forms.ImageList(Me.components)
        Me.numericUpDown1 = New WinCreatorComponent.NumericUpDown()
        Me.tbtZoomOut = New System.Windows.Forms.ToolBarButton()
        Me.button1 = New System.Windows.Forms.Button()
        Me.comboBox1 = New WinCreatorComponent.BravotroComboBox()
        Me.TimerPageCounter = New System.Windows.Forms.Timer(Me.components)
        Me.printDialog1 = New System.Windows.Forms.PrintDialog()
        Me.printPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.label1 = New System.Windows.Forms.Label()
        Me.tbtPrint = New System.Windows.Forms.ToolBarButton()
        Me.tbtZoomIn = New System.Windows.Forms.ToolBarButton()
        Me.tbtPageSetup = New System.Windows.Forms.ToolBarButton()
        Me.printPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.separator1 = New System.Windows.Forms.ToolBarButton()
        Me.pageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.toolBar1 = New System.Windows.Forms.ToolBar()
        CType(Me.numericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tblPageOption
        '
        Me.tblPageOption.ImageIndex = 6
        Me.tblPageOption.Name = "tblPageOption"
        Me.tblPageOption.Tag = "PageOption"
        Me.tblPageOption.ToolTipText = "تنظيمات اوليه چاپ در هنگام نمايش"
        '
        'toolbarImages
        '
        Me.toolbarImages.ImageStream = CType(resources.GetObject("toolbarImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.toolbarImages.TransparentColor = System.Drawing.Color.Transparent
        Me.toolbarImages.Images.SetKeyName(0, "")
        Me.toolbarImages.Images.SetKeyName(1, "")
        Me.toolbarImages.Images.SetKeyName(2, "")
        Me.toolbarImages.Images.SetKeyName(3, "")
        Me.toolbarImages.Images.SetKeyName(4, "")
        Me.toolbarImages.Images.SetKeyName(5, "")
        Me.toolbarImages.Images.SetKeyName(6, "Tanzimate Avallie Chap.png")
        '
        'numericUpDown1
        '
        Me.numericUpDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numericUpDown1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numericUpDown1.Location = New System.Drawing.Point(472, 6)
        Me.numericUpDown1.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.numericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numericUpDown1.Name = "numericUpDown1"
        Me.numericUpDown1.Size = New System.Drawing.Size(48, 20)
        Me.numericUpDown1.TabIndex = 2
        Me.numericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'tbtZoomOut
        '
        Me.tbtZoomOut.ImageIndex = 5
        Me.tbtZoomOut.Name = "tbtZoomOut"
        Me.tbtZoomOut.Tag = "ZoomOut"
        Me.tbtZoomOut.ToolTipText = "Zoom به خارج"
        '
        'button1
        '
        Me.button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.button1.Location = New System.Drawing.Point(288, 3)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(64, 26)
        Me.button1.TabIndex = 4
        Me.button1.Text = "&خروج"
        '
        'comboBox1
        '
        Me.comboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboBox1.Items.AddRange(New Object() {"تمام صفحه", "كل صفحه", "دو صفحه", "چهار صفحه", "10%", "25%", "50%", "75%", "100%", "150%", "200%", "500%"})
        Me.comboBox1.Location = New System.Drawing.Point(356, 6)
        Me.comboBox1.Name = "comboBox1"
        Me.comboBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.comboBox1.Size = New System.Drawing.Size(112, 21)
        Me.comboBox1.TabIndex = 3
        Me.comboBox1.Text = "تمام صفحه"
        '
        'TimerPageCounter
        '
        Me.TimerPageCounter.Enabled = True
        '
        'printDialog1
        '
        Me.printDialog1.AllowSelection = True
        Me.printDialog1.AllowSomePages = True
        Me.printDialog1.ShowHelp = True
        '
        'printPreviewDialog1
        '
        Me.printPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.printPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.printPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.printPreviewDialog1.Enabled = True
        Me.printPreviewDialog1.Icon = CType(resources.GetObject("printPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.printPreviewDialog1.Name = "printPreviewDialog1"
        Me.printPreviewDialog1.Visible = False
        '
        'label1
        '
        Me.label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label1.Location = New System.Drawing.Point(520, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(40, 16)
        Me.label1.TabIndex = 1
        Me.label1.Text = "صفحه"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbtPrint
        '
        Me.tbtPrint.ImageIndex = 2
        Me.tbtPrint.Name = "tbtPrint"
        Me.tbtPrint.Tag = "Print"
        Me.tbtPrint.ToolTipText = "چاپ اطلاعات"
        '
        'tbtZoomIn
        '
        Me.tbtZoomIn.ImageIndex = 4
        Me.tbtZoomIn.Name = "tbtZoomIn"
        Me.tbtZoomIn.Tag = "ZoomIn"
        Me.tbtZoomIn.ToolTipText = "Zoom به داخل"
        '
        'tbtPageSetup
        '
        Me.tbtPageSetup.ImageIndex = 1
        Me.tbtPageSetup.Name = "tbtPageSetup"
        Me.tbtPageSetup.Tag = "PageSetup"
        Me.tbtPageSetup.ToolTipText = "تنظيمات صفحه"
        '
        'printPreviewControl1
        '
        Me.printPreviewControl1.AutoZoom = False
        Me.printPreviewControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.printPreviewControl1.Location = New System.Drawing.Point(0, 34)
        Me.printPreviewControl1.Name = "printPreviewControl1"
        Me.printPreviewControl1.Size = New System.Drawing.Size(572, 330)
        Me.printPreviewControl1.TabIndex = 5
        Me.printPreviewControl1.UseAntiAlias = True
        Me.printPreviewControl1.Zoom = 0.30000001192092896R
        '
        'separator1
        '
        Me.separator1.ImageIndex = 0
        Me.separator1.Name = "separator1"
        Me.separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'pageSetupDialog1
        '
        Me.pageSetupDialog1.EnableMetric = True
        Me.pageSetupDialog1.MinMargins = New System.Drawing.Printing.Margins(0, 0, 30, 0)
        Me.pageSetupDialog1.ShowHelp = True
        '
        'toolBar1
        '
        Me.toolBar1.AutoSize = False
        Me.toolBar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.toolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbtPrint, Me.tbtPageSetup, Me.separator1, Me.tbtZoomIn, Me.tbtZoomOut, Me.tblPageOption})
        Me.toolBar1.ButtonSize = New System.Drawing.Size(20, 20)
        Me.toolBar1.Divider = False
        Me.toolBar1.DropDownArrows = True
        Me.toolBar1.ImageList = Me.toolbarImages
        Me.toolBar1.Location = New System.Drawing.Point(0, 0)
        Me.toolBar1.Name = "toolBar1"
        Me.toolBar1.ShowToolTips = True
        Me.toolBar1.Size = New System.Drawing.Size(572, 34)
        Me.toolBar1.TabIndex = 0
        Me.toolBar1.TabStop = True
        '
        'FrmPrintPreviewGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 364)
        Me.Controls.Add(Me.numericUpDown1)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.comboBox1)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.printPreviewControl1)
        Me.Controls.Add(Me.toolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmPrintPreviewGrid"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "پيش نمايش چاپ"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.numericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tblPageOption As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolbarImages As System.Windows.Forms.ImageList
    Friend WithEvents numericUpDown1 As WinCreatorComponent.NumericUpDown
    Friend WithEvents tbtZoomOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents button1 As System.Windows.Forms.Button
    Friend WithEvents comboBox1 As WinCreatorComponent.BravotroComboBox
    Friend WithEvents TimerPageCounter As System.Windows.Forms.Timer
    Friend WithEvents printDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents printPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents tbtPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtZoomIn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtPageSetup As System.Windows.Forms.ToolBarButton
    Friend WithEvents printPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents separator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents pageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents toolBar1 As System.Windows.Forms.ToolBar
End Class
