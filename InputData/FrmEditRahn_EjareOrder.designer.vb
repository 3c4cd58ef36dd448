Partial Class FrmEditRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditRahn_EjareOrder))
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Me.BtnPersonsProperties = New System.Windows.Forms.Button()
        Me.txtPersons = New WinCreatorComponent.BravotroTextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraMskPriceRahnMax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraMskPriceEjareMax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraMskPriceRahnMin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.ULabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.UltraMskPriceEjareMin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtDate = New WinCreatorComponent.BravotroMaskedTextBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtDesc = New WinCreatorComponent.BravotroTextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.UltraMskInfrastructure = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraMskBedRooms = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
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
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.UltraTabPageControl1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UGroupBox1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.SuspendLayout()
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
        Appearance1.BackColor = System.Drawing.Color.AliceBlue
        Appearance1.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.BorderColor2 = System.Drawing.Color.Silver
        Appearance1.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox5.Appearance = Appearance1
        Appearance13.BackColor = System.Drawing.Color.AliceBlue
        Appearance13.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.ContentAreaAppearance = Appearance13
        Me.UltraGroupBox5.Controls.Add(Me.Label42)
        Appearance5.BackColor = System.Drawing.Color.AliceBlue
        Appearance5.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.HeaderAppearance = Appearance5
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
        Me.Label42.Text = "براي فعال شدن آيتم هاي موجود در قسمتهاي بعد ابتدا بايد نام متقاضي را انتخاب نمائيد" & _
            "."
        '
        'UGroupBox1
        '
        Me.UGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.BorderColor2 = System.Drawing.Color.Silver
        Appearance8.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UGroupBox1.Appearance = Appearance8
        Me.UGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance17.BackColor = System.Drawing.Color.AliceBlue
        Appearance17.BackColor2 = System.Drawing.Color.AliceBlue
        Appearance17.BorderColor = System.Drawing.Color.DarkGray
        Appearance17.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance17.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.ContentAreaAppearance = Appearance17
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
        Appearance19.BackColor = System.Drawing.Color.AliceBlue
        Appearance19.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance19.BorderColor = System.Drawing.Color.DarkGray
        Appearance19.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance19.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.HeaderAppearance = Appearance19
        Me.UGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.Left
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
        Me.txtPersonsFax.Location = New System.Drawing.Point(13, 98)
        Me.txtPersonsFax.Name = "txtPersonsFax"
        Me.txtPersonsFax.ReadOnly = True
        Me.txtPersonsFax.Size = New System.Drawing.Size(114, 21)
        Me.txtPersonsFax.TabIndex = 10
        Me.txtPersonsFax.TabStop = False
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.txtPersonsMobil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonsMobil.Location = New System.Drawing.Point(181, 98)
        Me.txtPersonsMobil.Name = "txtPersonsMobil"
        Me.txtPersonsMobil.ReadOnly = True
        Me.txtPersonsMobil.Size = New System.Drawing.Size(114, 21)
        Me.txtPersonsMobil.TabIndex = 8
        Me.txtPersonsMobil.TabStop = False
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.TxtPersonsPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPersonsPhone.Location = New System.Drawing.Point(348, 98)
        Me.TxtPersonsPhone.Name = "TxtPersonsPhone"
        Me.TxtPersonsPhone.ReadOnly = True
        Me.TxtPersonsPhone.Size = New System.Drawing.Size(197, 21)
        Me.TxtPersonsPhone.TabIndex = 6
        Me.TxtPersonsPhone.TabStop = False
        '
        'TxtAddressPersons
        '
        Me.TxtAddressPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAddressPersons.Location = New System.Drawing.Point(13, 66)
        Me.TxtAddressPersons.Name = "TxtAddressPersons"
        Me.TxtAddressPersons.ReadOnly = True
        Me.TxtAddressPersons.Size = New System.Drawing.Size(518, 21)
        Me.TxtAddressPersons.TabIndex = 4
        Me.TxtAddressPersons.TabStop = False
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(546, 98)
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
        Me.Label28.Location = New System.Drawing.Point(533, 66)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(83, 21)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "آدرس متقاضي"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPersonsProperties
        '
        Me.BtnPersonsProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPersonsProperties.BackColor = System.Drawing.Color.Transparent
        Me.BtnPersonsProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPersonsProperties.Location = New System.Drawing.Point(313, 36)
        Me.BtnPersonsProperties.Name = "BtnPersonsProperties"
        Me.BtnPersonsProperties.Size = New System.Drawing.Size(20, 23)
        Me.BtnPersonsProperties.TabIndex = 1
        Me.BtnPersonsProperties.Text = "..."
        Me.BtnPersonsProperties.UseVisualStyleBackColor = False
        '
        'txtPersons
        '
        Me.txtPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersons.Location = New System.Drawing.Point(334, 37)
        Me.txtPersons.Name = "txtPersons"
        Me.txtPersons.ReadOnly = True
        Me.txtPersons.Size = New System.Drawing.Size(197, 21)
        Me.txtPersons.TabIndex = 2
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Location = New System.Drawing.Point(533, 37)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(83, 22)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "نام متقاضي"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Appearance3.BackColor = System.Drawing.Color.AliceBlue
        Appearance3.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox4.Appearance = Appearance3
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance18.BackColor = System.Drawing.Color.AliceBlue
        Appearance18.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.BackHatchStyle = Infragistics.Win.BackHatchStyle.Percent25
        Appearance18.BorderColor = System.Drawing.Color.DarkGray
        Appearance18.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance18.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance18
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceRahnMax)
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceEjareMax)
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceRahnMin)
        Me.UltraGroupBox4.Controls.Add(Me.ULabel1)
        Me.UltraGroupBox4.Controls.Add(Me.Label30)
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceEjareMin)
        Me.UltraGroupBox4.Controls.Add(Me.Label31)
        Me.UltraGroupBox4.Controls.Add(Me.Label34)
        Me.UltraGroupBox4.Controls.Add(Me.Label32)
        Me.UltraGroupBox4.Controls.Add(Me.Label35)
        Me.UltraGroupBox4.Controls.Add(Me.Label33)
        Me.UltraGroupBox4.Controls.Add(Me.Label36)
        Me.UltraGroupBox4.Controls.Add(Me.Label37)
        Appearance37.BackColor = System.Drawing.Color.AliceBlue
        Appearance37.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance37.BorderColor = System.Drawing.Color.DarkGray
        Appearance37.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance37.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.HeaderAppearance = Appearance37
        Me.UltraGroupBox4.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraGroupBox4.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.Left
        Me.UltraGroupBox4.Location = New System.Drawing.Point(4, 251)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(636, 93)
        Me.UltraGroupBox4.TabIndex = 1
        Me.UltraGroupBox4.Text = "مبلغ رهن و اجاره"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraMskPriceRahnMax
        '
        Me.UltraMskPriceRahnMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.TextHAlignAsString = "Right"
        Me.UltraMskPriceRahnMax.Appearance = Appearance4
        Me.UltraMskPriceRahnMax.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseMaskSettings
        Me.UltraMskPriceRahnMax.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceRahnMax.Location = New System.Drawing.Point(57, 62)
        Me.UltraMskPriceRahnMax.Name = "UltraMskPriceRahnMax"
        Me.UltraMskPriceRahnMax.NullText = ""
        Me.UltraMskPriceRahnMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceRahnMax.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceRahnMax.TabIndex = 3
        Me.UltraMskPriceRahnMax.Text = "0"
        '
        'UltraMskPriceEjareMax
        '
        Me.UltraMskPriceEjareMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.TextHAlignAsString = "Right"
        Me.UltraMskPriceEjareMax.Appearance = Appearance12
        Me.UltraMskPriceEjareMax.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseMaskSettings
        Me.UltraMskPriceEjareMax.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceEjareMax.Location = New System.Drawing.Point(57, 34)
        Me.UltraMskPriceEjareMax.Name = "UltraMskPriceEjareMax"
        Me.UltraMskPriceEjareMax.NullText = ""
        Me.UltraMskPriceEjareMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceEjareMax.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceEjareMax.TabIndex = 1
        Me.UltraMskPriceEjareMax.Text = "0"
        '
        'UltraMskPriceRahnMin
        '
        Me.UltraMskPriceRahnMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraMskPriceRahnMin.Appearance = Appearance2
        Me.UltraMskPriceRahnMin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseMaskSettings
        Me.UltraMskPriceRahnMin.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceRahnMin.Location = New System.Drawing.Point(385, 61)
        Me.UltraMskPriceRahnMin.Name = "UltraMskPriceRahnMin"
        Me.UltraMskPriceRahnMin.NullText = ""
        Me.UltraMskPriceRahnMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceRahnMin.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceRahnMin.TabIndex = 2
        Me.UltraMskPriceRahnMin.Text = "0"
        '
        'ULabel1
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.ULabel1.Appearance = Appearance10
        Me.ULabel1.Location = New System.Drawing.Point(550, 105)
        Me.ULabel1.Name = "ULabel1"
        Me.ULabel1.Size = New System.Drawing.Size(63, 16)
        Me.ULabel1.TabIndex = 19
        Me.ULabel1.Text = "تاريخ عمليات"
        '
        'Label30
        '
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Location = New System.Drawing.Point(20, 62)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(33, 21)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "ريال"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceEjareMin
        '
        Me.UltraMskPriceEjareMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.TextHAlignAsString = "Right"
        Me.UltraMskPriceEjareMin.Appearance = Appearance6
        Me.UltraMskPriceEjareMin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseMaskSettings
        Me.UltraMskPriceEjareMin.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceEjareMin.Location = New System.Drawing.Point(385, 34)
        Me.UltraMskPriceEjareMin.Name = "UltraMskPriceEjareMin"
        Me.UltraMskPriceEjareMin.NullText = ""
        Me.UltraMskPriceEjareMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceEjareMin.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceEjareMin.TabIndex = 0
        Me.UltraMskPriceEjareMin.Text = "0"
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Location = New System.Drawing.Point(180, 62)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(135, 20)
        Me.Label31.TabIndex = 10
        Me.Label31.Text = "حداكثر رهن"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(20, 34)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(33, 21)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "ريال"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Location = New System.Drawing.Point(345, 61)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(35, 21)
        Me.Label32.TabIndex = 8
        Me.Label32.Text = "ريال"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Location = New System.Drawing.Point(180, 34)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(135, 21)
        Me.Label35.TabIndex = 10
        Me.Label35.Text = "حداكثر اجاره"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Location = New System.Drawing.Point(508, 61)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(107, 22)
        Me.Label33.TabIndex = 7
        Me.Label33.Text = "حداقل مبلغ رهن"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.Location = New System.Drawing.Point(345, 34)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(35, 21)
        Me.Label36.TabIndex = 8
        Me.Label36.Text = "ريال"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Location = New System.Drawing.Point(508, 34)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(106, 21)
        Me.Label37.TabIndex = 7
        Me.Label37.Text = "حداقل مبلغ اجاره"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance30.BackColor = System.Drawing.Color.AliceBlue
        Appearance30.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox2.Appearance = Appearance30
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance68.BackColor = System.Drawing.Color.AliceBlue
        Appearance68.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance68.BackHatchStyle = Infragistics.Win.BackHatchStyle.Percent25
        Appearance68.BorderColor = System.Drawing.Color.DarkGray
        Appearance68.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance68.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance68
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox2.Controls.Add(Me.Label40)
        Me.UltraGroupBox2.Controls.Add(Me.Label41)
        Me.UltraGroupBox2.Controls.Add(Me.txtDate)
        Appearance32.BackColor = System.Drawing.Color.AliceBlue
        Appearance32.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance32.BorderColor = System.Drawing.Color.DarkGray
        Appearance32.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance32.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance32
        Me.UltraGroupBox2.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraGroupBox2.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.Left
        Me.UltraGroupBox2.Location = New System.Drawing.Point(4, 353)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(635, 57)
        Me.UltraGroupBox2.TabIndex = 2
        Me.UltraGroupBox2.Text = "تاريخ "
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraLabel1
        '
        Appearance79.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance79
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
        Me.Label40.Text = "تاريخ عمليات"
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
        'txtDate
        '
        Me.txtDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.Location = New System.Drawing.Point(463, 29)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(65, 21)
        Me.txtDate.TabIndex = 0
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance40.BackColor = System.Drawing.Color.AliceBlue
        Appearance40.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance40.BorderColor = System.Drawing.Color.Silver
        Appearance40.BorderColor2 = System.Drawing.Color.Silver
        Appearance40.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance40
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.[Default]
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance43.BackColor = System.Drawing.Color.AliceBlue
        Appearance43.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance43
        Me.UltraGroupBox1.Controls.Add(Me.txtDesc)
        Me.UltraGroupBox1.Controls.Add(Me.Label38)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskInfrastructure)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskBedRooms)
        Me.UltraGroupBox1.Controls.Add(Me.BtnMelkType)
        Me.UltraGroupBox1.Controls.Add(Me.txtMelkType)
        Me.UltraGroupBox1.Controls.Add(Me.BtnMantaghe)
        Me.UltraGroupBox1.Controls.Add(Me.txtMantaghe)
        Me.UltraGroupBox1.Controls.Add(Me.Label10)
        Me.UltraGroupBox1.Controls.Add(Me.Label6)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Appearance51.BackColor = System.Drawing.Color.AliceBlue
        Appearance51.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance51
        Me.UltraGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.Left
        Me.UltraGroupBox1.Location = New System.Drawing.Point(4, 6)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(636, 238)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "مشخصات ساختمان"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc.Location = New System.Drawing.Point(8, 174)
        Me.txtDesc.MaxLength = 500
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDesc.Size = New System.Drawing.Size(547, 53)
        Me.txtDesc.TabIndex = 6
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Location = New System.Drawing.Point(557, 175)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(72, 52)
        Me.Label38.TabIndex = 8
        Me.Label38.Text = "توضيحات"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UltraMskInfrastructure
        '
        Me.UltraMskInfrastructure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance54.TextHAlignAsString = "Right"
        Me.UltraMskInfrastructure.Appearance = Appearance54
        Me.UltraMskInfrastructure.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseMaskSettings
        Me.UltraMskInfrastructure.InputMask = "nnn,nnn.nn"
        Me.UltraMskInfrastructure.Location = New System.Drawing.Point(481, 147)
        Me.UltraMskInfrastructure.Name = "UltraMskInfrastructure"
        Me.UltraMskInfrastructure.NullText = ""
        Me.UltraMskInfrastructure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskInfrastructure.Size = New System.Drawing.Size(74, 21)
        Me.UltraMskInfrastructure.TabIndex = 5
        Me.UltraMskInfrastructure.Text = "0.00"
        '
        'UltraMskBedRooms
        '
        Me.UltraMskBedRooms.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance76.TextHAlignAsString = "Right"
        Me.UltraMskBedRooms.Appearance = Appearance76
        Me.UltraMskBedRooms.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UseMaskSettings
        Me.UltraMskBedRooms.InputMask = "nn"
        Me.UltraMskBedRooms.Location = New System.Drawing.Point(531, 120)
        Me.UltraMskBedRooms.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.UltraMskBedRooms.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UltraMskBedRooms.Name = "UltraMskBedRooms"
        Me.UltraMskBedRooms.Nullable = False
        Me.UltraMskBedRooms.Size = New System.Drawing.Size(24, 21)
        Me.UltraMskBedRooms.TabIndex = 4
        Me.UltraMskBedRooms.Text = "0"
        '
        'BtnMelkType
        '
        Me.BtnMelkType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMelkType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnMelkType.Location = New System.Drawing.Point(8, 93)
        Me.BtnMelkType.Name = "BtnMelkType"
        Me.BtnMelkType.Size = New System.Drawing.Size(22, 23)
        Me.BtnMelkType.TabIndex = 3
        Me.BtnMelkType.Text = "..."
        Me.BtnMelkType.UseVisualStyleBackColor = True
        '
        'txtMelkType
        '
        Me.txtMelkType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMelkType.Location = New System.Drawing.Point(31, 93)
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
        Me.txtMantaghe.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtMantaghe.Size = New System.Drawing.Size(524, 51)
        Me.txtMantaghe.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(557, 147)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 21)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "حداقل زيربنا"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(557, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 21)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "تعداد خواب"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(557, 92)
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
        Me.Label2.Size = New System.Drawing.Size(72, 51)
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
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(128, 70)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(127, 22)
        Me.ToolStripMenuItem2.Text = "بازخواني"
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
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip2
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
        Me.LVDataMainPic.Columns.AddRange(New System.Windows.Forms.ColumnHeader(5) {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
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
        Appearance55.BackColor = System.Drawing.Color.Transparent
        Me.UltraTabControl1.ActiveTabAppearance = Appearance55
        Me.UltraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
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
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Flat
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "انتخاب متقاضي رهن و اجاره"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "اطلاعات اوليه"
        UltraTab4.TabPage = Me.UltraTabPageControl2
        UltraTab4.Text = "امكانات ليستي"
        UltraTab3.TabPage = Me.UltraTabPageControl8
        UltraTab3.Text = "امكانات انتخابي"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab4, UltraTab3})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(645, 482)
        '
        'UltraGroupBox3
        '
        Appearance62.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance62.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.Appearance = Appearance62
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance81.BackColor = System.Drawing.Color.AliceBlue
        Appearance81.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance81.BackHatchStyle = Infragistics.Win.BackHatchStyle.Percent25
        Appearance81.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance81.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance81.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance81
        Me.UltraGroupBox3.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox3.Controls.Add(Me.BtnClear)
        Me.UltraGroupBox3.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox3.Controls.Add(Me.UltraTabControl1)
        Me.UltraGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UltraGroupBox3.ForeColor = System.Drawing.Color.Black
        Appearance69.BackColor = System.Drawing.Color.DodgerBlue
        Appearance69.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance69.BorderColor = System.Drawing.Color.Transparent
        Appearance69.BorderColor2 = System.Drawing.Color.Transparent
        Appearance69.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance69.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox3.HeaderAppearance = Appearance69
        Me.UltraGroupBox3.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraGroupBox3.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.Left
        Me.UltraGroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox3.MovableG = True
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(651, 580)
        Me.UltraGroupBox3.TabIndex = 0
        Me.UltraGroupBox3.Text = "ثبت متقاضي رهن و اجاره جديد"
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
        'FrmEditRahn_EjareOrder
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
        Me.Name = "FrmEditRahn_EjareOrder"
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
        Me.Panel4.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
