Partial Class FrmAddEditSabteForooshMelk
    Inherits WinCreatorComponent.FrmWithOperation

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
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.BtnBack = New System.Windows.Forms.Button
        Me.BtnNext = New System.Windows.Forms.Button
        Me.UGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtForoshandeFax = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtForoshandeMobil = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtAddressMelk = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtIdForosh = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtForoshandePhone = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.TxtAddressForoshande = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.BtnIdForosh = New System.Windows.Forms.Button
        Me.txtForoshande = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label29 = New System.Windows.Forms.Label
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtKharidarFax = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtKharidarMobil = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtKharidarPhone = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.TxtAddressKharidar = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.BtnKharidar = New System.Windows.Forms.Button
        Me.txtKharidar = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.UltraGroupBox7 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TxtDesAll = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.UltraGroupBoxKarshenas = New Infragistics.Win.Misc.UltraGroupBox
        Me.BtnKarshenas = New System.Windows.Forms.Button
        Me.txtKarshenas = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label16 = New System.Windows.Forms.Label
        Me.UltraGroupBox10 = New Infragistics.Win.Misc.UltraGroupBox
        Me.CheckKarshenasSabet = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.CheckKarshenasNerkh = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.UltraMskPriceKolKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraMskPriceNerkhKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtNerkhKarshenas = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnNerkhkarshenas = New System.Windows.Forms.Button
        Me.UltraMskSabetKarshenas = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraGroupBox6 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.CheckKharidarSabet = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.CheckKharidarNerkh = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.UltraMskPriceKolKharidar = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraMskPriceNerkhKharidar = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtNerkhKharidar = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnNerkhKharidar = New System.Windows.Forms.Button
        Me.UltraMskSabetKharidar = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraGroupBox5 = New Infragistics.Win.Misc.UltraGroupBox
        Me.CheckForoshandeSabet = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.CheckForoshandeNerkh = New WinCreatorComponent.BravotroCheckBox(Me.components)
        Me.UltraMskPriceKolForoshande = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraMskPriceNerkhForoshande = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtNerkhForoshande = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.BtnNerkhForoshande = New System.Windows.Forms.Button
        Me.UltraMskSabetForooshande = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TxtIdRahgiri = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtDesc = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label38 = New System.Windows.Forms.Label
        Me.TxtShomare = New WinCreatorComponent.BravotroTextBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraMskPriceVam = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label36 = New System.Windows.Forms.Label
        Me.UltraMskPriceKol = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtDate = New WinCreatorComponent.BravotroMaskedTextBox(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.UcKarshenasCalc2 = New UcKarshenasCalc
        Me.UcKarshenasCalc4 = New UcKarshenasCalc
        Me.UcKarshenasCalc3 = New UcKarshenasCalc
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox7.SuspendLayout()
        CType(Me.UltraGroupBoxKarshenas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBoxKarshenas.SuspendLayout()
        CType(Me.UltraGroupBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox10.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox6.SuspendLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(320, 351)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 9
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnAccept
        '
        Me.BtnAccept.BackColor = System.Drawing.Color.Transparent
        Me.BtnAccept.Enabled = False
        Me.BtnAccept.Location = New System.Drawing.Point(401, 351)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(75, 23)
        Me.BtnAccept.TabIndex = 8
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'UltraGroupBox1
        '
        Appearance1.BackColor = System.Drawing.Color.AliceBlue
        Appearance1.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.BorderColor2 = System.Drawing.Color.Silver
        Appearance1.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance1
        Appearance2.BackColor = System.Drawing.Color.AliceBlue
        Appearance2.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance2
        Me.UltraGroupBox1.Controls.Add(Me.BtnBack)
        Me.UltraGroupBox1.Controls.Add(Me.BtnNext)
        Me.UltraGroupBox1.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox1.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox2)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox7)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBoxKarshenas)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox4)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox3)
        Me.UltraGroupBox1.Controls.Add(Me.UGroupBox1)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance3.BackColor = System.Drawing.Color.AliceBlue
        Appearance3.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance3
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(642, 379)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'BtnBack
        '
        Me.BtnBack.BackColor = System.Drawing.Color.Transparent
        Me.BtnBack.Enabled = False
        Me.BtnBack.Location = New System.Drawing.Point(482, 351)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.Size = New System.Drawing.Size(75, 23)
        Me.BtnBack.TabIndex = 7
        Me.BtnBack.Text = "قبلي"
        Me.BtnBack.UseVisualStyleBackColor = True
        '
        'BtnNext
        '
        Me.BtnNext.Enabled = False
        Me.BtnNext.Location = New System.Drawing.Point(563, 350)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(75, 23)
        Me.BtnNext.TabIndex = 6
        Me.BtnNext.Text = "بعدي"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'UGroupBox1
        '
        Me.UGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.AliceBlue
        Appearance4.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.BorderColor2 = System.Drawing.Color.Silver
        Appearance4.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UGroupBox1.Appearance = Appearance4
        Me.UGroupBox1.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance5.BackColor = System.Drawing.Color.AliceBlue
        Appearance5.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance5.BorderColor = System.Drawing.Color.DarkGray
        Appearance5.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance5.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.ContentAreaAppearance = Appearance5
        Me.UGroupBox1.Controls.Add(Me.txtForoshandeFax)
        Me.UGroupBox1.Controls.Add(Me.Label8)
        Me.UGroupBox1.Controls.Add(Me.txtForoshandeMobil)
        Me.UGroupBox1.Controls.Add(Me.Label9)
        Me.UGroupBox1.Controls.Add(Me.txtAddressMelk)
        Me.UGroupBox1.Controls.Add(Me.Label39)
        Me.UGroupBox1.Controls.Add(Me.txtIdForosh)
        Me.UGroupBox1.Controls.Add(Me.Label14)
        Me.UGroupBox1.Controls.Add(Me.TxtForoshandePhone)
        Me.UGroupBox1.Controls.Add(Me.TxtAddressForoshande)
        Me.UGroupBox1.Controls.Add(Me.Label27)
        Me.UGroupBox1.Controls.Add(Me.Label28)
        Me.UGroupBox1.Controls.Add(Me.BtnIdForosh)
        Me.UGroupBox1.Controls.Add(Me.txtForoshande)
        Me.UGroupBox1.Controls.Add(Me.Label29)
        Appearance6.BackColor = System.Drawing.Color.AliceBlue
        Appearance6.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance6.BorderColor = System.Drawing.Color.DarkGray
        Appearance6.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance6.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.HeaderAppearance = Appearance6
        Me.UGroupBox1.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UGroupBox1.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UGroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.UGroupBox1.Name = "UGroupBox1"
        Me.UGroupBox1.Size = New System.Drawing.Size(628, 341)
        Me.UGroupBox1.TabIndex = 0
        Me.UGroupBox1.Text = "انتخاب  ملك و فروشنده"
        Me.UGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'txtForoshandeFax
        '
        Me.txtForoshandeFax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshandeFax.Location = New System.Drawing.Point(13, 133)
        Me.txtForoshandeFax.Name = "txtForoshandeFax"
        Me.txtForoshandeFax.ReadOnly = True
        Me.txtForoshandeFax.Size = New System.Drawing.Size(114, 21)
        Me.txtForoshandeFax.TabIndex = 7
        Me.txtForoshandeFax.TabStop = False
        Me.txtForoshandeFax.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(128, 133)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 21)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "فاكس"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtForoshandeMobil
        '
        Me.txtForoshandeMobil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshandeMobil.Location = New System.Drawing.Point(181, 133)
        Me.txtForoshandeMobil.Name = "txtForoshandeMobil"
        Me.txtForoshandeMobil.ReadOnly = True
        Me.txtForoshandeMobil.Size = New System.Drawing.Size(114, 21)
        Me.txtForoshandeMobil.TabIndex = 6
        Me.txtForoshandeMobil.TabStop = False
        Me.txtForoshandeMobil.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(297, 133)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 21)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "موبايل"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAddressMelk
        '
        Me.txtAddressMelk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddressMelk.Location = New System.Drawing.Point(13, 55)
        Me.txtAddressMelk.Name = "txtAddressMelk"
        Me.txtAddressMelk.ReadOnly = True
        Me.txtAddressMelk.Size = New System.Drawing.Size(514, 21)
        Me.txtAddressMelk.TabIndex = 2
        Me.txtAddressMelk.TabStop = False
        Me.txtAddressMelk.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Location = New System.Drawing.Point(528, 55)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 21)
        Me.Label39.TabIndex = 9
        Me.Label39.Text = "آدرس ملك"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIdForosh
        '
        Me.txtIdForosh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIdForosh.Location = New System.Drawing.Point(413, 30)
        Me.txtIdForosh.Name = "txtIdForosh"
        Me.txtIdForosh.ReadOnly = True
        Me.txtIdForosh.Size = New System.Drawing.Size(114, 21)
        Me.txtIdForosh.TabIndex = 0
        Me.txtIdForosh.TabStop = False
        Me.txtIdForosh.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(528, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 23)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "كد تقاضاي فروش"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtForoshandePhone
        '
        Me.TxtForoshandePhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtForoshandePhone.Location = New System.Drawing.Point(349, 133)
        Me.TxtForoshandePhone.Name = "TxtForoshandePhone"
        Me.TxtForoshandePhone.ReadOnly = True
        Me.TxtForoshandePhone.Size = New System.Drawing.Size(178, 21)
        Me.TxtForoshandePhone.TabIndex = 5
        Me.TxtForoshandePhone.TabStop = False
        Me.TxtForoshandePhone.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'TxtAddressForoshande
        '
        Me.TxtAddressForoshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAddressForoshande.Location = New System.Drawing.Point(13, 107)
        Me.TxtAddressForoshande.Name = "TxtAddressForoshande"
        Me.TxtAddressForoshande.ReadOnly = True
        Me.TxtAddressForoshande.Size = New System.Drawing.Size(514, 21)
        Me.TxtAddressForoshande.TabIndex = 4
        Me.TxtAddressForoshande.TabStop = False
        Me.TxtAddressForoshande.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(528, 133)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 21)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "تلفن"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Location = New System.Drawing.Point(528, 107)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(88, 21)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "آدرس مالك"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnIdForosh
        '
        Me.BtnIdForosh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnIdForosh.BackColor = System.Drawing.Color.Transparent
        Me.BtnIdForosh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnIdForosh.Location = New System.Drawing.Point(390, 29)
        Me.BtnIdForosh.Name = "BtnIdForosh"
        Me.BtnIdForosh.Size = New System.Drawing.Size(20, 23)
        Me.BtnIdForosh.TabIndex = 1
        Me.BtnIdForosh.Text = "..."
        Me.BtnIdForosh.UseVisualStyleBackColor = False
        '
        'txtForoshande
        '
        Me.txtForoshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForoshande.Location = New System.Drawing.Point(330, 81)
        Me.txtForoshande.Name = "txtForoshande"
        Me.txtForoshande.ReadOnly = True
        Me.txtForoshande.Size = New System.Drawing.Size(197, 21)
        Me.txtForoshande.TabIndex = 3
        Me.txtForoshande.TabStop = False
        Me.txtForoshande.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Location = New System.Drawing.Point(528, 81)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 22)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "نام مالك"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.BorderColor2 = System.Drawing.Color.Silver
        Appearance7.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox2.Appearance = Appearance7
        Me.UltraGroupBox2.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance8.BackColor = System.Drawing.Color.AliceBlue
        Appearance8.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance8.BorderColor = System.Drawing.Color.DarkGray
        Appearance8.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance8.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance8
        Me.UltraGroupBox2.Controls.Add(Me.txtKharidarFax)
        Me.UltraGroupBox2.Controls.Add(Me.Label3)
        Me.UltraGroupBox2.Controls.Add(Me.txtKharidarMobil)
        Me.UltraGroupBox2.Controls.Add(Me.Label4)
        Me.UltraGroupBox2.Controls.Add(Me.TxtKharidarPhone)
        Me.UltraGroupBox2.Controls.Add(Me.TxtAddressKharidar)
        Me.UltraGroupBox2.Controls.Add(Me.Label5)
        Me.UltraGroupBox2.Controls.Add(Me.Label6)
        Me.UltraGroupBox2.Controls.Add(Me.BtnKharidar)
        Me.UltraGroupBox2.Controls.Add(Me.txtKharidar)
        Me.UltraGroupBox2.Controls.Add(Me.Label7)
        Appearance9.BackColor = System.Drawing.Color.AliceBlue
        Appearance9.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance9.BorderColor = System.Drawing.Color.DarkGray
        Appearance9.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance9.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance9
        Me.UltraGroupBox2.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBox2.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(5, 5)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(628, 341)
        Me.UltraGroupBox2.TabIndex = 1
        Me.UltraGroupBox2.Text = "انتخاب خريدار"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox2.Visible = False
        '
        'txtKharidarFax
        '
        Me.txtKharidarFax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKharidarFax.Location = New System.Drawing.Point(13, 82)
        Me.txtKharidarFax.Name = "txtKharidarFax"
        Me.txtKharidarFax.ReadOnly = True
        Me.txtKharidarFax.Size = New System.Drawing.Size(114, 21)
        Me.txtKharidarFax.TabIndex = 5
        Me.txtKharidarFax.TabStop = False
        Me.txtKharidarFax.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(128, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 21)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "فاكس"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKharidarMobil
        '
        Me.txtKharidarMobil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKharidarMobil.Location = New System.Drawing.Point(181, 82)
        Me.txtKharidarMobil.Name = "txtKharidarMobil"
        Me.txtKharidarMobil.ReadOnly = True
        Me.txtKharidarMobil.Size = New System.Drawing.Size(114, 21)
        Me.txtKharidarMobil.TabIndex = 4
        Me.txtKharidarMobil.TabStop = False
        Me.txtKharidarMobil.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(297, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 21)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "موبايل"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtKharidarPhone
        '
        Me.TxtKharidarPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtKharidarPhone.Location = New System.Drawing.Point(348, 82)
        Me.TxtKharidarPhone.Name = "TxtKharidarPhone"
        Me.TxtKharidarPhone.ReadOnly = True
        Me.TxtKharidarPhone.Size = New System.Drawing.Size(197, 21)
        Me.TxtKharidarPhone.TabIndex = 3
        Me.TxtKharidarPhone.TabStop = False
        Me.TxtKharidarPhone.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'TxtAddressKharidar
        '
        Me.TxtAddressKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAddressKharidar.Location = New System.Drawing.Point(13, 56)
        Me.TxtAddressKharidar.Name = "TxtAddressKharidar"
        Me.TxtAddressKharidar.ReadOnly = True
        Me.TxtAddressKharidar.Size = New System.Drawing.Size(532, 21)
        Me.TxtAddressKharidar.TabIndex = 2
        Me.TxtAddressKharidar.TabStop = False
        Me.TxtAddressKharidar.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(546, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 21)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "تلفن"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(546, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 21)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "آدرس خريدار"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnKharidar
        '
        Me.BtnKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnKharidar.BackColor = System.Drawing.Color.Transparent
        Me.BtnKharidar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnKharidar.Location = New System.Drawing.Point(327, 30)
        Me.BtnKharidar.Name = "BtnKharidar"
        Me.BtnKharidar.Size = New System.Drawing.Size(20, 23)
        Me.BtnKharidar.TabIndex = 1
        Me.BtnKharidar.Text = "..."
        Me.BtnKharidar.UseVisualStyleBackColor = False
        '
        'txtKharidar
        '
        Me.txtKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKharidar.Location = New System.Drawing.Point(348, 31)
        Me.txtKharidar.Name = "txtKharidar"
        Me.txtKharidar.ReadOnly = True
        Me.txtKharidar.Size = New System.Drawing.Size(197, 21)
        Me.txtKharidar.TabIndex = 0
        Me.txtKharidar.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(546, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 22)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "نام خريدار"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox7
        '
        Me.UltraGroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.Color.AliceBlue
        Appearance10.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.BorderColor2 = System.Drawing.Color.Silver
        Appearance10.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox7.Appearance = Appearance10
        Me.UltraGroupBox7.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance11.BackColor = System.Drawing.Color.AliceBlue
        Appearance11.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance11.BorderColor = System.Drawing.Color.DarkGray
        Appearance11.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance11.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox7.ContentAreaAppearance = Appearance11
        Me.UltraGroupBox7.Controls.Add(Me.TxtDesAll)
        Appearance12.BackColor = System.Drawing.Color.AliceBlue
        Appearance12.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance12.BorderColor = System.Drawing.Color.DarkGray
        Appearance12.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance12.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox7.HeaderAppearance = Appearance12
        Me.UltraGroupBox7.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBox7.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBox7.Location = New System.Drawing.Point(6, 5)
        Me.UltraGroupBox7.Name = "UltraGroupBox7"
        Me.UltraGroupBox7.Size = New System.Drawing.Size(628, 341)
        Me.UltraGroupBox7.TabIndex = 5
        Me.UltraGroupBox7.Text = "تائيد نهايي با جزئيات "
        Me.UltraGroupBox7.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox7.Visible = False
        '
        'TxtDesAll
        '
        Me.TxtDesAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtDesAll.Location = New System.Drawing.Point(3, 26)
        Me.TxtDesAll.MaxLength = 500
        Me.TxtDesAll.Multiline = True
        Me.TxtDesAll.Name = "TxtDesAll"
        Me.TxtDesAll.ReadOnly = True
        Me.TxtDesAll.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtDesAll.Size = New System.Drawing.Size(622, 312)
        Me.TxtDesAll.TabIndex = 6
        Me.TxtDesAll.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'UltraGroupBoxKarshenas
        '
        Me.UltraGroupBoxKarshenas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Appearance13.BorderColor2 = System.Drawing.Color.Silver
        Appearance13.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBoxKarshenas.Appearance = Appearance13
        Me.UltraGroupBoxKarshenas.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance14.BackColor = System.Drawing.Color.AliceBlue
        Appearance14.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance14.BorderColor = System.Drawing.Color.DarkGray
        Appearance14.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance14.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBoxKarshenas.ContentAreaAppearance = Appearance14
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.UcKarshenasCalc2)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.UcKarshenasCalc4)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.BtnKarshenas)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.txtKarshenas)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.Label16)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.UltraGroupBox10)
        Me.UltraGroupBoxKarshenas.Controls.Add(Me.UcKarshenasCalc3)
        Appearance15.BackColor = System.Drawing.Color.AliceBlue
        Appearance15.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance15.BorderColor = System.Drawing.Color.DarkGray
        Appearance15.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance15.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBoxKarshenas.HeaderAppearance = Appearance15
        Me.UltraGroupBoxKarshenas.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBoxKarshenas.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBoxKarshenas.Location = New System.Drawing.Point(5, 5)
        Me.UltraGroupBoxKarshenas.Name = "UltraGroupBoxKarshenas"
        Me.UltraGroupBoxKarshenas.Size = New System.Drawing.Size(628, 341)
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
        Me.BtnKarshenas.Location = New System.Drawing.Point(325, 28)
        Me.BtnKarshenas.Name = "BtnKarshenas"
        Me.BtnKarshenas.Size = New System.Drawing.Size(20, 23)
        Me.BtnKarshenas.TabIndex = 2
        Me.BtnKarshenas.Text = "..."
        Me.BtnKarshenas.UseVisualStyleBackColor = False
        '
        'txtKarshenas
        '
        Me.txtKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKarshenas.Location = New System.Drawing.Point(347, 30)
        Me.txtKarshenas.Name = "txtKarshenas"
        Me.txtKarshenas.ReadOnly = True
        Me.txtKarshenas.Size = New System.Drawing.Size(197, 21)
        Me.txtKarshenas.TabIndex = 1
        Me.txtKarshenas.TabStop = False
        Me.txtKarshenas.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(545, 30)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 22)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "نام كارشناس"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox10
        '
        Me.UltraGroupBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Appearance16.BackColor2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox10.Appearance = Appearance16
        Me.UltraGroupBox10.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Appearance17.BackColor2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox10.ContentAreaAppearance = Appearance17
        Me.UltraGroupBox10.Controls.Add(Me.CheckKarshenasSabet)
        Me.UltraGroupBox10.Controls.Add(Me.CheckKarshenasNerkh)
        Me.UltraGroupBox10.Controls.Add(Me.UltraMskPriceKolKarshenas)
        Me.UltraGroupBox10.Controls.Add(Me.UltraMskPriceNerkhKarshenas)
        Me.UltraGroupBox10.Controls.Add(Me.Label18)
        Me.UltraGroupBox10.Controls.Add(Me.Label19)
        Me.UltraGroupBox10.Controls.Add(Me.txtNerkhKarshenas)
        Me.UltraGroupBox10.Controls.Add(Me.BtnNerkhkarshenas)
        Me.UltraGroupBox10.Controls.Add(Me.UltraMskSabetKarshenas)
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Appearance18.BackColor2 = System.Drawing.Color.Transparent
        Appearance18.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance18.BackColorDisabled2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox10.HeaderAppearance = Appearance18
        Me.UltraGroupBox10.Location = New System.Drawing.Point(315, 55)
        Me.UltraGroupBox10.Name = "UltraGroupBox10"
        Me.UltraGroupBox10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraGroupBox10.Size = New System.Drawing.Size(301, 124)
        Me.UltraGroupBox10.TabIndex = 3
        '
        'CheckKarshenasSabet
        '
        Me.CheckKarshenasSabet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckKarshenasSabet.AutoSize = True
        Me.CheckKarshenasSabet.BackColor = System.Drawing.Color.Transparent
        Me.CheckKarshenasSabet.Location = New System.Drawing.Point(193, 56)
        Me.CheckKarshenasSabet.Name = "CheckKarshenasSabet"
        Me.CheckKarshenasSabet.Size = New System.Drawing.Size(92, 17)
        Me.CheckKarshenasSabet.TabIndex = 5
        Me.CheckKarshenasSabet.Text = "كميسيون ثابت"
        Me.CheckKarshenasSabet.UseVisualStyleBackColor = False
        '
        'CheckKarshenasNerkh
        '
        Me.CheckKarshenasNerkh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckKarshenasNerkh.AutoSize = True
        Me.CheckKarshenasNerkh.BackColor = System.Drawing.Color.Transparent
        Me.CheckKarshenasNerkh.Location = New System.Drawing.Point(198, 10)
        Me.CheckKarshenasNerkh.Name = "CheckKarshenasNerkh"
        Me.CheckKarshenasNerkh.Size = New System.Drawing.Size(88, 17)
        Me.CheckKarshenasNerkh.TabIndex = 0
        Me.CheckKarshenasNerkh.Text = "نرخ كميسيون"
        Me.CheckKarshenasNerkh.UseVisualStyleBackColor = False
        '
        'UltraMskPriceKolKarshenas
        '
        Me.UltraMskPriceKolKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance19.TextHAlignAsString = "Right"
        Me.UltraMskPriceKolKarshenas.Appearance = Appearance19
        Me.UltraMskPriceKolKarshenas.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceKolKarshenas.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKolKarshenas.Location = New System.Drawing.Point(53, 89)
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
        Appearance20.TextHAlignAsString = "Right"
        Me.UltraMskPriceNerkhKarshenas.Appearance = Appearance20
        Me.UltraMskPriceNerkhKarshenas.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceNerkhKarshenas.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceNerkhKarshenas.Location = New System.Drawing.Point(53, 30)
        Me.UltraMskPriceNerkhKarshenas.Name = "UltraMskPriceNerkhKarshenas"
        Me.UltraMskPriceNerkhKarshenas.NullText = ""
        Me.UltraMskPriceNerkhKarshenas.ReadOnly = True
        Me.UltraMskPriceNerkhKarshenas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceNerkhKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceNerkhKarshenas.TabIndex = 4
        Me.UltraMskPriceNerkhKarshenas.TabStop = False
        Me.UltraMskPriceNerkhKarshenas.Text = "0"
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Location = New System.Drawing.Point(168, 89)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(124, 21)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "كل كميسيون كارشناس"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Location = New System.Drawing.Point(168, 30)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(114, 21)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "مبلغ نرخ كميسيون"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNerkhKarshenas
        '
        Me.txtNerkhKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNerkhKarshenas.Enabled = False
        Me.txtNerkhKarshenas.Location = New System.Drawing.Point(53, 8)
        Me.txtNerkhKarshenas.Name = "txtNerkhKarshenas"
        Me.txtNerkhKarshenas.ReadOnly = True
        Me.txtNerkhKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.txtNerkhKarshenas.TabIndex = 1
        Me.txtNerkhKarshenas.TabStop = False
        Me.txtNerkhKarshenas.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'BtnNerkhkarshenas
        '
        Me.BtnNerkhkarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNerkhkarshenas.BackColor = System.Drawing.Color.Transparent
        Me.BtnNerkhkarshenas.Enabled = False
        Me.BtnNerkhkarshenas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnNerkhkarshenas.Location = New System.Drawing.Point(31, 7)
        Me.BtnNerkhkarshenas.Name = "BtnNerkhkarshenas"
        Me.BtnNerkhkarshenas.Size = New System.Drawing.Size(20, 23)
        Me.BtnNerkhkarshenas.TabIndex = 2
        Me.BtnNerkhkarshenas.Text = "..."
        Me.BtnNerkhkarshenas.UseVisualStyleBackColor = False
        '
        'UltraMskSabetKarshenas
        '
        Me.UltraMskSabetKarshenas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.TextHAlignAsString = "Right"
        Me.UltraMskSabetKarshenas.Appearance = Appearance21
        Me.UltraMskSabetKarshenas.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskSabetKarshenas.Enabled = False
        Me.UltraMskSabetKarshenas.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskSabetKarshenas.Location = New System.Drawing.Point(53, 53)
        Me.UltraMskSabetKarshenas.Name = "UltraMskSabetKarshenas"
        Me.UltraMskSabetKarshenas.NullText = ""
        Me.UltraMskSabetKarshenas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskSabetKarshenas.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskSabetKarshenas.TabIndex = 6
        Me.UltraMskSabetKarshenas.Text = "0"
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.BorderColor2 = System.Drawing.Color.Silver
        Appearance22.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox4.Appearance = Appearance22
        Me.UltraGroupBox4.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance23.BackColor = System.Drawing.Color.AliceBlue
        Appearance23.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance23.BorderColor = System.Drawing.Color.DarkGray
        Appearance23.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance23.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance23
        Me.UltraGroupBox4.Controls.Add(Me.UltraGroupBox6)
        Me.UltraGroupBox4.Controls.Add(Me.UltraGroupBox5)
        Appearance24.BackColor = System.Drawing.Color.AliceBlue
        Appearance24.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance24.BorderColor = System.Drawing.Color.DarkGray
        Appearance24.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance24.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.HeaderAppearance = Appearance24
        Me.UltraGroupBox4.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBox4.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBox4.Location = New System.Drawing.Point(5, 5)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(628, 341)
        Me.UltraGroupBox4.TabIndex = 3
        Me.UltraGroupBox4.Text = "كميسيون"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox4.Visible = False
        '
        'UltraGroupBox6
        '
        Me.UltraGroupBox6.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Me.UltraGroupBox6.Controls.Add(Me.Label13)
        Me.UltraGroupBox6.Controls.Add(Me.Label15)
        Me.UltraGroupBox6.Controls.Add(Me.CheckKharidarSabet)
        Me.UltraGroupBox6.Controls.Add(Me.CheckKharidarNerkh)
        Me.UltraGroupBox6.Controls.Add(Me.UltraMskPriceKolKharidar)
        Me.UltraGroupBox6.Controls.Add(Me.UltraMskPriceNerkhKharidar)
        Me.UltraGroupBox6.Controls.Add(Me.txtNerkhKharidar)
        Me.UltraGroupBox6.Controls.Add(Me.BtnNerkhKharidar)
        Me.UltraGroupBox6.Controls.Add(Me.UltraMskSabetKharidar)
        Me.UltraGroupBox6.Location = New System.Drawing.Point(14, 25)
        Me.UltraGroupBox6.Name = "UltraGroupBox6"
        Me.UltraGroupBox6.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraGroupBox6.Size = New System.Drawing.Size(293, 309)
        Me.UltraGroupBox6.TabIndex = 1
        Me.UltraGroupBox6.Text = "خريدار"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(165, 106)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 21)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "كل كميسيون خريدار"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(165, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(114, 21)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "مبلغ نرخ كميسيون"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckKharidarSabet
        '
        Me.CheckKharidarSabet.AutoSize = True
        Me.CheckKharidarSabet.BackColor = System.Drawing.Color.Transparent
        Me.CheckKharidarSabet.Location = New System.Drawing.Point(185, 66)
        Me.CheckKharidarSabet.Name = "CheckKharidarSabet"
        Me.CheckKharidarSabet.Size = New System.Drawing.Size(92, 17)
        Me.CheckKharidarSabet.TabIndex = 14
        Me.CheckKharidarSabet.Text = "كميسيون ثابت"
        Me.CheckKharidarSabet.UseVisualStyleBackColor = False
        '
        'CheckKharidarNerkh
        '
        Me.CheckKharidarNerkh.AutoSize = True
        Me.CheckKharidarNerkh.Location = New System.Drawing.Point(189, 22)
        Me.CheckKharidarNerkh.Name = "CheckKharidarNerkh"
        Me.CheckKharidarNerkh.Size = New System.Drawing.Size(88, 17)
        Me.CheckKharidarNerkh.TabIndex = 9
        Me.CheckKharidarNerkh.Text = "نرخ كميسيون"
        Me.CheckKharidarNerkh.UseVisualStyleBackColor = True
        '
        'UltraMskPriceKolKharidar
        '
        Me.UltraMskPriceKolKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.TextHAlignAsString = "Right"
        Me.UltraMskPriceKolKharidar.Appearance = Appearance25
        Me.UltraMskPriceKolKharidar.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceKolKharidar.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKolKharidar.Location = New System.Drawing.Point(50, 105)
        Me.UltraMskPriceKolKharidar.Name = "UltraMskPriceKolKharidar"
        Me.UltraMskPriceKolKharidar.NullText = ""
        Me.UltraMskPriceKolKharidar.ReadOnly = True
        Me.UltraMskPriceKolKharidar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKolKharidar.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceKolKharidar.TabIndex = 17
        Me.UltraMskPriceKolKharidar.TabStop = False
        Me.UltraMskPriceKolKharidar.Text = "0"
        '
        'UltraMskPriceNerkhKharidar
        '
        Me.UltraMskPriceNerkhKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.TextHAlignAsString = "Right"
        Me.UltraMskPriceNerkhKharidar.Appearance = Appearance26
        Me.UltraMskPriceNerkhKharidar.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceNerkhKharidar.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceNerkhKharidar.Location = New System.Drawing.Point(50, 41)
        Me.UltraMskPriceNerkhKharidar.Name = "UltraMskPriceNerkhKharidar"
        Me.UltraMskPriceNerkhKharidar.NullText = ""
        Me.UltraMskPriceNerkhKharidar.ReadOnly = True
        Me.UltraMskPriceNerkhKharidar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceNerkhKharidar.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceNerkhKharidar.TabIndex = 13
        Me.UltraMskPriceNerkhKharidar.TabStop = False
        Me.UltraMskPriceNerkhKharidar.Text = "0"
        '
        'txtNerkhKharidar
        '
        Me.txtNerkhKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNerkhKharidar.Enabled = False
        Me.txtNerkhKharidar.Location = New System.Drawing.Point(50, 19)
        Me.txtNerkhKharidar.Name = "txtNerkhKharidar"
        Me.txtNerkhKharidar.ReadOnly = True
        Me.txtNerkhKharidar.Size = New System.Drawing.Size(114, 21)
        Me.txtNerkhKharidar.TabIndex = 10
        Me.txtNerkhKharidar.TabStop = False
        Me.txtNerkhKharidar.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'BtnNerkhKharidar
        '
        Me.BtnNerkhKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNerkhKharidar.BackColor = System.Drawing.Color.Transparent
        Me.BtnNerkhKharidar.Enabled = False
        Me.BtnNerkhKharidar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnNerkhKharidar.Location = New System.Drawing.Point(27, 18)
        Me.BtnNerkhKharidar.Name = "BtnNerkhKharidar"
        Me.BtnNerkhKharidar.Size = New System.Drawing.Size(20, 23)
        Me.BtnNerkhKharidar.TabIndex = 11
        Me.BtnNerkhKharidar.Text = "..."
        Me.BtnNerkhKharidar.UseVisualStyleBackColor = False
        '
        'UltraMskSabetKharidar
        '
        Me.UltraMskSabetKharidar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.TextHAlignAsString = "Right"
        Me.UltraMskSabetKharidar.Appearance = Appearance27
        Me.UltraMskSabetKharidar.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskSabetKharidar.Enabled = False
        Me.UltraMskSabetKharidar.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskSabetKharidar.Location = New System.Drawing.Point(50, 64)
        Me.UltraMskSabetKharidar.Name = "UltraMskSabetKharidar"
        Me.UltraMskSabetKharidar.NullText = ""
        Me.UltraMskSabetKharidar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskSabetKharidar.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskSabetKharidar.TabIndex = 15
        Me.UltraMskSabetKharidar.Text = "0"
        '
        'UltraGroupBox5
        '
        Me.UltraGroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox5.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance28.BackColor = System.Drawing.Color.Transparent
        Appearance28.BackColor2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox5.ContentAreaAppearance = Appearance28
        Me.UltraGroupBox5.Controls.Add(Me.CheckForoshandeSabet)
        Me.UltraGroupBox5.Controls.Add(Me.CheckForoshandeNerkh)
        Me.UltraGroupBox5.Controls.Add(Me.UltraMskPriceKolForoshande)
        Me.UltraGroupBox5.Controls.Add(Me.UltraMskPriceNerkhForoshande)
        Me.UltraGroupBox5.Controls.Add(Me.Label33)
        Me.UltraGroupBox5.Controls.Add(Me.Label37)
        Me.UltraGroupBox5.Controls.Add(Me.txtNerkhForoshande)
        Me.UltraGroupBox5.Controls.Add(Me.BtnNerkhForoshande)
        Me.UltraGroupBox5.Controls.Add(Me.UltraMskSabetForooshande)
        Appearance29.BackColor = System.Drawing.Color.Transparent
        Appearance29.BackColor2 = System.Drawing.Color.Transparent
        Appearance29.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance29.BackColorDisabled2 = System.Drawing.Color.Transparent
        Me.UltraGroupBox5.HeaderAppearance = Appearance29
        Me.UltraGroupBox5.Location = New System.Drawing.Point(321, 25)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UltraGroupBox5.Size = New System.Drawing.Size(295, 309)
        Me.UltraGroupBox5.TabIndex = 0
        Me.UltraGroupBox5.Text = "فروشنده"
        '
        'CheckForoshandeSabet
        '
        Me.CheckForoshandeSabet.AutoSize = True
        Me.CheckForoshandeSabet.BackColor = System.Drawing.Color.Transparent
        Me.CheckForoshandeSabet.Location = New System.Drawing.Point(193, 66)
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
        Me.CheckForoshandeNerkh.Location = New System.Drawing.Point(198, 20)
        Me.CheckForoshandeNerkh.Name = "CheckForoshandeNerkh"
        Me.CheckForoshandeNerkh.Size = New System.Drawing.Size(88, 17)
        Me.CheckForoshandeNerkh.TabIndex = 0
        Me.CheckForoshandeNerkh.Text = "نرخ كميسيون"
        Me.CheckForoshandeNerkh.UseVisualStyleBackColor = False
        '
        'UltraMskPriceKolForoshande
        '
        Me.UltraMskPriceKolForoshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance30.TextHAlignAsString = "Right"
        Me.UltraMskPriceKolForoshande.Appearance = Appearance30
        Me.UltraMskPriceKolForoshande.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceKolForoshande.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKolForoshande.Location = New System.Drawing.Point(53, 107)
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
        Appearance31.TextHAlignAsString = "Right"
        Me.UltraMskPriceNerkhForoshande.Appearance = Appearance31
        Me.UltraMskPriceNerkhForoshande.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceNerkhForoshande.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceNerkhForoshande.Location = New System.Drawing.Point(53, 40)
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
        Me.Label33.Location = New System.Drawing.Point(168, 107)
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
        Me.Label37.Location = New System.Drawing.Point(168, 40)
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
        Me.txtNerkhForoshande.Location = New System.Drawing.Point(53, 18)
        Me.txtNerkhForoshande.Name = "txtNerkhForoshande"
        Me.txtNerkhForoshande.ReadOnly = True
        Me.txtNerkhForoshande.Size = New System.Drawing.Size(114, 21)
        Me.txtNerkhForoshande.TabIndex = 1
        Me.txtNerkhForoshande.TabStop = False
        Me.txtNerkhForoshande.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'BtnNerkhForoshande
        '
        Me.BtnNerkhForoshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNerkhForoshande.BackColor = System.Drawing.Color.Transparent
        Me.BtnNerkhForoshande.Enabled = False
        Me.BtnNerkhForoshande.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnNerkhForoshande.Location = New System.Drawing.Point(32, 17)
        Me.BtnNerkhForoshande.Name = "BtnNerkhForoshande"
        Me.BtnNerkhForoshande.Size = New System.Drawing.Size(20, 23)
        Me.BtnNerkhForoshande.TabIndex = 2
        Me.BtnNerkhForoshande.Text = "..."
        Me.BtnNerkhForoshande.UseVisualStyleBackColor = False
        '
        'UltraMskSabetForooshande
        '
        Me.UltraMskSabetForooshande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance32.TextHAlignAsString = "Right"
        Me.UltraMskSabetForooshande.Appearance = Appearance32
        Me.UltraMskSabetForooshande.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskSabetForooshande.Enabled = False
        Me.UltraMskSabetForooshande.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskSabetForooshande.Location = New System.Drawing.Point(53, 63)
        Me.UltraMskSabetForooshande.Name = "UltraMskSabetForooshande"
        Me.UltraMskSabetForooshande.NullText = ""
        Me.UltraMskSabetForooshande.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskSabetForooshande.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskSabetForooshande.TabIndex = 6
        Me.UltraMskSabetForooshande.Text = "0"
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.BorderColor2 = System.Drawing.Color.Silver
        Appearance33.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox3.Appearance = Appearance33
        Me.UltraGroupBox3.CaptionAlignment = CType(2, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Appearance34.BackColor = System.Drawing.Color.AliceBlue
        Appearance34.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance34.BorderColor = System.Drawing.Color.DarkGray
        Appearance34.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance34.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance34
        Me.UltraGroupBox3.Controls.Add(Me.TxtIdRahgiri)
        Me.UltraGroupBox3.Controls.Add(Me.Label10)
        Me.UltraGroupBox3.Controls.Add(Me.txtDesc)
        Me.UltraGroupBox3.Controls.Add(Me.Label38)
        Me.UltraGroupBox3.Controls.Add(Me.TxtShomare)
        Me.UltraGroupBox3.Controls.Add(Me.Label1)
        Me.UltraGroupBox3.Controls.Add(Me.UltraMskPriceVam)
        Me.UltraGroupBox3.Controls.Add(Me.Label36)
        Me.UltraGroupBox3.Controls.Add(Me.UltraMskPriceKol)
        Me.UltraGroupBox3.Controls.Add(Me.Label32)
        Me.UltraGroupBox3.Controls.Add(Me.txtDate)
        Me.UltraGroupBox3.Controls.Add(Me.Label2)
        Me.UltraGroupBox3.Controls.Add(Me.Label11)
        Me.UltraGroupBox3.Controls.Add(Me.Label12)
        Appearance35.BackColor = System.Drawing.Color.AliceBlue
        Appearance35.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance35.BorderColor = System.Drawing.Color.DarkGray
        Appearance35.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance35.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox3.HeaderAppearance = Appearance35
        Me.UltraGroupBox3.HeaderBorderStyle = CType(10, Infragistics.Win.UIElementBorderStyle)
        Me.UltraGroupBox3.HeaderPosition = CType(3, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(5, 5)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(628, 341)
        Me.UltraGroupBox3.TabIndex = 2
        Me.UltraGroupBox3.Text = "شرايط قرارداد"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox3.Visible = False
        '
        'TxtIdRahgiri
        '
        Me.TxtIdRahgiri.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtIdRahgiri.Location = New System.Drawing.Point(13, 32)
        Me.TxtIdRahgiri.Name = "TxtIdRahgiri"
        Me.TxtIdRahgiri.Size = New System.Drawing.Size(160, 21)
        Me.TxtIdRahgiri.TabIndex = 2
        Me.TxtIdRahgiri.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(174, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 22)
        Me.Label10.TabIndex = 117
        Me.Label10.Text = "كد رهگيري"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc.Location = New System.Drawing.Point(13, 91)
        Me.txtDesc.MaxLength = 500
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDesc.Size = New System.Drawing.Size(532, 242)
        Me.txtDesc.TabIndex = 5
        Me.txtDesc.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Location = New System.Drawing.Point(546, 92)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(70, 241)
        Me.Label38.TabIndex = 115
        Me.Label38.Text = "توضيحات"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TxtShomare
        '
        Me.TxtShomare.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtShomare.Location = New System.Drawing.Point(244, 32)
        Me.TxtShomare.Name = "TxtShomare"
        Me.TxtShomare.Size = New System.Drawing.Size(150, 21)
        Me.TxtShomare.TabIndex = 1
        Me.TxtShomare.TxtCollationType = WinCreatorComponent.Settings.RplaceCharMode.Common
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(395, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 22)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "شماره قرارداد"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceVam
        '
        Me.UltraMskPriceVam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance36.TextHAlignAsString = "Right"
        Me.UltraMskPriceVam.Appearance = Appearance36
        Me.UltraMskPriceVam.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceVam.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceVam.Location = New System.Drawing.Point(52, 60)
        Me.UltraMskPriceVam.Name = "UltraMskPriceVam"
        Me.UltraMskPriceVam.NullText = ""
        Me.UltraMskPriceVam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceVam.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceVam.TabIndex = 4
        Me.UltraMskPriceVam.Text = "0"
        '
        'Label36
        '
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.Location = New System.Drawing.Point(13, 60)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(35, 21)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "ريال"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceKol
        '
        Me.UltraMskPriceKol.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance37.TextHAlignAsString = "Right"
        Me.UltraMskPriceKol.Appearance = Appearance37
        Me.UltraMskPriceKol.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMskPriceKol.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKol.Location = New System.Drawing.Point(425, 60)
        Me.UltraMskPriceKol.Name = "UltraMskPriceKol"
        Me.UltraMskPriceKol.NullText = ""
        Me.UltraMskPriceKol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKol.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceKol.TabIndex = 3
        Me.UltraMskPriceKol.Text = "0"
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Location = New System.Drawing.Point(395, 60)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(27, 21)
        Me.Label32.TabIndex = 13
        Me.Label32.Text = "ريال"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDate
        '
        Me.txtDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.Location = New System.Drawing.Point(480, 32)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(65, 21)
        Me.txtDate.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(173, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 21)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "مبلغ وام"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(546, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 21)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "مبلغ قرارداد"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(546, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 22)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "تاريخ قرارداد"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcKarshenasCalc2
        '
        Me.UcKarshenasCalc2.BackColor = System.Drawing.Color.Transparent
        Me.UcKarshenasCalc2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UcKarshenasCalc2.Location = New System.Drawing.Point(6, 28)
        Me.UcKarshenasCalc2.Name = "UcKarshenasCalc2"
        Me.UcKarshenasCalc2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UcKarshenasCalc2.Size = New System.Drawing.Size(303, 152)
        Me.UcKarshenasCalc2.TabIndex = 4
        '
        'UcKarshenasCalc4
        '
        Me.UcKarshenasCalc4.BackColor = System.Drawing.Color.Transparent
        Me.UcKarshenasCalc4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UcKarshenasCalc4.Location = New System.Drawing.Point(5, 181)
        Me.UcKarshenasCalc4.Name = "UcKarshenasCalc4"
        Me.UcKarshenasCalc4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UcKarshenasCalc4.Size = New System.Drawing.Size(303, 152)
        Me.UcKarshenasCalc4.TabIndex = 6
        '
        'UcKarshenasCalc3
        '
        Me.UcKarshenasCalc3.BackColor = System.Drawing.Color.Transparent
        Me.UcKarshenasCalc3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UcKarshenasCalc3.Location = New System.Drawing.Point(315, 181)
        Me.UcKarshenasCalc3.Name = "UcKarshenasCalc3"
        Me.UcKarshenasCalc3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UcKarshenasCalc3.Size = New System.Drawing.Size(303, 152)
        Me.UcKarshenasCalc3.TabIndex = 5
        '
        'FrmAddEditSabteForooshMelk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(642, 379)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddEditSabteForooshMelk"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " ثبت جديد فروش ملك"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UGroupBox1.ResumeLayout(False)
        Me.UGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox7.ResumeLayout(False)
        Me.UltraGroupBox7.PerformLayout()
        CType(Me.UltraGroupBoxKarshenas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBoxKarshenas.ResumeLayout(False)
        Me.UltraGroupBoxKarshenas.PerformLayout()
        CType(Me.UltraGroupBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox10.ResumeLayout(False)
        Me.UltraGroupBox10.PerformLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox6.ResumeLayout(False)
        Me.UltraGroupBox6.PerformLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        Me.UltraGroupBox5.PerformLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
