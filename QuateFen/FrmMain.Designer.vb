Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedRight, New System.Guid("36522ff8-b5d7-4c28-bcb4-775f30f2f5eb"))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("db7f4816-4e1d-4efb-b458-0c69f27b91e3"), New System.Guid("98ca49bf-8b1f-4588-bfce-e757f7092503"), -1, New System.Guid("36522ff8-b5d7-4c28-bcb4-775f30f2f5eb"), 0)
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DockAreaPane2 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedTop, New System.Guid("4dbd3096-2c68-450b-ae81-ba4fa027ac64"))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DockableControlPane2 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("76c7ecac-519b-4bba-915b-c78d1e3c8a15"), New System.Guid("98ca49bf-8b1f-4588-bfce-e757f7092503"), -1, New System.Guid("4dbd3096-2c68-450b-ae81-ba4fa027ac64"), 1)
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DockAreaPane3 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.Floating, New System.Guid("98ca49bf-8b1f-4588-bfce-e757f7092503"))
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.InfraExplorerBar = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TMenuItem011 = New System.Windows.Forms.ToolStripButton()
        Me.TMenuItem051 = New System.Windows.Forms.ToolStripButton()
        Me.TMenuItem054 = New System.Windows.Forms.ToolStripButton()
        Me.TMenuItem055 = New System.Windows.Forms.ToolStripButton()
        Me.TMenuItem056 = New System.Windows.Forms.ToolStripButton()
        Me.TMenuItem28 = New System.Windows.Forms.ToolStripButton()
        Me.TimerDateAndTime = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSLTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLDate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NotifyIconMain = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStripNotifyIcon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuNotifyOutMemory = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuNotifyExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ilsIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ilsTitleIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.TimerLD = New System.Windows.Forms.Timer(Me.components)
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.MenuItem01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem011 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem012 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem013 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0131 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0132 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0133 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0134 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0135 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem014 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem015 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0114 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0115 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem017 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem018 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0181 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0182 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem019 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0110 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0112 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem016 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0161 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0162 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem021 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0211 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0212 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0213 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0214 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem022 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem023 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem024 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0241 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0242 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0243 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0244 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem025 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem031 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0311 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0312 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem0313 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0314 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0315 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem032 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem033 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem034 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0341 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem0342 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0343 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem0348 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem0344 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem0346 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem041 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0411 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0412 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem042 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0421 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0422 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem043 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem044 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0441 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0442 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem046 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0461 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0462 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem047 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0471 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0472 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem048 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0481 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0482 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem054 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem055 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem056 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem057 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem060 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem0137 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuFindNewVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem059 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem052 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem053 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem058 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem061 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem062 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem063 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem064 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem065 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem071 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem291 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraTabbedMdiManager1 = New Infragistics.Win.UltraWinTabbedMdi.UltraTabbedMdiManager(Me.components)
        Me.UltraDockManager1 = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._FrmMainUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._FrmMainUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._FrmMainUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._FrmMainUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
        Me._FrmMainAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl()
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow()
        Me.DockableWindow2 = New Infragistics.Win.UltraWinDock.DockableWindow()
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
        Me.WindowDockingArea3 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
        Me.WindowDockingArea2 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TimerConnect = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCheckActiveUser = New System.Windows.Forms.Timer(Me.components)
        CType(Me.InfraExplorerBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStripNotifyIcon.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuMain.SuspendLayout()
        CType(Me.UltraTabbedMdiManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockableWindow1.SuspendLayout()
        Me.DockableWindow2.SuspendLayout()
        Me.WindowDockingArea1.SuspendLayout()
        Me.WindowDockingArea3.SuspendLayout()
        Me.SuspendLayout()
        '
        'InfraExplorerBar
        '
        Appearance1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance1.BackColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Me.InfraExplorerBar.Appearance = Appearance1
        Me.InfraExplorerBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.InfraExplorerBar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfraExplorerBar.Location = New System.Drawing.Point(1, 24)
        Me.InfraExplorerBar.Name = "InfraExplorerBar"
        Me.InfraExplorerBar.NavigationPaneExpandedState = Infragistics.Win.UltraWinExplorerBar.NavigationPaneExpandedState.Expanded
        Me.InfraExplorerBar.Size = New System.Drawing.Size(211, 455)
        Me.InfraExplorerBar.TabIndex = 21
        Me.InfraExplorerBar.ViewStyle = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle.Office2003
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TMenuItem011, Me.TMenuItem051, Me.TMenuItem054, Me.TMenuItem055, Me.TMenuItem056, Me.TMenuItem28})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(1, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(460, 41)
        Me.ToolStrip1.TabIndex = 8
        '
        'TMenuItem011
        '
        Me.TMenuItem011.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TMenuItem011.Image = CType(resources.GetObject("TMenuItem011.Image"), System.Drawing.Image)
        Me.TMenuItem011.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TMenuItem011.Name = "TMenuItem011"
        Me.TMenuItem011.Size = New System.Drawing.Size(36, 36)
        Me.TMenuItem011.Tag = "MenuItem011"
        Me.TMenuItem011.Text = "معرفي سال هاي كاري"
        '
        'TMenuItem051
        '
        Me.TMenuItem051.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TMenuItem051.Image = CType(resources.GetObject("TMenuItem051.Image"), System.Drawing.Image)
        Me.TMenuItem051.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TMenuItem051.Name = "TMenuItem051"
        Me.TMenuItem051.Size = New System.Drawing.Size(36, 36)
        Me.TMenuItem051.Tag = "MenuItem051"
        Me.TMenuItem051.Text = "مقيم برنامه در حافظه"
        '
        'TMenuItem054
        '
        Me.TMenuItem054.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TMenuItem054.Image = CType(resources.GetObject("TMenuItem054.Image"), System.Drawing.Image)
        Me.TMenuItem054.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TMenuItem054.Name = "TMenuItem054"
        Me.TMenuItem054.Size = New System.Drawing.Size(36, 36)
        Me.TMenuItem054.Tag = "MenuItem054"
        Me.TMenuItem054.Text = "تغيير رمز عبور توسط كاربر"
        '
        'TMenuItem055
        '
        Me.TMenuItem055.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TMenuItem055.Image = CType(resources.GetObject("TMenuItem055.Image"), System.Drawing.Image)
        Me.TMenuItem055.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TMenuItem055.Name = "TMenuItem055"
        Me.TMenuItem055.Size = New System.Drawing.Size(36, 36)
        Me.TMenuItem055.Tag = "MenuItem055"
        Me.TMenuItem055.Text = "مديريت كاربران"
        '
        'TMenuItem056
        '
        Me.TMenuItem056.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TMenuItem056.Image = CType(resources.GetObject("TMenuItem056.Image"), System.Drawing.Image)
        Me.TMenuItem056.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TMenuItem056.Name = "TMenuItem056"
        Me.TMenuItem056.Size = New System.Drawing.Size(36, 36)
        Me.TMenuItem056.Tag = "MenuItem056"
        Me.TMenuItem056.Text = "پشتيبان گيري از اطلاعات"
        '
        'TMenuItem28
        '
        Me.TMenuItem28.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TMenuItem28.Image = CType(resources.GetObject("TMenuItem28.Image"), System.Drawing.Image)
        Me.TMenuItem28.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TMenuItem28.Name = "TMenuItem28"
        Me.TMenuItem28.Size = New System.Drawing.Size(36, 36)
        Me.TMenuItem28.Tag = "MenuItem28"
        Me.TMenuItem28.Text = "خروج از برنامه"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSLTime, Me.TSSLDate, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 502)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(677, 22)
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip2"
        '
        'TSSLTime
        '
        Me.TSSLTime.Image = CType(resources.GetObject("TSSLTime.Image"), System.Drawing.Image)
        Me.TSSLTime.Name = "TSSLTime"
        Me.TSSLTime.Size = New System.Drawing.Size(79, 17)
        Me.TSSLTime.Text = "زمان سيستم"
        '
        'TSSLDate
        '
        Me.TSSLDate.Image = CType(resources.GetObject("TSSLDate.Image"), System.Drawing.Image)
        Me.TSSLDate.Name = "TSSLDate"
        Me.TSSLDate.Size = New System.Drawing.Size(83, 17)
        Me.TSSLDate.Text = "تاريخ سيستم"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(0, 17)
        '
        'NotifyIconMain
        '
        Me.NotifyIconMain.ContextMenuStrip = Me.ContextMenuStripNotifyIcon
        Me.NotifyIconMain.Icon = CType(resources.GetObject("NotifyIconMain.Icon"), System.Drawing.Icon)
        Me.NotifyIconMain.Text = "مقيم در حافظه"
        '
        'ContextMenuStripNotifyIcon
        '
        Me.ContextMenuStripNotifyIcon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuNotifyOutMemory, Me.MenuNotifyExit})
        Me.ContextMenuStripNotifyIcon.Name = "ContextMenuStripNotifyIcon"
        Me.ContextMenuStripNotifyIcon.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStripNotifyIcon.Size = New System.Drawing.Size(184, 48)
        '
        'MenuNotifyOutMemory
        '
        Me.MenuNotifyOutMemory.Image = CType(resources.GetObject("MenuNotifyOutMemory.Image"), System.Drawing.Image)
        Me.MenuNotifyOutMemory.Name = "MenuNotifyOutMemory"
        Me.MenuNotifyOutMemory.Size = New System.Drawing.Size(183, 22)
        Me.MenuNotifyOutMemory.Text = "خروج از اقامت در حافظه"
        '
        'MenuNotifyExit
        '
        Me.MenuNotifyExit.Image = CType(resources.GetObject("MenuNotifyExit.Image"), System.Drawing.Image)
        Me.MenuNotifyExit.Name = "MenuNotifyExit"
        Me.MenuNotifyExit.Size = New System.Drawing.Size(183, 22)
        Me.MenuNotifyExit.Text = "خروج از برنامه"
        '
        'pictureBox1
        '
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(0, 91)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(62, 64)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBox1.TabIndex = 13
        Me.pictureBox1.TabStop = False
        Me.pictureBox1.Visible = False
        '
        'ilsIcons
        '
        Me.ilsIcons.ImageStream = CType(resources.GetObject("ilsIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsIcons.Images.SetKeyName(0, "")
        Me.ilsIcons.Images.SetKeyName(1, "")
        Me.ilsIcons.Images.SetKeyName(2, "")
        Me.ilsIcons.Images.SetKeyName(3, "")
        '
        'ilsTitleIcons
        '
        Me.ilsTitleIcons.ImageStream = CType(resources.GetObject("ilsTitleIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsTitleIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsTitleIcons.Images.SetKeyName(0, "")
        Me.ilsTitleIcons.Images.SetKeyName(1, "")
        Me.ilsTitleIcons.Images.SetKeyName(2, "")
        Me.ilsTitleIcons.Images.SetKeyName(3, "")
        Me.ilsTitleIcons.Images.SetKeyName(4, "")
        Me.ilsTitleIcons.Images.SetKeyName(5, "")
        Me.ilsTitleIcons.Images.SetKeyName(6, "")
        '
        'TimerLD
        '
        Me.TimerLD.Interval = 900000
        '
        'mnuMain
        '
        Me.mnuMain.AutoSize = False
        Me.mnuMain.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.mnuMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem01, Me.MenuItem02, Me.MenuItem03, Me.MenuItem04, Me.MenuItem05, Me.MenuItem09, Me.MenuItem06, Me.MenuItem07, Me.MenuItem08})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.MdiWindowListItem = Me.MenuItem06
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.mnuMain.Size = New System.Drawing.Size(677, 22)
        Me.mnuMain.TabIndex = 19
        Me.mnuMain.Text = "MenuStrip1"
        '
        'MenuItem01
        '
        Me.MenuItem01.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem011, Me.MenuItem012, Me.MenuItem013, Me.MenuItem014, Me.MenuItem015, Me.MenuItem0114, Me.MenuItem0115, Me.MenuItem0113, Me.MenuItem017, Me.MenuItem018, Me.MenuItem019, Me.MenuItem0110, Me.MenuItem0111, Me.MenuItem0112, Me.ToolStripSeparator12, Me.MenuItem016})
        Me.MenuItem01.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem01.Name = "MenuItem01"
        Me.MenuItem01.Size = New System.Drawing.Size(81, 18)
        Me.MenuItem01.Text = "اطلاعات پايه"
        '
        'MenuItem011
        '
        Me.MenuItem011.Image = CType(resources.GetObject("MenuItem011.Image"), System.Drawing.Image)
        Me.MenuItem011.Name = "MenuItem011"
        Me.MenuItem011.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem011.Tag = "1"
        Me.MenuItem011.Text = "معر في سال هاي كاري"
        '
        'MenuItem012
        '
        Me.MenuItem012.Name = "MenuItem012"
        Me.MenuItem012.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem012.Tag = "1"
        Me.MenuItem012.Text = "معرفي اشخاص"
        Me.MenuItem012.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MenuItem013
        '
        Me.MenuItem013.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0131, Me.MenuItem0132, Me.MenuItem0133, Me.MenuItem0134, Me.MenuItem0135})
        Me.MenuItem013.Name = "MenuItem013"
        Me.MenuItem013.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem013.Tag = "0"
        Me.MenuItem013.Text = "معرفي مناطق"
        '
        'MenuItem0131
        '
        Me.MenuItem0131.Name = "MenuItem0131"
        Me.MenuItem0131.Size = New System.Drawing.Size(143, 22)
        Me.MenuItem0131.Tag = "1"
        Me.MenuItem0131.Text = "معرفي استان"
        '
        'MenuItem0132
        '
        Me.MenuItem0132.Name = "MenuItem0132"
        Me.MenuItem0132.Size = New System.Drawing.Size(143, 22)
        Me.MenuItem0132.Tag = "1"
        Me.MenuItem0132.Text = "معرفي شهر"
        '
        'MenuItem0133
        '
        Me.MenuItem0133.Name = "MenuItem0133"
        Me.MenuItem0133.Size = New System.Drawing.Size(143, 22)
        Me.MenuItem0133.Tag = "1"
        Me.MenuItem0133.Text = "معرفي منطقه"
        '
        'MenuItem0134
        '
        Me.MenuItem0134.Name = "MenuItem0134"
        Me.MenuItem0134.Size = New System.Drawing.Size(143, 22)
        Me.MenuItem0134.Tag = "1"
        Me.MenuItem0134.Text = "معرفي بلوار"
        '
        'MenuItem0135
        '
        Me.MenuItem0135.Name = "MenuItem0135"
        Me.MenuItem0135.Size = New System.Drawing.Size(143, 22)
        Me.MenuItem0135.Tag = "1"
        Me.MenuItem0135.Text = "معرفي خيابان"
        '
        'MenuItem014
        '
        Me.MenuItem014.Name = "MenuItem014"
        Me.MenuItem014.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem014.Tag = "1"
        Me.MenuItem014.Text = "نوع ملك"
        '
        'MenuItem015
        '
        Me.MenuItem015.Name = "MenuItem015"
        Me.MenuItem015.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem015.Tag = "1"
        Me.MenuItem015.Text = "نماي ساختمان"
        '
        'MenuItem0114
        '
        Me.MenuItem0114.Name = "MenuItem0114"
        Me.MenuItem0114.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem0114.Tag = "1"
        Me.MenuItem0114.Text = "كارشناسان"
        '
        'MenuItem0115
        '
        Me.MenuItem0115.Name = "MenuItem0115"
        Me.MenuItem0115.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem0115.Tag = "1"
        Me.MenuItem0115.Text = "نرخ كميسيون كارشناسان"
        '
        'MenuItem0113
        '
        Me.MenuItem0113.Name = "MenuItem0113"
        Me.MenuItem0113.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem0113.Tag = "1"
        Me.MenuItem0113.Text = "نرخ كميسيون اجاره"
        '
        'MenuItem017
        '
        Me.MenuItem017.Name = "MenuItem017"
        Me.MenuItem017.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem017.Tag = "1"
        Me.MenuItem017.Text = "نرخ كميسيون"
        '
        'MenuItem018
        '
        Me.MenuItem018.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0181, Me.MenuItem0182})
        Me.MenuItem018.Name = "MenuItem018"
        Me.MenuItem018.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem018.Tag = "0"
        Me.MenuItem018.Text = "معرفي امكانات"
        '
        'MenuItem0181
        '
        Me.MenuItem0181.Name = "MenuItem0181"
        Me.MenuItem0181.Size = New System.Drawing.Size(148, 22)
        Me.MenuItem0181.Tag = "1"
        Me.MenuItem0181.Text = "امكانات"
        '
        'MenuItem0182
        '
        Me.MenuItem0182.Name = "MenuItem0182"
        Me.MenuItem0182.Size = New System.Drawing.Size(148, 22)
        Me.MenuItem0182.Tag = "1"
        Me.MenuItem0182.Text = "جزئيات امكانات"
        '
        'MenuItem019
        '
        Me.MenuItem019.Name = "MenuItem019"
        Me.MenuItem019.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem019.Tag = "1"
        Me.MenuItem019.Text = "نوع كاربري"
        '
        'MenuItem0110
        '
        Me.MenuItem0110.Name = "MenuItem0110"
        Me.MenuItem0110.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem0110.Tag = "1"
        Me.MenuItem0110.Text = "جهت جغرافيايي"
        '
        'MenuItem0111
        '
        Me.MenuItem0111.Name = "MenuItem0111"
        Me.MenuItem0111.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem0111.Tag = "1"
        Me.MenuItem0111.Text = "معرفي صندوقداران"
        '
        'MenuItem0112
        '
        Me.MenuItem0112.Name = "MenuItem0112"
        Me.MenuItem0112.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem0112.Tag = "1"
        Me.MenuItem0112.Text = "سرفصل هزينه ها"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(199, 6)
        '
        'MenuItem016
        '
        Me.MenuItem016.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0161, Me.MenuItem0162})
        Me.MenuItem016.Name = "MenuItem016"
        Me.MenuItem016.Size = New System.Drawing.Size(202, 22)
        Me.MenuItem016.Tag = "0"
        Me.MenuItem016.Text = "معرفي بانك ها"
        '
        'MenuItem0161
        '
        Me.MenuItem0161.Name = "MenuItem0161"
        Me.MenuItem0161.Size = New System.Drawing.Size(141, 22)
        Me.MenuItem0161.Tag = "1"
        Me.MenuItem0161.Text = "معرفي بانك"
        '
        'MenuItem0162
        '
        Me.MenuItem0162.Name = "MenuItem0162"
        Me.MenuItem0162.Size = New System.Drawing.Size(141, 22)
        Me.MenuItem0162.Tag = "1"
        Me.MenuItem0162.Text = "معرفي شعبه"
        '
        'MenuItem02
        '
        Me.MenuItem02.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem021, Me.MenuItem022, Me.MenuItem023, Me.ToolStripSeparator4, Me.MenuItem024, Me.MenuItem025})
        Me.MenuItem02.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem02.Name = "MenuItem02"
        Me.MenuItem02.Size = New System.Drawing.Size(99, 18)
        Me.MenuItem02.Text = "مديريت اطلاعات"
        '
        'MenuItem021
        '
        Me.MenuItem021.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0211, Me.MenuItem0212, Me.MenuItem0213, Me.MenuItem0214})
        Me.MenuItem021.Name = "MenuItem021"
        Me.MenuItem021.Size = New System.Drawing.Size(221, 22)
        Me.MenuItem021.Tag = "0"
        Me.MenuItem021.Text = "مديريت فروش"
        '
        'MenuItem0211
        '
        Me.MenuItem0211.Name = "MenuItem0211"
        Me.MenuItem0211.Size = New System.Drawing.Size(191, 22)
        Me.MenuItem0211.Tag = "1"
        Me.MenuItem0211.Text = "مديريت فروش ملك"
        '
        'MenuItem0212
        '
        Me.MenuItem0212.Name = "MenuItem0212"
        Me.MenuItem0212.Size = New System.Drawing.Size(191, 22)
        Me.MenuItem0212.Tag = "1"
        Me.MenuItem0212.Text = "مديريت فروش وام"
        '
        'MenuItem0213
        '
        Me.MenuItem0213.Name = "MenuItem0213"
        Me.MenuItem0213.Size = New System.Drawing.Size(191, 22)
        Me.MenuItem0213.Tag = "1"
        Me.MenuItem0213.Text = "مديريت فروش تلفن"
        '
        'MenuItem0214
        '
        Me.MenuItem0214.Name = "MenuItem0214"
        Me.MenuItem0214.Size = New System.Drawing.Size(191, 22)
        Me.MenuItem0214.Tag = "1"
        Me.MenuItem0214.Text = "مديريت فروش سرقفلي"
        '
        'MenuItem022
        '
        Me.MenuItem022.Name = "MenuItem022"
        Me.MenuItem022.Size = New System.Drawing.Size(221, 22)
        Me.MenuItem022.Tag = "1"
        Me.MenuItem022.Text = "پيش فروش"
        '
        'MenuItem023
        '
        Me.MenuItem023.Name = "MenuItem023"
        Me.MenuItem023.Size = New System.Drawing.Size(221, 22)
        Me.MenuItem023.Tag = "1"
        Me.MenuItem023.Text = "مديريت اطلاعات رهن و اجاره"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(218, 6)
        '
        'MenuItem024
        '
        Me.MenuItem024.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0241, Me.MenuItem0242, Me.MenuItem0243, Me.MenuItem0244})
        Me.MenuItem024.Name = "MenuItem024"
        Me.MenuItem024.Size = New System.Drawing.Size(221, 22)
        Me.MenuItem024.Tag = "0"
        Me.MenuItem024.Text = "مديريت متقاضيان خريد"
        '
        'MenuItem0241
        '
        Me.MenuItem0241.Name = "MenuItem0241"
        Me.MenuItem0241.Size = New System.Drawing.Size(233, 22)
        Me.MenuItem0241.Tag = "1"
        Me.MenuItem0241.Text = "مديريت متقاضيان خريد ملك"
        '
        'MenuItem0242
        '
        Me.MenuItem0242.Name = "MenuItem0242"
        Me.MenuItem0242.Size = New System.Drawing.Size(233, 22)
        Me.MenuItem0242.Tag = "1"
        Me.MenuItem0242.Text = "مديريت متقاضيان خريد وام"
        '
        'MenuItem0243
        '
        Me.MenuItem0243.Name = "MenuItem0243"
        Me.MenuItem0243.Size = New System.Drawing.Size(233, 22)
        Me.MenuItem0243.Tag = "1"
        Me.MenuItem0243.Text = "مديريت متقاضيان خريد تلفن"
        '
        'MenuItem0244
        '
        Me.MenuItem0244.Name = "MenuItem0244"
        Me.MenuItem0244.Size = New System.Drawing.Size(233, 22)
        Me.MenuItem0244.Tag = "1"
        Me.MenuItem0244.Text = "مديريت متقاضيان خريد سرقفلي"
        '
        'MenuItem025
        '
        Me.MenuItem025.Name = "MenuItem025"
        Me.MenuItem025.Size = New System.Drawing.Size(221, 22)
        Me.MenuItem025.Tag = "1"
        Me.MenuItem025.Text = "مديريت متقاضيان رهن و اجاره"
        '
        'MenuItem03
        '
        Me.MenuItem03.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem031, Me.MenuItem032, Me.MenuItem033, Me.ToolStripSeparator5, Me.MenuItem034})
        Me.MenuItem03.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem03.Name = "MenuItem03"
        Me.MenuItem03.Size = New System.Drawing.Size(59, 18)
        Me.MenuItem03.Text = " عمليات"
        '
        'MenuItem031
        '
        Me.MenuItem031.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0311, Me.MenuItem0312, Me.ToolStripSeparator7, Me.MenuItem0313, Me.MenuItem0314, Me.MenuItem0315})
        Me.MenuItem031.Name = "MenuItem031"
        Me.MenuItem031.Size = New System.Drawing.Size(157, 22)
        Me.MenuItem031.Tag = "0"
        Me.MenuItem031.Text = "ثبت فروش"
        '
        'MenuItem0311
        '
        Me.MenuItem0311.Name = "MenuItem0311"
        Me.MenuItem0311.Size = New System.Drawing.Size(174, 22)
        Me.MenuItem0311.Tag = "1"
        Me.MenuItem0311.Text = "ثبت فروش ملك"
        '
        'MenuItem0312
        '
        Me.MenuItem0312.Name = "MenuItem0312"
        Me.MenuItem0312.Size = New System.Drawing.Size(174, 22)
        Me.MenuItem0312.Tag = "1"
        Me.MenuItem0312.Text = "ثبت معاوضه ملك"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(171, 6)
        '
        'MenuItem0313
        '
        Me.MenuItem0313.Name = "MenuItem0313"
        Me.MenuItem0313.Size = New System.Drawing.Size(174, 22)
        Me.MenuItem0313.Tag = "1"
        Me.MenuItem0313.Text = "ثبت فروش وام"
        '
        'MenuItem0314
        '
        Me.MenuItem0314.Name = "MenuItem0314"
        Me.MenuItem0314.Size = New System.Drawing.Size(174, 22)
        Me.MenuItem0314.Tag = "1"
        Me.MenuItem0314.Text = "ثبت فروش تلفن"
        '
        'MenuItem0315
        '
        Me.MenuItem0315.Name = "MenuItem0315"
        Me.MenuItem0315.Size = New System.Drawing.Size(174, 22)
        Me.MenuItem0315.Tag = "1"
        Me.MenuItem0315.Text = "ثبت فروش سرقفلي"
        '
        'MenuItem032
        '
        Me.MenuItem032.Name = "MenuItem032"
        Me.MenuItem032.Size = New System.Drawing.Size(157, 22)
        Me.MenuItem032.Tag = "1"
        Me.MenuItem032.Text = "ثبت پيش فروش"
        '
        'MenuItem033
        '
        Me.MenuItem033.Name = "MenuItem033"
        Me.MenuItem033.Size = New System.Drawing.Size(157, 22)
        Me.MenuItem033.Tag = "1"
        Me.MenuItem033.Text = "ثبت رهن و اجاره"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(154, 6)
        '
        'MenuItem034
        '
        Me.MenuItem034.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0341, Me.ToolStripSeparator2, Me.MenuItem0342, Me.MenuItem0343, Me.ToolStripSeparator3, Me.MenuItem0348, Me.ToolStripSeparator13, Me.MenuItem0344, Me.ToolStripSeparator1, Me.MenuItem0346})
        Me.MenuItem034.Name = "MenuItem034"
        Me.MenuItem034.Size = New System.Drawing.Size(157, 22)
        Me.MenuItem034.Tag = "0"
        Me.MenuItem034.Text = "حسابداري املاك"
        '
        'MenuItem0341
        '
        Me.MenuItem0341.Name = "MenuItem0341"
        Me.MenuItem0341.Size = New System.Drawing.Size(219, 22)
        Me.MenuItem0341.Tag = "1"
        Me.MenuItem0341.Text = "دريافت كميسيون"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(216, 6)
        '
        'MenuItem0342
        '
        Me.MenuItem0342.Name = "MenuItem0342"
        Me.MenuItem0342.Size = New System.Drawing.Size(219, 22)
        Me.MenuItem0342.Tag = "1"
        Me.MenuItem0342.Text = "دريافت اجاره از مستاجر"
        '
        'MenuItem0343
        '
        Me.MenuItem0343.Name = "MenuItem0343"
        Me.MenuItem0343.Size = New System.Drawing.Size(219, 22)
        Me.MenuItem0343.Tag = "1"
        Me.MenuItem0343.Text = "پرداخت اجاره به مالك"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(216, 6)
        '
        'MenuItem0348
        '
        Me.MenuItem0348.Name = "MenuItem0348"
        Me.MenuItem0348.Size = New System.Drawing.Size(219, 22)
        Me.MenuItem0348.Text = "پرداخت به كارشناس"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(216, 6)
        '
        'MenuItem0344
        '
        Me.MenuItem0344.Name = "MenuItem0344"
        Me.MenuItem0344.Size = New System.Drawing.Size(219, 22)
        Me.MenuItem0344.Tag = "1"
        Me.MenuItem0344.Text = "ثبت مخارج"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(216, 6)
        '
        'MenuItem0346
        '
        Me.MenuItem0346.Name = "MenuItem0346"
        Me.MenuItem0346.Size = New System.Drawing.Size(219, 22)
        Me.MenuItem0346.Tag = "1"
        Me.MenuItem0346.Text = "جابجايي وجه بين صندوقداران"
        '
        'MenuItem04
        '
        Me.MenuItem04.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem041, Me.MenuItem042, Me.MenuItem043, Me.ToolStripSeparator6, Me.MenuItem044, Me.MenuItem046, Me.MenuItem047, Me.MenuItem048})
        Me.MenuItem04.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem04.Name = "MenuItem04"
        Me.MenuItem04.Size = New System.Drawing.Size(119, 18)
        Me.MenuItem04.Text = "گزارشات حسابداري"
        '
        'MenuItem041
        '
        Me.MenuItem041.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0411, Me.MenuItem0412})
        Me.MenuItem041.Name = "MenuItem041"
        Me.MenuItem041.Size = New System.Drawing.Size(250, 22)
        Me.MenuItem041.Tag = "0"
        Me.MenuItem041.Text = "گزارش هزينه ها "
        '
        'MenuItem0411
        '
        Me.MenuItem0411.Name = "MenuItem0411"
        Me.MenuItem0411.Size = New System.Drawing.Size(227, 22)
        Me.MenuItem0411.Tag = "2"
        Me.MenuItem0411.Text = "گزارش  مانده حساب هزينه ها"
        '
        'MenuItem0412
        '
        Me.MenuItem0412.Name = "MenuItem0412"
        Me.MenuItem0412.Size = New System.Drawing.Size(227, 22)
        Me.MenuItem0412.Tag = "2"
        Me.MenuItem0412.Text = "گزارش ريز حساب هزينه ها"
        '
        'MenuItem042
        '
        Me.MenuItem042.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0421, Me.MenuItem0422})
        Me.MenuItem042.Name = "MenuItem042"
        Me.MenuItem042.Size = New System.Drawing.Size(250, 22)
        Me.MenuItem042.Tag = "0"
        Me.MenuItem042.Text = "گزارش درآمدها"
        '
        'MenuItem0421
        '
        Me.MenuItem0421.Name = "MenuItem0421"
        Me.MenuItem0421.Size = New System.Drawing.Size(218, 22)
        Me.MenuItem0421.Tag = "2"
        Me.MenuItem0421.Text = "گزارش مانده حساب درآمدها"
        '
        'MenuItem0422
        '
        Me.MenuItem0422.Name = "MenuItem0422"
        Me.MenuItem0422.Size = New System.Drawing.Size(218, 22)
        Me.MenuItem0422.Tag = "2"
        Me.MenuItem0422.Text = "گزارش ريز حساب درآمدها"
        '
        'MenuItem043
        '
        Me.MenuItem043.Name = "MenuItem043"
        Me.MenuItem043.Size = New System.Drawing.Size(250, 22)
        Me.MenuItem043.Tag = "2"
        Me.MenuItem043.Text = "گزارش سود و زيان"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(247, 6)
        '
        'MenuItem044
        '
        Me.MenuItem044.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0441, Me.MenuItem0442})
        Me.MenuItem044.Name = "MenuItem044"
        Me.MenuItem044.Size = New System.Drawing.Size(250, 22)
        Me.MenuItem044.Tag = "0"
        Me.MenuItem044.Text = "گزارش مطالبات"
        '
        'MenuItem0441
        '
        Me.MenuItem0441.Name = "MenuItem0441"
        Me.MenuItem0441.Size = New System.Drawing.Size(184, 22)
        Me.MenuItem0441.Tag = "2"
        Me.MenuItem0441.Text = "مانده حساب اشخاص"
        '
        'MenuItem0442
        '
        Me.MenuItem0442.Name = "MenuItem0442"
        Me.MenuItem0442.Size = New System.Drawing.Size(184, 22)
        Me.MenuItem0442.Tag = "2"
        Me.MenuItem0442.Text = "ريز حساب اشخاص"
        '
        'MenuItem046
        '
        Me.MenuItem046.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0461, Me.MenuItem0462})
        Me.MenuItem046.Name = "MenuItem046"
        Me.MenuItem046.Size = New System.Drawing.Size(250, 22)
        Me.MenuItem046.Tag = "0"
        Me.MenuItem046.Text = "گزارش اجاره بها دريافتي و پرداختي"
        '
        'MenuItem0461
        '
        Me.MenuItem0461.Name = "MenuItem0461"
        Me.MenuItem0461.Size = New System.Drawing.Size(174, 22)
        Me.MenuItem0461.Tag = "2"
        Me.MenuItem0461.Text = "مانده حساب مالكان"
        '
        'MenuItem0462
        '
        Me.MenuItem0462.Name = "MenuItem0462"
        Me.MenuItem0462.Size = New System.Drawing.Size(174, 22)
        Me.MenuItem0462.Tag = "2"
        Me.MenuItem0462.Text = "ريز حساب مالكان"
        '
        'MenuItem047
        '
        Me.MenuItem047.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0471, Me.MenuItem0472})
        Me.MenuItem047.Name = "MenuItem047"
        Me.MenuItem047.Size = New System.Drawing.Size(250, 22)
        Me.MenuItem047.Tag = "0"
        Me.MenuItem047.Text = "گزارش كارشناسان"
        '
        'MenuItem0471
        '
        Me.MenuItem0471.Name = "MenuItem0471"
        Me.MenuItem0471.Size = New System.Drawing.Size(201, 22)
        Me.MenuItem0471.Tag = "2"
        Me.MenuItem0471.Text = "مانده حساب كارشناسان"
        '
        'MenuItem0472
        '
        Me.MenuItem0472.Name = "MenuItem0472"
        Me.MenuItem0472.Size = New System.Drawing.Size(201, 22)
        Me.MenuItem0472.Tag = "2"
        Me.MenuItem0472.Text = "ريز حساب كارشناسان"
        '
        'MenuItem048
        '
        Me.MenuItem048.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0481, Me.MenuItem0482})
        Me.MenuItem048.Name = "MenuItem048"
        Me.MenuItem048.Size = New System.Drawing.Size(250, 22)
        Me.MenuItem048.Tag = "0"
        Me.MenuItem048.Text = "گزارش صندوقداران"
        '
        'MenuItem0481
        '
        Me.MenuItem0481.Name = "MenuItem0481"
        Me.MenuItem0481.Size = New System.Drawing.Size(198, 22)
        Me.MenuItem0481.Tag = "2"
        Me.MenuItem0481.Text = "مانده حساب صندوقداران"
        '
        'MenuItem0482
        '
        Me.MenuItem0482.Name = "MenuItem0482"
        Me.MenuItem0482.Size = New System.Drawing.Size(198, 22)
        Me.MenuItem0482.Tag = "2"
        Me.MenuItem0482.Text = "ريز حساب صندوقداران"
        '
        'MenuItem05
        '
        Me.MenuItem05.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem054, Me.MenuItem055, Me.MenuItem056, Me.MenuItem057, Me.ToolStripSeparator11, Me.MenuItem060, Me.MenuItem0137, Me.ToolStripSeparator14, Me.MnuFindNewVersion, Me.ToolStripSeparator9, Me.MenuItem059})
        Me.MenuItem05.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem05.Name = "MenuItem05"
        Me.MenuItem05.Size = New System.Drawing.Size(59, 18)
        Me.MenuItem05.Text = "امكانات "
        '
        'MenuItem054
        '
        Me.MenuItem054.Image = CType(resources.GetObject("MenuItem054.Image"), System.Drawing.Image)
        Me.MenuItem054.Name = "MenuItem054"
        Me.MenuItem054.Size = New System.Drawing.Size(203, 26)
        Me.MenuItem054.Tag = "2"
        Me.MenuItem054.Text = "تغيير رمز عبور توسط كاربر"
        '
        'MenuItem055
        '
        Me.MenuItem055.Image = CType(resources.GetObject("MenuItem055.Image"), System.Drawing.Image)
        Me.MenuItem055.ImageTransparentColor = System.Drawing.Color.White
        Me.MenuItem055.Name = "MenuItem055"
        Me.MenuItem055.Size = New System.Drawing.Size(203, 26)
        Me.MenuItem055.Tag = "2"
        Me.MenuItem055.Text = "مديريت كاربران"
        '
        'MenuItem056
        '
        Me.MenuItem056.Image = CType(resources.GetObject("MenuItem056.Image"), System.Drawing.Image)
        Me.MenuItem056.Name = "MenuItem056"
        Me.MenuItem056.Size = New System.Drawing.Size(203, 26)
        Me.MenuItem056.Tag = "2"
        Me.MenuItem056.Text = "پشتيبان گيري از اطلاعات"
        '
        'MenuItem057
        '
        Me.MenuItem057.Image = CType(resources.GetObject("MenuItem057.Image"), System.Drawing.Image)
        Me.MenuItem057.Name = "MenuItem057"
        Me.MenuItem057.Size = New System.Drawing.Size(203, 26)
        Me.MenuItem057.Tag = "2"
        Me.MenuItem057.Text = "باز نشاني اطلاعات"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(200, 6)
        '
        'MenuItem060
        '
        Me.MenuItem060.Image = CType(resources.GetObject("MenuItem060.Image"), System.Drawing.Image)
        Me.MenuItem060.Name = "MenuItem060"
        Me.MenuItem060.Size = New System.Drawing.Size(203, 26)
        Me.MenuItem060.Tag = "2"
        Me.MenuItem060.Text = "ايجاد يك بنگاه جديد"
        '
        'MenuItem0137
        '
        Me.MenuItem0137.Name = "MenuItem0137"
        Me.MenuItem0137.Size = New System.Drawing.Size(203, 26)
        Me.MenuItem0137.Tag = "2"
        Me.MenuItem0137.Text = "مشاهده ليست شركتها"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(200, 6)
        '
        'MnuFindNewVersion
        '
        Me.MnuFindNewVersion.Name = "MnuFindNewVersion"
        Me.MnuFindNewVersion.Size = New System.Drawing.Size(203, 26)
        Me.MnuFindNewVersion.Tag = "2"
        Me.MnuFindNewVersion.Text = "شناسايي نسخه جديد"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(200, 6)
        '
        'MenuItem059
        '
        Me.MenuItem059.Name = "MenuItem059"
        Me.MenuItem059.Size = New System.Drawing.Size(203, 26)
        Me.MenuItem059.Tag = "2"
        Me.MenuItem059.Text = "تاريخ قطعي"
        '
        'MenuItem09
        '
        Me.MenuItem09.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem17, Me.MenuItem052, Me.MenuItem053, Me.MenuItem058})
        Me.MenuItem09.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem09.Name = "MenuItem09"
        Me.MenuItem09.Size = New System.Drawing.Size(59, 18)
        Me.MenuItem09.Text = "تنظيمات"
        '
        'MenuItem17
        '
        Me.MenuItem17.Image = CType(resources.GetObject("MenuItem17.Image"), System.Drawing.Image)
        Me.MenuItem17.Name = "MenuItem17"
        Me.MenuItem17.Size = New System.Drawing.Size(254, 26)
        Me.MenuItem17.Tag = "2"
        Me.MenuItem17.Text = "مقيم برنامه در حافظه"
        '
        'MenuItem052
        '
        Me.MenuItem052.Image = CType(resources.GetObject("MenuItem052.Image"), System.Drawing.Image)
        Me.MenuItem052.Name = "MenuItem052"
        Me.MenuItem052.Size = New System.Drawing.Size(254, 26)
        Me.MenuItem052.Tag = "2"
        Me.MenuItem052.Text = "تنظيمات نرم افزار"
        '
        'MenuItem053
        '
        Me.MenuItem053.Image = CType(resources.GetObject("MenuItem053.Image"), System.Drawing.Image)
        Me.MenuItem053.Name = "MenuItem053"
        Me.MenuItem053.Size = New System.Drawing.Size(254, 26)
        Me.MenuItem053.Tag = "2"
        Me.MenuItem053.Text = "تنظيمات اوليه چاپ در هنگام نمايش"
        '
        'MenuItem058
        '
        Me.MenuItem058.Name = "MenuItem058"
        Me.MenuItem058.Size = New System.Drawing.Size(254, 26)
        Me.MenuItem058.Tag = "2"
        Me.MenuItem058.Text = "بازيابي ليست ها"
        '
        'MenuItem06
        '
        Me.MenuItem06.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem061, Me.MenuItem062, Me.MenuItem063, Me.MenuItem064, Me.ToolStripSeparator10, Me.MenuItem065})
        Me.MenuItem06.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem06.Name = "MenuItem06"
        Me.MenuItem06.Size = New System.Drawing.Size(61, 18)
        Me.MenuItem06.Text = "پنجره ها"
        '
        'MenuItem061
        '
        Me.MenuItem061.Enabled = False
        Me.MenuItem061.Image = CType(resources.GetObject("MenuItem061.Image"), System.Drawing.Image)
        Me.MenuItem061.Name = "MenuItem061"
        Me.MenuItem061.Size = New System.Drawing.Size(194, 22)
        Me.MenuItem061.Tag = "2"
        Me.MenuItem061.Text = "چيدن آبشاري"
        '
        'MenuItem062
        '
        Me.MenuItem062.Enabled = False
        Me.MenuItem062.Image = CType(resources.GetObject("MenuItem062.Image"), System.Drawing.Image)
        Me.MenuItem062.Name = "MenuItem062"
        Me.MenuItem062.Size = New System.Drawing.Size(194, 22)
        Me.MenuItem062.Tag = "2"
        Me.MenuItem062.Text = "چيدن كاشي وار افقي"
        '
        'MenuItem063
        '
        Me.MenuItem063.Enabled = False
        Me.MenuItem063.Image = CType(resources.GetObject("MenuItem063.Image"), System.Drawing.Image)
        Me.MenuItem063.Name = "MenuItem063"
        Me.MenuItem063.Size = New System.Drawing.Size(194, 22)
        Me.MenuItem063.Tag = "2"
        Me.MenuItem063.Text = "چيدن كاشي وار عمودي"
        '
        'MenuItem064
        '
        Me.MenuItem064.Checked = True
        Me.MenuItem064.CheckOnClick = True
        Me.MenuItem064.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuItem064.Name = "MenuItem064"
        Me.MenuItem064.Size = New System.Drawing.Size(194, 22)
        Me.MenuItem064.Tag = "2"
        Me.MenuItem064.Text = "در حالت تب"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(191, 6)
        '
        'MenuItem065
        '
        Me.MenuItem065.Image = CType(resources.GetObject("MenuItem065.Image"), System.Drawing.Image)
        Me.MenuItem065.Name = "MenuItem065"
        Me.MenuItem065.Size = New System.Drawing.Size(194, 22)
        Me.MenuItem065.Tag = "2"
        Me.MenuItem065.Text = "بستن تمامي پنجره ها"
        '
        'MenuItem07
        '
        Me.MenuItem07.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem071})
        Me.MenuItem07.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem07.Name = "MenuItem07"
        Me.MenuItem07.Size = New System.Drawing.Size(42, 18)
        Me.MenuItem07.Text = "كمك"
        '
        'MenuItem071
        '
        Me.MenuItem071.Image = CType(resources.GetObject("MenuItem071.Image"), System.Drawing.Image)
        Me.MenuItem071.Name = "MenuItem071"
        Me.MenuItem071.Size = New System.Drawing.Size(133, 22)
        Me.MenuItem071.Tag = "2"
        Me.MenuItem071.Text = "درباره برنامه"
        '
        'MenuItem08
        '
        Me.MenuItem08.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem291, Me.ToolStripSeparator8, Me.MenuItem28})
        Me.MenuItem08.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MenuItem08.Name = "MenuItem08"
        Me.MenuItem08.Size = New System.Drawing.Size(44, 18)
        Me.MenuItem08.Text = "خروج"
        '
        'MenuItem291
        '
        Me.MenuItem291.Name = "MenuItem291"
        Me.MenuItem291.Size = New System.Drawing.Size(152, 22)
        Me.MenuItem291.Tag = "2"
        Me.MenuItem291.Text = "تغيير سال كاري"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(149, 6)
        '
        'MenuItem28
        '
        Me.MenuItem28.Image = CType(resources.GetObject("MenuItem28.Image"), System.Drawing.Image)
        Me.MenuItem28.Name = "MenuItem28"
        Me.MenuItem28.Size = New System.Drawing.Size(152, 22)
        Me.MenuItem28.Tag = "2"
        Me.MenuItem28.Text = "خروج از برنامه"
        '
        'UltraTabbedMdiManager1
        '
        Me.UltraTabbedMdiManager1.MdiParent = Me
        '
        'UltraDockManager1
        '
        Me.UltraDockManager1.BorderStyleUnpinnedTabArea = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraDockManager1.CaptionStyle = Infragistics.Win.UltraWinDock.CaptionStyle.VisualStudio2005
        Appearance10.FontData.Name = "Tahoma"
        Me.UltraDockManager1.DefaultGroupSettings.TabAreaAppearance = Appearance10
        Appearance14.FontData.Name = "Tahoma"
        Me.UltraDockManager1.DefaultPaneSettings.Appearance = Appearance14
        DockAreaPane1.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.TabGroup
        Appearance12.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance12.BackColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance12.BackColorDisabled2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance12.BackGradientAlignment = Infragistics.Win.GradientAlignment.Container
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.BackHatchStyle = Infragistics.Win.BackHatchStyle.ForwardDiagonal
        Appearance12.BorderColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance12.BorderColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance12.BorderColor3DBase = System.Drawing.SystemColors.InactiveCaptionText
        DockAreaPane1.DefaultPaneSettings.CaptionAppearance = Appearance12
        DockAreaPane1.DockedBefore = New System.Guid("4dbd3096-2c68-450b-ae81-ba4fa027ac64")
        DockAreaPane1.FloatingLocation = New System.Drawing.Point(584, 389)
        DockableControlPane1.Control = Me.InfraExplorerBar
        DockableControlPane1.FlyoutSize = New System.Drawing.Size(209, -1)
        DockableControlPane1.OriginalControlBounds = New System.Drawing.Rectangle(525, 64, 206, 385)
        Appearance11.FontData.Name = "Tahoma"
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        DockableControlPane1.Settings.Appearance = Appearance11
        DockableControlPane1.Settings.BorderStyleCaption = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        DockableControlPane1.Settings.BorderStylePane = Infragistics.Win.UIElementBorderStyle.InsetSoft
        DockableControlPane1.Size = New System.Drawing.Size(100, 125)
        DockableControlPane1.Text = "ليست كشويي"
        DockAreaPane1.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane1})
        Appearance15.FontData.Name = "Tahoma"
        DockAreaPane1.Settings.Appearance = Appearance15
        DockAreaPane1.Size = New System.Drawing.Size(213, 480)
        DockAreaPane2.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.TabGroup
        Appearance9.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance9.BackColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance9.BackColorDisabled2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Container
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BackHatchStyle = Infragistics.Win.BackHatchStyle.ForwardDiagonal
        Appearance9.BorderColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance9.BorderColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance9.BorderColor3DBase = System.Drawing.SystemColors.InactiveCaptionText
        DockAreaPane2.DefaultPaneSettings.CaptionAppearance = Appearance9
        DockAreaPane2.DockedBefore = New System.Guid("98ca49bf-8b1f-4588-bfce-e757f7092503")
        DockAreaPane2.FloatingLocation = New System.Drawing.Point(584, 389)
        DockableControlPane2.Control = Me.ToolStrip1
        DockableControlPane2.FlyoutSize = New System.Drawing.Size(196, -1)
        DockableControlPane2.OriginalControlBounds = New System.Drawing.Rectangle(0, 24, 731, 40)
        Appearance13.FontData.Name = "Tahoma"
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        DockableControlPane2.Settings.Appearance = Appearance13
        DockableControlPane2.Settings.BorderStyleCaption = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        DockableControlPane2.Settings.BorderStylePane = Infragistics.Win.UIElementBorderStyle.InsetSoft
        DockableControlPane2.Size = New System.Drawing.Size(100, 75)
        DockableControlPane2.Text = "ليست ميانبر"
        DockAreaPane2.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane2})
        Appearance17.FontData.Name = "Tahoma"
        DockAreaPane2.Settings.Appearance = Appearance17
        DockAreaPane2.Size = New System.Drawing.Size(462, 66)
        DockAreaPane3.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.TabGroup
        Appearance16.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance16.BackColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance16.BackColorDisabled = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance16.BackColorDisabled2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Container
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BackHatchStyle = Infragistics.Win.BackHatchStyle.ForwardDiagonal
        Appearance16.BorderColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance16.BorderColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance16.BorderColor3DBase = System.Drawing.SystemColors.InactiveCaptionText
        DockAreaPane3.DefaultPaneSettings.CaptionAppearance = Appearance16
        DockAreaPane3.FloatingLocation = New System.Drawing.Point(584, 389)
        Appearance7.FontData.Name = "Tahoma"
        DockAreaPane3.Settings.Appearance = Appearance7
        DockAreaPane3.Size = New System.Drawing.Size(199, 425)
        Me.UltraDockManager1.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane1, DockAreaPane2, DockAreaPane3})
        Me.UltraDockManager1.DragWindowColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.UltraDockManager1.DragWindowStyle = Infragistics.Win.UltraWinDock.DragWindowStyle.LayeredWindowWithIndicators
        Me.UltraDockManager1.HostControl = Me
        Me.UltraDockManager1.LayoutStyle = Infragistics.Win.UltraWinDock.DockAreaLayoutStyle.IndividualLimit
        Appearance8.FontData.Name = "Tahoma"
        Me.UltraDockManager1.NavigatorSettings.Appearance = Appearance8
        Me.UltraDockManager1.ShowDisabledButtons = False
        Me.UltraDockManager1.ShowMaximizeButton = True
        Me.UltraDockManager1.ShowMenuButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.ShowUnpinnedTabAreas = Infragistics.Win.DefaultableBoolean.[True]
        Appearance18.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance18.BackColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance18.BackColorDisabled = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance18.BackColorDisabled2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.BackHatchStyle = Infragistics.Win.BackHatchStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance18.BorderColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance18.BorderColor3DBase = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance18.FontData.Name = "Tahoma"
        Me.UltraDockManager1.SplitterBarAppearance = Appearance18
        Me.UltraDockManager1.SplitterBarWidth = 2
        Appearance26.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance26.BackColor2 = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance26.FontData.Name = "Tahoma"
        Me.UltraDockManager1.UnpinnedTabAreaAppearance = Appearance26
        Me.UltraDockManager1.UnpinnedTabStyle = Infragistics.Win.UltraWinTabs.TabStyle.VisualStudio2005
        Me.UltraDockManager1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraDockManager1.WindowStyle = Infragistics.Win.UltraWinDock.WindowStyle.VisualStudio2005
        '
        '_FrmMainUnpinnedTabAreaLeft
        '
        Me._FrmMainUnpinnedTabAreaLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me._FrmMainUnpinnedTabAreaLeft.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._FrmMainUnpinnedTabAreaLeft.Location = New System.Drawing.Point(0, 22)
        Me._FrmMainUnpinnedTabAreaLeft.Name = "_FrmMainUnpinnedTabAreaLeft"
        Me._FrmMainUnpinnedTabAreaLeft.Owner = Me.UltraDockManager1
        Me._FrmMainUnpinnedTabAreaLeft.Size = New System.Drawing.Size(0, 480)
        Me._FrmMainUnpinnedTabAreaLeft.TabIndex = 23
        '
        '_FrmMainUnpinnedTabAreaRight
        '
        Me._FrmMainUnpinnedTabAreaRight.Dock = System.Windows.Forms.DockStyle.Right
        Me._FrmMainUnpinnedTabAreaRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._FrmMainUnpinnedTabAreaRight.Location = New System.Drawing.Point(677, 22)
        Me._FrmMainUnpinnedTabAreaRight.Name = "_FrmMainUnpinnedTabAreaRight"
        Me._FrmMainUnpinnedTabAreaRight.Owner = Me.UltraDockManager1
        Me._FrmMainUnpinnedTabAreaRight.Size = New System.Drawing.Size(0, 480)
        Me._FrmMainUnpinnedTabAreaRight.TabIndex = 24
        '
        '_FrmMainUnpinnedTabAreaTop
        '
        Me._FrmMainUnpinnedTabAreaTop.Dock = System.Windows.Forms.DockStyle.Top
        Me._FrmMainUnpinnedTabAreaTop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._FrmMainUnpinnedTabAreaTop.Location = New System.Drawing.Point(0, 22)
        Me._FrmMainUnpinnedTabAreaTop.Name = "_FrmMainUnpinnedTabAreaTop"
        Me._FrmMainUnpinnedTabAreaTop.Owner = Me.UltraDockManager1
        Me._FrmMainUnpinnedTabAreaTop.Size = New System.Drawing.Size(677, 0)
        Me._FrmMainUnpinnedTabAreaTop.TabIndex = 25
        '
        '_FrmMainUnpinnedTabAreaBottom
        '
        Me._FrmMainUnpinnedTabAreaBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._FrmMainUnpinnedTabAreaBottom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._FrmMainUnpinnedTabAreaBottom.Location = New System.Drawing.Point(0, 502)
        Me._FrmMainUnpinnedTabAreaBottom.Name = "_FrmMainUnpinnedTabAreaBottom"
        Me._FrmMainUnpinnedTabAreaBottom.Owner = Me.UltraDockManager1
        Me._FrmMainUnpinnedTabAreaBottom.Size = New System.Drawing.Size(677, 0)
        Me._FrmMainUnpinnedTabAreaBottom.TabIndex = 26
        '
        '_FrmMainAutoHideControl
        '
        Me._FrmMainAutoHideControl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._FrmMainAutoHideControl.Location = New System.Drawing.Point(444, 22)
        Me._FrmMainAutoHideControl.Name = "_FrmMainAutoHideControl"
        Me._FrmMainAutoHideControl.Owner = Me.UltraDockManager1
        Me._FrmMainAutoHideControl.Size = New System.Drawing.Size(211, 480)
        Me._FrmMainAutoHideControl.TabIndex = 27
        '
        'DockableWindow1
        '
        Me.DockableWindow1.Controls.Add(Me.InfraExplorerBar)
        Me.DockableWindow1.Location = New System.Drawing.Point(2, 0)
        Me.DockableWindow1.Name = "DockableWindow1"
        Me.DockableWindow1.Owner = Me.UltraDockManager1
        Me.DockableWindow1.Size = New System.Drawing.Size(213, 480)
        Me.DockableWindow1.TabIndex = 33
        '
        'DockableWindow2
        '
        Me.DockableWindow2.Controls.Add(Me.ToolStrip1)
        Me.DockableWindow2.Location = New System.Drawing.Point(0, 0)
        Me.DockableWindow2.Name = "DockableWindow2"
        Me.DockableWindow2.Owner = Me.UltraDockManager1
        Me.DockableWindow2.Size = New System.Drawing.Size(462, 66)
        Me.DockableWindow2.TabIndex = 34
        '
        'WindowDockingArea1
        '
        Me.WindowDockingArea1.Controls.Add(Me.DockableWindow1)
        Me.WindowDockingArea1.Dock = System.Windows.Forms.DockStyle.Right
        Me.WindowDockingArea1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.WindowDockingArea1.Location = New System.Drawing.Point(462, 22)
        Me.WindowDockingArea1.Name = "WindowDockingArea1"
        Me.WindowDockingArea1.Owner = Me.UltraDockManager1
        Me.WindowDockingArea1.Size = New System.Drawing.Size(215, 480)
        Me.WindowDockingArea1.TabIndex = 31
        '
        'WindowDockingArea3
        '
        Me.WindowDockingArea3.Controls.Add(Me.DockableWindow2)
        Me.WindowDockingArea3.Dock = System.Windows.Forms.DockStyle.Top
        Me.WindowDockingArea3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.WindowDockingArea3.Location = New System.Drawing.Point(0, 22)
        Me.WindowDockingArea3.Name = "WindowDockingArea3"
        Me.WindowDockingArea3.Owner = Me.UltraDockManager1
        Me.WindowDockingArea3.Size = New System.Drawing.Size(462, 68)
        Me.WindowDockingArea3.TabIndex = 29
        '
        'WindowDockingArea2
        '
        Me.WindowDockingArea2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WindowDockingArea2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.WindowDockingArea2.Location = New System.Drawing.Point(436, 24)
        Me.WindowDockingArea2.Name = "WindowDockingArea2"
        Me.WindowDockingArea2.Owner = Me.UltraDockManager1
        Me.WindowDockingArea2.Size = New System.Drawing.Size(199, 425)
        Me.WindowDockingArea2.TabIndex = 30
        '
        'TimerConnect
        '
        Me.TimerConnect.Interval = 10000
        '
        'TimerCheckActiveUser
        '
        Me.TimerCheckActiveUser.Interval = 11010
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(677, 524)
        Me.Controls.Add(Me._FrmMainAutoHideControl)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.WindowDockingArea3)
        Me.Controls.Add(Me.WindowDockingArea1)
        Me.Controls.Add(Me._FrmMainUnpinnedTabAreaTop)
        Me.Controls.Add(Me._FrmMainUnpinnedTabAreaBottom)
        Me.Controls.Add(Me._FrmMainUnpinnedTabAreaLeft)
        Me.Controls.Add(Me._FrmMainUnpinnedTabAreaRight)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.HelpProvider.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(123, 127)
        Me.Name = "FrmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Text = "فرم اصلي"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.InfraExplorerBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStripNotifyIcon.ResumeLayout(False)
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.UltraTabbedMdiManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockableWindow1.ResumeLayout(False)
        Me.DockableWindow2.ResumeLayout(False)
        Me.WindowDockingArea1.ResumeLayout(False)
        Me.WindowDockingArea3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
