' Stands in for the Infragistics controls of namespace Infragistics.Win.UltraWinTabbedMdi
' (UltraTabbedMdiManager, its tab group settings and ViewStyle), which can't be had here. The
' manager is a Component that, while Enabled, shows a tab strip on its MDI parent with one tab per
' open MDI child: choosing a tab activates that child, children open maximized, and a closed
' child's tab goes away. Disabled, the strip is removed and the children are plain MDI windows.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinTabs

Namespace Infragistics.Win.UltraWinTabbedMdi

    ''' <summary>
    ''' Mirrors a parent form's MDI children onto a plain TabControl strip. Refresh does the
    ''' syncing. It runs when MdiParent is set, when Enabled changes, when UseMnemonics is set, at
    ''' EndInit and on the parent's MdiChildActivate. It creates the strip the first time it is
    ''' needed and matches tab pages to children through each page's Tag. While Refresh or
    ''' ChildClosed rewrites the strip, mSyncing keeps StripSelected from activating children in
    ''' return. ApplySettings pushes the appearance and tab group settings onto the strip; it does
    ''' nothing before the strip exists or between BeginInit and EndInit, and it runs again once the
    ''' strip is made.
    ''' </summary>
    Public Enum ViewStyle
        [Default] = 0
        Standard = 1
        Office2003 = 2
        Office2007 = 3
        VisualStudio2005 = 4
    End Enum

    ''' <summary>
    ''' How the tabs of a tab group look and act. Every change raises SubObjectPropChanged with the
    ''' settings object as the source, and the manager applies the settings it draws with.
    ''' </summary>
    Public Class MdiTabGroupSettings
        Private mTabStyle As TabStyle
        Private mTabsPerRow As Integer = -1
        Private mTabSizing As TabSizing
        Private mTabOrientation As TabOrientation
        Private mTextOrientation As TextOrientation
        Private mShowPartialTabs As DefaultableBoolean
        Private mCloseButtonLocation As TabCloseButtonLocation
        Private mInterTabSpacing As DefaultableInteger = DefaultableInteger.Default
        Private mTabHeight As Integer = -1
        Private mMinTabWidth As Integer = -1
        Private mMaxTabWidth As Integer = -1
        Private mTabPadding As Size = New Size(-1, -1)
        Private mScrollArrowStyle As ScrollArrowStyle
        Private mScrollButtons As DefaultableTabScrollButtons
        Private mScrollTrackExtent As Integer = -1
        Private mScrollButtonTypes As ScrollButtonTypes = ScrollButtonTypes.Default
        Private mAllowDrop As DefaultableBoolean
        Private mShowButtonSeparators As DefaultableBoolean
        Private mAutoSelect As DefaultableBoolean
        Private mButtonStyle As UIElementButtonStyle
        Private mTabButtonStyle As UIElementButtonStyle
        Private mShowTabListButton As DefaultableBoolean
        Private ReadOnly mCloseButtonAppearance As New Appearance()
        Private ReadOnly mHotTrackCloseButtonAppearance As New Appearance()
        Private ReadOnly mPressedCloseButtonAppearance As New Appearance()
        Private ReadOnly mScrollButtonAppearance As New Appearance()
        Private ReadOnly mScrollTrackAppearance As New Appearance()
        Private ReadOnly mTabAreaAppearance As New Appearance()
        Private ReadOnly mTabListButtonAppearance As New Appearance()

        Public Event SubObjectPropChanged As SubObjectPropChangeEventHandler

        Public Sub New()
            For Each a As Appearance In New Appearance() {mCloseButtonAppearance, mHotTrackCloseButtonAppearance, mPressedCloseButtonAppearance, _
                                                         mScrollButtonAppearance, mScrollTrackAppearance, mTabAreaAppearance, mTabListButtonAppearance}
                AddHandler a.Changed, AddressOf AppearanceChanged
            Next
        End Sub

        ''' <summary>A change inside one of the appearances reaches listeners with that appearance as its trigger.</summary>
        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SubObjectPropChanged(New PropChangeInfo(Me, "Appearance", New PropChangeInfo(sender, "Appearance", Nothing)))
        End Sub

        Private Sub Changed(ByVal name As String)
            RaiseEvent SubObjectPropChanged(New PropChangeInfo(Me, name, Nothing))
        End Sub

        Public Property TabStyle() As TabStyle
            Get
                Return mTabStyle
            End Get
            Set(ByVal value As TabStyle)
                mTabStyle = value : Changed("TabStyle")
            End Set
        End Property

        Public Property TabsPerRow() As Integer
            Get
                Return mTabsPerRow
            End Get
            Set(ByVal value As Integer)
                mTabsPerRow = value : Changed("TabsPerRow")
            End Set
        End Property

        Public Property TabSizing() As TabSizing
            Get
                Return mTabSizing
            End Get
            Set(ByVal value As TabSizing)
                mTabSizing = value : Changed("TabSizing")
            End Set
        End Property

        Public Property TabOrientation() As TabOrientation
            Get
                Return mTabOrientation
            End Get
            Set(ByVal value As TabOrientation)
                mTabOrientation = value : Changed("TabOrientation")
            End Set
        End Property

        Public Property TextOrientation() As TextOrientation
            Get
                Return mTextOrientation
            End Get
            Set(ByVal value As TextOrientation)
                mTextOrientation = value : Changed("TextOrientation")
            End Set
        End Property

        Public Property ShowPartialTabs() As DefaultableBoolean
            Get
                Return mShowPartialTabs
            End Get
            Set(ByVal value As DefaultableBoolean)
                mShowPartialTabs = value : Changed("ShowPartialTabs")
            End Set
        End Property

        Public Property CloseButtonLocation() As TabCloseButtonLocation
            Get
                Return mCloseButtonLocation
            End Get
            Set(ByVal value As TabCloseButtonLocation)
                mCloseButtonLocation = value : Changed("CloseButtonLocation")
            End Set
        End Property

        Public Property InterTabSpacing() As DefaultableInteger
            Get
                Return mInterTabSpacing
            End Get
            Set(ByVal value As DefaultableInteger)
                mInterTabSpacing = value : Changed("InterTabSpacing")
            End Set
        End Property

        Public Property TabHeight() As Integer
            Get
                Return mTabHeight
            End Get
            Set(ByVal value As Integer)
                mTabHeight = value : Changed("TabHeight")
            End Set
        End Property

        Public Property MinTabWidth() As Integer
            Get
                Return mMinTabWidth
            End Get
            Set(ByVal value As Integer)
                mMinTabWidth = value : Changed("MinTabWidth")
            End Set
        End Property

        Public Property MaxTabWidth() As Integer
            Get
                Return mMaxTabWidth
            End Get
            Set(ByVal value As Integer)
                mMaxTabWidth = value : Changed("MaxTabWidth")
            End Set
        End Property

        Public Property TabPadding() As Size
            Get
                Return mTabPadding
            End Get
            Set(ByVal value As Size)
                mTabPadding = value : Changed("TabPadding")
            End Set
        End Property

        Public Property ScrollArrowStyle() As ScrollArrowStyle
            Get
                Return mScrollArrowStyle
            End Get
            Set(ByVal value As ScrollArrowStyle)
                mScrollArrowStyle = value : Changed("ScrollArrowStyle")
            End Set
        End Property

        Public Property ScrollButtons() As DefaultableTabScrollButtons
            Get
                Return mScrollButtons
            End Get
            Set(ByVal value As DefaultableTabScrollButtons)
                mScrollButtons = value : Changed("ScrollButtons")
            End Set
        End Property

        Public Property ScrollTrackExtent() As Integer
            Get
                Return mScrollTrackExtent
            End Get
            Set(ByVal value As Integer)
                mScrollTrackExtent = value : Changed("ScrollTrackExtent")
            End Set
        End Property

        Public Property ScrollButtonTypes() As ScrollButtonTypes
            Get
                Return mScrollButtonTypes
            End Get
            Set(ByVal value As ScrollButtonTypes)
                mScrollButtonTypes = value : Changed("ScrollButtonTypes")
            End Set
        End Property

        Public Property AllowDrop() As DefaultableBoolean
            Get
                Return mAllowDrop
            End Get
            Set(ByVal value As DefaultableBoolean)
                mAllowDrop = value : Changed("AllowDrop")
            End Set
        End Property

        Public Property ShowButtonSeparators() As DefaultableBoolean
            Get
                Return mShowButtonSeparators
            End Get
            Set(ByVal value As DefaultableBoolean)
                mShowButtonSeparators = value : Changed("ShowButtonSeparators")
            End Set
        End Property

        Public Property AutoSelect() As DefaultableBoolean
            Get
                Return mAutoSelect
            End Get
            Set(ByVal value As DefaultableBoolean)
                mAutoSelect = value : Changed("AutoSelect")
            End Set
        End Property

        Public Property ButtonStyle() As UIElementButtonStyle
            Get
                Return mButtonStyle
            End Get
            Set(ByVal value As UIElementButtonStyle)
                mButtonStyle = value : Changed("ButtonStyle")
            End Set
        End Property

        Public Property TabButtonStyle() As UIElementButtonStyle
            Get
                Return mTabButtonStyle
            End Get
            Set(ByVal value As UIElementButtonStyle)
                mTabButtonStyle = value : Changed("TabButtonStyle")
            End Set
        End Property

        Public Property ShowTabListButton() As DefaultableBoolean
            Get
                Return mShowTabListButton
            End Get
            Set(ByVal value As DefaultableBoolean)
                mShowTabListButton = value : Changed("ShowTabListButton")
            End Set
        End Property

        Public ReadOnly Property CloseButtonAppearance() As Appearance
            Get
                Return mCloseButtonAppearance
            End Get
        End Property

        Public ReadOnly Property HotTrackCloseButtonAppearance() As Appearance
            Get
                Return mHotTrackCloseButtonAppearance
            End Get
        End Property

        Public ReadOnly Property PressedCloseButtonAppearance() As Appearance
            Get
                Return mPressedCloseButtonAppearance
            End Get
        End Property

        Public ReadOnly Property ScrollButtonAppearance() As Appearance
            Get
                Return mScrollButtonAppearance
            End Get
        End Property

        Public ReadOnly Property ScrollTrackAppearance() As Appearance
            Get
                Return mScrollTrackAppearance
            End Get
        End Property

        Public ReadOnly Property TabAreaAppearance() As Appearance
            Get
                Return mTabAreaAppearance
            End Get
        End Property

        Public ReadOnly Property TabListButtonAppearance() As Appearance
            Get
                Return mTabListButtonAppearance
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Shows the MDI children of MdiParent as tabs while Enabled. Settings changes between
    ''' BeginInit and EndInit are applied together at EndInit.
    ''' </summary>
    Public Class UltraTabbedMdiManager
        Inherits Component
        Implements ISupportInitialize

        Private mMdiParent As Form
        Private mEnabled As Boolean = True
        Private mInitializing As Boolean
        Private WithEvents mAppearance As New Appearance()
        Private WithEvents mTabGroupSettings As New MdiTabGroupSettings()
        Private mViewStyle As ViewStyle
        Private mCursor As Cursor
        Private mShowToolTips As Boolean = True
        Private mUseMnemonics As Boolean
        Private WithEvents mStrip As TabControl
        Private mSyncing As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>The MDI container whose children are shown as tabs.</summary>
        Public Property MdiParent() As Form
            Get
                Return mMdiParent
            End Get
            Set(ByVal value As Form)
                If mMdiParent IsNot Nothing Then
                    RemoveHandler mMdiParent.MdiChildActivate, AddressOf ParentMdiChildActivate
                    RemoveStrip()
                End If
                mMdiParent = value
                If mMdiParent IsNot Nothing Then
                    AddHandler mMdiParent.MdiChildActivate, AddressOf ParentMdiChildActivate
                End If
                Refresh()
            End Set
        End Property

        ''' <summary>True shows the children as tabs; False gives them back as plain MDI windows.</summary>
        Public Property Enabled() As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                If mEnabled = value Then Return
                mEnabled = value
                If Not value Then
                    RemoveStrip()
                    If mMdiParent IsNot Nothing Then
                        For Each child As Form In mMdiParent.MdiChildren
                            If child.WindowState = FormWindowState.Maximized Then child.WindowState = FormWindowState.Normal
                        Next
                    End If
                End If
                Refresh()
            End Set
        End Property

        Public ReadOnly Property Appearance() As Appearance
            Get
                Return mAppearance
            End Get
        End Property

        Public ReadOnly Property TabGroupSettings() As MdiTabGroupSettings
            Get
                Return mTabGroupSettings
            End Get
        End Property

        Public Property ViewStyle() As ViewStyle
            Get
                Return mViewStyle
            End Get
            Set(ByVal value As ViewStyle)
                ' The style is only kept here and nothing reads it, so the strip looks the same in
                ' every view style, whereas the Infragistics manager draws its tabs in the chosen
                ' style.
                mViewStyle = value
            End Set
        End Property

        Public Property Cursor() As Cursor
            Get
                Return mCursor
            End Get
            Set(ByVal value As Cursor)
                mCursor = value
                ApplySettings()
            End Set
        End Property

        Public Property ShowToolTips() As Boolean
            Get
                Return mShowToolTips
            End Get
            Set(ByVal value As Boolean)
                mShowToolTips = value
                ApplySettings()
            End Set
        End Property

        Public Property UseMnemonics() As Boolean
            Get
                Return mUseMnemonics
            End Get
            Set(ByVal value As Boolean)
                mUseMnemonics = value
                Refresh()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            Refresh()
        End Sub

        Private Sub SettingsChanged(ByVal e As PropChangeInfo) Handles mTabGroupSettings.SubObjectPropChanged
            ApplySettings()
        End Sub

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mAppearance.Changed
            ApplySettings()
        End Sub

        Private Sub ParentMdiChildActivate(ByVal sender As Object, ByVal e As EventArgs)
            Refresh()
        End Sub

        Private Sub RemoveStrip()
            If mStrip Is Nothing Then Return
            If mStrip.Parent IsNot Nothing Then mStrip.Parent.Controls.Remove(mStrip)
            mStrip.Dispose()
            mStrip = Nothing
        End Sub

        ''' <summary>The tab's caption: the child's text, with "&amp;" doubled unless mnemonics are used.</summary>
        Private Function TabText(ByVal child As Form) As String
            If mUseMnemonics Then Return child.Text
            Return child.Text.Replace("&", "&&")
        End Function

        ''' <summary>
        ''' Brings the tab strip in line with the open MDI children: one tab per child, in the order
        ''' they were opened, the active child's tab selected, the active child maximized.
        ''' </summary>
        Private Sub Refresh()
            If mInitializing OrElse mMdiParent Is Nothing OrElse Not mMdiParent.IsMdiContainer Then Return
            If Not mEnabled Then Return
            Dim children() As Form = mMdiParent.MdiChildren
            ' All children share this one strip, so there is only ever a single tab group here,
            ' while the Infragistics manager can split the children into several tab groups.
            If mStrip Is Nothing Then
                mStrip = New TabControl()
                mStrip.Dock = DockStyle.Top
                mStrip.TabStop = False
                mMdiParent.Controls.Add(mStrip)
                ' The strip docks just outside the MDI client area, inside the parent's other bars.
                For Each c As Control In mMdiParent.Controls
                    If TypeOf c Is MdiClient Then
                        mMdiParent.Controls.SetChildIndex(mStrip, mMdiParent.Controls.GetChildIndex(c) + 1)
                        Exit For
                    End If
                Next
                ApplySettings()
            End If
            mSyncing = True
            Try
                ' Tabs of closed children go; new children get a tab at the end.
                For i As Integer = mStrip.TabPages.Count - 1 To 0 Step -1
                    Dim child As Form = TryCast(mStrip.TabPages(i).Tag, Form)
                    If child Is Nothing OrElse child.IsDisposed OrElse Array.IndexOf(children, child) < 0 Then
                        mStrip.TabPages.RemoveAt(i)
                    End If
                Next
                For Each child As Form In children
                    Dim page As TabPage = PageOf(child)
                    If page Is Nothing Then
                        page = New TabPage(TabText(child))
                        page.Tag = child
                        page.ToolTipText = If(mShowToolTips, child.Text, "")
                        mStrip.TabPages.Add(page)
                        AddHandler child.TextChanged, AddressOf ChildTextChanged
                        AddHandler child.FormClosed, AddressOf ChildClosed
                        AddHandler child.Disposed, AddressOf ChildClosed
                    Else
                        page.Text = TabText(child)
                    End If
                Next
                Dim active As Form = mMdiParent.ActiveMdiChild
                If active IsNot Nothing Then
                    Dim page As TabPage = PageOf(active)
                    If page IsNot Nothing Then mStrip.SelectedTab = page
                    If active.WindowState <> FormWindowState.Maximized Then active.WindowState = FormWindowState.Maximized
                End If
                mStrip.Visible = mStrip.TabPages.Count > 0
            Finally
                mSyncing = False
            End Try
        End Sub

        Private Function PageOf(ByVal child As Form) As TabPage
            If mStrip Is Nothing Then Return Nothing
            For Each page As TabPage In mStrip.TabPages
                If page.Tag Is child Then Return page
            Next
            Return Nothing
        End Function

        Private Sub ChildTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim page As TabPage = PageOf(CType(sender, Form))
            If page IsNot Nothing Then page.Text = TabText(CType(sender, Form))
        End Sub

        ''' <summary>A child that is closed, or disposed without closing, loses its tab.</summary>
        Private Sub ChildClosed(ByVal sender As Object, ByVal e As EventArgs)
            RemoveHandler CType(sender, Form).TextChanged, AddressOf ChildTextChanged
            RemoveHandler CType(sender, Form).FormClosed, AddressOf ChildClosed
            RemoveHandler CType(sender, Form).Disposed, AddressOf ChildClosed
            If mStrip Is Nothing Then Return
            Dim page As TabPage = PageOf(CType(sender, Form))
            If page IsNot Nothing Then
                mSyncing = True
                mStrip.TabPages.Remove(page)
                mSyncing = False
            End If
            mStrip.Visible = mStrip.TabPages.Count > 0
        End Sub

        ''' <summary>Choosing a tab activates its child.</summary>
        Private Sub StripSelected(ByVal sender As Object, ByVal e As EventArgs) Handles mStrip.SelectedIndexChanged
            If mSyncing OrElse mStrip.SelectedTab Is Nothing Then Return
            Dim child As Form = TryCast(mStrip.SelectedTab.Tag, Form)
            If child IsNot Nothing AndAlso Not child.IsDisposed Then
                child.Activate()
                child.WindowState = FormWindowState.Maximized
            End If
        End Sub

        ''' <summary>Puts the appearance, cursor, tool tips, tab orientation and tab height on the strip.</summary>
        Private Sub ApplySettings()
            ' Of the tab group settings, only TabOrientation and TabHeight reach the strip. The
            ' others, such as TabsPerRow, the tab widths, the scroll buttons and the close button
            ' appearances, are stored and raise SubObjectPropChanged but change nothing here,
            ' unlike the Infragistics manager, which lays out and draws its tabs with them.
            If mStrip Is Nothing OrElse mInitializing Then Return
            If Not mAppearance.BackColor.IsEmpty Then mStrip.BackColor = mAppearance.BackColor
            If Not mAppearance.ForeColor.IsEmpty Then mStrip.ForeColor = mAppearance.ForeColor
            mStrip.Font = mAppearance.FontData.Apply(mStrip.Font)
            If mCursor IsNot Nothing Then mStrip.Cursor = mCursor
            mStrip.ShowToolTips = mShowToolTips
            ' The strip stands above the MDI area; TopRight puts the first tab at the right.
            Dim right As Boolean = (mAppearance.TextHAlign = HAlign.Right) OrElse _
                mTabGroupSettings.TabOrientation = TabOrientation.TopRight
            mStrip.RightToLeft = If(right, RightToLeft.Yes, RightToLeft.No)
            mStrip.RightToLeftLayout = right
            If mTabGroupSettings.TabHeight > 0 Then
                mStrip.SizeMode = TabSizeMode.Normal
                mStrip.ItemSize = New Size(mStrip.ItemSize.Width, mTabGroupSettings.TabHeight)
            End If
            ' Only the tabs show: the strip is as high as a row of tabs.
            mStrip.Height = Math.Max(mStrip.ItemSize.Height, mStrip.Font.Height + 8) + 6
        End Sub
    End Class

End Namespace
