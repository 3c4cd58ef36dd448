Partial Class FrmSearchKharid
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSearchKharid))
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraMskPriceEjareMax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.ULabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraMskPriceEjareMin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.DateRahnEjare2 = New WinCreatorComponent.BravotroMaskedTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.DateRahnEjare1 = New WinCreatorComponent.BravotroMaskedTextBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraMskBedRoom2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.UltraMskInfrastructure2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BtnPersonsProperties = New System.Windows.Forms.Button()
        Me.txtPersons = New WinCreatorComponent.BravotroTextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.UltraMskInfrastructure1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraMskBedRoom1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.BtnMelkType = New System.Windows.Forms.Button()
        Me.txtMelkType = New WinCreatorComponent.BravotroTextBox()
        Me.BtnMantaghe = New System.Windows.Forms.Button()
        Me.txtMantaghe = New WinCreatorComponent.BravotroTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.UltraGroupBox5 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.UGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtPersonsFax = New WinCreatorComponent.BravotroTextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtPersonsMobil = New WinCreatorComponent.BravotroTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtPersonsPhone = New WinCreatorComponent.BravotroTextBox()
        Me.TxtAddressPersons = New WinCreatorComponent.BravotroTextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LVDataMainPic = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.UltraGroupBox3 = New WinCreatorComponent.UltraGroupBox(Me.components)
        Me.BtnAccept = New System.Windows.Forms.Button()
        Me.BtnClear = New System.Windows.Forms.Button()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UGroupBox1.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox4)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(645, 482)
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.AliceBlue
        Appearance6.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox4.Appearance = Appearance6
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance8.BackColor = System.Drawing.Color.AliceBlue
        Appearance8.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance8.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance8.BorderColor = System.Drawing.Color.DarkGray
        Appearance8.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance8.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance8
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceEjareMax)
        Me.UltraGroupBox4.Controls.Add(Me.ULabel1)
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceEjareMin)
        Me.UltraGroupBox4.Controls.Add(Me.Label34)
        Me.UltraGroupBox4.Controls.Add(Me.Label35)
        Me.UltraGroupBox4.Controls.Add(Me.Label37)
        Appearance3.BackColor = System.Drawing.Color.AliceBlue
        Appearance3.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance3.BorderColor = System.Drawing.Color.DarkGray
        Appearance3.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance3.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.HeaderAppearance = Appearance3
        Me.UltraGroupBox4.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox4.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox4.Location = New System.Drawing.Point(3, 291)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(636, 71)
        Me.UltraGroupBox4.TabIndex = 1
        Me.UltraGroupBox4.Text = "مبلغ "
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraMskPriceEjareMax
        '
        Me.UltraMskPriceEjareMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.TextHAlignAsString = "Right"
        Me.UltraMskPriceEjareMax.Appearance = Appearance15
        Me.UltraMskPriceEjareMax.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseSpecifiedMask
        Me.UltraMskPriceEjareMax.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceEjareMax.Location = New System.Drawing.Point(232, 35)
        Me.UltraMskPriceEjareMax.Name = "UltraMskPriceEjareMax"
        Me.UltraMskPriceEjareMax.NullText = ""
        Me.UltraMskPriceEjareMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceEjareMax.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceEjareMax.TabIndex = 1
        '
        'ULabel1
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Me.ULabel1.Appearance = Appearance17
        Me.ULabel1.Location = New System.Drawing.Point(550, 105)
        Me.ULabel1.Name = "ULabel1"
        Me.ULabel1.Size = New System.Drawing.Size(63, 16)
        Me.ULabel1.TabIndex = 19
        Me.ULabel1.Text = "تاريخ عمليات"
        '
        'UltraMskPriceEjareMin
        '
        Me.UltraMskPriceEjareMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.TextHAlignAsString = "Right"
        Me.UltraMskPriceEjareMin.Appearance = Appearance16
        Me.UltraMskPriceEjareMin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseSpecifiedMask
        Me.UltraMskPriceEjareMin.InputMask = "{LOC}nnn,nnn,nnn,nnn"
        Me.UltraMskPriceEjareMin.Location = New System.Drawing.Point(385, 35)
        Me.UltraMskPriceEjareMin.Name = "UltraMskPriceEjareMin"
        Me.UltraMskPriceEjareMin.NullText = ""
        Me.UltraMskPriceEjareMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceEjareMin.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceEjareMin.TabIndex = 0
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(195, 35)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(33, 21)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "ريال"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Location = New System.Drawing.Point(355, 35)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(28, 21)
        Me.Label35.TabIndex = 10
        Me.Label35.Text = "تا"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Location = New System.Drawing.Point(508, 35)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(106, 21)
        Me.Label37.TabIndex = 7
        Me.Label37.Text = "توان خريد از"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.AliceBlue
        Appearance1.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox2.Appearance = Appearance1
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance2.BackColor = System.Drawing.Color.AliceBlue
        Appearance2.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance2.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance2.BorderColor = System.Drawing.Color.DarkGray
        Appearance2.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance2.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance2
        Me.UltraGroupBox2.Controls.Add(Me.DateRahnEjare2)
        Me.UltraGroupBox2.Controls.Add(Me.Label12)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox2.Controls.Add(Me.Label40)
        Me.UltraGroupBox2.Controls.Add(Me.Label41)
        Me.UltraGroupBox2.Controls.Add(Me.DateRahnEjare1)
        Appearance32.BackColor = System.Drawing.Color.AliceBlue
        Appearance32.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance32.BorderColor = System.Drawing.Color.DarkGray
        Appearance32.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance32.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance32
        Me.UltraGroupBox2.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox2.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox2.Location = New System.Drawing.Point(3, 368)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(635, 69)
        Me.UltraGroupBox2.TabIndex = 2
        Me.UltraGroupBox2.Text = "تاريخ "
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'DateRahnEjare2
        '
        Me.DateRahnEjare2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateRahnEjare2.Location = New System.Drawing.Point(363, 30)
        Me.DateRahnEjare2.Mask = "0000/00/00"
        Me.DateRahnEjare2.Name = "DateRahnEjare2"
        Me.DateRahnEjare2.Size = New System.Drawing.Size(65, 21)
        Me.DateRahnEjare2.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(434, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 21)
        Me.Label12.TabIndex = 77
        Me.Label12.Text = "تا"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraLabel1
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance33
        Me.UltraLabel1.Location = New System.Drawing.Point(550, 105)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(63, 16)
        Me.UltraLabel1.TabIndex = 19
        Me.UltraLabel1.Text = "تاريخ عمليات"
        '
        'Label40
        '
        Me.Label40.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.Location = New System.Drawing.Point(531, 30)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(87, 21)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "تاريخ عمليات از"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(155, 67)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(24, 13)
        Me.Label41.TabIndex = 11
        Me.Label41.Text = "ريال"
        '
        'DateRahnEjare1
        '
        Me.DateRahnEjare1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateRahnEjare1.Location = New System.Drawing.Point(463, 30)
        Me.DateRahnEjare1.Mask = "0000/00/00"
        Me.DateRahnEjare1.Name = "DateRahnEjare1"
        Me.DateRahnEjare1.Size = New System.Drawing.Size(65, 21)
        Me.DateRahnEjare1.TabIndex = 0
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.AliceBlue
        Appearance4.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.BorderColor2 = System.Drawing.Color.Silver
        Appearance4.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance4
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangular3D
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance14.BackColor = System.Drawing.Color.AliceBlue
        Appearance14.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance14
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskBedRoom2)
        Me.UltraGroupBox1.Controls.Add(Me.Label13)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskInfrastructure2)
        Me.UltraGroupBox1.Controls.Add(Me.Label7)
        Me.UltraGroupBox1.Controls.Add(Me.BtnPersonsProperties)
        Me.UltraGroupBox1.Controls.Add(Me.txtPersons)
        Me.UltraGroupBox1.Controls.Add(Me.Label29)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskInfrastructure1)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskBedRoom1)
        Me.UltraGroupBox1.Controls.Add(Me.BtnMelkType)
        Me.UltraGroupBox1.Controls.Add(Me.txtMelkType)
        Me.UltraGroupBox1.Controls.Add(Me.BtnMantaghe)
        Me.UltraGroupBox1.Controls.Add(Me.txtMantaghe)
        Me.UltraGroupBox1.Controls.Add(Me.Label10)
        Me.UltraGroupBox1.Controls.Add(Me.Label6)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Appearance12.BackColor = System.Drawing.Color.AliceBlue
        Appearance12.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance12
        Me.UltraGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox1.Location = New System.Drawing.Point(4, 7)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(636, 273)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "مشخصات ساختمان"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraMskBedRoom2
        '
        Me.UltraMskBedRoom2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance43.TextHAlignAsString = "Right"
        Me.UltraMskBedRoom2.Appearance = Appearance43
        Me.UltraMskBedRoom2.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseSpecifiedMask
        Me.UltraMskBedRoom2.InputMask = "nn"
        Me.UltraMskBedRoom2.Location = New System.Drawing.Point(459, 190)
        Me.UltraMskBedRoom2.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.UltraMskBedRoom2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UltraMskBedRoom2.Name = "UltraMskBedRoom2"
        Me.UltraMskBedRoom2.Nullable = False
        Me.UltraMskBedRoom2.Size = New System.Drawing.Size(27, 21)
        Me.UltraMskBedRoom2.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(489, 190)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(23, 21)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "تا"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskInfrastructure2
        '
        Me.UltraMskInfrastructure2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.TextHAlignAsString = "Right"
        Me.UltraMskInfrastructure2.Appearance = Appearance7
        Me.UltraMskInfrastructure2.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseSpecifiedMask
        Me.UltraMskInfrastructure2.InputMask = "nnn,nnn.nn"
        Me.UltraMskInfrastructure2.Location = New System.Drawing.Point(365, 215)
        Me.UltraMskInfrastructure2.Name = "UltraMskInfrastructure2"
        Me.UltraMskInfrastructure2.NullText = ""
        Me.UltraMskInfrastructure2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskInfrastructure2.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskInfrastructure2.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(442, 215)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 21)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "تا"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPersonsProperties
        '
        Me.BtnPersonsProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPersonsProperties.BackColor = System.Drawing.Color.Transparent
        Me.BtnPersonsProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPersonsProperties.Location = New System.Drawing.Point(8, 120)
        Me.BtnPersonsProperties.Name = "BtnPersonsProperties"
        Me.BtnPersonsProperties.Size = New System.Drawing.Size(22, 23)
        Me.BtnPersonsProperties.TabIndex = 5
        Me.BtnPersonsProperties.Text = "..."
        Me.BtnPersonsProperties.UseVisualStyleBackColor = False
        '
        'txtPersons
        '
        Me.txtPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersons.Location = New System.Drawing.Point(31, 121)
        Me.txtPersons.Multiline = True
        Me.txtPersons.Name = "txtPersons"
        Me.txtPersons.ReadOnly = True
        Me.txtPersons.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPersons.Size = New System.Drawing.Size(524, 43)
        Me.txtPersons.TabIndex = 4
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Location = New System.Drawing.Point(557, 121)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(72, 43)
        Me.Label29.TabIndex = 14
        Me.Label29.Text = "نام خريدار"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskInfrastructure1
        '
        Me.UltraMskInfrastructure1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraMskInfrastructure1.Appearance = Appearance5
        Me.UltraMskInfrastructure1.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseSpecifiedMask
        Me.UltraMskInfrastructure1.InputMask = "nnn,nnn.nn"
        Me.UltraMskInfrastructure1.Location = New System.Drawing.Point(468, 214)
        Me.UltraMskInfrastructure1.Name = "UltraMskInfrastructure1"
        Me.UltraMskInfrastructure1.NullText = ""
        Me.UltraMskInfrastructure1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskInfrastructure1.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskInfrastructure1.TabIndex = 8
        '
        'UltraMskBedRoom1
        '
        Me.UltraMskBedRoom1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraMskBedRoom1.Appearance = Appearance9
        Me.UltraMskBedRoom1.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseSpecifiedMask
        Me.UltraMskBedRoom1.InputMask = "nn"
        Me.UltraMskBedRoom1.Location = New System.Drawing.Point(515, 190)
        Me.UltraMskBedRoom1.Name = "UltraMskBedRoom1"
        Me.UltraMskBedRoom1.Nullable = False
        Me.UltraMskBedRoom1.Size = New System.Drawing.Size(27, 21)
        Me.UltraMskBedRoom1.TabIndex = 6
        '
        'BtnMelkType
        '
        Me.BtnMelkType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMelkType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnMelkType.Location = New System.Drawing.Point(8, 96)
        Me.BtnMelkType.Name = "BtnMelkType"
        Me.BtnMelkType.Size = New System.Drawing.Size(22, 23)
        Me.BtnMelkType.TabIndex = 3
        Me.BtnMelkType.Text = "..."
        Me.BtnMelkType.UseVisualStyleBackColor = True
        '
        'txtMelkType
        '
        Me.txtMelkType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMelkType.Location = New System.Drawing.Point(31, 97)
        Me.txtMelkType.Name = "txtMelkType"
        Me.txtMelkType.ReadOnly = True
        Me.txtMelkType.Size = New System.Drawing.Size(524, 21)
        Me.txtMelkType.TabIndex = 2
        '
        'BtnMantaghe
        '
        Me.BtnMantaghe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMantaghe.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnMantaghe.Location = New System.Drawing.Point(8, 36)
        Me.BtnMantaghe.Name = "BtnMantaghe"
        Me.BtnMantaghe.Size = New System.Drawing.Size(22, 23)
        Me.BtnMantaghe.TabIndex = 1
        Me.BtnMantaghe.Text = "..."
        Me.BtnMantaghe.UseVisualStyleBackColor = True
        '
        'txtMantaghe
        '
        Me.txtMantaghe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantaghe.Location = New System.Drawing.Point(31, 36)
        Me.txtMantaghe.Multiline = True
        Me.txtMantaghe.Name = "txtMantaghe"
        Me.txtMantaghe.ReadOnly = True
        Me.txtMantaghe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMantaghe.Size = New System.Drawing.Size(524, 53)
        Me.txtMantaghe.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(544, 214)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 21)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "زيربنا از"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(544, 190)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 21)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "تعداد خواب از"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(557, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 22)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "نوع ملك"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(557, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 54)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "منطقه"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.Panel2)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(645, 482)
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(645, 482)
        Me.Panel2.TabIndex = 3
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.Panel4)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(645, 482)
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(645, 482)
        Me.Panel4.TabIndex = 4
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(114, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripMenuItem1.Text = "بازخواني"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem15, Me.ToolStripMenuItem16})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(128, 48)
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(127, 22)
        Me.ToolStripMenuItem15.Text = "انتخاب همه"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(127, 22)
        Me.ToolStripMenuItem16.Text = "بدون انتخاب"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.Panel3)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(645, 482)
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.UltraGroupBox5)
        Me.Panel3.Controls.Add(Me.UGroupBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(645, 482)
        Me.Panel3.TabIndex = 0
        '
        'UltraGroupBox5
        '
        Appearance10.BackColor = System.Drawing.Color.AliceBlue
        Appearance10.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.BorderColor2 = System.Drawing.Color.Silver
        Appearance10.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox5.Appearance = Appearance10
        Appearance18.BackColor = System.Drawing.Color.AliceBlue
        Appearance18.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.ContentAreaAppearance = Appearance18
        Me.UltraGroupBox5.Controls.Add(Me.Label42)
        Appearance19.BackColor = System.Drawing.Color.AliceBlue
        Appearance19.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.HeaderAppearance = Appearance19
        Me.UltraGroupBox5.Location = New System.Drawing.Point(9, 21)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(628, 43)
        Me.UltraGroupBox5.TabIndex = 0
        Me.UltraGroupBox5.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(11, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(606, 20)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "براي فعال شدن آيتم هاي موجود در قسمتهاي بعد ابتدا بايد نام خريدار را انتخاب نمائ" & _
            "يد."
        '
        'UGroupBox1
        '
        Me.UGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.BorderColor2 = System.Drawing.Color.Silver
        Appearance20.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UGroupBox1.Appearance = Appearance20
        Me.UGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance21.BackColor = System.Drawing.Color.AliceBlue
        Appearance21.BackColor2 = System.Drawing.Color.AliceBlue
        Appearance21.BorderColor = System.Drawing.Color.DarkGray
        Appearance21.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance21.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.ContentAreaAppearance = Appearance21
        Me.UGroupBox1.Controls.Add(Me.txtPersonsFax)
        Me.UGroupBox1.Controls.Add(Me.Label39)
        Me.UGroupBox1.Controls.Add(Me.txtPersonsMobil)
        Me.UGroupBox1.Controls.Add(Me.Label14)
        Me.UGroupBox1.Controls.Add(Me.TxtPersonsPhone)
        Me.UGroupBox1.Controls.Add(Me.TxtAddressPersons)
        Me.UGroupBox1.Controls.Add(Me.Label27)
        Me.UGroupBox1.Controls.Add(Me.Label28)
        Appearance22.BackColor = System.Drawing.Color.AliceBlue
        Appearance22.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance22.BorderColor = System.Drawing.Color.DarkGray
        Appearance22.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance22.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.HeaderAppearance = Appearance22
        Me.UGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UGroupBox1.Location = New System.Drawing.Point(7, 82)
        Me.UGroupBox1.Name = "UGroupBox1"
        Me.UGroupBox1.Size = New System.Drawing.Size(628, 136)
        Me.UGroupBox1.TabIndex = 1
        Me.UGroupBox1.Text = "انتخاب شخص"
        Me.UGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtPersonsFax
        '
        Me.txtPersonsFax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonsFax.Location = New System.Drawing.Point(13, 97)
        Me.txtPersonsFax.Name = "txtPersonsFax"
        Me.txtPersonsFax.ReadOnly = True
        Me.txtPersonsFax.Size = New System.Drawing.Size(114, 20)
        Me.txtPersonsFax.TabIndex = 10
        Me.txtPersonsFax.TabStop = False
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Location = New System.Drawing.Point(128, 97)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(45, 21)
        Me.Label39.TabIndex = 9
        Me.Label39.Text = "فاكس"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPersonsMobil
        '
        Me.txtPersonsMobil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonsMobil.Location = New System.Drawing.Point(181, 97)
        Me.txtPersonsMobil.Name = "txtPersonsMobil"
        Me.txtPersonsMobil.ReadOnly = True
        Me.txtPersonsMobil.Size = New System.Drawing.Size(114, 20)
        Me.txtPersonsMobil.TabIndex = 8
        Me.txtPersonsMobil.TabStop = False
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(297, 97)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 21)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "موبايل"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtPersonsPhone
        '
        Me.TxtPersonsPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPersonsPhone.Location = New System.Drawing.Point(348, 97)
        Me.TxtPersonsPhone.Name = "TxtPersonsPhone"
        Me.TxtPersonsPhone.ReadOnly = True
        Me.TxtPersonsPhone.Size = New System.Drawing.Size(197, 20)
        Me.TxtPersonsPhone.TabIndex = 6
        Me.TxtPersonsPhone.TabStop = False
        '
        'TxtAddressPersons
        '
        Me.TxtAddressPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAddressPersons.Location = New System.Drawing.Point(13, 65)
        Me.TxtAddressPersons.Name = "TxtAddressPersons"
        Me.TxtAddressPersons.ReadOnly = True
        Me.TxtAddressPersons.Size = New System.Drawing.Size(532, 20)
        Me.TxtAddressPersons.TabIndex = 4
        Me.TxtAddressPersons.TabStop = False
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(546, 97)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(70, 21)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "تلفن"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Location = New System.Drawing.Point(546, 65)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(70, 21)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "آدرس خريدار"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.Panel6)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(645, 482)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.LVDataMainPic)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(645, 482)
        Me.Panel6.TabIndex = 4
        '
        'LVDataMainPic
        '
        Me.LVDataMainPic.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.LVDataMainPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVDataMainPic.FullRowSelect = True
        Me.LVDataMainPic.GridLines = True
        Me.LVDataMainPic.Location = New System.Drawing.Point(0, 0)
        Me.LVDataMainPic.Name = "LVDataMainPic"
        Me.LVDataMainPic.RightToLeftLayout = True
        Me.LVDataMainPic.Size = New System.Drawing.Size(641, 478)
        Me.LVDataMainPic.TabIndex = 0
        Me.LVDataMainPic.UseCompatibleStateImageBehavior = False
        Me.LVDataMainPic.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "رديف"
        Me.ColumnHeader1.Width = 38
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "نام فايل"
        Me.ColumnHeader2.Width = 247
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "اندازه"
        Me.ColumnHeader3.Width = 81
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "پسوند"
        Me.ColumnHeader4.Width = 61
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "تاريخ ايجاد"
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "شرح"
        Me.ColumnHeader6.Width = 134
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ref_32.ico")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Enabled = False
        Me.ToolStripMenuItem7.Image = CType(resources.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(173, 22)
        Me.ToolStripMenuItem7.Text = "برگشت از تمام صفحه"
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.BackColor = System.Drawing.Color.Transparent
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(481, 541)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(70, 22)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = False
        '
        'UltraGroupBox3
        '
        Appearance37.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance37.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.Appearance = Appearance37
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance46.BackColor = System.Drawing.Color.AliceBlue
        Appearance46.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance46.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance46.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance46.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance46.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance46
        Me.UltraGroupBox3.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox3.Controls.Add(Me.BtnClear)
        Me.UltraGroupBox3.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox3.Controls.Add(Me.UltraTabControl1)
        Me.UltraGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UltraGroupBox3.ForeColor = System.Drawing.Color.Black
        Appearance45.BackColor = System.Drawing.Color.DodgerBlue
        Appearance45.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance45.BorderColor = System.Drawing.Color.Transparent
        Appearance45.BorderColor2 = System.Drawing.Color.Transparent
        Appearance45.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance45.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox3.HeaderAppearance = Appearance45
        Me.UltraGroupBox3.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox3.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox3.MovableG = True
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(651, 580)
        Me.UltraGroupBox3.TabIndex = 0
        Me.UltraGroupBox3.Text = "جستجو خريد"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'BtnAccept
        '
        Me.BtnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAccept.BackColor = System.Drawing.Color.Transparent
        Me.BtnAccept.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.BtnAccept.Location = New System.Drawing.Point(566, 541)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(70, 22)
        Me.BtnAccept.TabIndex = 1
        Me.BtnAccept.Text = "جستجو"
        Me.BtnAccept.UseVisualStyleBackColor = False
        '
        'BtnClear
        '
        Me.BtnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClear.BackColor = System.Drawing.Color.Transparent
        Me.BtnClear.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.BtnClear.Location = New System.Drawing.Point(370, 541)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(96, 22)
        Me.BtnClear.TabIndex = 3
        Me.BtnClear.Text = "پاك كردن صفحه"
        Me.BtnClear.UseVisualStyleBackColor = False
        '
        'UltraTabControl1
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Me.UltraTabControl1.ActiveTabAppearance = Appearance13
        Me.UltraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl8)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UltraTabControl1.ImageTransparentColor = System.Drawing.Color.Empty
        Me.UltraTabControl1.Location = New System.Drawing.Point(2, 28)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(647, 503)
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2007Ribbon
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
        UltraTab1.TabPage = Me.UltraTabPageControl4
        UltraTab1.Text = "اطلاعات اوليه"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "امكانات ليستي"
        UltraTab3.TabPage = Me.UltraTabPageControl8
        UltraTab3.Text = "امكانات انتخابي"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(645, 482)
        '
        'FrmSearchKharid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(651, 580)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSearchKharid"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UGroupBox1.ResumeLayout(False)
        Me.UGroupBox1.PerformLayout()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
