' Binds an MdiTabGroupSettings object to a panel of WinForms editors and keeps the two in step in
' both directions. Assigning TabGroupSettings detaches from the old object's SubObjectPropChanged
' event, stores the new object, fills every editor through Initialize and then attaches to the new
' object. Each editor's change handler writes its value straight back to the settings. The
' isInitializing flag mutes those handlers while Initialize fills the editors, so filling them is
' not echoed back as edits. Changes raised by the settings object itself refill the editors.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.ComponentModel.Design
Imports Infragistics.Shared

Imports Infragistics.Win.UltraWinTabs
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabbedMdi

Public Class TabGroupSettingsControl

    Public Sub New()

        ' This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

    End Sub ' New


#Region "Properties"

    '//////////////////////////////////////////////////////////////////////////////////////////////////
#Region "TabGroupSettings"

    ''' <summary>
    ''' The settings being edited; while this is Nothing, the editors are cleared and the whole
    ''' control is disabled.
    ''' </summary>
    Private _tabGroupSettings As Infragistics.Win.UltraWinTabbedMdi.MdiTabGroupSettings = Nothing

    ''' <summary>
    ''' Gets/sets the TabGroupSettings instance
    ''' </summary>
    Public Property TabGroupSettings As Infragistics.Win.UltraWinTabbedMdi.MdiTabGroupSettings
        Get
            Return _tabGroupSettings
        End Get
        Set(value As Infragistics.Win.UltraWinTabbedMdi.MdiTabGroupSettings)
            ' Reassigning the same instance returns here, so the handler is not attached a second
            ' time and the editors are not refilled for nothing.
            If _tabGroupSettings Is value Then
                Return
            End If

            ' UnhookSettings reads the property, so it must run before the field changes or it
            ' would detach from the new object instead of the old one.
            UnhookSettings()

            _tabGroupSettings = value

            Me.Initialize()

            ' The handler is attached only after the editors are filled, so refilling does not
            ' overlap a notification from the new object.
            HookSettings()
        End Set
    End Property

    Private Sub UnhookSettings()
        If Not (TabGroupSettings Is Nothing) Then
            ' A fresh delegate still removes the one added in HookSettings, because delegates
            ' compare equal by target and method.
            RemoveHandler TabGroupSettings.SubObjectPropChanged, New SubObjectPropChangeEventHandler(AddressOf Me.OnSettingsPropertyChanged)
        End If
    End Sub

    Private Sub HookSettings()
        If Not (TabGroupSettings Is Nothing) Then
            AddHandler TabGroupSettings.SubObjectPropChanged, New SubObjectPropChangeEventHandler(AddressOf Me.OnSettingsPropertyChanged)
        End If
    End Sub

    ''' <summary>
    ''' Ignored while Initialize is filling the editors.
    ''' </summary>
    Private Sub OnSettingsPropertyChanged(e As PropChangeInfo)

        If isInitializing Then
            Return
        End If

        ' FindTrigger walks the chain of notifications back to the change that started it. The
        ' editors are refilled only when that change came from the settings object itself, so a
        ' change that starts in one of its sub-objects leaves the editors and the property grid
        ' selection alone.
        Dim trigger As PropChangeInfo = e.FindTrigger(Nothing)

        If trigger.Source Is TabGroupSettings Then
            Me.Initialize()
        End If
    End Sub

#End Region 'TabGroupSettings

#End Region 'Properties

#Region "Methods"

    '//////////////////////////////////////////////////////////////////////////////////////////////////

    Private isInitializing As Boolean = False

