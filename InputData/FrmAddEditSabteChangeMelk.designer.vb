Partial Public Class FrmAddEditSabteChangeMelk
    Inherits WinCreatorComponent.FrmWithOperation

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance, Appearance6 As Infragistics.Win.Appearance, Appearance14 As Infragistics.Win.Appearance, Appearance8 As Infragistics.Win.Appearance, Appearance104 As Infragistics.Win.Appearance, Appearance13 As Infragistics.Win.Appearance, Appearance109 As Infragistics.Win.Appearance, Appearance2 As Infragistics.Win.Appearance, Appearance17 As Infragistics.Win.Appearance, Appearance23 As Infragistics.Win.Appearance, Appearance32 As Infragistics.Win.Appearance, Appearance29 As Infragistics.Win.Appearance, Appearance33 As Infragistics.Win.Appearance, Appearance21 As Infragistics.Win.Appearance, Appearance10 As Infragistics.Win.Appearance, Appearance25 As Infragistics.Win.Appearance, Appearance7 As Infragistics.Win.Appearance, Appearance24 As Infragistics.Win.Appearance, Appearance35 As Infragistics.Win.Appearance, Appearance36 As Infragistics.Win.Appearance, Appearance22 As Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance, Appearance27 As Infragistics.Win.Appearance, Appearance28 As Infragistics.Win.Appearance, Appearance12 As Infragistics.Win.Appearance, Appearance38 As Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance25 = New Infragistics.Win.Appearance
        Appearance26 = New Infragistics.Win.Appearance
        Appearance27 = New Infragistics.Win.Appearance
        Appearance28 = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance10 = New Infragistics.Win.Appearance
        Appearance104 = New Infragistics.Win.Appearance
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance124 As Infragistics.Win.Appearance, Appearance125 As Infragistics.Win.Appearance, Appearance126 As Infragistics.Win.Appearance, Appearance120 As Infragistics.Win.Appearance, Appearance128 As Infragistics.Win.Appearance, Appearance130 As Infragistics.Win.Appearance, Appearance132 As Infragistics.Win.Appearance, Appearance34 As Infragistics.Win.Appearance, Appearance31 As Infragistics.Win.Appearance, Appearance3 As Infragistics.Win.Appearance, Appearance37 As Infragistics.Win.Appearance, Appearance122 As Infragistics.Win.Appearance, Appearance4 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAddEditSabteChangeMelk))
        Appearance124 = New Infragistics.Win.Appearance
        Appearance125 = New Infragistics.Win.Appearance
        Appearance126 = New Infragistics.Win.Appearance
        Appearance128 = New Infragistics.Win.Appearance
        Appearance130 = New Infragistics.Win.Appearance
        Appearance132 = New Infragistics.Win.Appearance
        Appearance1 = New Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Appearance7 = New Infragistics.Win.Appearance
        Appearance24 = New Infragistics.Win.Appearance
        Appearance34 = New Infragistics.Win.Appearance
        Appearance31 = New Infragistics.Win.Appearance
        Appearance122 = New Infragistics.Win.Appearance
        Appearance4 = New Infragistics.Win.Appearance
        Appearance109 = New Infragistics.Win.Appearance
        Appearance17 = New Infragistics.Win.Appearance
        Appearance14 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        Appearance21 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        Appearance37 = New Infragistics.Win.Appearance
        Appearance38 = New Infragistics.Win.Appearance
        Appearance8 = New Infragistics.Win.Appearance
        Appearance33 = New Infragistics.Win.Appearance
        Appearance23 = New Infragistics.Win.Appearance
        Appearance32 = New Infragistics.Win.Appearance
        Appearance29 = New Infragistics.Win.Appearance
        Appearance12 = New Infragistics.Win.Appearance
        Appearance120 = New Infragistics.Win.Appearance
        Appearance13 = New Infragistics.Win.Appearance
        Appearance35 = New Infragistics.Win.Appearance
        Appearance36 = New Infragistics.Win.Appearance
        Appearance22 = New Infragistics.Win.Appearance
        Me.UltraGroupBox8 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.TxtIdRahgiri = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtDesc = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.TxtShomare = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtDate = New WinCreatorComponent.BravotroMaskedTextBox(Me.components)
        Me.Label26 = New System.Windows.Forms.Label
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraMskPriceSub2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label24 = New System.Windows.Forms.Label
        Me.UltraMskPrice2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.UltraMskPriceVam2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label15 = New System.Windows.Forms.Label
        Me.UltraMskPriceKol2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtForoshandeFax2 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtForoshandeMobil2 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtAddressMelk2 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtIdForosh2 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label20 = New System.Windows.Forms.Label
        Me.TxtForoshandePhone2 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.TxtAddressForoshande2 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.BtnIdForosh2 = New System.Windows.Forms.Button
        Me.txtForoshande2 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label23 = New System.Windows.Forms.Label
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraMskPriceSub1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraMskPrice1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label13 = New System.Windows.Forms.Label
        Me.UltraMskPriceVam1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.UltraMskPriceKol1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtForoshandeFax1 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtForoshandeMobil1 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtAddressMelk1 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtIdForosh1 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtForoshandePhone1 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.TxtAddressForoshande1 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.BtnIdForosh1 = New System.Windows.Forms.Button
        Me.txtForoshande1 = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.LvDataConditions = New WinCreatorComponent.ListView(Me.components)
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem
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
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.LVDataMainPic = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.BtnBack = New System.Windows.Forms.Button
        Me.BtnNext = New System.Windows.Forms.Button
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UltraGroupBoxKarshenas = New Infragistics.Win.Misc.UltraGroupBox
        Me.BtnKarshenas = New System.Windows.Forms.Button
        Me.txtKarshenas = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label32 = New System.Windows.Forms.Label
        Me.UltraGroupBox12 = New Infragistics.Win.Misc.UltraGroupBox
        Me.CheckKarshenasSabet = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.CheckKarshenasNerkh = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.UltraMskPriceKolKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraMskPriceNerkhKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtNerkhKarshenas = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnNerkhkarshenas = New System.Windows.Forms.Button
        Me.UltraMskSabetKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraGroupBox6 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraGroupBox9 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.CheckKharidarSabet = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.CheckKharidarNerkh = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.UltraMskPriceKolKharidar = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraMskPriceNerkhKharidar = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtNerkhKharidar = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnNerkhKharidar = New System.Windows.Forms.Button
        Me.UltraMskSabetKharidar = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraGroupBox10 = New Infragistics.Win.Misc.UltraGroupBox
        Me.CheckForoshandeSabet = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.CheckForoshandeNerkh = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.UltraMskPriceKolForoshande = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraMskPriceNerkhForoshande = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtNerkhForoshande = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnNerkhForoshande = New System.Windows.Forms.Button
        Me.UltraMskSabetForooshande = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraGroupBox7 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TxtDescAll = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UcKarshenasCalc2 = New InputData.UcKarshenasCalc
        Me.UcKarshenasCalc4 = New InputData.UcKarshenasCalc
        Me.UcKarshenasCalc3 = New InputData.UcKarshenasCalc
        CType(Me.UltraGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox8.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UGroupBox1.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UltraGroupBoxKarshenas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBoxKarshenas.SuspendLayout()
        CType(Me.UltraGroupBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox12.SuspendLayout()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox6.SuspendLayout()
        CType(Me.UltraGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox9.SuspendLayout()
        CType(Me.UltraGroupBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox10.SuspendLayout()
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox7.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraGroupBox8
        '
        Me.UltraGroupBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.BorderColor2 = System.Drawing.Color.Silver
        Appearance9.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox8.Appearance = Appearance9
        Me.UltraGroupBox8.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance16.BackColor = System.Drawing.Color.AliceBlue
        Appearance16.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance16.BorderColor = System.Drawing.Color.DarkGray
        Appearance16.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance16.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox8.ContentAreaAppearance = Appearance16
        Me.UltraGroupBox8.Controls.Add(Me.Label38)
        Me.UltraGroupBox8.Controls.Add(Me.TxtIdRahgiri)
        Me.UltraGroupBox8.Controls.Add(Me.Label12)
        Me.UltraGroupBox8.Controls.Add(Me.txtDesc)
        Me.UltraGroupBox8.Controls.Add(Me.TxtShomare)
        Me.UltraGroupBox8.Controls.Add(Me.Label25)
        Me.UltraGroupBox8.Controls.Add(Me.txtDate)
        Me.UltraGroupBox8.Controls.Add(Me.Label26)
        Appearance15.BackColor = System.Drawing.Color.AliceBlue
        Appearance15.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance15.BorderColor = System.Drawing.Color.DarkGray
        Appearance15.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance15.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox8.HeaderAppearance = Appearance15
        Me.UltraGroupBox8.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox8.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox8.Location = New System.Drawing.Point(1, 5)
        Me.UltraGroupBox8.Name = "UltraGroupBox8"
        Me.UltraGroupBox8.Size = New System.Drawing.Size(646, 417)
        Me.UltraGroupBox8.TabIndex = 2
        Me.UltraGroupBox8.Text = "شرايط قرارداد"
        Me.UltraGroupBox8.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox8.Visible = False
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Location = New System.Drawing.Point(564, 58)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(70, 350)
        Me.Label38.TabIndex = 115
        Me.Label38.Text = "توضيحات"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TxtIdRahgiri
        '
        Me.TxtIdRahgiri.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtIdRahgiri.Location = New System.Drawing.Point(21, 30)
        Me.TxtIdRahgiri.Name = "TxtIdRahgiri"
        Me.TxtIdRahgiri.Size = New System.Drawing.Size(167, 21)
        Me.TxtIdRahgiri.TabIndex = 2
        Me.TxtIdRahgiri.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(189, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 22)
        Me.Label12.TabIndex = 119
        Me.Label12.Text = "كد رهگيري"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc.Location = New System.Drawing.Point(20, 58)
        Me.txtDesc.MaxLength = 500
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDesc.Size = New System.Drawing.Size(543, 350)
        Me.txtDesc.TabIndex = 3
        Me.txtDesc.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'TxtShomare
        '
        Me.TxtShomare.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtShomare.Location = New System.Drawing.Point(260, 30)
        Me.TxtShomare.Name = "TxtShomare"
        Me.TxtShomare.Size = New System.Drawing.Size(152, 21)
        Me.TxtShomare.TabIndex = 1
        Me.TxtShomare.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label25
        '
        Me.Label25.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Location = New System.Drawing.Point(413, 30)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(81, 22)
        Me.Label25.TabIndex = 16
        Me.Label25.Text = "شماره قرارداد"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDate
        '
        Me.txtDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.Location = New System.Drawing.Point(498, 31)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(65, 21)
        Me.txtDate.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Location = New System.Drawing.Point(564, 31)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(70, 22)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "تاريخ قرارداد"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.BackColor = System.Drawing.Color.AliceBlue
        Appearance20.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.BorderColor2 = System.Drawing.Color.Silver
        Appearance20.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox2.Appearance = Appearance20
        Me.UltraGroupBox2.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolid
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance19.BackColor = System.Drawing.Color.AliceBlue
        Appearance19.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance19.BorderColor = System.Drawing.Color.DarkGray
        Appearance19.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance19.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance19
        Me.UltraGroupBox2.Controls.Add(Me.UltraMskPriceSub2)
        Me.UltraGroupBox2.Controls.Add(Me.Label24)
        Me.UltraGroupBox2.Controls.Add(Me.UltraMskPrice2)
        Me.UltraGroupBox2.Controls.Add(Me.Label2)
        Me.UltraGroupBox2.Controls.Add(Me.UltraMskPriceVam2)
        Me.UltraGroupBox2.Controls.Add(Me.Label15)
        Me.UltraGroupBox2.Controls.Add(Me.UltraMskPriceKol2)
        Me.UltraGroupBox2.Controls.Add(Me.Label16)
        Me.UltraGroupBox2.Controls.Add(Me.txtForoshandeFax2)
        Me.UltraGroupBox2.Controls.Add(Me.Label17)
        Me.UltraGroupBox2.Controls.Add(Me.txtForoshandeMobil2)
        Me.UltraGroupBox2.Controls.Add(Me.Label18)
        Me.UltraGroupBox2.Controls.Add(Me.txtAddressMelk2)
        Me.UltraGroupBox2.Controls.Add(Me.Label19)
        Me.UltraGroupBox2.Controls.Add(Me.txtIdForosh2)
        Me.UltraGroupBox2.Controls.Add(Me.Label20)
        Me.UltraGroupBox2.Controls.Add(Me.TxtForoshandePhone2)
        Me.UltraGroupBox2.Controls.Add(Me.TxtAddressForoshande2)
        Me.UltraGroupBox2.Controls.Add(Me.Label21)
        Me.UltraGroupBox2.Controls.Add(Me.Label22)
        Me.UltraGroupBox2.Controls.Add(Me.BtnIdForosh2)
        Me.UltraGroupBox2.Controls.Add(Me.txtForoshande2)
        Me.UltraGroupBox2.Controls.Add(Me.Label23)
        Appearance18.BackColor = System.Drawing.Color.AliceBlue
        Appearance18.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance18.BorderColor = System.Drawing.Color.DarkGray
        Appearance18.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance18.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance18
        Me.UltraGroupBox2.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox2.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox2.Location = New System.Drawing.Point(5, 210)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(635, 204)
        Me.UltraGroupBox2.TabIndex = 1
        Me.UltraGroupBox2.Text = "انتخاب  ملك و طرف معاوضه"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraMskPriceSub2
        '
        Me.UltraMskPriceSub2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.TextHAlignAsString = "Right"
        Me.UltraMskPriceSub2.Appearance = Appearance25
        Me.UltraMskPriceSub2.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceSub2.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceSub2.Location = New System.Drawing.Point(16, 177)
        Me.UltraMskPriceSub2.Name = "UltraMskPriceSub2"
        Me.UltraMskPriceSub2.NullText = ""
        Me.UltraMskPriceSub2.ReadOnly = True
        Me.UltraMskPriceSub2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceSub2.Size = New System.Drawing.Size(122, 21)
        Me.UltraMskPriceSub2.TabIndex = 11
        Me.UltraMskPriceSub2.TabStop = False
        Me.UltraMskPriceSub2.Text = "0"
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Location = New System.Drawing.Point(139, 177)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(105, 21)
        Me.Label24.TabIndex = 118
        Me.Label24.Text = "مبلغ مابه تفاوت"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UltraMskPrice2
        '
        Me.UltraMskPrice2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.TextHAlignAsString = "Right"
        Me.UltraMskPrice2.Appearance = Appearance26
        Me.UltraMskPrice2.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPrice2.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPrice2.Location = New System.Drawing.Point(16, 154)
        Me.UltraMskPrice2.Name = "UltraMskPrice2"
        Me.UltraMskPrice2.NullText = ""
        Me.UltraMskPrice2.ReadOnly = True
        Me.UltraMskPrice2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPrice2.Size = New System.Drawing.Size(122, 21)
        Me.UltraMskPrice2.TabIndex = 10
        Me.UltraMskPrice2.TabStop = False
        Me.UltraMskPrice2.Text = "0"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(139, 155)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 21)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "مبلغ خالص پرداختي"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceVam2
        '
        Me.UltraMskPriceVam2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.TextHAlignAsString = "Right"
        Me.UltraMskPriceVam2.Appearance = Appearance27
        Me.UltraMskPriceVam2.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceVam2.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceVam2.Location = New System.Drawing.Point(247, 155)
        Me.UltraMskPriceVam2.Name = "UltraMskPriceVam2"
        Me.UltraMskPriceVam2.NullText = ""
        Me.UltraMskPriceVam2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceVam2.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceVam2.TabIndex = 4
        Me.UltraMskPriceVam2.Text = "0"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(369, 155)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 21)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "مبلغ وام"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceKol2
        '
        Me.UltraMskPriceKol2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance28.TextHAlignAsString = "Right"
        Me.UltraMskPriceKol2.Appearance = Appearance28
        Me.UltraMskPriceKol2.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceKol2.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKol2.Location = New System.Drawing.Point(418, 154)
        Me.UltraMskPriceKol2.Name = "UltraMskPriceKol2"
        Me.UltraMskPriceKol2.NullText = ""
        Me.UltraMskPriceKol2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKol2.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceKol2.TabIndex = 3
        Me.UltraMskPriceKol2.Text = "0"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(539, 154)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(88, 21)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "مبلغ فروش"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtForoshandeFax2
        '
        Me.txtForoshandeFax2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshandeFax2.Location = New System.Drawing.Point(17, 129)
        Me.txtForoshandeFax2.Name = "txtForoshandeFax2"
        Me.txtForoshandeFax2.ReadOnly = True
        Me.txtForoshandeFax2.Size = New System.Drawing.Size(121, 21)
        Me.txtForoshandeFax2.TabIndex = 7
        Me.txtForoshandeFax2.TabStop = False
        Me.txtForoshandeFax2.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Location = New System.Drawing.Point(139, 129)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 21)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "فاكس"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtForoshandeMobil2
        '
        Me.txtForoshandeMobil2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshandeMobil2.Location = New System.Drawing.Point(190, 129)
        Me.txtForoshandeMobil2.Name = "txtForoshandeMobil2"
        Me.txtForoshandeMobil2.ReadOnly = True
        Me.txtForoshandeMobil2.Size = New System.Drawing.Size(116, 21)
        Me.txtForoshandeMobil2.TabIndex = 6
        Me.txtForoshandeMobil2.TabStop = False
        Me.txtForoshandeMobil2.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Location = New System.Drawing.Point(308, 129)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 21)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "موبايل"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAddressMelk2
        '
        Me.txtAddressMelk2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddressMelk2.Location = New System.Drawing.Point(17, 55)
        Me.txtAddressMelk2.Name = "txtAddressMelk2"
        Me.txtAddressMelk2.ReadOnly = True
        Me.txtAddressMelk2.Size = New System.Drawing.Size(521, 21)
        Me.txtAddressMelk2.TabIndex = 2
        Me.txtAddressMelk2.TabStop = False
        Me.txtAddressMelk2.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Location = New System.Drawing.Point(539, 55)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(88, 21)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "آدرس ملك"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIdForosh2
        '
        Me.txtIdForosh2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIdForosh2.Location = New System.Drawing.Point(424, 31)
        Me.txtIdForosh2.Name = "txtIdForosh2"
        Me.txtIdForosh2.ReadOnly = True
        Me.txtIdForosh2.Size = New System.Drawing.Size(114, 21)
        Me.txtIdForosh2.TabIndex = 1
        Me.txtIdForosh2.TabStop = False
        Me.txtIdForosh2.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Location = New System.Drawing.Point(539, 31)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 23)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "كد تقاضاي فروش"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtForoshandePhone2
        '
        Me.TxtForoshandePhone2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtForoshandePhone2.Location = New System.Drawing.Point(360, 129)
        Me.TxtForoshandePhone2.Name = "TxtForoshandePhone2"
        Me.TxtForoshandePhone2.ReadOnly = True
        Me.TxtForoshandePhone2.Size = New System.Drawing.Size(178, 21)
        Me.TxtForoshandePhone2.TabIndex = 5
        Me.TxtForoshandePhone2.TabStop = False
        Me.TxtForoshandePhone2.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'TxtAddressForoshande2
        '
        Me.TxtAddressForoshande2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAddressForoshande2.Location = New System.Drawing.Point(17, 104)
        Me.TxtAddressForoshande2.Name = "TxtAddressForoshande2"
        Me.TxtAddressForoshande2.ReadOnly = True
        Me.TxtAddressForoshande2.Size = New System.Drawing.Size(521, 21)
        Me.TxtAddressForoshande2.TabIndex = 0
        Me.TxtAddressForoshande2.TabStop = False
        Me.TxtAddressForoshande2.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Location = New System.Drawing.Point(539, 129)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(88, 21)
        Me.Label21.TabIndex = 5
        Me.Label21.Text = "تلفن"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Location = New System.Drawing.Point(539, 104)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(88, 21)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "آدرس مالك"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnIdForosh2
        '
        Me.BtnIdForosh2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnIdForosh2.BackColor = System.Drawing.Color.Transparent
        Me.BtnIdForosh2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnIdForosh2.Location = New System.Drawing.Point(401, 30)
        Me.BtnIdForosh2.Name = "BtnIdForosh2"
        Me.BtnIdForosh2.Size = New System.Drawing.Size(20, 23)
        Me.BtnIdForosh2.TabIndex = 2
        Me.BtnIdForosh2.Text = "..."
        Me.BtnIdForosh2.UseVisualStyleBackColor = False
        '
        'txtForoshande2
        '
        Me.txtForoshande2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshande2.Location = New System.Drawing.Point(341, 79)
        Me.txtForoshande2.Name = "txtForoshande2"
        Me.txtForoshande2.ReadOnly = True
        Me.txtForoshande2.Size = New System.Drawing.Size(197, 21)
        Me.txtForoshande2.TabIndex = 3
        Me.txtForoshande2.TabStop = False
        Me.txtForoshande2.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Location = New System.Drawing.Point(539, 79)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(88, 22)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "نام مالك"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance113.BackColor = System.Drawing.Color.AliceBlue
        Appearance113.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance113.BorderColor = System.Drawing.Color.Silver
        Appearance113.BorderColor2 = System.Drawing.Color.Silver
        Appearance113.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance113
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolid
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance114.BackColor = System.Drawing.Color.AliceBlue
        Appearance114.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance114.BorderColor = System.Drawing.Color.DarkGray
        Appearance114.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance114.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance114
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskPriceSub1)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskPrice1)
        Me.UltraGroupBox1.Controls.Add(Me.Label13)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskPriceVam1)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMskPriceKol1)
        Me.UltraGroupBox1.Controls.Add(Me.Label11)
        Me.UltraGroupBox1.Controls.Add(Me.txtForoshandeFax1)
        Me.UltraGroupBox1.Controls.Add(Me.Label8)
        Me.UltraGroupBox1.Controls.Add(Me.txtForoshandeMobil1)
        Me.UltraGroupBox1.Controls.Add(Me.Label9)
        Me.UltraGroupBox1.Controls.Add(Me.txtAddressMelk1)
        Me.UltraGroupBox1.Controls.Add(Me.Label4)
        Me.UltraGroupBox1.Controls.Add(Me.txtIdForosh1)
        Me.UltraGroupBox1.Controls.Add(Me.Label5)
        Me.UltraGroupBox1.Controls.Add(Me.TxtForoshandePhone1)
        Me.UltraGroupBox1.Controls.Add(Me.TxtAddressForoshande1)
        Me.UltraGroupBox1.Controls.Add(Me.Label6)
        Me.UltraGroupBox1.Controls.Add(Me.Label7)
        Me.UltraGroupBox1.Controls.Add(Me.BtnIdForosh1)
        Me.UltraGroupBox1.Controls.Add(Me.txtForoshande1)
        Me.UltraGroupBox1.Controls.Add(Me.Label10)
        Appearance10.BackColor = System.Drawing.Color.AliceBlue
        Appearance10.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance10.BorderColor = System.Drawing.Color.DarkGray
        Appearance10.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance10.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox1.HeaderAppearance = Appearance10
        Me.UltraGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox1.Location = New System.Drawing.Point(5, 2)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(635, 207)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "انتخاب  ملك و طرف معاوضه"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraMskPriceSub1
        '
        Me.UltraMskPriceSub1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance104.TextHAlignAsString = "Right"
        Me.UltraMskPriceSub1.Appearance = Appearance104
        Me.UltraMskPriceSub1.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceSub1.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceSub1.Location = New System.Drawing.Point(17, 179)
        Me.UltraMskPriceSub1.Name = "UltraMskPriceSub1"
        Me.UltraMskPriceSub1.NullText = ""
        Me.UltraMskPriceSub1.ReadOnly = True
        Me.UltraMskPriceSub1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceSub1.Size = New System.Drawing.Size(121, 21)
        Me.UltraMskPriceSub1.TabIndex = 11
        Me.UltraMskPriceSub1.TabStop = False
        Me.UltraMskPriceSub1.Text = "0"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(139, 179)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 21)
        Me.Label1.TabIndex = 118
        Me.Label1.Text = "مبلغ مابه تفاوت"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UltraMskPrice1
        '
        Me.UltraMskPrice1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance105.TextHAlignAsString = "Right"
        Me.UltraMskPrice1.Appearance = Appearance105
        Me.UltraMskPrice1.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPrice1.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPrice1.Location = New System.Drawing.Point(17, 156)
        Me.UltraMskPrice1.Name = "UltraMskPrice1"
        Me.UltraMskPrice1.NullText = ""
        Me.UltraMskPrice1.ReadOnly = True
        Me.UltraMskPrice1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPrice1.Size = New System.Drawing.Size(121, 21)
        Me.UltraMskPrice1.TabIndex = 10
        Me.UltraMskPrice1.TabStop = False
        Me.UltraMskPrice1.Text = "0"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(139, 156)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(105, 21)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "مبلغ خالص پرداختي"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceVam1
        '
        Me.UltraMskPriceVam1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance106.TextHAlignAsString = "Right"
        Me.UltraMskPriceVam1.Appearance = Appearance106
        Me.UltraMskPriceVam1.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceVam1.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceVam1.Location = New System.Drawing.Point(247, 156)
        Me.UltraMskPriceVam1.Name = "UltraMskPriceVam1"
        Me.UltraMskPriceVam1.NullText = ""
        Me.UltraMskPriceVam1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceVam1.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceVam1.TabIndex = 9
        Me.UltraMskPriceVam1.Text = "0"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(369, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 21)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "مبلغ وام"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceKol1
        '
        Me.UltraMskPriceKol1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance107.TextHAlignAsString = "Right"
        Me.UltraMskPriceKol1.Appearance = Appearance107
        Me.UltraMskPriceKol1.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceKol1.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKol1.Location = New System.Drawing.Point(418, 155)
        Me.UltraMskPriceKol1.Name = "UltraMskPriceKol1"
        Me.UltraMskPriceKol1.NullText = ""
        Me.UltraMskPriceKol1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKol1.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceKol1.TabIndex = 8
        Me.UltraMskPriceKol1.Text = "0"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(539, 155)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 21)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "مبلغ فروش"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtForoshandeFax1
        '
        Me.txtForoshandeFax1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshandeFax1.Location = New System.Drawing.Point(17, 130)
        Me.txtForoshandeFax1.Name = "txtForoshandeFax1"
        Me.txtForoshandeFax1.ReadOnly = True
        Me.txtForoshandeFax1.Size = New System.Drawing.Size(121, 21)
        Me.txtForoshandeFax1.TabIndex = 7
        Me.txtForoshandeFax1.TabStop = False
        Me.txtForoshandeFax1.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(139, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 21)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "فاكس"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtForoshandeMobil1
        '
        Me.txtForoshandeMobil1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshandeMobil1.Location = New System.Drawing.Point(190, 130)
        Me.txtForoshandeMobil1.Name = "txtForoshandeMobil1"
        Me.txtForoshandeMobil1.ReadOnly = True
        Me.txtForoshandeMobil1.Size = New System.Drawing.Size(116, 21)
        Me.txtForoshandeMobil1.TabIndex = 6
        Me.txtForoshandeMobil1.TabStop = False
        Me.txtForoshandeMobil1.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(308, 130)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 21)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "موبايل"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAddressMelk1
        '
        Me.txtAddressMelk1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddressMelk1.Location = New System.Drawing.Point(17, 56)
        Me.txtAddressMelk1.Name = "txtAddressMelk1"
        Me.txtAddressMelk1.ReadOnly = True
        Me.txtAddressMelk1.Size = New System.Drawing.Size(521, 21)
        Me.txtAddressMelk1.TabIndex = 2
        Me.txtAddressMelk1.TabStop = False
        Me.txtAddressMelk1.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(539, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 21)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "آدرس ملك"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIdForosh1
        '
        Me.txtIdForosh1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIdForosh1.Location = New System.Drawing.Point(424, 32)
        Me.txtIdForosh1.Name = "txtIdForosh1"
        Me.txtIdForosh1.ReadOnly = True
        Me.txtIdForosh1.Size = New System.Drawing.Size(114, 21)
        Me.txtIdForosh1.TabIndex = 0
        Me.txtIdForosh1.TabStop = False
        Me.txtIdForosh1.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(539, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 23)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "كد تقاضاي فروش"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtForoshandePhone1
        '
        Me.TxtForoshandePhone1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtForoshandePhone1.Location = New System.Drawing.Point(360, 130)
        Me.TxtForoshandePhone1.Name = "TxtForoshandePhone1"
        Me.TxtForoshandePhone1.ReadOnly = True
        Me.TxtForoshandePhone1.Size = New System.Drawing.Size(178, 21)
        Me.TxtForoshandePhone1.TabIndex = 5
        Me.TxtForoshandePhone1.TabStop = False
        Me.TxtForoshandePhone1.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'TxtAddressForoshande1
        '
        Me.TxtAddressForoshande1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAddressForoshande1.Location = New System.Drawing.Point(17, 105)
        Me.TxtAddressForoshande1.Name = "TxtAddressForoshande1"
        Me.TxtAddressForoshande1.ReadOnly = True
        Me.TxtAddressForoshande1.Size = New System.Drawing.Size(521, 21)
        Me.TxtAddressForoshande1.TabIndex = 4
        Me.TxtAddressForoshande1.TabStop = False
        Me.TxtAddressForoshande1.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(539, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 21)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "تلفن"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(539, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 21)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "آدرس مالك"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnIdForosh1
        '
        Me.BtnIdForosh1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnIdForosh1.BackColor = System.Drawing.Color.Transparent
        Me.BtnIdForosh1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnIdForosh1.Location = New System.Drawing.Point(401, 31)
        Me.BtnIdForosh1.Name = "BtnIdForosh1"
        Me.BtnIdForosh1.Size = New System.Drawing.Size(20, 23)
        Me.BtnIdForosh1.TabIndex = 1
        Me.BtnIdForosh1.Text = "..."
        Me.BtnIdForosh1.UseVisualStyleBackColor = False
        '
        'txtForoshande1
        '
        Me.txtForoshande1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshande1.Location = New System.Drawing.Point(341, 80)
        Me.txtForoshande1.Name = "txtForoshande1"
        Me.txtForoshande1.ReadOnly = True
        Me.txtForoshande1.Size = New System.Drawing.Size(197, 21)
        Me.txtForoshande1.TabIndex = 3
        Me.txtForoshande1.TabStop = False
        Me.txtForoshande1.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(539, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 22)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "نام مالك"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LvDataConditions
        '
        Me.LvDataConditions.AllowSorting = True
        Me.LvDataConditions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.LvDataConditions.ContextMenuStrip = Me.ContextMenuStrip3
        Me.LvDataConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvDataConditions.FullRowSelect = True
        Me.LvDataConditions.GridLines = True
        Me.LvDataConditions.Location = New System.Drawing.Point(3, 26)
        Me.LvDataConditions.Name = "LvDataConditions"
        Me.LvDataConditions.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LvDataConditions.RightToLeftLayout = True
        Me.LvDataConditions.Size = New System.Drawing.Size(640, 388)
        Me.LvDataConditions.TabIndex = 0
        Me.LvDataConditions.UseCompatibleStateImageBehavior = False
        Me.LvDataConditions.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "رديف"
        Me.ColumnHeader7.Width = 38
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "تاريخ"
        Me.ColumnHeader8.Width = 82
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "مبلغ"
        Me.ColumnHeader9.Width = 123
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "توضيحات"
        Me.ColumnHeader10.Width = 393
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem20, Me.ToolStripMenuItem21, Me.ToolStripMenuItem22})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(230, 98)
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Image = CType(resources.GetObject("ToolStripMenuItem20.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem20.Text = "جديد"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Image = CType(resources.GetObject("ToolStripMenuItem21.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem21.Text = "ويرايش"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Image = CType(resources.GetObject("ToolStripMenuItem22.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(229, 22)
        Me.ToolStripMenuItem22.Text = "حذف"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.Panel3)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(645, 632)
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
        Me.Panel3.Size = New System.Drawing.Size(645, 632)
        Me.Panel3.TabIndex = 0
        '
        'UltraGroupBox5
        '
        Appearance124.BackColor = System.Drawing.Color.AliceBlue
        Appearance124.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance124.BorderColor = System.Drawing.Color.Silver
        Appearance124.BorderColor2 = System.Drawing.Color.Silver
        Appearance124.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox5.Appearance = Appearance124
        Appearance125.BackColor = System.Drawing.Color.AliceBlue
        Appearance125.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.ContentAreaAppearance = Appearance125
        Me.UltraGroupBox5.Controls.Add(Me.Label42)
        Appearance126.BackColor = System.Drawing.Color.AliceBlue
        Appearance126.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.HeaderAppearance = Appearance126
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
        Me.Label42.Text = "براي فعال شدن آيتم هاي موجود در قسمتهاي بعد ابتدا بايد نام مالك را انتخاب نمائي" & _
            "د."
        '
        'UGroupBox1
        '
        Me.UGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance128.BorderColor = System.Drawing.Color.Silver
        Appearance128.BorderColor2 = System.Drawing.Color.Silver
        Appearance128.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UGroupBox1.Appearance = Appearance128
        Me.UGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance130.BackColor = System.Drawing.Color.AliceBlue
        Appearance130.BackColor2 = System.Drawing.Color.AliceBlue
        Appearance130.BorderColor = System.Drawing.Color.DarkGray
        Appearance130.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance130.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.ContentAreaAppearance = Appearance130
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
        Appearance132.BackColor = System.Drawing.Color.AliceBlue
        Appearance132.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance132.BorderColor = System.Drawing.Color.DarkGray
        Appearance132.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance132.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.HeaderAppearance = Appearance132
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
        Me.txtPersonsFax.Location = New System.Drawing.Point(13, 101)
        Me.txtPersonsFax.Name = "txtPersonsFax"
        Me.txtPersonsFax.ReadOnly = True
        Me.txtPersonsFax.Size = New System.Drawing.Size(114, 20)
        Me.txtPersonsFax.TabIndex = 10
        Me.txtPersonsFax.TabStop = False
        Me.txtPersonsFax.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Location = New System.Drawing.Point(128, 101)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(45, 21)
        Me.Label39.TabIndex = 9
        Me.Label39.Text = "فاكس"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPersonsMobil
        '
        Me.txtPersonsMobil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonsMobil.Location = New System.Drawing.Point(181, 101)
        Me.txtPersonsMobil.Name = "txtPersonsMobil"
        Me.txtPersonsMobil.ReadOnly = True
        Me.txtPersonsMobil.Size = New System.Drawing.Size(114, 20)
        Me.txtPersonsMobil.TabIndex = 8
        Me.txtPersonsMobil.TabStop = False
        Me.txtPersonsMobil.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(297, 101)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 21)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "موبايل"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtPersonsPhone
        '
        Me.TxtPersonsPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPersonsPhone.Location = New System.Drawing.Point(348, 101)
        Me.TxtPersonsPhone.Name = "TxtPersonsPhone"
        Me.TxtPersonsPhone.ReadOnly = True
        Me.TxtPersonsPhone.Size = New System.Drawing.Size(197, 20)
        Me.TxtPersonsPhone.TabIndex = 6
        Me.TxtPersonsPhone.TabStop = False
        Me.TxtPersonsPhone.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'TxtAddressPersons
        '
        Me.TxtAddressPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAddressPersons.Location = New System.Drawing.Point(13, 69)
        Me.TxtAddressPersons.Name = "TxtAddressPersons"
        Me.TxtAddressPersons.ReadOnly = True
        Me.TxtAddressPersons.Size = New System.Drawing.Size(532, 20)
        Me.TxtAddressPersons.TabIndex = 4
        Me.TxtAddressPersons.TabStop = False
        Me.TxtAddressPersons.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(546, 101)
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
        Me.Label28.Location = New System.Drawing.Point(546, 69)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(70, 21)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "آدرس مالك"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPersonsProperties
        '
        Me.BtnPersonsProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPersonsProperties.BackColor = System.Drawing.Color.Transparent
        Me.BtnPersonsProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPersonsProperties.Location = New System.Drawing.Point(327, 39)
        Me.BtnPersonsProperties.Name = "BtnPersonsProperties"
        Me.BtnPersonsProperties.Size = New System.Drawing.Size(20, 23)
        Me.BtnPersonsProperties.TabIndex = 1
        Me.BtnPersonsProperties.Text = "..."
        Me.BtnPersonsProperties.UseVisualStyleBackColor = False
        '
        'txtPersons
        '
        Me.txtPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersons.Location = New System.Drawing.Point(348, 40)
        Me.txtPersons.Name = "txtPersons"
        Me.txtPersons.ReadOnly = True
        Me.txtPersons.Size = New System.Drawing.Size(197, 20)
        Me.txtPersons.TabIndex = 2
        Me.txtPersons.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Location = New System.Drawing.Point(546, 40)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(70, 22)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "نام مالك"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Panel4.Controls.Add(Me.ListView1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(645, 482)
        Me.Panel4.TabIndex = 4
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
        'UltraGroupBox3
        '
        Appearance1.BackColor = System.Drawing.Color.AliceBlue
        Appearance1.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.BorderColor2 = System.Drawing.Color.Silver
        Appearance1.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox3.Appearance = Appearance1
        Appearance2.BackColor = System.Drawing.Color.AliceBlue
        Appearance2.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance2
        Me.UltraGroupBox3.Controls.Add(Me.BtnBack)
        Me.UltraGroupBox3.Controls.Add(Me.BtnNext)
        Me.UltraGroupBox3.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox3.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox3.Controls.Add(Me.UltraGroupBox6)
        Me.UltraGroupBox3.Controls.Add(Me.UltraGroupBox7)
        Me.UltraGroupBox3.Controls.Add(Me.UltraGroupBox4)
        Me.UltraGroupBox3.Controls.Add(Me.UltraGroupBox8)
        Me.UltraGroupBox3.Controls.Add(Me.Panel1)
        Me.UltraGroupBox3.Controls.Add(Me.UltraGroupBoxKarshenas)
        Me.UltraGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance7.BackColor = System.Drawing.Color.AliceBlue
        Appearance7.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox3.HeaderAppearance = Appearance7
        Me.UltraGroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(653, 453)
        Me.UltraGroupBox3.TabIndex = 1
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'BtnBack
        '
        Me.BtnBack.BackColor = System.Drawing.Color.Transparent
        Me.BtnBack.Enabled = False
        Me.BtnBack.Location = New System.Drawing.Point(482, 427)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.Size = New System.Drawing.Size(75, 23)
        Me.BtnBack.TabIndex = 8
        Me.BtnBack.Text = "قبلي"
        Me.BtnBack.UseVisualStyleBackColor = True
        '
        'BtnNext
        '
        Me.BtnNext.Enabled = False
        Me.BtnNext.Location = New System.Drawing.Point(563, 426)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(75, 23)
        Me.BtnNext.TabIndex = 7
        Me.BtnNext.Text = "بعدي"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'BtnAccept
        '
        Me.BtnAccept.BackColor = System.Drawing.Color.Transparent
        Me.BtnAccept.Enabled = False
        Me.BtnAccept.Location = New System.Drawing.Point(401, 427)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(75, 23)
        Me.BtnAccept.TabIndex = 9
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(322, 427)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 10
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UltraGroupBox1)
        Me.Panel1.Controls.Add(Me.UltraGroupBox2)
        Me.Panel1.Location = New System.Drawing.Point(2, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(646, 417)
        Me.Panel1.TabIndex = 11
        '
        'UltraGroupBoxKarshenas
        '
        Me.UltraGroupBoxKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Appearance24.BorderColor2 = System.Drawing.Color.Silver
        Appearance24.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBoxKarshenas.Appearance = Appearance24
        Me.UltraGroupBoxKarshenas.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance34.BackColor = System.Drawing.Color.AliceBlue
        Appearance34.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance34.BorderColor = System.Drawing.Color.DarkGray
        Appearance34.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance34.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBoxKarshenas.ContentAreaAppearance = Appearance34
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.UltraGroupBox12)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.UcKarshenasCalc2)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.UcKarshenasCalc4)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.UcKarshenasCalc3)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.BtnKarshenas)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.txtKarshenas)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.Label32)
        Appearance31.BackColor = System.Drawing.Color.AliceBlue
        Appearance31.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance31.BorderColor = System.Drawing.Color.DarkGray
        Appearance31.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance31.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBoxKarshenas.HeaderAppearance = Appearance31
        Me.UltraGroupBoxKarshenas.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBoxKarshenas.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBoxKarshenas.Location = New System.Drawing.Point(1, 5)
        Me.UltraGroupBoxKarshenas.Name = "UltraGroupBoxKarshenas"
        Me.UltraGroupBoxKarshenas.Size = New System.Drawing.Size(646, 417)
        Me.UltraGroupBoxKarshenas.TabIndex = 4
        Me.UltraGroupBoxKarshenas.Text = "كميسيون "
        Me.UltraGroupBoxKarshenas.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBoxKarshenas.Visible = False
        '
        'BtnKarshenas
        '
        Me.BtnKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnKarshenas.BackColor = System.Drawing.Color.Transparent
        Me.BtnKarshenas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnKarshenas.Location = New System.Drawing.Point(329, 30)
        Me.BtnKarshenas.Name = "BtnKarshenas"
        Me.BtnKarshenas.Size = New System.Drawing.Size(20, 23)
        Me.BtnKarshenas.TabIndex = 2
        Me.BtnKarshenas.Text = "..."
        Me.BtnKarshenas.UseVisualStyleBackColor = False
        '
        'txtKarshenas
        '
        Me.txtKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKarshenas.Location = New System.Drawing.Point(350, 31)
        Me.txtKarshenas.Name = "txtKarshenas"
        Me.txtKarshenas.ReadOnly = True
        Me.txtKarshenas.Size = New System.Drawing.Size(197, 21)
        Me.txtKarshenas.TabIndex = 1
        Me.txtKarshenas.TabStop = False
        Me.txtKarshenas.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Location = New System.Drawing.Point(548, 31)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(78, 22)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "نام كارشناس"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox12
        '
        Me.UltraGroupBox12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox12.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance122.BackColor = System.Drawing.Color.Transparent
        Appearance122.BackColor2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox12.ContentAreaAppearance = Appearance122
        Me.UltraGroupBox12.Controls.Add(Me.CheckKarshenasSabet)
        Me.UltraGroupBox12.Controls.Add(Me.CheckKarshenasNerkh)
        Me.UltraGroupBox12.Controls.Add(Me.UltraMskPriceKolKarshenas)
        Me.UltraGroupBox12.Controls.Add(Me.UltraMskPriceNerkhKarshenas)
        Me.UltraGroupBox12.Controls.Add(Me.Label34)
        Me.UltraGroupBox12.Controls.Add(Me.Label35)
        Me.UltraGroupBox12.Controls.Add(Me.txtNerkhKarshenas)
        Me.UltraGroupBox12.Controls.Add(Me.BtnNerkhkarshenas)
        Me.UltraGroupBox12.Controls.Add(Me.UltraMskSabetKarshenas)
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.BackColor2 = System.Drawing.Color.Transparent
        Appearance4.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance4.BackColorDisabled2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox12.HeaderAppearance = Appearance4
        Me.UltraGroupBox12.Location = New System.Drawing.Point(324, 56)
        Me.UltraGroupBox12.Name = "UltraGroupBox12"
        Me.UltraGroupBox12.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraGroupBox12.Size = New System.Drawing.Size(303, 116)
        Me.UltraGroupBox12.TabIndex = 3
        '
        'CheckKarshenasSabet
        '
        Me.CheckKarshenasSabet.AutoSize = True
        Me.CheckKarshenasSabet.BackColor = System.Drawing.Color.Transparent
        Me.CheckKarshenasSabet.Location = New System.Drawing.Point(187, 56)
        Me.CheckKarshenasSabet.Name = "CheckKarshenasSabet"
        Me.CheckKarshenasSabet.Size = New System.Drawing.Size(92, 17)
        Me.CheckKarshenasSabet.TabIndex = 5
        Me.CheckKarshenasSabet.Text = "كميسيون ثابت"
        Me.CheckKarshenasSabet.UseVisualStyleBackColor = False
        '
        'CheckKarshenasNerkh
        '
        Me.CheckKarshenasNerkh.AutoSize = True
        Me.CheckKarshenasNerkh.BackColor = System.Drawing.Color.Transparent
        Me.CheckKarshenasNerkh.Location = New System.Drawing.Point(192, 10)
        Me.CheckKarshenasNerkh.Name = "CheckKarshenasNerkh"
        Me.CheckKarshenasNerkh.Size = New System.Drawing.Size(88, 17)
        Me.CheckKarshenasNerkh.TabIndex = 0
        Me.CheckKarshenasNerkh.Text = "نرخ كميسيون"
        Me.CheckKarshenasNerkh.UseVisualStyleBackColor = False
        '
        'UltraMskPriceKolKarshenas
        '
        Me.UltraMskPriceKolKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance109.TextHAlignAsString = "Right"
        Me.UltraMskPriceKolKarshenas.Appearance = Appearance109
        Me.UltraMskPriceKolKarshenas.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceKolKarshenas.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKolKarshenas.Location = New System.Drawing.Point(55, 89)
        Me.UltraMskPriceKolKarshenas.Name = "UltraMskPriceKolKarshenas"
        Me.UltraMskPriceKolKarshenas.NullText = ""
        Me.UltraMskPriceKolKarshenas.ReadOnly = True
        Me.UltraMskPriceKolKarshenas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKolKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceKolKarshenas.TabIndex = 8
        Me.UltraMskPriceKolKarshenas.TabStop = False
        Me.UltraMskPriceKolKarshenas.Text = "0"
        '
        'UltraMskPriceNerkhKarshenas
        '
        Me.UltraMskPriceNerkhKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.TextHAlignAsString = "Right"
        Me.UltraMskPriceNerkhKarshenas.Appearance = Appearance17
        Me.UltraMskPriceNerkhKarshenas.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceNerkhKarshenas.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceNerkhKarshenas.Location = New System.Drawing.Point(55, 30)
        Me.UltraMskPriceNerkhKarshenas.Name = "UltraMskPriceNerkhKarshenas"
        Me.UltraMskPriceNerkhKarshenas.NullText = ""
        Me.UltraMskPriceNerkhKarshenas.ReadOnly = True
        Me.UltraMskPriceNerkhKarshenas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceNerkhKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceNerkhKarshenas.TabIndex = 4
        Me.UltraMskPriceNerkhKarshenas.TabStop = False
        Me.UltraMskPriceNerkhKarshenas.Text = "0"
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(170, 89)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(124, 21)
        Me.Label34.TabIndex = 7
        Me.Label34.Text = "كل كميسيون كارشناس"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Location = New System.Drawing.Point(170, 30)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(114, 21)
        Me.Label35.TabIndex = 3
        Me.Label35.Text = "مبلغ نرخ كميسيون"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNerkhKarshenas
        '
        Me.txtNerkhKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNerkhKarshenas.Enabled = False
        Me.txtNerkhKarshenas.Location = New System.Drawing.Point(55, 8)
        Me.txtNerkhKarshenas.Name = "txtNerkhKarshenas"
        Me.txtNerkhKarshenas.ReadOnly = True
        Me.txtNerkhKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.txtNerkhKarshenas.TabIndex = 1
        Me.txtNerkhKarshenas.TabStop = False
        Me.txtNerkhKarshenas.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'BtnNerkhkarshenas
        '
        Me.BtnNerkhkarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNerkhkarshenas.BackColor = System.Drawing.Color.Transparent
        Me.BtnNerkhkarshenas.Enabled = False
        Me.BtnNerkhkarshenas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnNerkhkarshenas.Location = New System.Drawing.Point(34, 7)
        Me.BtnNerkhkarshenas.Name = "BtnNerkhkarshenas"
        Me.BtnNerkhkarshenas.Size = New System.Drawing.Size(20, 23)
        Me.BtnNerkhkarshenas.TabIndex = 2
        Me.BtnNerkhkarshenas.Text = "..."
        Me.BtnNerkhkarshenas.UseVisualStyleBackColor = False
        '
        'UltraMskSabetKarshenas
        '
        Me.UltraMskSabetKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.TextHAlignAsString = "Right"
        Me.UltraMskSabetKarshenas.Appearance = Appearance14
        Me.UltraMskSabetKarshenas.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskSabetKarshenas.Enabled = False
        Me.UltraMskSabetKarshenas.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskSabetKarshenas.Location = New System.Drawing.Point(55, 53)
        Me.UltraMskSabetKarshenas.Name = "UltraMskSabetKarshenas"
        Me.UltraMskSabetKarshenas.NullText = ""
        Me.UltraMskSabetKarshenas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskSabetKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskSabetKarshenas.TabIndex = 6
        Me.UltraMskSabetKarshenas.Text = "0"
        '
        'UltraGroupBox6
        '
        Me.UltraGroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Appearance5.BorderColor2 = System.Drawing.Color.Silver
        Appearance5.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox6.Appearance = Appearance5
        Me.UltraGroupBox6.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance6.BackColor = System.Drawing.Color.AliceBlue
        Appearance6.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance6.BorderColor = System.Drawing.Color.DarkGray
        Appearance6.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance6.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox6.ContentAreaAppearance = Appearance6
        Me.UltraGroupBox6.Controls.Add(Me.UltraGroupBox9)
        Me.UltraGroupBox6.Controls.Add(Me.UltraGroupBox10)
        Appearance21.BackColor = System.Drawing.Color.AliceBlue
        Appearance21.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance21.BorderColor = System.Drawing.Color.DarkGray
        Appearance21.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance21.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox6.HeaderAppearance = Appearance21
        Me.UltraGroupBox6.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox6.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox6.Location = New System.Drawing.Point(1, 5)
        Me.UltraGroupBox6.Name = "UltraGroupBox6"
        Me.UltraGroupBox6.Size = New System.Drawing.Size(646, 417)
        Me.UltraGroupBox6.TabIndex = 3
        Me.UltraGroupBox6.Text = "كميسيون"
        Me.UltraGroupBox6.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox6.Visible = False
        '
        'UltraGroupBox9
        '
        Me.UltraGroupBox9.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Me.UltraGroupBox9.Controls.Add(Me.Label30)
        Me.UltraGroupBox9.Controls.Add(Me.Label31)
        Me.UltraGroupBox9.Controls.Add(Me.CheckKharidarSabet)
        Me.UltraGroupBox9.Controls.Add(Me.CheckKharidarNerkh)
        Me.UltraGroupBox9.Controls.Add(Me.UltraMskPriceKolKharidar)
        Me.UltraGroupBox9.Controls.Add(Me.UltraMskPriceNerkhKharidar)
        Me.UltraGroupBox9.Controls.Add(Me.txtNerkhKharidar)
        Me.UltraGroupBox9.Controls.Add(Me.BtnNerkhKharidar)
        Me.UltraGroupBox9.Controls.Add(Me.UltraMskSabetKharidar)
        Me.UltraGroupBox9.Location = New System.Drawing.Point(14, 25)
        Me.UltraGroupBox9.Name = "UltraGroupBox9"
        Me.UltraGroupBox9.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraGroupBox9.Size = New System.Drawing.Size(293, 137)
        Me.UltraGroupBox9.TabIndex = 1
        Me.UltraGroupBox9.Text = "خريدار"
        '
        'Label30
        '
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Location = New System.Drawing.Point(165, 107)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(114, 21)
        Me.Label30.TabIndex = 7
        Me.Label30.Text = "كل كميسيون خريدار"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Location = New System.Drawing.Point(165, 42)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(114, 21)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "مبلغ نرخ كميسيون"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckKharidarSabet
        '
        Me.CheckKharidarSabet.AutoSize = True
        Me.CheckKharidarSabet.BackColor = System.Drawing.Color.Transparent
        Me.CheckKharidarSabet.Location = New System.Drawing.Point(185, 67)
        Me.CheckKharidarSabet.Name = "CheckKharidarSabet"
        Me.CheckKharidarSabet.Size = New System.Drawing.Size(92, 17)
        Me.CheckKharidarSabet.TabIndex = 5
        Me.CheckKharidarSabet.Text = "كميسيون ثابت"
        Me.CheckKharidarSabet.UseVisualStyleBackColor = False
        '
        'CheckKharidarNerkh
        '
        Me.CheckKharidarNerkh.AutoSize = True
        Me.CheckKharidarNerkh.Location = New System.Drawing.Point(189, 23)
        Me.CheckKharidarNerkh.Name = "CheckKharidarNerkh"
        Me.CheckKharidarNerkh.Size = New System.Drawing.Size(88, 17)
        Me.CheckKharidarNerkh.TabIndex = 0
        Me.CheckKharidarNerkh.Text = "نرخ كميسيون"
        Me.CheckKharidarNerkh.UseVisualStyleBackColor = True
        '
        'UltraMskPriceKolKharidar
        '
        Me.UltraMskPriceKolKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraMskPriceKolKharidar.Appearance = Appearance3
        Me.UltraMskPriceKolKharidar.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceKolKharidar.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKolKharidar.Location = New System.Drawing.Point(50, 106)
        Me.UltraMskPriceKolKharidar.Name = "UltraMskPriceKolKharidar"
        Me.UltraMskPriceKolKharidar.NullText = ""
        Me.UltraMskPriceKolKharidar.ReadOnly = True
        Me.UltraMskPriceKolKharidar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKolKharidar.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceKolKharidar.TabIndex = 8
        Me.UltraMskPriceKolKharidar.TabStop = False
        Me.UltraMskPriceKolKharidar.Text = "0"
        '
        'UltraMskPriceNerkhKharidar
        '
        Me.UltraMskPriceNerkhKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance37.TextHAlignAsString = "Right"
        Me.UltraMskPriceNerkhKharidar.Appearance = Appearance37
        Me.UltraMskPriceNerkhKharidar.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceNerkhKharidar.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceNerkhKharidar.Location = New System.Drawing.Point(50, 42)
        Me.UltraMskPriceNerkhKharidar.Name = "UltraMskPriceNerkhKharidar"
        Me.UltraMskPriceNerkhKharidar.NullText = ""
        Me.UltraMskPriceNerkhKharidar.ReadOnly = True
        Me.UltraMskPriceNerkhKharidar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceNerkhKharidar.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceNerkhKharidar.TabIndex = 4
        Me.UltraMskPriceNerkhKharidar.TabStop = False
        Me.UltraMskPriceNerkhKharidar.Text = "0"
        '
        'txtNerkhKharidar
        '
        Me.txtNerkhKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNerkhKharidar.Enabled = False
        Me.txtNerkhKharidar.Location = New System.Drawing.Point(50, 20)
        Me.txtNerkhKharidar.Name = "txtNerkhKharidar"
        Me.txtNerkhKharidar.ReadOnly = True
        Me.txtNerkhKharidar.Size = New System.Drawing.Size(114, 21)
        Me.txtNerkhKharidar.TabIndex = 1
        Me.txtNerkhKharidar.TabStop = False
        Me.txtNerkhKharidar.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'BtnNerkhKharidar
        '
        Me.BtnNerkhKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNerkhKharidar.BackColor = System.Drawing.Color.Transparent
        Me.BtnNerkhKharidar.Enabled = False
        Me.BtnNerkhKharidar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnNerkhKharidar.Location = New System.Drawing.Point(27, 19)
        Me.BtnNerkhKharidar.Name = "BtnNerkhKharidar"
        Me.BtnNerkhKharidar.Size = New System.Drawing.Size(20, 23)
        Me.BtnNerkhKharidar.TabIndex = 2
        Me.BtnNerkhKharidar.Text = "..."
        Me.BtnNerkhKharidar.UseVisualStyleBackColor = False
        '
        'UltraMskSabetKharidar
        '
        Me.UltraMskSabetKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance38.TextHAlignAsString = "Right"
        Me.UltraMskSabetKharidar.Appearance = Appearance38
        Me.UltraMskSabetKharidar.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskSabetKharidar.Enabled = False
        Me.UltraMskSabetKharidar.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskSabetKharidar.Location = New System.Drawing.Point(27, 65)
        Me.UltraMskSabetKharidar.Name = "UltraMskSabetKharidar"
        Me.UltraMskSabetKharidar.NullText = ""
        Me.UltraMskSabetKharidar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskSabetKharidar.Size = New System.Drawing.Size(137, 21)
        Me.UltraMskSabetKharidar.TabIndex = 6
        Me.UltraMskSabetKharidar.Text = "0"
        '
        'UltraGroupBox10
        '
        Me.UltraGroupBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox10.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.BackColor2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox10.ContentAreaAppearance = Appearance8
        Me.UltraGroupBox10.Controls.Add(Me.CheckForoshandeSabet)
        Me.UltraGroupBox10.Controls.Add(Me.CheckForoshandeNerkh)
        Me.UltraGroupBox10.Controls.Add(Me.UltraMskPriceKolForoshande)
        Me.UltraGroupBox10.Controls.Add(Me.UltraMskPriceNerkhForoshande)
        Me.UltraGroupBox10.Controls.Add(Me.Label33)
        Me.UltraGroupBox10.Controls.Add(Me.Label37)
        Me.UltraGroupBox10.Controls.Add(Me.txtNerkhForoshande)
        Me.UltraGroupBox10.Controls.Add(Me.BtnNerkhForoshande)
        Me.UltraGroupBox10.Controls.Add(Me.UltraMskSabetForooshande)
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Appearance33.BackColor2 = System.Drawing.Color.Transparent
        Appearance33.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance33.BackColorDisabled2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox10.HeaderAppearance = Appearance33
        Me.UltraGroupBox10.Location = New System.Drawing.Point(339, 26)
        Me.UltraGroupBox10.Name = "UltraGroupBox10"
        Me.UltraGroupBox10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraGroupBox10.Size = New System.Drawing.Size(295, 137)
        Me.UltraGroupBox10.TabIndex = 0
        Me.UltraGroupBox10.Text = "فروشنده"
        '
        'CheckForoshandeSabet
        '
        Me.CheckForoshandeSabet.AutoSize = True
        Me.CheckForoshandeSabet.BackColor = System.Drawing.Color.Transparent
        Me.CheckForoshandeSabet.Location = New System.Drawing.Point(193, 67)
        Me.CheckForoshandeSabet.Name = "CheckForoshandeSabet"
        Me.CheckForoshandeSabet.Size = New System.Drawing.Size(92, 17)
        Me.CheckForoshandeSabet.TabIndex = 5
        Me.CheckForoshandeSabet.Text = "كميسيون ثابت"
        Me.CheckForoshandeSabet.UseVisualStyleBackColor = False
        '
        'CheckForoshandeNerkh
        '
        Me.CheckForoshandeNerkh.AutoSize = True
        Me.CheckForoshandeNerkh.BackColor = System.Drawing.Color.Transparent
        Me.CheckForoshandeNerkh.Location = New System.Drawing.Point(198, 21)
        Me.CheckForoshandeNerkh.Name = "CheckForoshandeNerkh"
        Me.CheckForoshandeNerkh.Size = New System.Drawing.Size(88, 17)
        Me.CheckForoshandeNerkh.TabIndex = 0
        Me.CheckForoshandeNerkh.Text = "نرخ كميسيون"
        Me.CheckForoshandeNerkh.UseVisualStyleBackColor = False
        '
        'UltraMskPriceKolForoshande
        '
        Me.UltraMskPriceKolForoshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.TextHAlignAsString = "Right"
        Me.UltraMskPriceKolForoshande.Appearance = Appearance23
        Me.UltraMskPriceKolForoshande.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceKolForoshande.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKolForoshande.Location = New System.Drawing.Point(53, 108)
        Me.UltraMskPriceKolForoshande.Name = "UltraMskPriceKolForoshande"
        Me.UltraMskPriceKolForoshande.NullText = ""
        Me.UltraMskPriceKolForoshande.ReadOnly = True
        Me.UltraMskPriceKolForoshande.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKolForoshande.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceKolForoshande.TabIndex = 8
        Me.UltraMskPriceKolForoshande.TabStop = False
        Me.UltraMskPriceKolForoshande.Text = "0"
        '
        'UltraMskPriceNerkhForoshande
        '
        Me.UltraMskPriceNerkhForoshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance32.TextHAlignAsString = "Right"
        Me.UltraMskPriceNerkhForoshande.Appearance = Appearance32
        Me.UltraMskPriceNerkhForoshande.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskPriceNerkhForoshande.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceNerkhForoshande.Location = New System.Drawing.Point(53, 41)
        Me.UltraMskPriceNerkhForoshande.Name = "UltraMskPriceNerkhForoshande"
        Me.UltraMskPriceNerkhForoshande.NullText = ""
        Me.UltraMskPriceNerkhForoshande.ReadOnly = True
        Me.UltraMskPriceNerkhForoshande.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceNerkhForoshande.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceNerkhForoshande.TabIndex = 4
        Me.UltraMskPriceNerkhForoshande.TabStop = False
        Me.UltraMskPriceNerkhForoshande.Text = "0"
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Location = New System.Drawing.Point(168, 108)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(114, 21)
        Me.Label33.TabIndex = 7
        Me.Label33.Text = "كل كميسيون فروشنده"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Location = New System.Drawing.Point(168, 41)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(114, 21)
        Me.Label37.TabIndex = 3
        Me.Label37.Text = "مبلغ نرخ كميسيون"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNerkhForoshande
        '
        Me.txtNerkhForoshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNerkhForoshande.Enabled = False
        Me.txtNerkhForoshande.Location = New System.Drawing.Point(53, 19)
        Me.txtNerkhForoshande.Name = "txtNerkhForoshande"
        Me.txtNerkhForoshande.ReadOnly = True
        Me.txtNerkhForoshande.Size = New System.Drawing.Size(114, 21)
        Me.txtNerkhForoshande.TabIndex = 1
        Me.txtNerkhForoshande.TabStop = False
        Me.txtNerkhForoshande.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'BtnNerkhForoshande
        '
        Me.BtnNerkhForoshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNerkhForoshande.BackColor = System.Drawing.Color.Transparent
        Me.BtnNerkhForoshande.Enabled = False
        Me.BtnNerkhForoshande.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnNerkhForoshande.Location = New System.Drawing.Point(32, 18)
        Me.BtnNerkhForoshande.Name = "BtnNerkhForoshande"
        Me.BtnNerkhForoshande.Size = New System.Drawing.Size(20, 23)
        Me.BtnNerkhForoshande.TabIndex = 2
        Me.BtnNerkhForoshande.Text = "..."
        Me.BtnNerkhForoshande.UseVisualStyleBackColor = False
        '
        'UltraMskSabetForooshande
        '
        Me.UltraMskSabetForooshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance29.TextHAlignAsString = "Right"
        Me.UltraMskSabetForooshande.Appearance = Appearance29
        Me.UltraMskSabetForooshande.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.UltraMskSabetForooshande.Enabled = False
        Me.UltraMskSabetForooshande.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskSabetForooshande.Location = New System.Drawing.Point(32, 64)
        Me.UltraMskSabetForooshande.Name = "UltraMskSabetForooshande"
        Me.UltraMskSabetForooshande.NullText = ""
        Me.UltraMskSabetForooshande.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskSabetForooshande.Size = New System.Drawing.Size(135, 21)
        Me.UltraMskSabetForooshande.TabIndex = 6
        Me.UltraMskSabetForooshande.Text = "0"
        '
        'UltraGroupBox7
        '
        Me.UltraGroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.AliceBlue
        Appearance12.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Appearance12.BorderColor2 = System.Drawing.Color.Silver
        Appearance12.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox7.Appearance = Appearance12
        Me.UltraGroupBox7.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance120.BackColor = System.Drawing.Color.AliceBlue
        Appearance120.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance120.BorderColor = System.Drawing.Color.DarkGray
        Appearance120.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance120.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox7.ContentAreaAppearance = Appearance120
        Me.UltraGroupBox7.Controls.Add(Me.TxtDescAll)
        Appearance13.BackColor = System.Drawing.Color.AliceBlue
        Appearance13.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance13.BorderColor = System.Drawing.Color.DarkGray
        Appearance13.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance13.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox7.HeaderAppearance = Appearance13
        Me.UltraGroupBox7.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox7.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox7.Location = New System.Drawing.Point(1, 5)
        Me.UltraGroupBox7.Name = "UltraGroupBox7"
        Me.UltraGroupBox7.Size = New System.Drawing.Size(646, 417)
        Me.UltraGroupBox7.TabIndex = 6
        Me.UltraGroupBox7.Text = "تائيد نهايي با جزئيات "
        Me.UltraGroupBox7.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox7.Visible = False
        '
        'TxtDescAll
        '
        Me.TxtDescAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtDescAll.Location = New System.Drawing.Point(3, 26)
        Me.TxtDescAll.MaxLength = 500
        Me.TxtDescAll.Multiline = True
        Me.TxtDescAll.Name = "TxtDescAll"
        Me.TxtDescAll.ReadOnly = True
        Me.TxtDescAll.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtDescAll.Size = New System.Drawing.Size(640, 388)
        Me.TxtDescAll.TabIndex = 0
        Me.TxtDescAll.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.ArabicCharToPersianChar
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.BorderColor2 = System.Drawing.Color.Silver
        Appearance35.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox4.Appearance = Appearance35
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Far
        Appearance36.BackColor = System.Drawing.Color.AliceBlue
        Appearance36.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance36.BorderColor = System.Drawing.Color.DarkGray
        Appearance36.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance36.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance36
        Me.UltraGroupBox4.Controls.Add(Me.LvDataConditions)
        Appearance22.BackColor = System.Drawing.Color.AliceBlue
        Appearance22.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance22.BorderColor = System.Drawing.Color.DarkGray
        Appearance22.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance22.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.HeaderAppearance = Appearance22
        Me.UltraGroupBox4.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox4.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox4.Location = New System.Drawing.Point(1, 5)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(646, 417)
        Me.UltraGroupBox4.TabIndex = 5
        Me.UltraGroupBox4.Text = "شرايط پرداخت"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox4.Visible = False
        '
        'UcKarshenasCalc2
        '
        Me.UcKarshenasCalc2.BackColor = System.Drawing.Color.Transparent
        Me.UcKarshenasCalc2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UcKarshenasCalc2.Location = New System.Drawing.Point(14, 24)
        Me.UcKarshenasCalc2.Name = "UcKarshenasCalc2"
        Me.UcKarshenasCalc2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UcKarshenasCalc2.Size = New System.Drawing.Size(303, 152)
        Me.UcKarshenasCalc2.TabIndex = 4
        '
        'UcKarshenasCalc4
        '
        Me.UcKarshenasCalc4.BackColor = System.Drawing.Color.Transparent
        Me.UcKarshenasCalc4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UcKarshenasCalc4.Location = New System.Drawing.Point(13, 177)
        Me.UcKarshenasCalc4.Name = "UcKarshenasCalc4"
        Me.UcKarshenasCalc4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UcKarshenasCalc4.Size = New System.Drawing.Size(303, 152)
        Me.UcKarshenasCalc4.TabIndex = 6
        '
        'UcKarshenasCalc3
        '
        Me.UcKarshenasCalc3.BackColor = System.Drawing.Color.Transparent
        Me.UcKarshenasCalc3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UcKarshenasCalc3.Location = New System.Drawing.Point(323, 177)
        Me.UcKarshenasCalc3.Name = "UcKarshenasCalc3"
        Me.UcKarshenasCalc3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UcKarshenasCalc3.Size = New System.Drawing.Size(303, 152)
        Me.UcKarshenasCalc3.TabIndex = 5
        '
        'FrmAddEditSabteChangeMelk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(653, 453)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IdOperation = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Name = "FrmAddEditSabteChangeMelk"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.UltraGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox8.ResumeLayout(False)
        Me.UltraGroupBox8.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UGroupBox1.ResumeLayout(False)
        Me.UGroupBox1.PerformLayout()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.UltraGroupBoxKarshenas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBoxKarshenas.ResumeLayout(False)
        Me.UltraGroupBoxKarshenas.PerformLayout()
        CType(Me.UltraGroupBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox12.ResumeLayout(False)
        Me.UltraGroupBox12.PerformLayout()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox6.ResumeLayout(False)
        CType(Me.UltraGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox9.ResumeLayout(False)
        Me.UltraGroupBox9.PerformLayout()
        CType(Me.UltraGroupBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox10.ResumeLayout(False)
        Me.UltraGroupBox10.PerformLayout()
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox7.ResumeLayout(False)
        Me.UltraGroupBox7.PerformLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
