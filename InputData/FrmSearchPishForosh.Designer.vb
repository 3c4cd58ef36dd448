Partial Class FrmSearchPishForosh
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim componentresourcemanager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSearchPishForosh))
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ultratab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ultratab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ultratab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraMskPriceEjareMax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.ULabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraMskPriceEjareMin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.DateTahvil2 = New WinCreatorComponent.BravotroMaskedTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DateTahvil1 = New WinCreatorComponent.BravotroMaskedTextBox()
        Me.DateRahnEjare2 = New WinCreatorComponent.BravotroMaskedTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.DateRahnEjare1 = New WinCreatorComponent.BravotroMaskedTextBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox7 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.UltraVam2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraVam1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.CmbVam = New WinCreatorComponent.BravotroComboBox()
        Me.UltraMskBedRoom2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.UltraMskOfStates2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraMskOfStates1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.UltraMskInfrastructure2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UltraMskEstates2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UltraMskEstates1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UltraMskArea2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraMskArea1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label9 = New System.Windows.Forms.Label()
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
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnAccept = New System.Windows.Forms.Button()
        Me.BtnClear = New System.Windows.Forms.Button()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.UltraGroupBox3 = New WinCreatorComponent.UltraGroupBox(Me.components)
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox7.SuspendLayout()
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
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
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
        Appearance74.BackColor = System.Drawing.Color.AliceBlue
        Appearance74.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox4.Appearance = Appearance74
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance9.BackColor = System.Drawing.Color.AliceBlue
        Appearance9.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance9.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance9.BorderColor = System.Drawing.Color.DarkGray
        Appearance9.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance9.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance9
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceEjareMax)
        Me.UltraGroupBox4.Controls.Add(Me.ULabel1)
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceEjareMin)
        Me.UltraGroupBox4.Controls.Add(Me.Label34)
        Me.UltraGroupBox4.Controls.Add(Me.Label35)
        Me.UltraGroupBox4.Controls.Add(Me.Label37)
        Appearance10.BackColor = System.Drawing.Color.AliceBlue
        Appearance10.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance10.BorderColor = System.Drawing.Color.DarkGray
        Appearance10.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance10.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.HeaderAppearance = Appearance10
        Me.UltraGroupBox4.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBox4.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBox4.Location = New System.Drawing.Point(4, 341)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(636, 75)
        Me.UltraGroupBox4.TabIndex = 1
        Me.UltraGroupBox4.Text = "مبلغ "
        Me.UltraGroupBox4.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraMskPriceEjareMax
        '
        Me.UltraMskPriceEjareMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.TextHAlignAsString = "Right"
        Me.UltraMskPriceEjareMax.Appearance = Appearance11
        Me.UltraMskPriceEjareMax.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceEjareMax.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceEjareMax.Location = New System.Drawing.Point(232, 36)
        Me.UltraMskPriceEjareMax.Name = "UltraMskPriceEjareMax"
        Me.UltraMskPriceEjareMax.NullText = ""
        Me.UltraMskPriceEjareMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceEjareMax.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceEjareMax.TabIndex = 1
        '
        'ULabel1
        '
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Me.ULabel1.Appearance = Appearance12
        Me.ULabel1.Location = New System.Drawing.Point(550, 105)
        Me.ULabel1.Name = "ULabel1"
        Me.ULabel1.Size = New System.Drawing.Size(63, 16)
        Me.ULabel1.TabIndex = 19
        Me.ULabel1.Text = "تاريخ عمليات"
        '
        'UltraMskPriceEjareMin
        '
        Me.UltraMskPriceEjareMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.TextHAlignAsString = "Right"
        Me.UltraMskPriceEjareMin.Appearance = Appearance13
        Me.UltraMskPriceEjareMin.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceEjareMin.InputMask = "{LOC}nnn,nnn,nnn,nnn"
        Me.UltraMskPriceEjareMin.Location = New System.Drawing.Point(385, 36)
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
        Me.Label34.Location = New System.Drawing.Point(195, 36)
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
        Me.Label35.Location = New System.Drawing.Point(355, 36)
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
        Me.Label37.Location = New System.Drawing.Point(508, 36)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(106, 21)
        Me.Label37.TabIndex = 7
        Me.Label37.Text = "پيش فروش از"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance72.BackColor = System.Drawing.Color.AliceBlue
        Appearance72.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox2.Appearance = Appearance72
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance8.BackColor = System.Drawing.Color.AliceBlue
        Appearance8.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance8.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance8.BorderColor = System.Drawing.Color.DarkGray
        Appearance8.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance8.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance8
        Me.UltraGroupBox2.Controls.Add(Me.DateTahvil2)
        Me.UltraGroupBox2.Controls.Add(Me.Label16)
        Me.UltraGroupBox2.Controls.Add(Me.Label17)
        Me.UltraGroupBox2.Controls.Add(Me.DateTahvil1)
        Me.UltraGroupBox2.Controls.Add(Me.DateRahnEjare2)
        Me.UltraGroupBox2.Controls.Add(Me.Label12)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox2.Controls.Add(Me.Label40)
        Me.UltraGroupBox2.Controls.Add(Me.Label41)
        Me.UltraGroupBox2.Controls.Add(Me.DateRahnEjare1)
        Appearance18.BackColor = System.Drawing.Color.AliceBlue
        Appearance18.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance18.BorderColor = System.Drawing.Color.DarkGray
        Appearance18.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance18.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance18
        Me.UltraGroupBox2.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBox2.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(4, 420)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(635, 57)
        Me.UltraGroupBox2.TabIndex = 2
        Me.UltraGroupBox2.Text = "تاريخ "
        Me.UltraGroupBox2.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'DateTahvil2
        '
        Me.DateTahvil2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTahvil2.Location = New System.Drawing.Point(64, 29)
        Me.DateTahvil2.Mask = "0000/00/00"
        Me.DateTahvil2.Name = "DateTahvil2"
        Me.DateTahvil2.Size = New System.Drawing.Size(65, 21)
        Me.DateTahvil2.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(135, 29)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(23, 21)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "تا"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Location = New System.Drawing.Point(232, 29)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(87, 21)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "تاريخ تحويل از"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTahvil1
        '
        Me.DateTahvil1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTahvil1.Location = New System.Drawing.Point(164, 29)
        Me.DateTahvil1.Mask = "0000/00/00"
        Me.DateTahvil1.Name = "DateTahvil1"
        Me.DateTahvil1.Size = New System.Drawing.Size(65, 21)
        Me.DateTahvil1.TabIndex = 2
        '
        'DateRahnEjare2
        '
        Me.DateRahnEjare2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateRahnEjare2.Location = New System.Drawing.Point(363, 29)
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
        Me.Label12.Location = New System.Drawing.Point(434, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 21)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "تا"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraLabel1
        '
        Appearance61.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance61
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
        Me.Label40.Location = New System.Drawing.Point(531, 29)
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
        Me.Label41.Location = New System.Drawing.Point(155, 66)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(24, 13)
        Me.Label41.TabIndex = 11
        Me.Label41.Text = "ريال"
        '
        'DateRahnEjare1
        '
        Me.DateRahnEjare1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateRahnEjare1.Location = New System.Drawing.Point(463, 29)
        Me.DateRahnEjare1.Mask = "0000/00/00"
        Me.DateRahnEjare1.Name = "DateRahnEjare1"
        Me.DateRahnEjare1.Size = New System.Drawing.Size(65, 21)
        Me.DateRahnEjare1.TabIndex = 0
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.Color.AliceBlue
        Appearance7.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.BorderColor2 = System.Drawing.Color.Silver
        Appearance7.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance7
        Me.UltraGroupBox1.BorderStyle = CType(13, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance14.BackColor = System.Drawing.Color.AliceBlue
        Appearance14.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance14
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox7)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskBedRoom2)
        Me.UltraGroupBox1.Controls.Add(Me.Label13)
        Me.UltraGroupBox1.Controls.Add(Me.Label11)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskOfStates2)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskOfStates1)
        Me.UltraGroupBox1.Controls.Add(Me.Label8)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskInfrastructure2)
        Me.UltraGroupBox1.Controls.Add(Me.Label7)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskEstates2)
        Me.UltraGroupBox1.Controls.Add(Me.Label5)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskEstates1)
        Me.UltraGroupBox1.Controls.Add(Me.Label4)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskArea2)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskArea1)
        Me.UltraGroupBox1.Controls.Add(Me.Label9)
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
        Appearance15.BackColor = System.Drawing.Color.AliceBlue
        Appearance15.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance15
        Me.UltraGroupBox1.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBox1.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(4, 7)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(636, 328)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "مشخصات ساختمان"
        Me.UltraGroupBox1.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraGroupBox7
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Appearance16.BackColor2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox7.Appearance = Appearance16
        Me.UltraGroupBox7.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance49.BorderColor = System.Drawing.Color.White
        Appearance49.BorderColor2 = System.Drawing.Color.Gainsboro
        Appearance49.BorderColor3DBase = System.Drawing.Color.Gainsboro
        Me.UltraGroupBox7.ContentAreaAppearance = Appearance49
        Me.UltraGroupBox7.Controls.Add(Me.Label15)
        Me.UltraGroupBox7.Controls.Add(Me.UltraVam2)
        Me.UltraGroupBox7.Controls.Add(Me.UltraVam1)
        Me.UltraGroupBox7.Controls.Add(Me.CmbVam)
        Appearance50.ForeColor = System.Drawing.Color.Black
        Me.UltraGroupBox7.HeaderAppearance = Appearance50
        Me.UltraGroupBox7.Location = New System.Drawing.Point(64, 197)
        Me.UltraGroupBox7.Name = "UltraGroupBox7"
        Me.UltraGroupBox7.Size = New System.Drawing.Size(285, 81)
        Me.UltraGroupBox7.TabIndex = 16
        Me.UltraGroupBox7.Text = "اطلاعات وام"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(130, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(23, 21)
        Me.Label15.TabIndex = 89
        Me.Label15.Text = "و"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.Visible = False
        '
        'UltraVam2
        '
        Me.UltraVam2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance70.TextHAlignAsString = "Right"
        Me.UltraVam2.Appearance = Appearance70
        Me.UltraVam2.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraVam2.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraVam2.Location = New System.Drawing.Point(6, 49)
        Me.UltraVam2.Name = "UltraVam2"
        Me.UltraVam2.NullText = ""
        Me.UltraVam2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraVam2.Size = New System.Drawing.Size(120, 21)
        Me.UltraVam2.TabIndex = 2
        Me.UltraVam2.Visible = False
        '
        'UltraVam1
        '
        Me.UltraVam1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance71.TextHAlignAsString = "Right"
        Me.UltraVam1.Appearance = Appearance71
        Me.UltraVam1.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraVam1.InputMask = "{LOC}nnn,nnn,nnn,nnn"
        Me.UltraVam1.Location = New System.Drawing.Point(159, 49)
        Me.UltraVam1.Name = "UltraVam1"
        Me.UltraVam1.NullText = ""
        Me.UltraVam1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraVam1.Size = New System.Drawing.Size(120, 21)
        Me.UltraVam1.TabIndex = 1
        Me.UltraVam1.Visible = False
        '
        'CmbVam
        '
        Me.CmbVam.FormattingEnabled = True
        Me.CmbVam.Location = New System.Drawing.Point(158, 20)
        Me.CmbVam.Name = "CmbVam"
        Me.CmbVam.Size = New System.Drawing.Size(121, 21)
        Me.CmbVam.TabIndex = 0
        '
        'UltraMskBedRoom2
        '
        Me.UltraMskBedRoom2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance52.TextHAlignAsString = "Right"
        Me.UltraMskBedRoom2.Appearance = Appearance52
        Me.UltraMskBedRoom2.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskBedRoom2.InputMask = "nn"
        Me.UltraMskBedRoom2.Location = New System.Drawing.Point(459, 226)
        Me.UltraMskBedRoom2.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.UltraMskBedRoom2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UltraMskBedRoom2.Name = "UltraMskBedRoom2"
        Me.UltraMskBedRoom2.Nullable = False
        Me.UltraMskBedRoom2.Size = New System.Drawing.Size(27, 21)
        Me.UltraMskBedRoom2.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(489, 226)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(23, 21)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "تا"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(489, 202)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(23, 21)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "تا"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskOfStates2
        '
        Me.UltraMskOfStates2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance51.TextHAlignAsString = "Right"
        Me.UltraMskOfStates2.Appearance = Appearance51
        Me.UltraMskOfStates2.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskOfStates2.InputMask = "nn"
        Me.UltraMskOfStates2.Location = New System.Drawing.Point(459, 202)
        Me.UltraMskOfStates2.Name = "UltraMskOfStates2"
        Me.UltraMskOfStates2.Nullable = False
        Me.UltraMskOfStates2.NullText = ""
        Me.UltraMskOfStates2.Size = New System.Drawing.Size(27, 21)
        Me.UltraMskOfStates2.TabIndex = 11
        '
        'UltraMskOfStates1
        '
        Me.UltraMskOfStates1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.TextHAlignAsString = "Right"
        Me.UltraMskOfStates1.Appearance = Appearance22
        Me.UltraMskOfStates1.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskOfStates1.InputMask = "nn"
        Me.UltraMskOfStates1.Location = New System.Drawing.Point(515, 202)
        Me.UltraMskOfStates1.Name = "UltraMskOfStates1"
        Me.UltraMskOfStates1.Nullable = False
        Me.UltraMskOfStates1.NullText = ""
        Me.UltraMskOfStates1.Size = New System.Drawing.Size(27, 21)
        Me.UltraMskOfStates1.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(544, 202)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 21)
        Me.Label8.TabIndex = 79
        Me.Label8.Text = "طبقه از"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskInfrastructure2
        '
        Me.UltraMskInfrastructure2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.TextHAlignAsString = "Right"
        Me.UltraMskInfrastructure2.Appearance = Appearance21
        Me.UltraMskInfrastructure2.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskInfrastructure2.InputMask = "nnn,nnn.nn"
        Me.UltraMskInfrastructure2.Location = New System.Drawing.Point(365, 251)
        Me.UltraMskInfrastructure2.Name = "UltraMskInfrastructure2"
        Me.UltraMskInfrastructure2.NullText = ""
        Me.UltraMskInfrastructure2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskInfrastructure2.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskInfrastructure2.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(442, 251)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 21)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "تا"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskEstates2
        '
        Me.UltraMskEstates2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.TextHAlignAsString = "Right"
        Me.UltraMskEstates2.Appearance = Appearance23
        Me.UltraMskEstates2.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskEstates2.InputMask = "nnn"
        Me.UltraMskEstates2.Location = New System.Drawing.Point(183, 169)
        Me.UltraMskEstates2.Name = "UltraMskEstates2"
        Me.UltraMskEstates2.Nullable = False
        Me.UltraMskEstates2.NullText = ""
        Me.UltraMskEstates2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskEstates2.Size = New System.Drawing.Size(27, 21)
        Me.UltraMskEstates2.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(212, 169)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 21)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "تا"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskEstates1
        '
        Me.UltraMskEstates1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance76.TextHAlignAsString = "Right"
        Me.UltraMskEstates1.Appearance = Appearance76
        Me.UltraMskEstates1.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskEstates1.InputMask = "nnn"
        Me.UltraMskEstates1.Location = New System.Drawing.Point(238, 169)
        Me.UltraMskEstates1.Name = "UltraMskEstates1"
        Me.UltraMskEstates1.Nullable = False
        Me.UltraMskEstates1.NullText = ""
        Me.UltraMskEstates1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskEstates1.Size = New System.Drawing.Size(27, 21)
        Me.UltraMskEstates1.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(267, 169)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 21)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "تعداد طبقات از"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskArea2
        '
        Me.UltraMskArea2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.TextHAlignAsString = "Right"
        Me.UltraMskArea2.Appearance = Appearance25
        Me.UltraMskArea2.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskArea2.InputMask = "nnn,nnn,nnn.nn"
        Me.UltraMskArea2.Location = New System.Drawing.Point(365, 169)
        Me.UltraMskArea2.Name = "UltraMskArea2"
        Me.UltraMskArea2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskArea2.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskArea2.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(441, 169)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 21)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "تا"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskArea1
        '
        Me.UltraMskArea1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraMskArea1.Appearance = Appearance1
        Me.UltraMskArea1.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskArea1.InputMask = "nnn,nnn,nnn.nn"
        Me.UltraMskArea1.Location = New System.Drawing.Point(468, 169)
        Me.UltraMskArea1.Name = "UltraMskArea1"
        Me.UltraMskArea1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskArea1.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskArea1.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label9.Location = New System.Drawing.Point(544, 169)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 21)
        Me.Label9.TabIndex = 69
        Me.Label9.Text = "مساحت زمين از"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPersonsProperties
        '
        Me.BtnPersonsProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPersonsProperties.BackColor = System.Drawing.Color.Transparent
        Me.BtnPersonsProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPersonsProperties.Location = New System.Drawing.Point(8, 119)
        Me.BtnPersonsProperties.Name = "BtnPersonsProperties"
        Me.BtnPersonsProperties.Size = New System.Drawing.Size(22, 23)
        Me.BtnPersonsProperties.TabIndex = 5
        Me.BtnPersonsProperties.Text = "..."
        Me.BtnPersonsProperties.UseVisualStyleBackColor = False
        '
        'txtPersons
        '
        Me.txtPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersons.Location = New System.Drawing.Point(31, 120)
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
        Me.Label29.Location = New System.Drawing.Point(557, 120)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(72, 43)
        Me.Label29.TabIndex = 14
        Me.Label29.Text = "نام مالك"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskInfrastructure1
        '
        Me.UltraMskInfrastructure1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance28.TextHAlignAsString = "Right"
        Me.UltraMskInfrastructure1.Appearance = Appearance28
        Me.UltraMskInfrastructure1.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskInfrastructure1.InputMask = "nnn,nnn.nn"
        Me.UltraMskInfrastructure1.Location = New System.Drawing.Point(468, 250)
        Me.UltraMskInfrastructure1.Name = "UltraMskInfrastructure1"
        Me.UltraMskInfrastructure1.NullText = ""
        Me.UltraMskInfrastructure1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskInfrastructure1.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskInfrastructure1.TabIndex = 14
        '
        'UltraMskBedRoom1
        '
        Me.UltraMskBedRoom1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance24.TextHAlignAsString = "Right"
        Me.UltraMskBedRoom1.Appearance = Appearance24
        Me.UltraMskBedRoom1.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskBedRoom1.InputMask = "nn"
        Me.UltraMskBedRoom1.Location = New System.Drawing.Point(515, 226)
        Me.UltraMskBedRoom1.Name = "UltraMskBedRoom1"
        Me.UltraMskBedRoom1.Nullable = False
        Me.UltraMskBedRoom1.Size = New System.Drawing.Size(27, 21)
        Me.UltraMskBedRoom1.TabIndex = 12
        '
        'BtnMelkType
        '
        Me.BtnMelkType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMelkType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnMelkType.Location = New System.Drawing.Point(8, 95)
        Me.BtnMelkType.Name = "BtnMelkType"
        Me.BtnMelkType.Size = New System.Drawing.Size(22, 23)
        Me.BtnMelkType.TabIndex = 3
        Me.BtnMelkType.Text = "..."
        Me.BtnMelkType.UseVisualStyleBackColor = True
        '
        'txtMelkType
        '
        Me.txtMelkType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMelkType.Location = New System.Drawing.Point(31, 96)
        Me.txtMelkType.Name = "txtMelkType"
        Me.txtMelkType.ReadOnly = True
        Me.txtMelkType.Size = New System.Drawing.Size(524, 21)
        Me.txtMelkType.TabIndex = 2
        '
        'BtnMantaghe
        '
        Me.BtnMantaghe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMantaghe.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnMantaghe.Location = New System.Drawing.Point(8, 35)
        Me.BtnMantaghe.Name = "BtnMantaghe"
        Me.BtnMantaghe.Size = New System.Drawing.Size(22, 23)
        Me.BtnMantaghe.TabIndex = 1
        Me.BtnMantaghe.Text = "..."
        Me.BtnMantaghe.UseVisualStyleBackColor = True
        '
        'txtMantaghe
        '
        Me.txtMantaghe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMantaghe.Location = New System.Drawing.Point(31, 35)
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
        Me.Label10.Location = New System.Drawing.Point(544, 250)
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
        Me.Label6.Location = New System.Drawing.Point(544, 226)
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
        Me.Label3.Location = New System.Drawing.Point(557, 95)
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
        Me.Label2.Location = New System.Drawing.Point(557, 35)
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
        Me.ToolStripMenuItem1.Image = CType(componentresourcemanager.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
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
        Appearance78.BackColor = System.Drawing.Color.AliceBlue
        Appearance78.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance78.BorderColor = System.Drawing.Color.Silver
        Appearance78.BorderColor2 = System.Drawing.Color.Silver
        Appearance78.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox5.Appearance = Appearance78
        Appearance81.BackColor = System.Drawing.Color.AliceBlue
        Appearance81.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.ContentAreaAppearance = Appearance81
        Me.UltraGroupBox5.Controls.Add(Me.Label42)
        Appearance80.BackColor = System.Drawing.Color.AliceBlue
        Appearance80.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.HeaderAppearance = Appearance80
        Me.UltraGroupBox5.Location = New System.Drawing.Point(9, 21)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(628, 43)
        Me.UltraGroupBox5.TabIndex = 0
        Me.UltraGroupBox5.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(11, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(606, 20)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "براي فعال شدن آيتم هاي موجود در قسمتهاي بعد ابتدا بايد نام خريدار را انتخاب نمائي" & _
            "د."
        '
        'UGroupBox1
        '
        Me.UGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance82.BorderColor = System.Drawing.Color.Silver
        Appearance82.BorderColor2 = System.Drawing.Color.Silver
        Appearance82.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UGroupBox1.Appearance = Appearance82
        Me.UGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance79.BackColor = System.Drawing.Color.AliceBlue
        Appearance79.BackColor2 = System.Drawing.Color.AliceBlue
        Appearance79.BorderColor = System.Drawing.Color.DarkGray
        Appearance79.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance79.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.ContentAreaAppearance = Appearance79
        Me.UGroupBox1.Controls.Add(Me.txtPersonsFax)
        Me.UGroupBox1.Controls.Add(Me.Label39)
        Me.UGroupBox1.Controls.Add(Me.txtPersonsMobil)
        Me.UGroupBox1.Controls.Add(Me.Label14)
        Me.UGroupBox1.Controls.Add(Me.TxtPersonsPhone)
        Me.UGroupBox1.Controls.Add(Me.TxtAddressPersons)
        Me.UGroupBox1.Controls.Add(Me.Label27)
        Me.UGroupBox1.Controls.Add(Me.Label28)
        Appearance73.BackColor = System.Drawing.Color.AliceBlue
        Appearance73.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance73.BorderColor = System.Drawing.Color.DarkGray
        Appearance73.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance73.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.HeaderAppearance = Appearance73
        Me.UGroupBox1.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UGroupBox1.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UGroupBox1.Location = New System.Drawing.Point(7, 82)
        Me.UGroupBox1.Name = "UGroupBox1"
        Me.UGroupBox1.Size = New System.Drawing.Size(628, 136)
        Me.UGroupBox1.TabIndex = 1
        Me.UGroupBox1.Text = "انتخاب شخص"
        Me.UGroupBox1.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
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
        Me.ImageList1.ImageStream = CType(componentresourcemanager.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ref_32.ico")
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
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Me.UltraTabControl1.ActiveTabAppearance = Appearance17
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
        Me.UltraTabControl1.Style = CType(9, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
        ultratab1.TabPage = Me.UltraTabPageControl4
        ultratab1.Text = "اطلاعات اوليه"
        ultratab2.TabPage = Me.UltraTabPageControl2
        ultratab2.Text = "امكانات ليستي"
        ultratab3.TabPage = Me.UltraTabPageControl8
        ultratab3.Text = "امكانات انتخابي"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {ultratab1, ultratab2, ultratab3})
        Me.UltraTabControl1.ViewStyle = CType(4, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(645, 482)
        '
        'BackgroundWorker1
        '
        '
        'UltraGroupBox3
        '
        Appearance32.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance32.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.Appearance = Appearance32
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance5.BackColor = System.Drawing.Color.AliceBlue
        Appearance5.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance5.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance5.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance5.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance5
        Me.UltraGroupBox3.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox3.Controls.Add(Me.BtnClear)
        Me.UltraGroupBox3.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox3.Controls.Add(Me.UltraTabControl1)
        Me.UltraGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UltraGroupBox3.ForeColor = System.Drawing.Color.Black
        Appearance19.BackColor = System.Drawing.Color.DodgerBlue
        Appearance19.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance19.BorderColor = System.Drawing.Color.Transparent
        Appearance19.BorderColor2 = System.Drawing.Color.Transparent
        Appearance19.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance19.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox3.HeaderAppearance = Appearance19
        Me.UltraGroupBox3.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBox3.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox3.MovableG = True
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(651, 580)
        Me.UltraGroupBox3.TabIndex = 0
        Me.UltraGroupBox3.Text = "جستجو پيش فروش"
        Me.UltraGroupBox3.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Enabled = False
        Me.ToolStripMenuItem7.Image = CType(componentresourcemanager.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(173, 22)
        Me.ToolStripMenuItem7.Text = "برگشت از تمام صفحه"
        '
        'FrmSearchPishForosh
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(651, 580)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(componentresourcemanager.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSearchPishForosh"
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
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox7.ResumeLayout(False)
        Me.UltraGroupBox7.PerformLayout()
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
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
