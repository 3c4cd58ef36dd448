Partial Class FrmEditKharidSarGhofli
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditKharidSarGhofli))
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.UltraGroupBox5 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.UGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtPersonsFax = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtPersonsMobil = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtPersonsPhone = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.TxtAddressPersons = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.BtnPersonsProperties = New System.Windows.Forms.Button
        Me.txtPersons = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label29 = New System.Windows.Forms.Label
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtDate = New WinCreatorComponent.BravotroMaskedTextBox(Me.components)
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraMskAreaMax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDesc = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label38 = New System.Windows.Forms.Label
        Me.UltraMskAreaMin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.BtnMantaghe = New System.Windows.Forms.Button
        Me.txtMantaghe = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraMskPriceMax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.ULabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraMskPriceMin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.LVDataMainPic = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.BtnClear = New System.Windows.Forms.Button
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.UltraGroupBox3 = New WinCreatorComponent.UltraGroupBox(Me.components)
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.UltraTabPageControl1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UGroupBox1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.Panel3)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 20)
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
        Appearance1.BackColor = System.Drawing.Color.AliceBlue
        Appearance1.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.BorderColor2 = System.Drawing.Color.Silver
        Appearance1.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox5.Appearance = Appearance1
        Appearance2.BackColor = System.Drawing.Color.AliceBlue
        Appearance2.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.ContentAreaAppearance = Appearance2
        Me.UltraGroupBox5.Controls.Add(Me.Label42)
        Appearance3.BackColor = System.Drawing.Color.AliceBlue
        Appearance3.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.HeaderAppearance = Appearance3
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
        Me.Label42.Text = "براي فعال شدن آيتم هاي موجود در قسمتهاي بعد ابتدا بايد نام مالك را انتخاب نمائيد" & _
            "."
        '
        'UGroupBox1
        '
        Me.UGroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.BorderColor2 = System.Drawing.Color.Silver
        Appearance4.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UGroupBox1.Appearance = Appearance4
        Me.UGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance5.BackColor = System.Drawing.Color.AliceBlue
        Appearance5.BackColor2 = System.Drawing.Color.AliceBlue
        Appearance5.BorderColor = System.Drawing.Color.DarkGray
        Appearance5.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance5.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.ContentAreaAppearance = Appearance5
        Me.UGroupBox1.Controls.Add(Me.txtPersonsFax)
        Me.UGroupBox1.Controls.Add(Me.Label39)
        Me.UGroupBox1.Controls.Add(Me.txtPersonsMobil)
        Me.UGroupBox1.Controls.Add(Me.Label14)
        Me.UGroupBox1.Controls.Add(Me.TxtPersonsPhone)
        Me.UGroupBox1.Controls.Add(Me.TxtAddressPersons)
        Me.UGroupBox1.Controls.Add(Me.Label27)
        Me.UGroupBox1.Controls.Add(Me.Label28)
        Me.UGroupBox1.Controls.Add(Me.BtnPersonsProperties)
        Me.UGroupBox1.Controls.Add(Me.txtPersons)
        Me.UGroupBox1.Controls.Add(Me.Label29)
        Appearance6.BackColor = System.Drawing.Color.AliceBlue
        Appearance6.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance6.BorderColor = System.Drawing.Color.DarkGray
        Appearance6.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance6.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.HeaderAppearance = Appearance6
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
        Me.txtPersonsFax.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtPersonsFax.Location = New System.Drawing.Point(13, 98)
        Me.txtPersonsFax.Name = "txtPersonsFax"
        Me.txtPersonsFax.ReadOnly = True
        Me.txtPersonsFax.Size = New System.Drawing.Size(114, 21)
        Me.txtPersonsFax.TabIndex = 10
        Me.txtPersonsFax.TabStop = False
        Me.txtPersonsFax.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.All
        '
        'Label39
        '
        Me.Label39.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Location = New System.Drawing.Point(128, 98)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(45, 21)
        Me.Label39.TabIndex = 9
        Me.Label39.Text = "فاكس"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPersonsMobil
        '
        Me.txtPersonsMobil.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtPersonsMobil.Location = New System.Drawing.Point(181, 98)
        Me.txtPersonsMobil.Name = "txtPersonsMobil"
        Me.txtPersonsMobil.ReadOnly = True
        Me.txtPersonsMobil.Size = New System.Drawing.Size(114, 21)
        Me.txtPersonsMobil.TabIndex = 8
        Me.txtPersonsMobil.TabStop = False
        Me.txtPersonsMobil.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.All
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(297, 98)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 21)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "موبايل"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtPersonsPhone
        '
        Me.TxtPersonsPhone.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TxtPersonsPhone.Location = New System.Drawing.Point(348, 98)
        Me.TxtPersonsPhone.Name = "TxtPersonsPhone"
        Me.TxtPersonsPhone.ReadOnly = True
        Me.TxtPersonsPhone.Size = New System.Drawing.Size(185, 21)
        Me.TxtPersonsPhone.TabIndex = 6
        Me.TxtPersonsPhone.TabStop = False
        Me.TxtPersonsPhone.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.All
        '
        'TxtAddressPersons
        '
        Me.TxtAddressPersons.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TxtAddressPersons.Location = New System.Drawing.Point(13, 66)
        Me.TxtAddressPersons.Name = "TxtAddressPersons"
        Me.TxtAddressPersons.ReadOnly = True
        Me.TxtAddressPersons.Size = New System.Drawing.Size(520, 21)
        Me.TxtAddressPersons.TabIndex = 4
        Me.TxtAddressPersons.TabStop = False
        Me.TxtAddressPersons.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.All
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(535, 98)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(81, 21)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "تلفن"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Location = New System.Drawing.Point(535, 66)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(81, 21)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "آدرس متقاضي"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPersonsProperties
        '
        Me.BtnPersonsProperties.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.BtnPersonsProperties.BackColor = System.Drawing.Color.Transparent
        Me.BtnPersonsProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPersonsProperties.Location = New System.Drawing.Point(316, 36)
        Me.BtnPersonsProperties.Name = "BtnPersonsProperties"
        Me.BtnPersonsProperties.Size = New System.Drawing.Size(20, 23)
        Me.BtnPersonsProperties.TabIndex = 1
        Me.BtnPersonsProperties.Text = "..."
        Me.BtnPersonsProperties.UseVisualStyleBackColor = False
        '
        'txtPersons
        '
        Me.txtPersons.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtPersons.Location = New System.Drawing.Point(336, 37)
        Me.txtPersons.Name = "txtPersons"
        Me.txtPersons.ReadOnly = True
        Me.txtPersons.Size = New System.Drawing.Size(197, 21)
        Me.txtPersons.TabIndex = 2
        Me.txtPersons.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.All
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Location = New System.Drawing.Point(535, 37)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(81, 22)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "نام متقاضي"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(645, 482)
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance7.BackColor = System.Drawing.Color.AliceBlue
        Appearance7.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox2.Appearance = Appearance7
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance8.BackColor = System.Drawing.Color.AliceBlue
        Appearance8.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance8.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance8.BorderColor = System.Drawing.Color.DarkGray
        Appearance8.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance8.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance8
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox2.Controls.Add(Me.Label40)
        Me.UltraGroupBox2.Controls.Add(Me.Label41)
        Me.UltraGroupBox2.Controls.Add(Me.txtDate)
        Appearance9.BackColor = System.Drawing.Color.AliceBlue
        Appearance9.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance9.BorderColor = System.Drawing.Color.DarkGray
        Appearance9.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance9.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance9
        Me.UltraGroupBox2.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox2.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox2.Location = New System.Drawing.Point(4, 331)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(636, 57)
        Me.UltraGroupBox2.TabIndex = 2
        Me.UltraGroupBox2.Text = "تاريخ "
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel1
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance10
        Me.UltraLabel1.Location = New System.Drawing.Point(550, 105)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(63, 16)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "تاريخ عمليات"
        '
        'Label40
        '
        Me.Label40.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.Location = New System.Drawing.Point(532, 29)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(87, 21)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "تاريخ عمليات"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(156, 66)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(22, 13)
        Me.Label41.TabIndex = 11
        Me.Label41.Text = "ريال"
        '
        'txtDate
        '
        Me.txtDate.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtDate.Location = New System.Drawing.Point(464, 29)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(65, 21)
        Me.txtDate.TabIndex = 0
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance11.BackColor = System.Drawing.Color.AliceBlue
        Appearance11.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.BorderColor2 = System.Drawing.Color.Silver
        Appearance11.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance11
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangular3DHeaderOnly
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance12.BackColor = System.Drawing.Color.AliceBlue
        Appearance12.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance12
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskAreaMax)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.txtDesc)
        Me.UltraGroupBox1.Controls.Add(Me.Label38)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskAreaMin)
        Me.UltraGroupBox1.Controls.Add(Me.BtnMantaghe)
        Me.UltraGroupBox1.Controls.Add(Me.txtMantaghe)
        Me.UltraGroupBox1.Controls.Add(Me.Label9)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Appearance13.BackColor = System.Drawing.Color.AliceBlue
        Appearance13.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance13
        Me.UltraGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox1.Location = New System.Drawing.Point(4, 5)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(636, 218)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "مشخصات ملك"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraMskAreaMax
        '
        Me.UltraMskAreaMax.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance14.TextHAlignAsString = "Right"
        Me.UltraMskAreaMax.Appearance = Appearance14
        Me.UltraMskAreaMax.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.AllCategories
        Me.UltraMskAreaMax.InputMask = "nnn,nnn,nnn.nn"
        Me.UltraMskAreaMax.Location = New System.Drawing.Point(277, 106)
        Me.UltraMskAreaMax.Name = "UltraMskAreaMax"
        Me.UltraMskAreaMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskAreaMax.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskAreaMax.TabIndex = 3
        Me.UltraMskAreaMax.Text = "0.00"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(353, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 21)
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "حداكثر مساحت"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtDesc.Location = New System.Drawing.Point(8, 139)
        Me.txtDesc.MaxLength = 500
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDesc.Size = New System.Drawing.Size(536, 53)
        Me.txtDesc.TabIndex = 4
        Me.txtDesc.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.All
        '
        'Label38
        '
        Me.Label38.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Location = New System.Drawing.Point(546, 140)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(83, 52)
        Me.Label38.TabIndex = 113
        Me.Label38.Text = "توضيحات"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UltraMskAreaMin
        '
        Me.UltraMskAreaMin.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance15.TextHAlignAsString = "Right"
        Me.UltraMskAreaMin.Appearance = Appearance15
        Me.UltraMskAreaMin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.AllCategories
        Me.UltraMskAreaMin.InputMask = "nnn,nnn,nnn.nn"
        Me.UltraMskAreaMin.Location = New System.Drawing.Point(470, 106)
        Me.UltraMskAreaMin.Name = "UltraMskAreaMin"
        Me.UltraMskAreaMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskAreaMin.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskAreaMin.TabIndex = 2
        Me.UltraMskAreaMin.Text = "0.00"
        '
        'BtnMantaghe
        '
        Me.BtnMantaghe.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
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
        Me.txtMantaghe.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtMantaghe.Location = New System.Drawing.Point(31, 37)
        Me.txtMantaghe.Multiline = True
        Me.txtMantaghe.Name = "txtMantaghe"
        Me.txtMantaghe.ReadOnly = True
        Me.txtMantaghe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMantaghe.Size = New System.Drawing.Size(513, 56)
        Me.txtMantaghe.TabIndex = 0
        Me.txtMantaghe.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.All
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label9.Location = New System.Drawing.Point(546, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 21)
        Me.Label9.TabIndex = 67
        Me.Label9.Text = "حداقل مساحت"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(546, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 56)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "منطقه"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance16.BackColor = System.Drawing.Color.AliceBlue
        Appearance16.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox4.Appearance = Appearance16
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance17.BackColor = System.Drawing.Color.AliceBlue
        Appearance17.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance17.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance17.BorderColor = System.Drawing.Color.DarkGray
        Appearance17.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance17.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance17
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceMax)
        Me.UltraGroupBox4.Controls.Add(Me.ULabel1)
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceMin)
        Me.UltraGroupBox4.Controls.Add(Me.Label34)
        Me.UltraGroupBox4.Controls.Add(Me.Label35)
        Me.UltraGroupBox4.Controls.Add(Me.Label36)
        Me.UltraGroupBox4.Controls.Add(Me.Label37)
        Appearance18.BackColor = System.Drawing.Color.AliceBlue
        Appearance18.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance18.BorderColor = System.Drawing.Color.DarkGray
        Appearance18.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance18.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.HeaderAppearance = Appearance18
        Me.UltraGroupBox4.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox4.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox4.Location = New System.Drawing.Point(4, 239)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(636, 76)
        Me.UltraGroupBox4.TabIndex = 1
        Me.UltraGroupBox4.Text = "توان خريد سرقفلي"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraMskPriceMax
        '
        Me.UltraMskPriceMax.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance19.TextHAlignAsString = "Right"
        Me.UltraMskPriceMax.Appearance = Appearance19
        Me.UltraMskPriceMax.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.AllCategories
        Me.UltraMskPriceMax.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceMax.Location = New System.Drawing.Point(82, 36)
        Me.UltraMskPriceMax.Name = "UltraMskPriceMax"
        Me.UltraMskPriceMax.NullText = ""
        Me.UltraMskPriceMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceMax.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceMax.TabIndex = 1
        Me.UltraMskPriceMax.Text = "0"
        '
        'ULabel1
        '
        Appearance20.BackColor = System.Drawing.Color.Transparent
        Me.ULabel1.Appearance = Appearance20
        Me.ULabel1.Location = New System.Drawing.Point(550, 105)
        Me.ULabel1.Name = "ULabel1"
        Me.ULabel1.Size = New System.Drawing.Size(63, 16)
        Me.ULabel1.TabIndex = 19
        Me.ULabel1.Text = "تاريخ عمليات"
        '
        'UltraMskPriceMin
        '
        Me.UltraMskPriceMin.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance21.TextHAlignAsString = "Right"
        Me.UltraMskPriceMin.Appearance = Appearance21
        Me.UltraMskPriceMin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.AllCategories
        Me.UltraMskPriceMin.InputMask = "{LOC}nnn,nnn,nnn,nnn"
        Me.UltraMskPriceMin.Location = New System.Drawing.Point(393, 36)
        Me.UltraMskPriceMin.Name = "UltraMskPriceMin"
        Me.UltraMskPriceMin.NullText = ""
        Me.UltraMskPriceMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceMin.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceMin.TabIndex = 0
        Me.UltraMskPriceMin.Text = "0"
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(45, 32)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(33, 21)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "ريال"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Location = New System.Drawing.Point(205, 36)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(108, 21)
        Me.Label35.TabIndex = 10
        Me.Label35.Text = "حداكثر مبلغ"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.Location = New System.Drawing.Point(353, 36)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(35, 21)
        Me.Label36.TabIndex = 8
        Me.Label36.Text = "ريال"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Location = New System.Drawing.Point(516, 36)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(100, 21)
        Me.Label37.TabIndex = 7
        Me.Label37.Text = "حداقل مبلغ"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LVDataMainPic.ContextMenuStrip = Me.ContextMenuStrip4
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
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripMenuItem14})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(105, 48)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Image = CType(resources.GetObject("ToolStripMenuItem12.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(104, 22)
        Me.ToolStripMenuItem12.Text = "افزودن"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Image = CType(resources.GetObject("ToolStripMenuItem14.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(104, 22)
        Me.ToolStripMenuItem14.Text = "حذف"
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
        Me.Panel2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(645, 482)
        Me.Panel2.TabIndex = 3
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(145, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem1.Text = "بازخواني"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem3.Text = "جزئيات امكانات"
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
        Me.Panel4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.ContextMenuStrip = Me.ContextMenuStrip2
        Me.Panel4.Controls.Add(Me.ListView1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(645, 482)
        Me.Panel4.TabIndex = 4
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem4, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(129, 92)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(128, 22)
        Me.ToolStripMenuItem2.Text = "بازخواني"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(128, 22)
        Me.ToolStripMenuItem4.Text = "امكانات"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(128, 22)
        Me.ToolStripMenuItem15.Text = "انتخاب همه"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Checked = True
        Me.ToolStripMenuItem16.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(128, 22)
        Me.ToolStripMenuItem16.Text = "بدون انتخاب"
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.RightToLeftLayout = True
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(641, 478)
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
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
        Me.BtnCancel.TabIndex = 3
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
        Me.BtnAccept.TabIndex = 2
        Me.BtnAccept.Text = "تاييد"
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
        Me.BtnClear.TabIndex = 4
        Me.BtnClear.Text = "پاك كردن صفحه"
        Me.BtnClear.UseVisualStyleBackColor = False
        '
        'UltraTabControl1
        '
        Appearance22.BackColor = System.Drawing.Color.Transparent
        Me.UltraTabControl1.ActiveTabAppearance = Appearance22
        Me.UltraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UltraTabControl1.ImageTransparentColor = System.Drawing.Color.Empty
        Me.UltraTabControl1.Location = New System.Drawing.Point(2, 28)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(647, 503)
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "انتخاب متقاضي"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "اطلاعات اوليه"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(645, 482)
        '
        'UltraGroupBox3
        '
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance23.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.Appearance = Appearance23
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance24.BackColor = System.Drawing.Color.AliceBlue
        Appearance24.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance24.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance24.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance24.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance24.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance24
        Me.UltraGroupBox3.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox3.Controls.Add(Me.BtnClear)
        Me.UltraGroupBox3.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox3.Controls.Add(Me.UltraTabControl1)
        Me.UltraGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UltraGroupBox3.ForeColor = System.Drawing.Color.Black
        Appearance25.BackColor = System.Drawing.Color.DodgerBlue
        Appearance25.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance25.BorderColor = System.Drawing.Color.Transparent
        Appearance25.BorderColor2 = System.Drawing.Color.Transparent
        Appearance25.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance25.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox3.HeaderAppearance = Appearance25
        Me.UltraGroupBox3.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox3.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox3.MovableG = True
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(651, 580)
        Me.UltraGroupBox3.TabIndex = 0
        Me.UltraGroupBox3.Text = "ثبت سرقفلي"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Enabled = False
        Me.ToolStripMenuItem7.Image = CType(resources.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(173, 22)
        Me.ToolStripMenuItem7.Text = "برگشت از تمام صفحه"
        '
        'FrmEditKharidSarGhofli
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
        Me.Name = "FrmEditKharidSarGhofli"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UGroupBox1.ResumeLayout(False)
        Me.UGroupBox1.PerformLayout()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
