<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGozareshMandeSandoghDarRiz
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.RDPersonsSelect = New WinCreatorComponent.BravotroRadioButton
        Me.RDPersons = New WinCreatorComponent.BravotroRadioButton
        Me.txtPersons = New WinCreatorComponent.BravotroTextBox
        Me.BtnPersons = New System.Windows.Forms.Button
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.CHGroup = New WinCreatorComponent.BravotroCheckBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.BtnExit = New System.Windows.Forms.Button
        Me.BtnPreview = New System.Windows.Forms.Button
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.RdAllMah = New WinCreatorComponent.BravotroRadioButton
        Me.CmbSal = New WinCreatorComponent.BravotroComboBox
        Me.RdSal = New WinCreatorComponent.BravotroRadioButton
        Me.CmbMah2 = New WinCreatorComponent.BravotroComboBox
        Me.CmbMah1 = New WinCreatorComponent.BravotroComboBox
        Me.CmbMah = New WinCreatorComponent.BravotroComboBox
        Me.RdMah = New WinCreatorComponent.BravotroRadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.RdMahBetween = New WinCreatorComponent.BravotroRadioButton
        Me.txtDate2 = New WinCreatorComponent.BravotroMaskedTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDate1 = New WinCreatorComponent.BravotroMaskedTextBox
        Me.txtDate = New WinCreatorComponent.BravotroMaskedTextBox
        Me.RdDateBetween = New WinCreatorComponent.BravotroRadioButton
        Me.RDDate = New WinCreatorComponent.BravotroRadioButton
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Appearance1.BackColor = System.Drawing.Color.AliceBlue
        Appearance1.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.BorderColor2 = System.Drawing.Color.Silver
        Appearance1.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance1
        Appearance8.BackColor = System.Drawing.Color.AliceBlue
        Appearance8.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance8
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox3)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox4)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox2)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance10.BackColor = System.Drawing.Color.AliceBlue
        Appearance10.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance10
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(681, 251)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.Color.AliceBlue
        Appearance9.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.BorderColor2 = System.Drawing.Color.Silver
        Appearance9.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox3.Appearance = Appearance9
        Me.UltraGroupBox3.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Default
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance14.BackColor = System.Drawing.Color.AliceBlue
        Appearance14.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance14.BorderColor = System.Drawing.Color.DarkGray
        Appearance14.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance14.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance14
        Me.UltraGroupBox3.Controls.Add(Me.RDPersonsSelect)
        Me.UltraGroupBox3.Controls.Add(Me.RDPersons)
        Me.UltraGroupBox3.Controls.Add(Me.txtPersons)
        Me.UltraGroupBox3.Controls.Add(Me.BtnPersons)
        Appearance15.BackColor = System.Drawing.Color.AliceBlue
        Appearance15.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox3.HeaderAppearance = Appearance15
        Me.UltraGroupBox3.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox3.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox3.Location = New System.Drawing.Point(4, 7)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(293, 173)
        Me.UltraGroupBox3.TabIndex = 7
        Me.UltraGroupBox3.Text = "انتخاب صندوقداران"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'RDPersonsSelect
        '
        Me.RDPersonsSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RDPersonsSelect.AutoSize = True
        Me.RDPersonsSelect.BackColor = System.Drawing.Color.Transparent
        Me.RDPersonsSelect.Location = New System.Drawing.Point(121, 56)
        Me.RDPersonsSelect.Name = "RDPersonsSelect"
        Me.RDPersonsSelect.Size = New System.Drawing.Size(159, 17)
        Me.RDPersonsSelect.TabIndex = 5
        Me.RDPersonsSelect.Text = "نام صندوقداران مورد نظر شما"
        Me.RDPersonsSelect.UseVisualStyleBackColor = False
        '
        'RDPersons
        '
        Me.RDPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RDPersons.AutoSize = True
        Me.RDPersons.BackColor = System.Drawing.Color.Transparent
        Me.RDPersons.Checked = True
        Me.RDPersons.Location = New System.Drawing.Point(133, 33)
        Me.RDPersons.Name = "RDPersons"
        Me.RDPersons.Size = New System.Drawing.Size(147, 17)
        Me.RDPersons.TabIndex = 4
        Me.RDPersons.TabStop = True
        Me.RDPersons.Text = "تمامي حساب  صندوقداران"
        Me.RDPersons.UseVisualStyleBackColor = False
        '
        'txtPersons
        '
        Me.txtPersons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersons.Location = New System.Drawing.Point(38, 81)
        Me.txtPersons.Multiline = True
        Me.txtPersons.Name = "txtPersons"
        Me.txtPersons.ReadOnly = True
        Me.txtPersons.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPersons.Size = New System.Drawing.Size(242, 86)
        Me.txtPersons.TabIndex = 7
        '
        'BtnPersons
        '
        Me.BtnPersons.Enabled = False
        Me.BtnPersons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPersons.Location = New System.Drawing.Point(10, 79)
        Me.BtnPersons.Name = "BtnPersons"
        Me.BtnPersons.Size = New System.Drawing.Size(22, 21)
        Me.BtnPersons.TabIndex = 6
        Me.BtnPersons.Text = "..."
        Me.BtnPersons.UseVisualStyleBackColor = True
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Appearance12.BackColor2 = System.Drawing.Color.Transparent
        Appearance12.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance12.BackColorDisabled2 = System.Drawing.Color.Transparent
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Appearance12.BorderColor2 = System.Drawing.Color.Silver
        Appearance12.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox4.Appearance = Appearance12
        Me.UltraGroupBox4.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Default
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Appearance13.BackColor2 = System.Drawing.Color.Transparent
        Appearance13.BorderColor = System.Drawing.Color.DarkGray
        Appearance13.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance13.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance13
        Me.UltraGroupBox4.Controls.Add(Me.CHGroup)
        Me.UltraGroupBox4.Controls.Add(Me.ProgressBar1)
        Me.UltraGroupBox4.Controls.Add(Me.BtnExit)
        Me.UltraGroupBox4.Controls.Add(Me.BtnPreview)
        Appearance11.BorderColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox4.HeaderAppearance = Appearance11
        Me.UltraGroupBox4.Location = New System.Drawing.Point(4, 184)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(671, 61)
        Me.UltraGroupBox4.TabIndex = 6
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CHGroup
        '
        Me.CHGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHGroup.AutoSize = True
        Me.CHGroup.BackColor = System.Drawing.Color.Transparent
        Me.CHGroup.Checked = True
        Me.CHGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHGroup.Location = New System.Drawing.Point(504, 8)
        Me.CHGroup.Name = "CHGroup"
        Me.CHGroup.Size = New System.Drawing.Size(157, 17)
        Me.CHGroup.TabIndex = 6
        Me.CHGroup.Text = "گروه بندي در صفحات جداگانه"
        Me.CHGroup.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(7, 33)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(491, 19)
        Me.ProgressBar1.TabIndex = 5
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnExit.Location = New System.Drawing.Point(506, 32)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(75, 23)
        Me.BtnExit.TabIndex = 4
        Me.BtnExit.Text = "انصراف"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'BtnPreview
        '
        Me.BtnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPreview.Location = New System.Drawing.Point(587, 32)
        Me.BtnPreview.Name = "BtnPreview"
        Me.BtnPreview.Size = New System.Drawing.Size(75, 23)
        Me.BtnPreview.TabIndex = 3
        Me.BtnPreview.Text = "پيش نمايش چاپ"
        Me.BtnPreview.UseVisualStyleBackColor = True
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.BackColor = System.Drawing.Color.AliceBlue
        Appearance20.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox2.Appearance = Appearance20
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Appearance19.BackColor = System.Drawing.Color.AliceBlue
        Appearance19.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance19.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        Appearance19.BorderColor = System.Drawing.Color.DarkGray
        Appearance19.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance19.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance19
        Me.UltraGroupBox2.Controls.Add(Me.RdAllMah)
        Me.UltraGroupBox2.Controls.Add(Me.CmbSal)
        Me.UltraGroupBox2.Controls.Add(Me.RdSal)
        Me.UltraGroupBox2.Controls.Add(Me.CmbMah2)
        Me.UltraGroupBox2.Controls.Add(Me.CmbMah1)
        Me.UltraGroupBox2.Controls.Add(Me.CmbMah)
        Me.UltraGroupBox2.Controls.Add(Me.RdMah)
        Me.UltraGroupBox2.Controls.Add(Me.Label2)
        Me.UltraGroupBox2.Controls.Add(Me.RdMahBetween)
        Me.UltraGroupBox2.Controls.Add(Me.txtDate2)
        Me.UltraGroupBox2.Controls.Add(Me.Label1)
        Me.UltraGroupBox2.Controls.Add(Me.txtDate1)
        Me.UltraGroupBox2.Controls.Add(Me.txtDate)
        Me.UltraGroupBox2.Controls.Add(Me.RdDateBetween)
        Me.UltraGroupBox2.Controls.Add(Me.RDDate)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Appearance21.BackColor = System.Drawing.Color.AliceBlue
        Appearance21.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance21.BorderColor = System.Drawing.Color.DarkGray
        Appearance21.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance21.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance21
        Me.UltraGroupBox2.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.UltraGroupBox2.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.UltraGroupBox2.Location = New System.Drawing.Point(299, 7)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(376, 173)
        Me.UltraGroupBox2.TabIndex = 3
        Me.UltraGroupBox2.Text = "انتخاب زمان"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'RdAllMah
        '
        Me.RdAllMah.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdAllMah.AutoSize = True
        Me.RdAllMah.BackColor = System.Drawing.Color.Transparent
        Me.RdAllMah.Location = New System.Drawing.Point(280, 100)
        Me.RdAllMah.Name = "RdAllMah"
        Me.RdAllMah.Size = New System.Drawing.Size(84, 17)
        Me.RdAllMah.TabIndex = 43
        Me.RdAllMah.Text = "تمامي ماهها"
        Me.RdAllMah.UseVisualStyleBackColor = False
        '
        'CmbSal
        '
        Me.CmbSal.FormattingEnabled = True
        Me.CmbSal.Location = New System.Drawing.Point(226, 28)
        Me.CmbSal.Name = "CmbSal"
        Me.CmbSal.Size = New System.Drawing.Size(66, 21)
        Me.CmbSal.TabIndex = 42
        '
        'RdSal
        '
        Me.RdSal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdSal.AutoSize = True
        Me.RdSal.BackColor = System.Drawing.Color.Transparent
        Me.RdSal.Checked = True
        Me.RdSal.Location = New System.Drawing.Point(292, 32)
        Me.RdSal.Name = "RdSal"
        Me.RdSal.Size = New System.Drawing.Size(71, 17)
        Me.RdSal.TabIndex = 41
        Me.RdSal.TabStop = True
        Me.RdSal.Text = "سال كاري"
        Me.RdSal.UseVisualStyleBackColor = False
        '
        'CmbMah2
        '
        Me.CmbMah2.FormattingEnabled = True
        Me.CmbMah2.Items.AddRange(New Object() {"فروردين", "ارديبهشت", "خرداد", "تير", "مرداد", "شهريور", "مهر", "آبان", "آذر", "دي", "بهمن", "اسفند"})
        Me.CmbMah2.Location = New System.Drawing.Point(113, 144)
        Me.CmbMah2.Name = "CmbMah2"
        Me.CmbMah2.Size = New System.Drawing.Size(66, 21)
        Me.CmbMah2.TabIndex = 38
        '
        'CmbMah1
        '
        Me.CmbMah1.FormattingEnabled = True
        Me.CmbMah1.Items.AddRange(New Object() {"فروردين", "ارديبهشت", "خرداد", "تير", "مرداد", "شهريور", "مهر", "آبان", "آذر", "دي", "بهمن", "اسفند"})
        Me.CmbMah1.Location = New System.Drawing.Point(226, 144)
        Me.CmbMah1.Name = "CmbMah1"
        Me.CmbMah1.Size = New System.Drawing.Size(66, 21)
        Me.CmbMah1.TabIndex = 37
        '
        'CmbMah
        '
        Me.CmbMah.FormattingEnabled = True
        Me.CmbMah.Items.AddRange(New Object() {"فروردين", "ارديبهشت", "خرداد", "تير", "مرداد", "شهريور", "مهر", "آبان", "آذر", "دي", "بهمن", "اسفند"})
        Me.CmbMah.Location = New System.Drawing.Point(226, 122)
        Me.CmbMah.Name = "CmbMah"
        Me.CmbMah.Size = New System.Drawing.Size(66, 21)
        Me.CmbMah.TabIndex = 36
        '
        'RdMah
        '
        Me.RdMah.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdMah.AutoSize = True
        Me.RdMah.BackColor = System.Drawing.Color.Transparent
        Me.RdMah.Location = New System.Drawing.Point(299, 122)
        Me.RdMah.Name = "RdMah"
        Me.RdMah.Size = New System.Drawing.Size(65, 17)
        Me.RdMah.TabIndex = 32
        Me.RdMah.Text = "ماه خاص"
        Me.RdMah.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(191, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "تا ماه"
        '
        'RdMahBetween
        '
        Me.RdMahBetween.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdMahBetween.AutoSize = True
        Me.RdMahBetween.BackColor = System.Drawing.Color.Transparent
        Me.RdMahBetween.Location = New System.Drawing.Point(315, 143)
        Me.RdMahBetween.Name = "RdMahBetween"
        Me.RdMahBetween.Size = New System.Drawing.Size(49, 17)
        Me.RdMahBetween.TabIndex = 30
        Me.RdMahBetween.Text = "از ماه"
        Me.RdMahBetween.UseVisualStyleBackColor = False
        '
        'txtDate2
        '
        Me.txtDate2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate2.Location = New System.Drawing.Point(114, 75)
        Me.txtDate2.Mask = "0000/00/00"
        Me.txtDate2.Name = "txtDate2"
        Me.txtDate2.Size = New System.Drawing.Size(65, 21)
        Me.txtDate2.TabIndex = 29
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(185, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "تا تاريخ"
        '
        'txtDate1
        '
        Me.txtDate1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate1.Location = New System.Drawing.Point(226, 75)
        Me.txtDate1.Mask = "0000/00/00"
        Me.txtDate1.Name = "txtDate1"
        Me.txtDate1.Size = New System.Drawing.Size(65, 21)
        Me.txtDate1.TabIndex = 27
        '
        'txtDate
        '
        Me.txtDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.Location = New System.Drawing.Point(226, 52)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(65, 21)
        Me.txtDate.TabIndex = 26
        '
        'RdDateBetween
        '
        Me.RdDateBetween.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RdDateBetween.AutoSize = True
        Me.RdDateBetween.BackColor = System.Drawing.Color.Transparent
        Me.RdDateBetween.Location = New System.Drawing.Point(308, 75)
        Me.RdDateBetween.Name = "RdDateBetween"
        Me.RdDateBetween.Size = New System.Drawing.Size(56, 17)
        Me.RdDateBetween.TabIndex = 25
        Me.RdDateBetween.Text = "از تاريخ"
        Me.RdDateBetween.UseVisualStyleBackColor = False
        '
        'RDDate
        '
        Me.RDDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RDDate.AutoSize = True
        Me.RDDate.BackColor = System.Drawing.Color.Transparent
        Me.RDDate.Location = New System.Drawing.Point(292, 52)
        Me.RDDate.Name = "RDDate"
        Me.RDDate.Size = New System.Drawing.Size(72, 17)
        Me.RDDate.TabIndex = 24
        Me.RDDate.Text = "تاريخ خاص"
        Me.RDDate.UseVisualStyleBackColor = False
        '
        'UltraLabel1
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance16
        Me.UltraLabel1.Location = New System.Drawing.Point(550, 105)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(63, 16)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "تاريخ عمليات"
        '
        'FrmGozareshMandeSandoghDarRiz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnExit
        Me.ClientSize = New System.Drawing.Size(681, 251)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmGozareshMandeSandoghDarRiz"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " گزارش از ريز حساب صندوقداران"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDate2 As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDate1 As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents txtDate As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents RdDateBetween As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents RDDate As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents RdMahBetween As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RdMah As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents BtnPreview As System.Windows.Forms.Button
    Friend WithEvents CmbMah2 As WinCreatorComponent.BravotroComboBox
    Friend WithEvents CmbMah1 As WinCreatorComponent.BravotroComboBox
    Friend WithEvents CmbMah As WinCreatorComponent.BravotroComboBox
    Friend WithEvents CmbSal As WinCreatorComponent.BravotroComboBox
    Friend WithEvents RdSal As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents RdAllMah As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents CHGroup As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents RDPersonsSelect As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents RDPersons As WinCreatorComponent.BravotroRadioButton
    Friend WithEvents txtPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents BtnPersons As System.Windows.Forms.Button
End Class