#Region "InitializeSettings"

    Private Sub Initialize()
        ' Every editor handler checks this flag and returns early, so the Value, SelectedIndex and
        ' Checked changes made while filling are not written back.
        Me.isInitializing = True

        Try
            Me.InitializeSettings()
        Finally
            ' The flag is cleared in Finally, so an exception while filling cannot leave every
            ' handler permanently muted.
            Me.isInitializing = False
        End Try
    End Sub

    Private Sub InitializeSettings()
        If TabGroupSettings Is Nothing Then
            Utilities.ClearCombo(Me.cboTabStyle)
            ' NumericUpDown.Value throws outside Minimum..Maximum. This assignment therefore needs
            ' each up-down to allow -1, and the other branch needs the range to cover the stored
            ' settings.
            Me.udTabsPerRow.Value = -1
            Utilities.ClearCombo(Me.cboTabSizing)
            Utilities.ClearCombo(Me.cboTabOrientation)
            Utilities.ClearCombo(Me.cboTextOrientation)
            Utilities.ClearCombo(Me.cboShowPartialTabs)
            Utilities.ClearCombo(Me.cboCloseButtonLocation)
            Me.chkUseInterTabSpacing.Checked = False
            Me.udInterTabSpacing.Value = -1
            Me.udTabHeight.Value = -1
            Me.udMinTabWidth.Value = -1
            Me.udMaxTabWidth.Value = -1
            Me.udTabPaddingHeight.Value = -1
            Me.udTabPaddingWidth.Value = -1
            Utilities.ClearCombo(Me.cboAppearances)
            Me.propGridAppearances.SelectedObject = Nothing
            Utilities.ClearCombo(Me.cboScrollArrowStyle)
            Utilities.ClearCombo(Me.cboScrollButtons)
            Me.udScrollTrackExtent.Value = -1
            Me.chkScrollButtonTypes.Checked = False
            Me.chkLstScrollButtonTypes.ClearSelected()
            Me.chkAllowDrop.CheckState = CheckState.Indeterminate
            Me.chkShowButtonSeparators.CheckState = CheckState.Indeterminate
            Me.chkAutoSelect.CheckState = CheckState.Indeterminate
            Utilities.ClearCombo(Me.cboButtonStyle)
            Utilities.ClearCombo(Me.cboTabButtonStyle)
            Utilities.ClearCombo(Me.cboShowTabListButton)
            Utilities.ClearCombo(Me.cboCloseButtonLocation)

        Else

            ' Each setting is copied into its editor. The change events this raises are ignored
            ' because isInitializing is set.
            With TabGroupSettings
                Utilities.InitializeCombo(.TabStyle, Me.cboTabStyle)
                Me.udTabsPerRow.Value = .TabsPerRow
                Utilities.InitializeCombo(.TabSizing, Me.cboTabSizing)
                Utilities.InitializeCombo(.TabOrientation, Me.cboTabOrientation)
                Utilities.InitializeCombo(.TextOrientation, Me.cboTextOrientation)
                Utilities.InitializeCombo(.ShowPartialTabs, Me.cboShowPartialTabs)
                Utilities.InitializeCombo(.CloseButtonLocation, Me.cboCloseButtonLocation)

                ' The checkbox shows whether InterTabSpacing holds an explicit value, while the
                ' up-down receives the value either way.
                Me.chkUseInterTabSpacing.Checked = Not (.InterTabSpacing.IsDefault)
                Me.udInterTabSpacing.Value = .InterTabSpacing.Value
                Me.udTabHeight.Value = .TabHeight
                Me.udMinTabWidth.Value = .MinTabWidth
                Me.udMaxTabWidth.Value = .MaxTabWidth
                Me.udTabPaddingHeight.Value = .TabPadding.Height
                Me.udTabPaddingWidth.Value = .TabPadding.Width

                ' Rebuilt on every refill so the wrappers point at the current object's
                ' appearances.
                Me.PopulateAppearanceCombo()

                Utilities.InitializeCombo(.ScrollArrowStyle, Me.cboScrollArrowStyle)
                Utilities.InitializeCombo(.ScrollButtons, Me.cboScrollButtons)
                Me.udScrollTrackExtent.Value = .ScrollTrackExtent
                ' Checked only when the flags equal exactly 1. The list below still shows each of
                ' the four single flags.
                Me.chkScrollButtonTypes.Checked = (.ScrollButtonTypes = CType(1, ScrollButtonTypes))
                Me.InitializeScrollButtonTypeList(.ScrollButtonTypes)

                Me.chkAllowDrop.CheckState = Utilities.GetCheckState(.AllowDrop)
                Me.chkShowButtonSeparators.CheckState = Utilities.GetCheckState(.ShowButtonSeparators)
                Me.chkAutoSelect.CheckState = Utilities.GetCheckState(.AutoSelect)
                Utilities.InitializeCombo(.CloseButtonLocation, Me.cboCloseButtonLocation)
                Utilities.InitializeCombo(.ButtonStyle, Me.cboButtonStyle)
                Utilities.InitializeCombo(.TabButtonStyle, Me.cboTabButtonStyle)
                Utilities.InitializeCombo(.ShowTabListButton, Me.cboShowTabListButton)
            End With

        End If

        ' Disabling the control stops any edits while nothing is attached. The handlers also check
        ' for Nothing.
        Me.Enabled = Not (TabGroupSettings Is Nothing)
    End Sub

