<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewKharidVam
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewKharidVam))
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Me.UltraGroupBox6 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraMskPriceVamMax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraMskPriceVamMin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtDate = New WinCreatorComponent.BravotroMaskedTextBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtDesc = New WinCreatorComponent.BravotroTextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraMskPriceMax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.ULabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraMskPriceMin = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LVDataMainPic = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ListView1 = New System.Windows.Forms.ListView()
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
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox6.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.Panel4.SuspendLayout()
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
        Appearance21.BackColor = System.Drawing.Color.AliceBlue
        Appearance21.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.ContentAreaAppearance = Appearance21
        Me.UltraGroupBox5.Controls.Add(Me.Label42)
        Appearance2.BackColor = System.Drawing.Color.AliceBlue
        Appearance2.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox5.HeaderAppearance = Appearance2
        Me.UltraGroupBox5.Location = New System.Drawing.Point(9, 21)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(628, 43)
        Me.UltraGroupBox5.TabIndex = 0
        Me.UltraGroupBox5.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(11, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(606, 20)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "براي فعال شدن آيتم هاي موجود در قسمتهاي بعد ابتدا بايد نام متقاضي را انتخاب نمائ" & _
            "يد."
        '
        'UGroupBox1
        '
        Me.UGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.BorderColor2 = System.Drawing.Color.Silver
        Appearance8.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UGroupBox1.Appearance = Appearance8
        Me.UGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.FarCenter
        Appearance22.BackColor = System.Drawing.Color.AliceBlue
        Appearance22.BackColor2 = System.Drawing.Color.AliceBlue
        Appearance22.BorderColor = System.Drawing.Color.DarkGray
        Appearance22.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance22.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.ContentAreaAppearance = Appearance22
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
        Appearance9.BackColor = System.Drawing.Color.AliceBlue
        Appearance9.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance9.BorderColor = System.Drawing.Color.DarkGray
        Appearance9.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance9.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.HeaderAppearance = Appearance9
        Me.UGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rectangle
        Me.UGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.BottomLeft
        Me.UGroupBox1.Location = New System.Drawing.Point(7, 82)
        Me.UGroupBox1.Name = "UGroupBox1"
        Me.UGroupBox1.Size = New System.Drawing.Size(628, 136)
        Me.UGroupBox1.TabIndex = 1
        Me.UGroupBox1.Text = "انتخاب شخص"
        Me.UGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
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
        Me.TxtAddressPersons.Size = New System.Drawing.Size(532, 21)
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
        Me.Label28.Location = New System.Drawing.Point(546, 66)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(70, 21)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "آدرس متقاضي"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPersonsProperties
        '
        Me.BtnPersonsProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPersonsProperties.BackColor = System.Drawing.Color.Transparent
        Me.BtnPersonsProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPersonsProperties.Location = New System.Drawing.Point(327, 36)
        Me.BtnPersonsProperties.Name = "BtnPersonsProperties"
        Me.BtnPersonsProperties.Size = New System.Drawing.Size(20, 23)
        Me.BtnPersonsProperties.TabIndex = 1
        Me.BtnPersonsProperties.Text = "..."
        Me.BtnPersonsProperties.UseVisualStyleBackColor = False
        '
        'txtPersons
        '
        Me.txtPersons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersons.Location = New System.Drawing.Point(348, 37)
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
        Me.Label29.Location = New System.Drawing.Point(546, 37)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(70, 22)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "نام متقاضي"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox6)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraGroupBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(645, 482)
        '
        'UltraGroupBox6
        '
        Me.UltraGroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.Color.AliceBlue
        Appearance3.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox6.Appearance = Appearance3
        Me.UltraGroupBox6.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.FarCenter
        Appearance4.BackColor = System.Drawing.Color.AliceBlue
        Appearance4.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BackHatchStyle = Infragistics.Win.BackHatchStyle.Max
        Appearance4.BorderColor = System.Drawing.Color.DarkGray
        Appearance4.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance4.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox6.ContentAreaAppearance = Appearance4
        Me.UltraGroupBox6.Controls.Add(Me.UltraMskPriceVamMax)
        Me.UltraGroupBox6.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox6.Controls.Add(Me.UltraMskPriceVamMin)
        Me.UltraGroupBox6.Controls.Add(Me.Label1)
        Me.UltraGroupBox6.Controls.Add(Me.Label2)
        Me.UltraGroupBox6.Controls.Add(Me.Label3)
        Me.UltraGroupBox6.Controls.Add(Me.Label4)
        Appearance5.BackColor = System.Drawing.Color.AliceBlue
        Appearance5.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance5.BorderColor = System.Drawing.Color.DarkGray
        Appearance5.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance5.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox6.HeaderAppearance = Appearance5
        Me.UltraGroupBox6.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rectangle
        Me.UltraGroupBox6.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.BottomLeft
        Me.UltraGroupBox6.Location = New System.Drawing.Point(4, 117)
        Me.UltraGroupBox6.Name = "UltraGroupBox6"
        Me.UltraGroupBox6.Size = New System.Drawing.Size(636, 76)
        Me.UltraGroupBox6.TabIndex = 1
        Me.UltraGroupBox6.Text = "مبلغ وام"
        Me.UltraGroupBox6.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraMskPriceVamMax
        '
        Me.UltraMskPriceVamMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.TextHAlign = Infragistics.Win.HAlign.Right
        Me.UltraMskPriceVamMax.Appearance = Appearance6
        Me.UltraMskPriceVamMax.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Currency
        Me.UltraMskPriceVamMax.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceVamMax.Location = New System.Drawing.Point(82, 37)
        Me.UltraMskPriceVamMax.Name = "UltraMskPriceVamMax"
        Me.UltraMskPriceVamMax.NullText = ""
        Me.UltraMskPriceVamMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceVamMax.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceVamMax.TabIndex = 1
        Me.UltraMskPriceVamMax.Text = "0"
        '
        'UltraLabel2
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel2.Appearance = Appearance7
        Me.UltraLabel2.Location = New System.Drawing.Point(550, 105)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(63, 16)
        Me.UltraLabel2.TabIndex = 19
        Me.UltraLabel2.Text = "تاريخ عمليات"
        '
        'UltraMskPriceVamMin
        '
        Me.UltraMskPriceVamMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance31.TextHAlign = Infragistics.Win.HAlign.Right
        Me.UltraMskPriceVamMin.Appearance = Appearance31
        Me.UltraMskPriceVamMin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Currency
        Me.UltraMskPriceVamMin.InputMask = "{LOC}nnn,nnn,nnn,nnn"
        Me.UltraMskPriceVamMin.Location = New System.Drawing.Point(393, 37)
        Me.UltraMskPriceVamMin.Name = "UltraMskPriceVamMin"
        Me.UltraMskPriceVamMin.NullText = ""
        Me.UltraMskPriceVamMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceVamMin.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceVamMin.TabIndex = 0
        Me.UltraMskPriceVamMin.Text = "0"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(45, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 21)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "ريال"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(205, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 21)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "حداكثر مبلغ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(353, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 21)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "ريال"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(516, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 21)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "حداقل مبلغ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.Color.AliceBlue
        Appearance10.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox2.Appearance = Appearance10
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.FarCenter
        Appearance11.BackColor = System.Drawing.Color.AliceBlue
        Appearance11.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.BackHatchStyle = Infragistics.Win.BackHatchStyle.Max
        Appearance11.BorderColor = System.Drawing.Color.DarkGray
        Appearance11.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance11.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance11
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox2.Controls.Add(Me.Label40)
        Me.UltraGroupBox2.Controls.Add(Me.Label41)
        Me.UltraGroupBox2.Controls.Add(Me.txtDate)
        Appearance12.BackColor = System.Drawing.Color.AliceBlue
        Appearance12.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance12.BorderColor = System.Drawing.Color.DarkGray
        Appearance12.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance12.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance12
        Me.UltraGroupBox2.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rectangle
        Me.UltraGroupBox2.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.BottomLeft
        Me.UltraGroupBox2.Location = New System.Drawing.Point(4, 286)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(636, 57)
        Me.UltraGroupBox2.TabIndex = 3
        Me.UltraGroupBox2.Text = "تاريخ "
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraLabel1
        '
        Appearance20.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel1.Appearance = Appearance20
        Me.UltraLabel1.Location = New System.Drawing.Point(550, 105)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(63, 16)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "تاريخ عمليات"
        '
        'Label40
        '
        Me.Label40.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.Label41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(156, 66)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(24, 13)
        Me.Label41.TabIndex = 11
        Me.Label41.Text = "ريال"
        '
        'txtDate
        '
        Me.txtDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.Location = New System.Drawing.Point(464, 29)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(65, 21)
        Me.txtDate.TabIndex = 0
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.Color.AliceBlue
        Appearance13.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Appearance13.BorderColor2 = System.Drawing.Color.Silver
        Appearance13.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance13
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSquare
        Me.UltraGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.FarCenter
        Appearance17.BackColor = System.Drawing.Color.AliceBlue
        Appearance17.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance17
        Me.UltraGroupBox1.Controls.Add(Me.txtDesc)
        Me.UltraGroupBox1.Controls.Add(Me.Label38)
        Appearance18.BackColor = System.Drawing.Color.AliceBlue
        Appearance18.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance18
        Me.UltraGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rectangle
        Me.UltraGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.BottomLeft
        Me.UltraGroupBox1.Location = New System.Drawing.Point(4, 7)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(636, 102)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "مشخصات وام"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc.Location = New System.Drawing.Point(8, 36)
        Me.txtDesc.MaxLength = 500
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDesc.Size = New System.Drawing.Size(547, 53)
        Me.txtDesc.TabIndex = 0
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Location = New System.Drawing.Point(557, 36)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(72, 52)
        Me.Label38.TabIndex = 113
        Me.Label38.Text = "توضيحات"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance28.BackColor = System.Drawing.Color.AliceBlue
        Appearance28.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox4.Appearance = Appearance28
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.FarCenter
        Appearance29.BackColor = System.Drawing.Color.AliceBlue
        Appearance29.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BackHatchStyle = Infragistics.Win.BackHatchStyle.Max
        Appearance29.BorderColor = System.Drawing.Color.DarkGray
        Appearance29.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance29.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance29
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceMax)
        Me.UltraGroupBox4.Controls.Add(Me.ULabel1)
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceMin)
        Me.UltraGroupBox4.Controls.Add(Me.Label34)
        Me.UltraGroupBox4.Controls.Add(Me.Label35)
        Me.UltraGroupBox4.Controls.Add(Me.Label36)
        Me.UltraGroupBox4.Controls.Add(Me.Label37)
        Appearance30.BackColor = System.Drawing.Color.AliceBlue
        Appearance30.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance30.BorderColor = System.Drawing.Color.DarkGray
        Appearance30.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance30.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.HeaderAppearance = Appearance30
        Me.UltraGroupBox4.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rectangle
        Me.UltraGroupBox4.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.BottomLeft
        Me.UltraGroupBox4.Location = New System.Drawing.Point(4, 201)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(636, 76)
        Me.UltraGroupBox4.TabIndex = 2
        Me.UltraGroupBox4.Text = "توان خريد وام"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraMskPriceMax
        '
        Me.UltraMskPriceMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.TextHAlign = Infragistics.Win.HAlign.Right
        Me.UltraMskPriceMax.Appearance = Appearance16
        Me.UltraMskPriceMax.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Currency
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
        Appearance19.BackColor = System.Drawing.Color.Transparent
        Me.ULabel1.Appearance = Appearance19
        Me.ULabel1.Location = New System.Drawing.Point(550, 105)
        Me.ULabel1.Name = "ULabel1"
        Me.ULabel1.Size = New System.Drawing.Size(63, 16)
        Me.ULabel1.TabIndex = 19
        Me.ULabel1.Text = "تاريخ عمليات"
        '
        'UltraMskPriceMin
        '
        Me.UltraMskPriceMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.TextHAlign = Infragistics.Win.HAlign.Right
        Me.UltraMskPriceMin.Appearance = Appearance25
        Me.UltraMskPriceMin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Currency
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
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(45, 36)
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
        Me.Label35.Location = New System.Drawing.Point(205, 36)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(108, 21)
        Me.Label35.TabIndex = 10
        Me.Label35.Text = "حداكثر مبلغ"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Appearance23.BackColor = System.Drawing.Color.Transparent
        Me.UltraTabControl1.ActiveTabAppearance = Appearance23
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
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2010Backstage
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.VerticalRight
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "انتخاب متقاضي"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "اطلاعات اوليه"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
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
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance26.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.Appearance = Appearance26
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.FarCenter
        Appearance27.BackColor = System.Drawing.Color.AliceBlue
        Appearance27.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance27.BackHatchStyle = Infragistics.Win.BackHatchStyle.Max
        Appearance27.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance27.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance27.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance27
        Me.UltraGroupBox3.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox3.Controls.Add(Me.BtnClear)
        Me.UltraGroupBox3.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox3.Controls.Add(Me.UltraTabControl1)
        Me.UltraGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UltraGroupBox3.ForeColor = System.Drawing.Color.Black
        Appearance24.BackColor = System.Drawing.Color.DodgerBlue
        Appearance24.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(232, Byte), Integer))
        Appearance24.BorderColor = System.Drawing.Color.Transparent
        Appearance24.BorderColor2 = System.Drawing.Color.Transparent
        Appearance24.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance24.ForeColor = System.Drawing.Color.White
        Me.UltraGroupBox3.HeaderAppearance = Appearance24
        Me.UltraGroupBox3.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rectangle
        Me.UltraGroupBox3.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.BottomLeft
        Me.UltraGroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox3.MovableG = True
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(651, 580)
        Me.UltraGroupBox3.TabIndex = 0
        Me.UltraGroupBox3.Text = "ثبت وام براي خريد"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Enabled = False
        Me.ToolStripMenuItem7.Image = CType(resources.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(173, 22)
        Me.ToolStripMenuItem7.Text = "برگشت از تمام صفحه"
        '
        'FrmNewKharidVam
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
        Me.Name = "FrmNewKharidVam"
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
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox6.ResumeLayout(False)
        Me.UltraGroupBox6.PerformLayout()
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
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnClear As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraMskPriceMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents ULabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraMskPriceMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtDate As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents UGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPersonsFax As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtPersonsMobil As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtPersonsPhone As WinCreatorComponent.BravotroTextBox
    Friend WithEvents TxtAddressPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents BtnPersonsProperties As System.Windows.Forms.Button
    Friend WithEvents txtPersons As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LVDataMainPic As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox3 As WinCreatorComponent.UltraGroupBox
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtDesc As WinCreatorComponent.BravotroTextBox
    Friend WithEvents UltraGroupBox6 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraMskPriceVamMax As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraMskPriceVamMin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
