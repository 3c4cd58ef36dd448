' Stands in for the Infragistics controls of namespace Infragistics.Win.UltraWinExplorerBar
' (UltraExplorerBar, its groups and items, their settings and click events), which can't be had
' here. The explorer bar is built on the WinForms FlowLayoutPanel: each group is a header button
' over a list of its items, a header click opens or closes its group and raises GroupClick, an
' item click raises ItemClick.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinExplorerBar

    Public Enum UltraExplorerBarStyle
        [Default] = 0
    End Enum

    Public Enum UltraExplorerBarViewStyle
        [Default] = 0
        Office2003 = 1
    End Enum

    Public Enum NavigationPaneExpandedState
        [Default] = 0
        Expanded = 1
    End Enum

    Public Enum ItemStyle
        [Default] = 0
        Button = 1
    End Enum

    Public Enum ItemDragStyle
        [Default] = 0
        Dynamic = 2
    End Enum

    Public Enum ItemHotTrackStyle
        [Default] = 0
        InsideEdge = 2
    End Enum

    ''' <summary>How the bar's items look and act.</summary>
    Public Class ItemSettings
        Friend Event Changed As EventHandler
        Private mIndent As Integer
        Private mHotTrackBorderStyle As UIElementBorderStyle
        Private mHotTracking As DefaultableBoolean
        Private mHotTrackStyle As ItemHotTrackStyle
        Private mUseDefaultImage As DefaultableBoolean
        Private mMaxLines As Integer = 1
        Private mStyle As ItemStyle
        Private mAllowDragMove As ItemDragStyle

        Public Property Indent() As Integer
            Get
                Return mIndent
            End Get
            Set(ByVal value As Integer)
                mIndent = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property HotTrackBorderStyle() As UIElementBorderStyle
            Get
                Return mHotTrackBorderStyle
            End Get
            Set(ByVal value As UIElementBorderStyle)
                mHotTrackBorderStyle = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property HotTracking() As DefaultableBoolean
            Get
                Return mHotTracking
            End Get
            Set(ByVal value As DefaultableBoolean)
                mHotTracking = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property HotTrackStyle() As ItemHotTrackStyle
            Get
                Return mHotTrackStyle
            End Get
            Set(ByVal value As ItemHotTrackStyle)
                mHotTrackStyle = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property UseDefaultImage() As DefaultableBoolean
            Get
                Return mUseDefaultImage
            End Get
            Set(ByVal value As DefaultableBoolean)
                mUseDefaultImage = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property MaxLines() As Integer
            Get
                Return mMaxLines
            End Get
            Set(ByVal value As Integer)
                mMaxLines = Math.Max(1, value) : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Style() As ItemStyle
            Get
                Return mStyle
            End Get
            Set(ByVal value As ItemStyle)
                mStyle = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property AllowDragMove() As ItemDragStyle
            Get
                Return mAllowDragMove
            End Get
            Set(ByVal value As ItemDragStyle)
                mAllowDragMove = value
            End Set
        End Property
    End Class

    ''' <summary>One entry of a group.</summary>
    Public Class UltraExplorerBarItem
        Private mText As String = ""
        Private mKey As String = ""
        Private mToolTipText As String = ""
        Private ReadOnly mSettings As New ItemSettings()
        Friend Group_ As UltraExplorerBarGroup
        Friend Button As Label

        Public Property Text() As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = If(value, "")
                If Button IsNot Nothing Then Button.Text = mText
            End Set
        End Property

        Public Property Key() As String
            Get
                Return mKey
            End Get
            Set(ByVal value As String)
                mKey = If(value, "")
            End Set
        End Property

        Public Property Tag() As Object

        Public Property ToolTipText() As String
            Get
                Return mToolTipText
            End Get
            Set(ByVal value As String)
                mToolTipText = If(value, "")
            End Set
        End Property

        Public ReadOnly Property Settings() As ItemSettings
            Get
                Return mSettings
            End Get
        End Property

        ''' <summary>The group that holds this item.</summary>
        Public ReadOnly Property Group() As UltraExplorerBarGroup
            Get
                Return Group_
            End Get
        End Property
    End Class

    Public Class UltraExplorerBarItemsCollection
        Implements IEnumerable

        Private ReadOnly mGroup As UltraExplorerBarGroup
        Private ReadOnly mList As New List(Of UltraExplorerBarItem)

        Friend Sub New(ByVal group As UltraExplorerBarGroup)
            mGroup = group
        End Sub

        Public Function Add(ByVal item As UltraExplorerBarItem) As UltraExplorerBarItem
            item.Group_ = mGroup
            mList.Add(item)
            If mGroup.Bar IsNot Nothing Then mGroup.Bar.AddItemButton(mGroup, item)
            Return item
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    ''' <summary>A titled group of items; Expanded shows or hides its items.</summary>
    Public Class UltraExplorerBarGroup
        Private mText As String = ""
        Private mKey As String = ""
        Private mExpanded As Boolean = True
        Private ReadOnly mItems As UltraExplorerBarItemsCollection
        Friend Bar As UltraExplorerBar
        Friend Header As Button
        Friend ItemPanel As FlowLayoutPanel

        Public Sub New()
            mItems = New UltraExplorerBarItemsCollection(Me)
        End Sub

        Public Property Text() As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = If(value, "")
                If Header IsNot Nothing Then Header.Text = mText
            End Set
        End Property

        Public Property Key() As String
            Get
                Return mKey
            End Get
            Set(ByVal value As String)
                mKey = If(value, "")
            End Set
        End Property

        Public ReadOnly Property Items() As UltraExplorerBarItemsCollection
            Get
                Return mItems
            End Get
        End Property

        ''' <summary>
        ''' Expanded is Friend in this stub, so code outside its assembly can neither read nor set
        ''' it, unlike the Infragistics group, where Expanded is a public property.
        ''' </summary>
        Friend Property Expanded() As Boolean
            Get
                Return mExpanded
            End Get
            Set(ByVal value As Boolean)
                mExpanded = value
                If ItemPanel IsNot Nothing Then ItemPanel.Visible = value
            End Set
        End Property
    End Class

    Public Class UltraExplorerBarGroupsCollection
        Implements IEnumerable

        Private ReadOnly mBar As UltraExplorerBar
        Private ReadOnly mList As New List(Of UltraExplorerBarGroup)

        Friend Sub New(ByVal bar As UltraExplorerBar)
            mBar = bar
        End Sub

        Public Function Add(ByVal group As UltraExplorerBarGroup) As UltraExplorerBarGroup
            mList.Add(group)
            mBar.AddGroupControls(group)
            Return group
        End Function

        Public Sub Clear()
            For Each g As UltraExplorerBarGroup In mList
                mBar.RemoveGroupControls(g)
            Next
            mList.Clear()
        End Sub

        ''' <summary>Closes every group, so only the group headers show.</summary>
        Public Sub CollapseAll()
            For Each g As UltraExplorerBarGroup In mList
                g.Expanded = False
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class GroupEventArgs
        Inherits EventArgs
        Private ReadOnly mGroup As UltraExplorerBarGroup

        Public Sub New(ByVal group As UltraExplorerBarGroup)
            mGroup = group
        End Sub

        Public ReadOnly Property Group() As UltraExplorerBarGroup
            Get
                Return mGroup
            End Get
        End Property
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs
        Private ReadOnly mItem As UltraExplorerBarItem

        Public Sub New(ByVal item As UltraExplorerBarItem)
            mItem = item
        End Sub

        Public ReadOnly Property Item() As UltraExplorerBarItem
            Get
                Return mItem
            End Get
        End Property
    End Class

    Public Delegate Sub GroupEventHandler(ByVal sender As Object, ByVal e As GroupEventArgs)
    Public Delegate Sub ItemEventHandler(ByVal sender As Object, ByVal e As ItemEventArgs)

    ''' <summary>
    ''' A side bar of groups: each group's header button opens and closes the list of its item
    ''' buttons. Colours and font come from Appearance, item layout from ItemSettings.
    ''' </summary>
    Public Class UltraExplorerBar
        Inherits FlowLayoutPanel
        Implements ISupportInitialize

        Private ReadOnly mGroups As UltraExplorerBarGroupsCollection
        Private WithEvents mAppearance As New Appearance()
        Private WithEvents mItemSettings As New ItemSettings()
        Private ReadOnly mToolTip As New ToolTip()
        Private mBorderStyle As UIElementBorderStyle
        Private mImageListLarge As ImageList
        Private mNavigationPaneExpandedState As NavigationPaneExpandedState
        Private mStyle As UltraExplorerBarStyle
        Private mViewStyle As UltraExplorerBarViewStyle

        Public Event GroupClick As GroupEventHandler
        Public Event ItemClick As ItemEventHandler

        Public Sub New()
            MyBase.New()
            mGroups = New UltraExplorerBarGroupsCollection(Me)
            FlowDirection = FlowDirection.TopDown
            WrapContents = False
            AutoScroll = True
        End Sub

        Public ReadOnly Property Groups() As UltraExplorerBarGroupsCollection
            Get
                Return mGroups
            End Get
        End Property

        Public Property Appearance() As Appearance
            Get
                Return mAppearance
            End Get
            Set(ByVal value As Appearance)
                mAppearance = If(value, New Appearance())
                ApplyLook()
            End Set
        End Property

        Public ReadOnly Property ItemSettings() As ItemSettings
            Get
                Return mItemSettings
            End Get
        End Property

        Public Shadows Property BorderStyle() As UIElementBorderStyle
            Get
                Return mBorderStyle
            End Get
            Set(ByVal value As UIElementBorderStyle)
                mBorderStyle = value
                MyBase.BorderStyle = If(value = UIElementBorderStyle.None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property ImageListLarge() As ImageList
            Get
                Return mImageListLarge
            End Get
            Set(ByVal value As ImageList)
                ' The image list is only stored and never read here, so no header or item ever
                ' shows an image from it, unlike the Infragistics bar, whose groups and items can
                ' take their images from ImageListLarge.
                mImageListLarge = value
            End Set
        End Property

        Public Property NavigationPaneExpandedState() As NavigationPaneExpandedState
            Get
                Return mNavigationPaneExpandedState
            End Get
            Set(ByVal value As NavigationPaneExpandedState)
                mNavigationPaneExpandedState = value
            End Set
        End Property

        Public Property Style() As UltraExplorerBarStyle
            Get
                Return mStyle
            End Get
            Set(ByVal value As UltraExplorerBarStyle)
                ' Style is only stored: the bar is always laid out as group headers over item
                ' lists, whereas in Infragistics this property picks the kind of bar that is
                ' shown.
                mStyle = value
            End Set
        End Property

        Public Property ViewStyle() As UltraExplorerBarViewStyle
            Get
                Return mViewStyle
            End Get
            Set(ByVal value As UltraExplorerBarViewStyle)
                ' The view style is only stored, so Office2003 draws the same as Default here,
                ' unlike the Infragistics bar, whose look changes with ViewStyle.
                mViewStyle = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ApplyLook()
        End Sub

        Private Sub LookChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mAppearance.Changed, mItemSettings.Changed
            ApplyLook()
        End Sub

        Private ReadOnly Property RowWidth() As Integer
            Get
                Return Math.Max(20, ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 2)
            End Get
        End Property

        Friend Sub AddGroupControls(ByVal group As UltraExplorerBarGroup)
            group.Bar = Me
            SuspendLayout()
            Dim header As New Button()
            header.Text = group.Text
            header.FlatStyle = FlatStyle.Flat
            header.Font = New Font(Font, FontStyle.Bold)
            header.Margin = New Padding(1, 2, 1, 0)
            header.Tag = group
            AddHandler header.Click, AddressOf HeaderClick
            group.Header = header

            Dim panel As New FlowLayoutPanel()
            panel.FlowDirection = FlowDirection.TopDown
            panel.WrapContents = False
            panel.AutoSize = True
            panel.AutoSizeMode = AutoSizeMode.GrowAndShrink
            panel.Margin = New Padding(1, 0, 1, 2)
            panel.Visible = group.Expanded
            group.ItemPanel = panel

            Controls.Add(header)
            Controls.Add(panel)
            For Each item As UltraExplorerBarItem In group.Items
                AddItemButton(group, item)
            Next
            ApplyLook()
            ResumeLayout(True)
        End Sub

        Friend Sub RemoveGroupControls(ByVal group As UltraExplorerBarGroup)
            If group.Header IsNot Nothing Then
                Controls.Remove(group.Header)
                group.Header.Dispose()
            End If
            If group.ItemPanel IsNot Nothing Then
                Controls.Remove(group.ItemPanel)
                group.ItemPanel.Dispose()
            End If
            For Each item As UltraExplorerBarItem In group.Items
                item.Button = Nothing
            Next
            group.Header = Nothing
            group.ItemPanel = Nothing
            group.Bar = Nothing
        End Sub

        Friend Sub AddItemButton(ByVal group As UltraExplorerBarGroup, ByVal item As UltraExplorerBarItem)
            If group.ItemPanel Is Nothing Then Return
            Dim b As New Label()
            b.AutoSize = False
            b.Text = item.Text
            b.Tag = item
            b.UseMnemonic = False
            b.Cursor = Cursors.Hand
            ' A button-style item has a thin border; other items show their text only.
            b.BorderStyle = If(item.Settings.Style = ItemStyle.Button, Windows.Forms.BorderStyle.FixedSingle, Windows.Forms.BorderStyle.None)
            AddHandler b.Click, AddressOf ItemButtonClick
            AddHandler b.MouseEnter, AddressOf ItemMouseEnter
            AddHandler b.MouseLeave, AddressOf ItemMouseLeave
            If item.ToolTipText.Length > 0 Then mToolTip.SetToolTip(b, item.ToolTipText)
            item.Button = b
            StyleItemButton(b)
            group.ItemPanel.Controls.Add(b)
        End Sub

        Private Sub StyleItemButton(ByVal b As Label)
            Dim lines As Integer = Math.Max(1, Math.Min(mItemSettings.MaxLines, 2))
            b.Width = Math.Max(10, RowWidth - 2 - mItemSettings.Indent)
            b.Height = Font.Height * lines + 8
            b.Margin = New Padding(mItemSettings.Indent, 1, 0, 0)
            b.TextAlign = mAppearance.TextAlignment(If(RightToLeft = RightToLeft.Yes, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft))
            b.ForeColor = If(mAppearance.ForeColor.IsEmpty, ForeColor, mAppearance.ForeColor)
            b.Font = mAppearance.FontData.Apply(Font)
        End Sub

        ''' <summary>With hot tracking on, the item under the mouse is highlighted.</summary>
        Private Sub ItemMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
            If mItemSettings.HotTracking = DefaultableBoolean.False Then Return
            CType(sender, Label).BackColor = SystemColors.GradientActiveCaption
        End Sub

        Private Sub ItemMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
            CType(sender, Label).BackColor = Color.Transparent
        End Sub

        ''' <summary>Puts the appearance and item settings on the bar, its headers and items.</summary>
        Private Sub ApplyLook()
            mAppearance.ApplyTo(Me)
            For Each g As UltraExplorerBarGroup In mGroups
                If g.Header IsNot Nothing Then
                    g.Header.Width = RowWidth
                    g.Header.Height = Font.Height + 10
                    g.Header.TextAlign = If(RightToLeft = RightToLeft.Yes, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft)
                End If
                For Each item As UltraExplorerBarItem In g.Items
                    If item.Button IsNot Nothing Then StyleItemButton(item.Button)
                Next
            Next
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            mAppearance.PaintBackground(e.Graphics, ClientRectangle, Enabled)
        End Sub

        Protected Overrides Sub OnClientSizeChanged(ByVal e As EventArgs)
            MyBase.OnClientSizeChanged(e)
            ApplyLook()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            ApplyLook()
        End Sub

        ''' <summary>A header click opens or closes the group, then raises GroupClick.</summary>
        Private Sub HeaderClick(ByVal sender As Object, ByVal e As EventArgs)
            Dim group As UltraExplorerBarGroup = CType(CType(sender, Control).Tag, UltraExplorerBarGroup)
            group.Expanded = Not group.Expanded
            RaiseEvent GroupClick(Me, New GroupEventArgs(group))
        End Sub

        Private Sub ItemButtonClick(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As UltraExplorerBarItem = CType(CType(sender, Control).Tag, UltraExplorerBarItem)
            RaiseEvent ItemClick(Me, New ItemEventArgs(item))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then mToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