#Region "ScrollButtonTypeList"

    ''' <summary>
    ''' Refills the list with four items in the fixed order 8, 4, 2, 16, each one checked when its
    ''' bit is set in type. For example, type 6 (4 Or 2) checks the second and third items. The
    ''' items are the enum values themselves, which GetScrollButtonTypes reads back.
    ''' </summary>
    Private Sub InitializeScrollButtonTypeList(type As ScrollButtonTypes)
        chkLstScrollButtonTypes.Items.Clear()

        chkLstScrollButtonTypes.Items.Add(CType(8, ScrollButtonTypes), (type And CType(8, ScrollButtonTypes)) <> 0)
        chkLstScrollButtonTypes.Items.Add(CType(4, ScrollButtonTypes), (type And CType(4, ScrollButtonTypes)) <> 0)
        chkLstScrollButtonTypes.Items.Add(CType(2, ScrollButtonTypes), (type And CType(2, ScrollButtonTypes)) <> 0)
        chkLstScrollButtonTypes.Items.Add(CType(16, ScrollButtonTypes), (type And CType(16, ScrollButtonTypes)) <> 0)
    End Sub

    ''' <summary>
    ''' ORs together the items that are checked now. No checked items gives 0, and checked items 8
    ''' and 16 give 24.
    ''' </summary>
    Private Function GetScrollButtonTypes() As ScrollButtonTypes
        Dim types As ScrollButtonTypes = CType(0, ScrollButtonTypes)
        For Each item As Object In chkLstScrollButtonTypes.CheckedItems
            Dim type As ScrollButtonTypes = CType(CInt(item), ScrollButtonTypes)
            types = type Or types
        Next

        Return types
    End Function

#End Region 'ScrollButtonTypeList

#End Region 'InitializeSettings

#Region "Event Handlers"

    '//////////////////////////////////////////////////////////////////////////////////////////////////

    Private Sub PopulateAppearanceCombo()
        If TabGroupSettings Is Nothing Then
            Return
        End If

        With Me.cboAppearances
            ' Clearing first keeps repeated refills from piling up duplicate entries.
            .Items.Clear()
            .Items.Add(New AppearanceWrapper(TabGroupSettings.CloseButtonAppearance, "Close Button Appearance"))
            .Items.Add(New AppearanceWrapper(TabGroupSettings.HotTrackCloseButtonAppearance, "HotTrack Close Button Appearance"))
            .Items.Add(New AppearanceWrapper(TabGroupSettings.PressedCloseButtonAppearance, "Pressed Close Button Appearance"))
            .Items.Add(New AppearanceWrapper(TabGroupSettings.ScrollButtonAppearance, "Scroll Button Appearance"))
            .Items.Add(New AppearanceWrapper(TabGroupSettings.ScrollTrackAppearance, "Scroll Track Appearance"))
            .Items.Add(New AppearanceWrapper(TabGroupSettings.TabAreaAppearance, "Tab Area Appearance"))
            .Items.Add(New AppearanceWrapper(TabGroupSettings.TabListButtonAppearance, "Tab List Button Appearance"))

            ' Selecting the first entry raises SelectedIndexChanged, which puts the close button
            ' appearance into the property grid.
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' This handler does not check isInitializing, so the grid follows the combo during refills
    ''' too. The grid edits the appearance object directly rather than through this control.
    ''' </summary>
    Private Sub cboAppearances_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAppearances.SelectedIndexChanged
        Dim appearanceWrapper As AppearanceWrapper = CType(Me.cboAppearances.SelectedItem, AppearanceWrapper)

        If appearanceWrapper Is Nothing Then
            propGridAppearances.SelectedObject = Nothing
        Else
            propGridAppearances.SelectedObject = appearanceWrapper.Appearance
        End If
    End Sub

#End Region 'Event Handlers

#Region "Property Changes"

    ''' <summary>
    ''' One handler serves all enum-valued combos, and the sender's identity chooses the property to
    ''' set. SelectedItem is cast straight to each property's enum type, so each combo's items must
    ''' be values of that type.
    ''' </summary>
    Private Sub ComboSelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboButtonStyle.SelectedIndexChanged, cboScrollArrowStyle.SelectedIndexChanged, cboScrollButtons.SelectedIndexChanged, cboTabButtonStyle.SelectedIndexChanged, cboTabOrientation.SelectedIndexChanged, cboTabSizing.SelectedIndexChanged, cboTabStyle.SelectedIndexChanged, cboTextOrientation.SelectedIndexChanged, cboShowPartialTabs.SelectedIndexChanged, cboShowTabListButton.SelectedIndexChanged, cboCloseButtonLocation.SelectedIndexChanged

        If isInitializing Then
            Return
        End If

        Dim combo As ComboBox = CType(sender, ComboBox)

        If combo Is Nothing Then
            Exit Sub
        End If

        ' Only the settings object is written here. If it reports the change through
        ' SubObjectPropChanged, OnSettingsPropertyChanged refills every editor, and that refill is
        ' not muted because isInitializing is False at this point.
        Dim tgs As MdiTabGroupSettings = Me.TabGroupSettings

        If tgs Is Nothing Then
            Return
        End If

        If combo Is Me.cboButtonStyle Then
            tgs.ButtonStyle = CType(combo.SelectedItem, Infragistics.Win.UIElementButtonStyle)
        ElseIf combo Is Me.cboScrollArrowStyle Then
            tgs.ScrollArrowStyle = CType(combo.SelectedItem, ScrollArrowStyle)
        ElseIf combo Is Me.cboScrollButtons Then
            tgs.ScrollButtons = CType(combo.SelectedItem, DefaultableTabScrollButtons)
        ElseIf combo Is Me.cboTabButtonStyle Then
            tgs.TabButtonStyle = CType(combo.SelectedItem, Infragistics.Win.UIElementButtonStyle)
        ElseIf combo Is Me.cboTabOrientation Then
            tgs.TabOrientation = CType(combo.SelectedItem, TabOrientation)
        ElseIf combo Is Me.cboTabSizing Then
            tgs.TabSizing = CType(combo.SelectedItem, TabSizing)
        ElseIf combo Is Me.cboTabStyle Then
            tgs.TabStyle = CType(combo.SelectedItem, TabStyle)
        ElseIf combo Is Me.cboTextOrientation Then
            tgs.TextOrientation = CType(combo.SelectedItem, TextOrientation)
        ElseIf combo Is Me.cboShowPartialTabs Then
            tgs.ShowPartialTabs = CType(combo.SelectedItem, Infragistics.Win.DefaultableBoolean)
        ElseIf combo Is Me.cboShowTabListButton Then
            tgs.ShowTabListButton = CType(combo.SelectedItem, Infragistics.Win.DefaultableBoolean)
        ElseIf combo Is Me.cboCloseButtonLocation Then
            tgs.CloseButtonLocation = CType(combo.SelectedItem, TabCloseButtonLocation)

        End If

    End Sub

    Private Sub UpDownValueChanged(sender As Object, e As EventArgs) Handles udTabHeight.ValueChanged, udTabPaddingHeight.ValueChanged, udTabPaddingWidth.ValueChanged, udTabsPerRow.ValueChanged, udMinTabWidth.ValueChanged, udMaxTabWidth.ValueChanged, udInterTabSpacing.ValueChanged, udScrollTrackExtent.ValueChanged

        If isInitializing Then
            Return
        End If

        Dim ud As NumericUpDown = CType(sender, NumericUpDown)

        If ud Is Nothing Then
            Return
        End If

        Dim tgs As MdiTabGroupSettings = Me.TabGroupSettings

        If tgs Is Nothing Then
            Return
        End If

        ' NumericUpDown.Value is a Decimal. Convert.ToInt32 rounds halves to even, so 2.5 becomes
        ' 2 and 3.5 becomes 4.
        Dim value As Integer = Convert.ToInt32(ud.Value)

        If ud Is Me.udInterTabSpacing Then

            ' FromInteger marks the spacing as explicit. Only unchecking chkUseInterTabSpacing
            ' returns it to Default.
            tgs.InterTabSpacing = Infragistics.Win.DefaultableInteger.FromInteger(value)

        ElseIf ud Is Me.udMaxTabWidth Then

            tgs.MaxTabWidth = value

        ElseIf ud Is Me.udMinTabWidth Then

            tgs.MinTabWidth = value

        ElseIf ud Is Me.udScrollTrackExtent Then

            tgs.ScrollTrackExtent = value

        ElseIf ud Is Me.udTabHeight Then

            tgs.TabHeight = value

        ElseIf ud Is Me.udTabPaddingHeight Or ud Is Me.udTabPaddingWidth Then

            ' TabPadding is one Size, so changing either up-down writes both values, width first.
            ' For example, width 4 and height 2 give Size(4, 2).
            tgs.TabPadding = New Size(Convert.ToInt32(Me.udTabPaddingWidth.Value), Convert.ToInt32(Me.udTabPaddingHeight.Value))

        ElseIf ud Is Me.udTabsPerRow Then

            tgs.TabsPerRow = value

        End If
    End Sub

    ''' <summary>
    ''' These two boxes are two-state, so CheckedChanged is enough for them.
    ''' </summary>
    Private Sub CheckBoxCheckedChanged(sender As Object, e As EventArgs) Handles chkScrollButtonTypes.CheckedChanged, chkUseInterTabSpacing.CheckedChanged

        If isInitializing Then
            Return
        End If

        Dim checkBox As CheckBox = CType(sender, CheckBox)

        If checkBox Is Nothing Then
            Return
        End If

        Dim tgs As MdiTabGroupSettings = Me.TabGroupSettings

        If tgs Is Nothing Then
            Return
        End If

        Dim isChecked As Boolean = checkBox.Checked

        If checkBox Is Me.chkUseInterTabSpacing Then

            If isChecked Then
                ' Checking restores an explicit spacing from the up-down, and unchecking resets it
                ' to Default. The up-down is enabled only while the value is explicit.
                tgs.InterTabSpacing = Infragistics.Win.DefaultableInteger.FromInteger(Convert.ToInt32(Me.udInterTabSpacing.Value))
            Else
                tgs.InterTabSpacing = Infragistics.Win.DefaultableInteger.[Default]
            End If

            Me.udInterTabSpacing.Enabled = isChecked
        ElseIf checkBox Is Me.chkScrollButtonTypes Then
            If isChecked Then
                ' Checking forces the value 1 and locks the list. Unchecking writes back whatever
                ' combination the list currently shows, which was last filled from the stored
                ' value.
                tgs.ScrollButtonTypes = CType(1, ScrollButtonTypes)
            Else
                tgs.ScrollButtonTypes = GetScrollButtonTypes()
            End If

            Me.chkLstScrollButtonTypes.Enabled = Not (isChecked)
        End If
    End Sub

    ''' <summary>
    ''' CheckStateChanged is used instead of CheckedChanged because Checked stays True when moving
    ''' between Checked and Indeterminate. Each of the three states is passed to
    ''' Utilities.GetDefaultableBoolean.
    ''' </summary>
    Private Sub CheckBoxCheckStateChanged(sender As Object, e As EventArgs) Handles chkAllowDrop.CheckStateChanged, chkAutoSelect.CheckStateChanged, chkShowButtonSeparators.CheckStateChanged

        If isInitializing Then
            Return
        End If

        Dim checkBox As CheckBox = CType(sender, CheckBox)

        If checkBox Is Nothing Then
            Return
        End If

        Dim tgs As MdiTabGroupSettings = Me.TabGroupSettings
        Dim defValue As Infragistics.Win.DefaultableBoolean = Utilities.GetDefaultableBoolean(checkBox.CheckState)

        If tgs Is Nothing Then
            Return
        End If

        If checkBox Is Me.chkAllowDrop Then
            tgs.AllowDrop = defValue
        ElseIf checkBox Is Me.chkAutoSelect Then
            tgs.AutoSelect = defValue
        ElseIf checkBox Is Me.chkShowButtonSeparators Then
            tgs.ShowButtonSeparators = defValue
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's state changes, so CheckedItems still holds the old set and
    ''' the new state has to come from e.NewValue. For example, with 8 and 2 checked (10),
    ''' unchecking item 2 gives 10 And Not 2 = 8.
    ''' </summary>
    Private Sub chkLstScrollButtonTypes_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles chkLstScrollButtonTypes.ItemCheck

        If isInitializing Then
            Return
        End If

        If TabGroupSettings Is Nothing Then
            Return
        End If

        Dim types As ScrollButtonTypes = GetScrollButtonTypes()

        ' Each list item is the flag value itself, so its index leads straight to the bit being
        ' toggled.
        Dim type As ScrollButtonTypes = CType(Me.chkLstScrollButtonTypes.Items(e.Index), ScrollButtonTypes)

        If CheckState.Checked = e.NewValue Then
            types = type Or types
        Else
            types = types And (Not type)
        End If

        ' This writes the whole combination, not just the toggled bit.
        TabGroupSettings.ScrollButtonTypes = types
    End Sub

#End Region 'Property Changes

#End Region 'Methods

End Class 'TabGroupSettingsControl Class
