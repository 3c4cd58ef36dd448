<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabGroupSettingsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents ultraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents ultraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents propGridAppearances As System.Windows.Forms.PropertyGrid
    Friend WithEvents cboAppearances As WinCreatorComponent.BravotroComboBox
    Friend WithEvents ultraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkLstScrollButtonTypes As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkScrollButtonTypes As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents lblScrollTrackExtent As System.Windows.Forms.Label
    Friend WithEvents udScrollTrackExtent As WinCreatorComponent.NumericUpDown
    Friend WithEvents lblScrollArrowStyle As System.Windows.Forms.Label
    Friend WithEvents cboScrollArrowStyle As WinCreatorComponent.BravotroComboBox
    Friend WithEvents cboScrollButtons As WinCreatorComponent.BravotroComboBox
    Friend WithEvents lblScrollButtons As System.Windows.Forms.Label
    Friend WithEvents ultraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblAutoSelectDelay As System.Windows.Forms.Label
    Friend WithEvents numericUpDown1 As WinCreatorComponent.NumericUpDown
    Friend WithEvents cboTabButtonStyle As WinCreatorComponent.BravotroComboBox
    Friend WithEvents chkShowButtonSeparators As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents lblButtonStyle As System.Windows.Forms.Label
    Friend WithEvents cboButtonStyle As WinCreatorComponent.BravotroComboBox
    Friend WithEvents chkAllowDrop As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents chkAutoSelect As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents lblTabButtonStyle As System.Windows.Forms.Label
    Friend WithEvents ultraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboTabOrientation As WinCreatorComponent.BravotroComboBox
    Friend WithEvents lblTabOrientation As System.Windows.Forms.Label
    Friend WithEvents chkUseInterTabSpacing As WinCreatorComponent.BravotroCheckBox
    Friend WithEvents udInterTabSpacing As WinCreatorComponent.NumericUpDown
    Friend WithEvents lblTabSizing As System.Windows.Forms.Label
    Friend WithEvents cboTabSizing As WinCreatorComponent.BravotroComboBox
    Friend WithEvents lblTabStyle As System.Windows.Forms.Label
    Friend WithEvents cboTabStyle As WinCreatorComponent.BravotroComboBox
    Friend WithEvents lblTabsPerRow As System.Windows.Forms.Label
    Friend WithEvents udTabsPerRow As WinCreatorComponent.NumericUpDown
    Friend WithEvents lblTextOrientation As System.Windows.Forms.Label
    Friend WithEvents cboTextOrientation As WinCreatorComponent.BravotroComboBox
    Friend WithEvents ultraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblMinTabWidth As System.Windows.Forms.Label
    Friend WithEvents udMaxTabWidth As WinCreatorComponent.NumericUpDown
    Friend WithEvents udMinTabWidth As WinCreatorComponent.NumericUpDown
    Friend WithEvents lblMaxTabWidth As System.Windows.Forms.Label
    Friend WithEvents lblTabHeight As System.Windows.Forms.Label
    Friend WithEvents udTabHeight As WinCreatorComponent.NumericUpDown
    Friend WithEvents lblTabPaddingHeight As System.Windows.Forms.Label
    Friend WithEvents udTabPaddingHeight As WinCreatorComponent.NumericUpDown
    Friend WithEvents udTabPaddingWidth As WinCreatorComponent.NumericUpDown
    Friend WithEvents lblTabPaddingWidth As System.Windows.Forms.Label
    Friend WithEvents lblShowPartialTabs As System.Windows.Forms.Label
    Friend WithEvents cboShowPartialTabs As WinCreatorComponent.BravotroComboBox
    Friend WithEvents cboShowTabListButton As WinCreatorComponent.BravotroComboBox
    Private WithEvents lblCloseButtonLocation As System.Windows.Forms.Label
    Private WithEvents cboCloseButtonLocation As WinCreatorComponent.BravotroComboBox
    Friend WithEvents lblShowTabListButton As System.Windows.Forms.Label

    '''<summary>
    '''NOTE: The following procedure is required by the Windows Form Designer
    '''It can be modified using the Windows Form Designer.  
    '''Do not modify it using the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.ultraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblShowPartialTabs = New System.Windows.Forms.Label
        Me.cboShowPartialTabs = New WinCreatorComponent.BravotroComboBox
        Me.cboTabOrientation = New WinCreatorComponent.BravotroComboBox
        Me.lblTabOrientation = New System.Windows.Forms.Label
        Me.chkUseInterTabSpacing = New WinCreatorComponent.BravotroCheckBox
        Me.udInterTabSpacing = New WinCreatorComponent.NumericUpDown
        Me.lblTabSizing = New System.Windows.Forms.Label
        Me.cboTabSizing = New WinCreatorComponent.BravotroComboBox
        Me.lblTabStyle = New System.Windows.Forms.Label
        Me.cboTabStyle = New WinCreatorComponent.BravotroComboBox
        Me.lblTabsPerRow = New System.Windows.Forms.Label
        Me.udTabsPerRow = New WinCreatorComponent.NumericUpDown
        Me.lblTextOrientation = New System.Windows.Forms.Label
        Me.cboTextOrientation = New WinCreatorComponent.BravotroComboBox
        Me.ultraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblMinTabWidth = New System.Windows.Forms.Label
        Me.udMaxTabWidth = New WinCreatorComponent.NumericUpDown
        Me.udMinTabWidth = New WinCreatorComponent.NumericUpDown
        Me.lblMaxTabWidth = New System.Windows.Forms.Label
        Me.lblTabHeight = New System.Windows.Forms.Label
        Me.udTabHeight = New WinCreatorComponent.NumericUpDown
        Me.lblTabPaddingHeight = New System.Windows.Forms.Label
        Me.udTabPaddingHeight = New WinCreatorComponent.NumericUpDown
        Me.udTabPaddingWidth = New WinCreatorComponent.NumericUpDown
        Me.lblTabPaddingWidth = New System.Windows.Forms.Label
        Me.ultraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.propGridAppearances = New System.Windows.Forms.PropertyGrid
        Me.cboAppearances = New WinCreatorComponent.BravotroComboBox
        Me.ultraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkLstScrollButtonTypes = New System.Windows.Forms.CheckedListBox
        Me.chkScrollButtonTypes = New WinCreatorComponent.BravotroCheckBox
        Me.lblScrollTrackExtent = New System.Windows.Forms.Label
        Me.udScrollTrackExtent = New WinCreatorComponent.NumericUpDown
        Me.lblScrollArrowStyle = New System.Windows.Forms.Label
        Me.cboScrollArrowStyle = New WinCreatorComponent.BravotroComboBox
        Me.cboScrollButtons = New WinCreatorComponent.BravotroComboBox
        Me.lblScrollButtons = New System.Windows.Forms.Label
        Me.ultraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cboShowTabListButton = New WinCreatorComponent.BravotroComboBox
        Me.lblShowTabListButton = New System.Windows.Forms.Label
        Me.lblAutoSelectDelay = New System.Windows.Forms.Label
        Me.numericUpDown1 = New WinCreatorComponent.NumericUpDown
        Me.cboTabButtonStyle = New WinCreatorComponent.BravotroComboBox
        Me.chkShowButtonSeparators = New WinCreatorComponent.BravotroCheckBox
        Me.lblButtonStyle = New System.Windows.Forms.Label
        Me.cboButtonStyle = New WinCreatorComponent.BravotroComboBox
        Me.chkAllowDrop = New WinCreatorComponent.BravotroCheckBox
        Me.chkAutoSelect = New WinCreatorComponent.BravotroCheckBox
        Me.lblTabButtonStyle = New System.Windows.Forms.Label
        Me.tabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.ultraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblCloseButtonLocation = New System.Windows.Forms.Label
        Me.cboCloseButtonLocation = New WinCreatorComponent.BravotroComboBox
        Me.ultraTabPageControl4.SuspendLayout()
        CType(Me.udInterTabSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTabsPerRow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ultraTabPageControl5.SuspendLayout()
        CType(Me.udMaxTabWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udMinTabWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTabHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTabPaddingHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTabPaddingWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ultraTabPageControl1.SuspendLayout()
        Me.ultraTabPageControl2.SuspendLayout()
        CType(Me.udScrollTrackExtent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ultraTabPageControl3.SuspendLayout()
        CType(Me.numericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ultraTabPageControl4
        '
        Me.ultraTabPageControl4.Controls.Add(Me.lblShowPartialTabs)
        Me.ultraTabPageControl4.Controls.Add(Me.cboShowPartialTabs)
        Me.ultraTabPageControl4.Controls.Add(Me.cboTabOrientation)
        Me.ultraTabPageControl4.Controls.Add(Me.lblTabOrientation)
        Me.ultraTabPageControl4.Controls.Add(Me.chkUseInterTabSpacing)
        Me.ultraTabPageControl4.Controls.Add(Me.udInterTabSpacing)
        Me.ultraTabPageControl4.Controls.Add(Me.lblTabSizing)
        Me.ultraTabPageControl4.Controls.Add(Me.cboTabSizing)
        Me.ultraTabPageControl4.Controls.Add(Me.lblTabStyle)
        Me.ultraTabPageControl4.Controls.Add(Me.cboTabStyle)
        Me.ultraTabPageControl4.Controls.Add(Me.lblTabsPerRow)
        Me.ultraTabPageControl4.Controls.Add(Me.udTabsPerRow)
        Me.ultraTabPageControl4.Controls.Add(Me.lblTextOrientation)
        Me.ultraTabPageControl4.Controls.Add(Me.cboTextOrientation)
        Me.ultraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.ultraTabPageControl4.Name = "ultraTabPageControl4"
        Me.ultraTabPageControl4.Size = New System.Drawing.Size(290, 212)
        '
        'lblShowPartialTabs
        '
        Me.lblShowPartialTabs.Location = New System.Drawing.Point(7, 192)
        Me.lblShowPartialTabs.Name = "lblShowPartialTabs"
        Me.lblShowPartialTabs.Size = New System.Drawing.Size(108, 16)
        Me.lblShowPartialTabs.TabIndex = 14
        Me.lblShowPartialTabs.Text = "Show Partial Tabs:"
        '
        'cboShowPartialTabs
        '
        Me.cboShowPartialTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboShowPartialTabs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowPartialTabs.Location = New System.Drawing.Point(119, 184)
        Me.cboShowPartialTabs.MaxDropDownItems = 11
        Me.cboShowPartialTabs.Name = "cboShowPartialTabs"
        Me.cboShowPartialTabs.Size = New System.Drawing.Size(164, 21)
        Me.cboShowPartialTabs.TabIndex = 15
        '
        'cboTabOrientation
        '
        Me.cboTabOrientation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTabOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTabOrientation.Location = New System.Drawing.Point(120, 88)
        Me.cboTabOrientation.Name = "cboTabOrientation"
        Me.cboTabOrientation.Size = New System.Drawing.Size(164, 21)
        Me.cboTabOrientation.TabIndex = 3
        '
        'lblTabOrientation
        '
        Me.lblTabOrientation.Location = New System.Drawing.Point(8, 93)
        Me.lblTabOrientation.Name = "lblTabOrientation"
        Me.lblTabOrientation.Size = New System.Drawing.Size(108, 16)
        Me.lblTabOrientation.TabIndex = 6
        Me.lblTabOrientation.Text = "Tab Orientation:"
        '
        'chkUseInterTabSpacing
        '
        Me.chkUseInterTabSpacing.Location = New System.Drawing.Point(8, 152)
        Me.chkUseInterTabSpacing.Name = "chkUseInterTabSpacing"
        Me.chkUseInterTabSpacing.Size = New System.Drawing.Size(108, 20)
        Me.chkUseInterTabSpacing.TabIndex = 10
        Me.chkUseInterTabSpacing.Text = "InterTabSpacing"
        '
        'udInterTabSpacing
        '
        Me.udInterTabSpacing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udInterTabSpacing.Location = New System.Drawing.Point(120, 152)
        Me.udInterTabSpacing.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.udInterTabSpacing.Name = "udInterTabSpacing"
        Me.udInterTabSpacing.Size = New System.Drawing.Size(164, 20)
        Me.udInterTabSpacing.TabIndex = 11
        Me.udInterTabSpacing.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTabSizing
        '
        Me.lblTabSizing.Location = New System.Drawing.Point(8, 41)
        Me.lblTabSizing.Name = "lblTabSizing"
        Me.lblTabSizing.Size = New System.Drawing.Size(108, 16)
        Me.lblTabSizing.TabIndex = 2
        Me.lblTabSizing.Text = "Tab Sizing:"
        '
        'cboTabSizing
        '
        Me.cboTabSizing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTabSizing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTabSizing.Location = New System.Drawing.Point(120, 36)
        Me.cboTabSizing.Name = "cboTabSizing"
        Me.cboTabSizing.Size = New System.Drawing.Size(164, 21)
        Me.cboTabSizing.TabIndex = 7
        '
        'lblTabStyle
        '
        Me.lblTabStyle.Location = New System.Drawing.Point(8, 9)
        Me.lblTabStyle.Name = "lblTabStyle"
        Me.lblTabStyle.Size = New System.Drawing.Size(108, 16)
        Me.lblTabStyle.TabIndex = 0
        Me.lblTabStyle.Text = "Tab Style:"
        '
        'cboTabStyle
        '
        Me.cboTabStyle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTabStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTabStyle.Location = New System.Drawing.Point(120, 4)
        Me.cboTabStyle.MaxDropDownItems = 11
        Me.cboTabStyle.Name = "cboTabStyle"
        Me.cboTabStyle.Size = New System.Drawing.Size(164, 21)
        Me.cboTabStyle.TabIndex = 1
        '
        'lblTabsPerRow
        '
        Me.lblTabsPerRow.Location = New System.Drawing.Point(40, 64)
        Me.lblTabsPerRow.Name = "lblTabsPerRow"
        Me.lblTabsPerRow.Size = New System.Drawing.Size(108, 16)
        Me.lblTabsPerRow.TabIndex = 4
        Me.lblTabsPerRow.Text = "Tabs Per Row:"
        '
        'udTabsPerRow
        '
        Me.udTabsPerRow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udTabsPerRow.Location = New System.Drawing.Point(152, 60)
        Me.udTabsPerRow.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.udTabsPerRow.Name = "udTabsPerRow"
        Me.udTabsPerRow.Size = New System.Drawing.Size(132, 20)
        Me.udTabsPerRow.TabIndex = 5
        Me.udTabsPerRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTabsPerRow.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'lblTextOrientation
        '
        Me.lblTextOrientation.Location = New System.Drawing.Point(8, 125)
        Me.lblTextOrientation.Name = "lblTextOrientation"
        Me.lblTextOrientation.Size = New System.Drawing.Size(108, 16)
        Me.lblTextOrientation.TabIndex = 8
        Me.lblTextOrientation.Text = "Text Orientation:"
        '
        'cboTextOrientation
        '
        Me.cboTextOrientation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTextOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextOrientation.Location = New System.Drawing.Point(120, 120)
        Me.cboTextOrientation.Name = "cboTextOrientation"
        Me.cboTextOrientation.Size = New System.Drawing.Size(164, 21)
        Me.cboTextOrientation.TabIndex = 9
        '
        'ultraTabPageControl5
        '
        Me.ultraTabPageControl5.Controls.Add(Me.lblMinTabWidth)
        Me.ultraTabPageControl5.Controls.Add(Me.udMaxTabWidth)
        Me.ultraTabPageControl5.Controls.Add(Me.udMinTabWidth)
        Me.ultraTabPageControl5.Controls.Add(Me.lblMaxTabWidth)
        Me.ultraTabPageControl5.Controls.Add(Me.lblTabHeight)
        Me.ultraTabPageControl5.Controls.Add(Me.udTabHeight)
        Me.ultraTabPageControl5.Controls.Add(Me.lblTabPaddingHeight)
        Me.ultraTabPageControl5.Controls.Add(Me.udTabPaddingHeight)
        Me.ultraTabPageControl5.Controls.Add(Me.udTabPaddingWidth)
        Me.ultraTabPageControl5.Controls.Add(Me.lblTabPaddingWidth)
        Me.ultraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.ultraTabPageControl5.Name = "ultraTabPageControl5"
        Me.ultraTabPageControl5.Size = New System.Drawing.Size(290, 212)
        '
        'lblMinTabWidth
        '
        Me.lblMinTabWidth.Location = New System.Drawing.Point(4, 48)
        Me.lblMinTabWidth.Name = "lblMinTabWidth"
        Me.lblMinTabWidth.Size = New System.Drawing.Size(108, 16)
        Me.lblMinTabWidth.TabIndex = 2
        Me.lblMinTabWidth.Text = "Minimum TabWidth:"
        '
        'udMaxTabWidth
        '
        Me.udMaxTabWidth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udMaxTabWidth.Location = New System.Drawing.Point(116, 72)
        Me.udMaxTabWidth.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.udMaxTabWidth.Name = "udMaxTabWidth"
        Me.udMaxTabWidth.Size = New System.Drawing.Size(168, 20)
        Me.udMaxTabWidth.TabIndex = 5
        Me.udMaxTabWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udMaxTabWidth.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'udMinTabWidth
        '
        Me.udMinTabWidth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udMinTabWidth.Location = New System.Drawing.Point(116, 44)
        Me.udMinTabWidth.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.udMinTabWidth.Name = "udMinTabWidth"
        Me.udMinTabWidth.Size = New System.Drawing.Size(168, 20)
        Me.udMinTabWidth.TabIndex = 3
        Me.udMinTabWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udMinTabWidth.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'lblMaxTabWidth
        '
        Me.lblMaxTabWidth.Location = New System.Drawing.Point(4, 76)
        Me.lblMaxTabWidth.Name = "lblMaxTabWidth"
        Me.lblMaxTabWidth.Size = New System.Drawing.Size(108, 16)
        Me.lblMaxTabWidth.TabIndex = 4
        Me.lblMaxTabWidth.Text = "Maximum TabWidth:"
        '
        'lblTabHeight
        '
        Me.lblTabHeight.Location = New System.Drawing.Point(4, 16)
        Me.lblTabHeight.Name = "lblTabHeight"
        Me.lblTabHeight.Size = New System.Drawing.Size(108, 16)
        Me.lblTabHeight.TabIndex = 0
        Me.lblTabHeight.Text = "Tab Height:"
        '
        'udTabHeight
        '
        Me.udTabHeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udTabHeight.Location = New System.Drawing.Point(116, 12)
        Me.udTabHeight.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.udTabHeight.Name = "udTabHeight"
        Me.udTabHeight.Size = New System.Drawing.Size(168, 20)
        Me.udTabHeight.TabIndex = 1
        Me.udTabHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTabHeight.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'lblTabPaddingHeight
        '
        Me.lblTabPaddingHeight.Location = New System.Drawing.Point(4, 140)
        Me.lblTabPaddingHeight.Name = "lblTabPaddingHeight"
        Me.lblTabPaddingHeight.Size = New System.Drawing.Size(108, 16)
        Me.lblTabPaddingHeight.TabIndex = 8
        Me.lblTabPaddingHeight.Text = "TabPadding Height:"
        '
        'udTabPaddingHeight
        '
        Me.udTabPaddingHeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udTabPaddingHeight.Location = New System.Drawing.Point(116, 136)
        Me.udTabPaddingHeight.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.udTabPaddingHeight.Name = "udTabPaddingHeight"
        Me.udTabPaddingHeight.Size = New System.Drawing.Size(168, 20)
        Me.udTabPaddingHeight.TabIndex = 9
        Me.udTabPaddingHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTabPaddingHeight.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'udTabPaddingWidth
        '
        Me.udTabPaddingWidth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udTabPaddingWidth.Location = New System.Drawing.Point(116, 108)
        Me.udTabPaddingWidth.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.udTabPaddingWidth.Name = "udTabPaddingWidth"
        Me.udTabPaddingWidth.Size = New System.Drawing.Size(168, 20)
        Me.udTabPaddingWidth.TabIndex = 7
        Me.udTabPaddingWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTabPaddingWidth.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'lblTabPaddingWidth
        '
        Me.lblTabPaddingWidth.Location = New System.Drawing.Point(4, 112)
        Me.lblTabPaddingWidth.Name = "lblTabPaddingWidth"
        Me.lblTabPaddingWidth.Size = New System.Drawing.Size(108, 16)
        Me.lblTabPaddingWidth.TabIndex = 6
        Me.lblTabPaddingWidth.Text = "TabPadding Width:"
        '
        'ultraTabPageControl1
        '
        Me.ultraTabPageControl1.Controls.Add(Me.propGridAppearances)
        Me.ultraTabPageControl1.Controls.Add(Me.cboAppearances)
        Me.ultraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.ultraTabPageControl1.Name = "ultraTabPageControl1"
        Me.ultraTabPageControl1.Size = New System.Drawing.Size(290, 212)
        '
        'propGridAppearances
        '
        Me.propGridAppearances.Dock = System.Windows.Forms.DockStyle.Fill
        Me.propGridAppearances.HelpVisible = False
        Me.propGridAppearances.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.propGridAppearances.Location = New System.Drawing.Point(0, 21)
        Me.propGridAppearances.Name = "propGridAppearances"
        Me.propGridAppearances.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.propGridAppearances.Size = New System.Drawing.Size(290, 191)
        Me.propGridAppearances.TabIndex = 1
        Me.propGridAppearances.ToolbarVisible = False
        '
        'cboAppearances
        '
        Me.cboAppearances.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboAppearances.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppearances.Location = New System.Drawing.Point(0, 0)
        Me.cboAppearances.Name = "cboAppearances"
        Me.cboAppearances.Size = New System.Drawing.Size(290, 21)
        Me.cboAppearances.TabIndex = 0
        '
        'ultraTabPageControl2
        '
        Me.ultraTabPageControl2.Controls.Add(Me.chkLstScrollButtonTypes)
        Me.ultraTabPageControl2.Controls.Add(Me.chkScrollButtonTypes)
        Me.ultraTabPageControl2.Controls.Add(Me.lblScrollTrackExtent)
        Me.ultraTabPageControl2.Controls.Add(Me.udScrollTrackExtent)
        Me.ultraTabPageControl2.Controls.Add(Me.lblScrollArrowStyle)
        Me.ultraTabPageControl2.Controls.Add(Me.cboScrollArrowStyle)
        Me.ultraTabPageControl2.Controls.Add(Me.cboScrollButtons)
        Me.ultraTabPageControl2.Controls.Add(Me.lblScrollButtons)
        Me.ultraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.ultraTabPageControl2.Name = "ultraTabPageControl2"
        Me.ultraTabPageControl2.Size = New System.Drawing.Size(290, 212)
        '
        'chkLstScrollButtonTypes
        '
        Me.chkLstScrollButtonTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLstScrollButtonTypes.IntegralHeight = False
        Me.chkLstScrollButtonTypes.Location = New System.Drawing.Point(4, 112)
        Me.chkLstScrollButtonTypes.Name = "chkLstScrollButtonTypes"
        Me.chkLstScrollButtonTypes.Size = New System.Drawing.Size(284, 96)
        Me.chkLstScrollButtonTypes.TabIndex = 7
        '
        'chkScrollButtonTypes
        '
        Me.chkScrollButtonTypes.Location = New System.Drawing.Point(4, 92)
        Me.chkScrollButtonTypes.Name = "chkScrollButtonTypes"
        Me.chkScrollButtonTypes.Size = New System.Drawing.Size(156, 20)
        Me.chkScrollButtonTypes.TabIndex = 6
        Me.chkScrollButtonTypes.Text = "Default ScrollButtonTypes"
        '
        'lblScrollTrackExtent
        '
        Me.lblScrollTrackExtent.Location = New System.Drawing.Point(8, 64)
        Me.lblScrollTrackExtent.Name = "lblScrollTrackExtent"
        Me.lblScrollTrackExtent.Size = New System.Drawing.Size(108, 16)
        Me.lblScrollTrackExtent.TabIndex = 4
        Me.lblScrollTrackExtent.Text = "Scroll Track Extent:"
        '
        'udScrollTrackExtent
        '
        Me.udScrollTrackExtent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udScrollTrackExtent.Location = New System.Drawing.Point(120, 60)
        Me.udScrollTrackExtent.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.udScrollTrackExtent.Name = "udScrollTrackExtent"
        Me.udScrollTrackExtent.Size = New System.Drawing.Size(168, 20)
        Me.udScrollTrackExtent.TabIndex = 5
        Me.udScrollTrackExtent.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udScrollTrackExtent.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'lblScrollArrowStyle
        '
        Me.lblScrollArrowStyle.Location = New System.Drawing.Point(8, 8)
        Me.lblScrollArrowStyle.Name = "lblScrollArrowStyle"
        Me.lblScrollArrowStyle.Size = New System.Drawing.Size(108, 16)
        Me.lblScrollArrowStyle.TabIndex = 0
        Me.lblScrollArrowStyle.Text = "Scroll Arrow Style:"
        '
        'cboScrollArrowStyle
        '
        Me.cboScrollArrowStyle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboScrollArrowStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScrollArrowStyle.Location = New System.Drawing.Point(120, 4)
        Me.cboScrollArrowStyle.Name = "cboScrollArrowStyle"
        Me.cboScrollArrowStyle.Size = New System.Drawing.Size(168, 21)
        Me.cboScrollArrowStyle.TabIndex = 1
        '
        'cboScrollButtons
        '
        Me.cboScrollButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboScrollButtons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScrollButtons.Location = New System.Drawing.Point(120, 32)
        Me.cboScrollButtons.Name = "cboScrollButtons"
        Me.cboScrollButtons.Size = New System.Drawing.Size(168, 21)
        Me.cboScrollButtons.TabIndex = 3
        '
        'lblScrollButtons
        '
        Me.lblScrollButtons.Location = New System.Drawing.Point(8, 36)
        Me.lblScrollButtons.Name = "lblScrollButtons"
        Me.lblScrollButtons.Size = New System.Drawing.Size(108, 16)
        Me.lblScrollButtons.TabIndex = 2
        Me.lblScrollButtons.Text = "Scroll Buttons:"
        '
        'ultraTabPageControl3
        '
        Me.ultraTabPageControl3.Controls.Add(Me.lblCloseButtonLocation)
        Me.ultraTabPageControl3.Controls.Add(Me.cboCloseButtonLocation)
        Me.ultraTabPageControl3.Controls.Add(Me.cboShowTabListButton)
        Me.ultraTabPageControl3.Controls.Add(Me.lblShowTabListButton)
        Me.ultraTabPageControl3.Controls.Add(Me.lblAutoSelectDelay)
        Me.ultraTabPageControl3.Controls.Add(Me.numericUpDown1)
        Me.ultraTabPageControl3.Controls.Add(Me.cboTabButtonStyle)
        Me.ultraTabPageControl3.Controls.Add(Me.chkShowButtonSeparators)
        Me.ultraTabPageControl3.Controls.Add(Me.lblButtonStyle)
        Me.ultraTabPageControl3.Controls.Add(Me.cboButtonStyle)
        Me.ultraTabPageControl3.Controls.Add(Me.chkAllowDrop)
        Me.ultraTabPageControl3.Controls.Add(Me.chkAutoSelect)
        Me.ultraTabPageControl3.Controls.Add(Me.lblTabButtonStyle)
        Me.ultraTabPageControl3.Location = New System.Drawing.Point(3, 3)
        Me.ultraTabPageControl3.Name = "ultraTabPageControl3"
        Me.ultraTabPageControl3.Size = New System.Drawing.Size(290, 224)
        '
        'cboShowTabListButton
        '
        Me.cboShowTabListButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboShowTabListButton.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowTabListButton.Location = New System.Drawing.Point(132, 193)
        Me.cboShowTabListButton.Name = "cboShowTabListButton"
        Me.cboShowTabListButton.Size = New System.Drawing.Size(155, 21)
        Me.cboShowTabListButton.TabIndex = 13
        '
        'lblShowTabListButton
        '
        Me.lblShowTabListButton.Location = New System.Drawing.Point(8, 198)
        Me.lblShowTabListButton.Name = "lblShowTabListButton"
        Me.lblShowTabListButton.Size = New System.Drawing.Size(108, 16)
        Me.lblShowTabListButton.TabIndex = 12
        Me.lblShowTabListButton.Text = "ShowTabListButton:"
        '
        'lblAutoSelectDelay
        '
        Me.lblAutoSelectDelay.Location = New System.Drawing.Point(40, 52)
        Me.lblAutoSelectDelay.Name = "lblAutoSelectDelay"
        Me.lblAutoSelectDelay.Size = New System.Drawing.Size(108, 16)
        Me.lblAutoSelectDelay.TabIndex = 2
        Me.lblAutoSelectDelay.Text = "AutoSelect Delay:"
        '
        'numericUpDown1
        '
        Me.numericUpDown1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numericUpDown1.Location = New System.Drawing.Point(152, 48)
        Me.numericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numericUpDown1.Name = "numericUpDown1"
        Me.numericUpDown1.Size = New System.Drawing.Size(136, 20)
        Me.numericUpDown1.TabIndex = 3
        Me.numericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'cboTabButtonStyle
        '
        Me.cboTabButtonStyle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTabButtonStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTabButtonStyle.Location = New System.Drawing.Point(132, 165)
        Me.cboTabButtonStyle.Name = "cboTabButtonStyle"
        Me.cboTabButtonStyle.Size = New System.Drawing.Size(155, 21)
        Me.cboTabButtonStyle.TabIndex = 9
        '
        'chkShowButtonSeparators
        '
        Me.chkShowButtonSeparators.Location = New System.Drawing.Point(8, 76)
        Me.chkShowButtonSeparators.Name = "chkShowButtonSeparators"
        Me.chkShowButtonSeparators.Size = New System.Drawing.Size(160, 16)
        Me.chkShowButtonSeparators.TabIndex = 4
        Me.chkShowButtonSeparators.Text = "Show Button Separators"
        Me.chkShowButtonSeparators.ThreeState = True
        '
        'lblButtonStyle
        '
        Me.lblButtonStyle.Location = New System.Drawing.Point(8, 142)
        Me.lblButtonStyle.Name = "lblButtonStyle"
        Me.lblButtonStyle.Size = New System.Drawing.Size(108, 16)
        Me.lblButtonStyle.TabIndex = 6
        Me.lblButtonStyle.Text = "Button Style:"
        '
        'cboButtonStyle
        '
        Me.cboButtonStyle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboButtonStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboButtonStyle.Location = New System.Drawing.Point(132, 137)
        Me.cboButtonStyle.Name = "cboButtonStyle"
        Me.cboButtonStyle.Size = New System.Drawing.Size(155, 21)
        Me.cboButtonStyle.TabIndex = 7
        '
        'chkAllowDrop
        '
        Me.chkAllowDrop.Location = New System.Drawing.Point(8, 8)
        Me.chkAllowDrop.Name = "chkAllowDrop"
        Me.chkAllowDrop.Size = New System.Drawing.Size(160, 16)
        Me.chkAllowDrop.TabIndex = 0
        Me.chkAllowDrop.Text = "Allow Drop"
        Me.chkAllowDrop.ThreeState = True
        '
        'chkAutoSelect
        '
        Me.chkAutoSelect.Location = New System.Drawing.Point(8, 32)
        Me.chkAutoSelect.Name = "chkAutoSelect"
        Me.chkAutoSelect.Size = New System.Drawing.Size(160, 16)
        Me.chkAutoSelect.TabIndex = 1
        Me.chkAutoSelect.Text = "Auto Select"
        Me.chkAutoSelect.ThreeState = True
        '
        'lblTabButtonStyle
        '
        Me.lblTabButtonStyle.Location = New System.Drawing.Point(8, 170)
        Me.lblTabButtonStyle.Name = "lblTabButtonStyle"
        Me.lblTabButtonStyle.Size = New System.Drawing.Size(108, 16)
        Me.lblTabButtonStyle.TabIndex = 8
        Me.lblTabButtonStyle.Text = "Tab Button Style:"
        '
        'tabControl1
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Me.tabControl1.ClientAreaAppearance = Appearance1
        Me.tabControl1.Controls.Add(Me.ultraTabSharedControlsPage1)
        Me.tabControl1.Controls.Add(Me.ultraTabPageControl1)
        Me.tabControl1.Controls.Add(Me.ultraTabPageControl2)
        Me.tabControl1.Controls.Add(Me.ultraTabPageControl3)
        Me.tabControl1.Controls.Add(Me.ultraTabPageControl4)
        Me.tabControl1.Controls.Add(Me.ultraTabPageControl5)
        Me.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControl1.Location = New System.Drawing.Point(0, 0)
        Me.tabControl1.Name = "tabControl1"
        Appearance2.BackColor = System.Drawing.SystemColors.HighlightText
        Appearance2.BorderColor = System.Drawing.SystemColors.Highlight
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tabControl1.SelectedTabAppearance = Appearance2
        Me.tabControl1.SharedControlsPage = Me.ultraTabSharedControlsPage1
        Me.tabControl1.Size = New System.Drawing.Size(296, 276)
        Me.tabControl1.Style = CType(5, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tabControl1.TabButtonStyle = CType(4, Infragistics.Win.UIElementButtonStyle)
        Me.tabControl1.TabIndex = 3
        Me.tabControl1.TabLayoutStyle = CType(8, Infragistics.Win.UltraWinTabs.TabLayoutStyle)
        Me.tabControl1.TabOrientation = CType(3, Infragistics.Win.UltraWinTabs.TabOrientation)
        Me.tabControl1.TabPageMargins.Bottom = 3
        Me.tabControl1.TabPageMargins.Left = 3
        Me.tabControl1.TabPageMargins.Right = 3
        Me.tabControl1.TabPageMargins.Top = 3
        UltraTab1.TabPage = Me.ultraTabPageControl4
        UltraTab1.Text = "Tab Layout"
        UltraTab2.TabPage = Me.ultraTabPageControl5
        UltraTab2.Text = "Tab Size"
        UltraTab3.TabPage = Me.ultraTabPageControl1
        UltraTab3.Text = "Appearances"
        UltraTab4.TabPage = Me.ultraTabPageControl2
        UltraTab4.Text = "Scroll Buttons"
        UltraTab5.TabPage = Me.ultraTabPageControl3
        UltraTab5.Text = "General"
        Me.tabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        '
        'ultraTabSharedControlsPage1
        '
        Me.ultraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.ultraTabSharedControlsPage1.Name = "ultraTabSharedControlsPage1"
        Me.ultraTabSharedControlsPage1.Size = New System.Drawing.Size(290, 224)
        '
        'lblCloseButtonLocation
        '
        Me.lblCloseButtonLocation.Location = New System.Drawing.Point(8, 113)
        Me.lblCloseButtonLocation.Name = "lblCloseButtonLocation"
        Me.lblCloseButtonLocation.Size = New System.Drawing.Size(114, 18)
        Me.lblCloseButtonLocation.TabIndex = 15
        Me.lblCloseButtonLocation.Text = "CloseButtonLocation"
        '
        'cboCloseButtonLocation
        '
        Me.cboCloseButtonLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCloseButtonLocation.FormattingEnabled = True
        Me.cboCloseButtonLocation.Location = New System.Drawing.Point(132, 110)
        Me.cboCloseButtonLocation.Name = "cboCloseButtonLocation"
        Me.cboCloseButtonLocation.Size = New System.Drawing.Size(155, 21)
        Me.cboCloseButtonLocation.TabIndex = 14
        '
        'TabGroupSettingsControl
        '
        Me.Controls.Add(Me.tabControl1)
        Me.Name = "TabGroupSettingsControl"
        Me.Size = New System.Drawing.Size(296, 276)
        Me.ultraTabPageControl4.ResumeLayout(False)
        CType(Me.udInterTabSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTabsPerRow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ultraTabPageControl5.ResumeLayout(False)
        CType(Me.udMaxTabWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udMinTabWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTabHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTabPaddingHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTabPaddingWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ultraTabPageControl1.ResumeLayout(False)
        Me.ultraTabPageControl2.ResumeLayout(False)
        CType(Me.udScrollTrackExtent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ultraTabPageControl3.ResumeLayout(False)
        CType(Me.numericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
