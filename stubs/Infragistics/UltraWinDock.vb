' Stands in for the Infragistics controls of namespace Infragistics.Win.UltraWinDock
' (UltraDockManager, its dock areas and control panes, the docking-area, dockable-window,
' unpinned-tab-area and auto-hide controls that the designer lays out, their settings, enums and
' events), which can't be had here. The dock manager is a Component over the designer's panels:
' each pane's window shows a caption with the pane's text and a close button, a docked area's
' inner edge can be dragged to resize it, and SaveAsBinary / LoadFromBinary write and read the
' areas' and panes' sizes and open or closed state.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTabs

Namespace Infragistics.Win.UltraWinDock

    ''' <summary>
    ''' Infragistics' DockedLocation also has DockedLeft and DockedBottom, but this stub has only
    ''' these three members. As a result, only areas docked right or top take a new size in
    ''' DockAreaPane.OnSizeChanged, while WindowDockingArea still handles all four DockStyle sides.
    ''' </summary>
    Public Enum DockedLocation
        DockedRight = 1
        DockedTop = 2
        Floating = 4
    End Enum

    Public Enum ChildPaneStyle
        [Default] = 0
        TabGroup = 3
    End Enum

    Public Enum CaptionStyle
        [Default] = 0
        VisualStudio2005 = 2
    End Enum

    Public Enum DragWindowStyle
        [Default] = 0
        LayeredWindowWithIndicators = 2
    End Enum

    Public Enum DockAreaLayoutStyle
        [Default] = 0
        IndividualLimit = 2
    End Enum

    Public Enum WindowStyle
        [Default] = 0
        VisualStudio2005 = 2
    End Enum

    ''' <summary>Appearance and border settings of a pane or of the panes of an area.</summary>
    Public Class PaneSettings
        Private mAppearance As New Appearance()
        Private mCaptionAppearance As New Appearance()
        Private mBorderStyleCaption As UIElementBorderStyle
        Private mBorderStylePane As UIElementBorderStyle

        Public Property Appearance() As Appearance
            Get
                Return mAppearance
            End Get
            Set(ByVal value As Appearance)
                mAppearance = If(value, New Appearance())
            End Set
        End Property

        Public Property CaptionAppearance() As Appearance
            Get
                Return mCaptionAppearance
            End Get
            Set(ByVal value As Appearance)
                mCaptionAppearance = If(value, New Appearance())
            End Set
        End Property

        Public Property BorderStyleCaption() As UIElementBorderStyle
            Get
                Return mBorderStyleCaption
            End Get
            Set(ByVal value As UIElementBorderStyle)
                mBorderStyleCaption = value
            End Set
        End Property

        Public Property BorderStylePane() As UIElementBorderStyle
            Get
                Return mBorderStylePane
            End Get
            Set(ByVal value As UIElementBorderStyle)
                mBorderStylePane = value
            End Set
        End Property
    End Class

    ''' <summary>Settings of the tab groups that panes form.</summary>
    Public Class GroupSettings
        Private mTabAreaAppearance As New Appearance()

        Public Property TabAreaAppearance() As Appearance
            Get
                Return mTabAreaAppearance
            End Get
            Set(ByVal value As Appearance)
                mTabAreaAppearance = If(value, New Appearance())
            End Set
        End Property
    End Class

    ''' <summary>Settings of the pane navigator.</summary>
    Public Class NavigatorSettings
        Private mAppearance As New Appearance()

        Public Property Appearance() As Appearance
            Get
                Return mAppearance
            End Get
            Set(ByVal value As Appearance)
                mAppearance = If(value, New Appearance())
            End Set
        End Property
    End Class

    ''' <summary>A pane of the dock manager: a dock area or a pane that holds one control.</summary>
    Public MustInherit Class DockablePaneBase
        Private mKey As Guid
        Private mSize As Size
        Private mText As String = ""
        Private mClosed As Boolean
        Private ReadOnly mSettings As New PaneSettings()
        Friend Parent As DockAreaPane
        Friend Manager As UltraDockManager

        Protected Sub New(ByVal key As Guid)
            mKey = key
        End Sub

        ''' <summary>The pane's identity, which the saved layout is keyed by.</summary>
        Friend ReadOnly Property Key() As Guid
            Get
                Return mKey
            End Get
        End Property

        Public Property Size() As Size
            Get
                Return mSize
            End Get
            Set(ByVal value As Size)
                mSize = value
                OnSizeChanged()
            End Set
        End Property

        Public Property Text() As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = If(value, "")
                OnTextChanged()
            End Set
        End Property

        Public ReadOnly Property Settings() As PaneSettings
            Get
                Return mSettings
            End Get
        End Property

        Friend ReadOnly Property Closed() As Boolean
            Get
                Return mClosed
            End Get
        End Property

        ''' <summary>The dock area this pane belongs to (for an area, the area itself).</summary>
        Public Overridable ReadOnly Property DockAreaPane() As DockAreaPane
            Get
                Return Parent
            End Get
        End Property

        ''' <summary>Hides the pane.</summary>
        Public Sub Close()
            If mClosed Then Return
            mClosed = True
            ApplyVisibility()
            If Manager IsNot Nothing Then Manager.OnPaneStateChanged(Me)
        End Sub

        ''' <summary>Shows the pane again, with its dock area.</summary>
        Public Sub Show()
            mClosed = False
            If Parent IsNot Nothing AndAlso Parent.Closed Then Parent.Show()
            ApplyVisibility()
            If Manager IsNot Nothing Then Manager.OnPaneStateChanged(Me)
        End Sub

        Friend Sub SetClosed(ByVal value As Boolean)
            mClosed = value
        End Sub

        ''' <summary>Records the size without resizing the pane's controls.</summary>
        Friend Sub SetSizeQuiet(ByVal value As Size)
            mSize = value
        End Sub

        Friend MustOverride Sub ApplyVisibility()
        Protected Overridable Sub OnSizeChanged()
        End Sub
        Protected Overridable Sub OnTextChanged()
        End Sub
    End Class

    ''' <summary>A pane that holds one control, shown in the designer's DockableWindow around it.</summary>
    Public Class DockableControlPane
        Inherits DockablePaneBase

        Private mControl As Control
        Private mFlyoutSize As Size
        Private mOriginalControlBounds As Rectangle

        ''' <summary>
        ''' This stub keeps only the key and ignores the floating and docked parent keys and
        ''' indexes, which Infragistics uses to place the pane within its floating and docked areas.
        ''' Here a pane gets its parent only when an area's Panes.AddRange takes it.
        ''' </summary>
        Public Sub New(ByVal key As Guid, ByVal floatingParentKey As Guid, ByVal floatingIndex As Integer, ByVal dockedParentKey As Guid, ByVal dockedIndex As Integer)
            MyBase.New(key)
        End Sub

        Public Property Control() As Control
            Get
                Return mControl
            End Get
            Set(ByVal value As Control)
                mControl = value
            End Set
        End Property

        Public Property FlyoutSize() As Size
            Get
                Return mFlyoutSize
            End Get
            Set(ByVal value As Size)
                mFlyoutSize = value
            End Set
        End Property

        Public Property OriginalControlBounds() As Rectangle
            Get
                Return mOriginalControlBounds
            End Get
            Set(ByVal value As Rectangle)
                mOriginalControlBounds = value
            End Set
        End Property

        ''' <summary>The designer's window that holds the control.</summary>
        Friend ReadOnly Property Window() As DockableWindow
            Get
                If mControl Is Nothing Then Return Nothing
                Return TryCast(mControl.Parent, DockableWindow)
            End Get
        End Property

        Friend Overrides Sub ApplyVisibility()
            Dim w As DockableWindow = Window
            If w IsNot Nothing Then
                w.Visible = Not Closed
            ElseIf mControl IsNot Nothing Then
                mControl.Visible = Not Closed
            End If
            If Parent IsNot Nothing Then Parent.ApplyVisibility()
        End Sub

        Protected Overrides Sub OnTextChanged()
            Dim w As DockableWindow = Window
            If w IsNot Nothing Then w.Invalidate()
        End Sub
    End Class

    Public Class DockablePanesCollection
        Implements IEnumerable

        Private ReadOnly mOwner As DockAreaPane
        Private ReadOnly mList As New List(Of DockablePaneBase)

        Friend Sub New(ByVal owner As DockAreaPane)
            mOwner = owner
        End Sub

        Public Sub AddRange(ByVal panes() As DockablePaneBase)
            For Each p As DockablePaneBase In panes
                p.Parent = mOwner
                p.Manager = mOwner.Manager
                mList.Add(p)
            Next
        End Sub

        Friend ReadOnly Property Count() As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A dock area: a group of panes docked at one side of the host, or floating. It is shown by the
    ''' designer's WindowDockingArea that holds its panes' windows.
    ''' </summary>
    Public Class DockAreaPane
        Inherits DockablePaneBase

        Private mDockedLocation As DockedLocation
        Private mChildPaneStyle As ChildPaneStyle
        Private ReadOnly mDefaultPaneSettings As New PaneSettings()
        Private mDockedBefore As Guid
        Private mFloatingLocation As Point
        Private ReadOnly mPanes As DockablePanesCollection

        Public Sub New()
            Me.New(DockedLocation.Floating, Guid.NewGuid())
        End Sub

        Public Sub New(ByVal location As DockedLocation, ByVal key As Guid)
            MyBase.New(key)
            mDockedLocation = location
            mPanes = New DockablePanesCollection(Me)
        End Sub

        Friend ReadOnly Property DockedLocation() As DockedLocation
            Get
                Return mDockedLocation
            End Get
        End Property

        Public Overrides ReadOnly Property DockAreaPane() As DockAreaPane
            Get
                Return Me
            End Get
        End Property

        Public Property ChildPaneStyle() As ChildPaneStyle
            Get
                Return mChildPaneStyle
            End Get
            Set(ByVal value As ChildPaneStyle)
                mChildPaneStyle = value
            End Set
        End Property

        Public ReadOnly Property DefaultPaneSettings() As PaneSettings
            Get
                Return mDefaultPaneSettings
            End Get
        End Property

        Public Property DockedBefore() As Guid
            Get
                Return mDockedBefore
            End Get
            Set(ByVal value As Guid)
                mDockedBefore = value
            End Set
        End Property

        Public Property FloatingLocation() As Point
            Get
                Return mFloatingLocation
            End Get
            Set(ByVal value As Point)
                mFloatingLocation = value
            End Set
        End Property

        Public ReadOnly Property Panes() As DockablePanesCollection
            Get
                Return mPanes
            End Get
        End Property

        ''' <summary>The designer's docking area that holds this area's pane windows.</summary>
        Friend ReadOnly Property Area() As WindowDockingArea
            Get
                For Each p As DockablePaneBase In mPanes
                    Dim cp As DockableControlPane = TryCast(p, DockableControlPane)
                    If cp IsNot Nothing AndAlso cp.Window IsNot Nothing Then
                        Dim a As WindowDockingArea = TryCast(cp.Window.Parent, WindowDockingArea)
                        If a IsNot Nothing Then Return a
                    End If
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>The area shows while it is open and holds at least one open pane.</summary>
        Friend Overrides Sub ApplyVisibility()
            Dim a As WindowDockingArea = Area
            If a Is Nothing Then Return
            Dim anyOpen As Boolean = False
            For Each p As DockablePaneBase In mPanes
                If Not p.Closed Then anyOpen = True
            Next
            a.Visible = anyOpen AndAlso Not Closed
        End Sub

        ''' <summary>A docked area takes the width (docked right) or height (docked top) of its size.</summary>
        Protected Overrides Sub OnSizeChanged()
            Dim a As WindowDockingArea = Area
            If a Is Nothing OrElse Size.IsEmpty Then Return
            Select Case mDockedLocation
                Case DockedLocation.DockedRight
                    a.Width = Size.Width
                Case DockedLocation.DockedTop
                    a.Height = Size.Height
            End Select
        End Sub

        ''' <summary>Takes the area's size from its docking area, as the user left it.</summary>
        Friend Sub ReadSizeFromArea()
            Dim a As WindowDockingArea = Area
            If a IsNot Nothing Then MyBase.SetSizeQuiet(a.Size)
        End Sub
    End Class

    Public Class DockAreasCollection
        Implements IEnumerable

        Private ReadOnly mManager As UltraDockManager
        Private ReadOnly mList As New List(Of DockAreaPane)

        Friend Sub New(ByVal manager As UltraDockManager)
            mManager = manager
        End Sub

        Public Sub AddRange(ByVal areas() As DockAreaPane)
            For Each a As DockAreaPane In areas
                a.Manager = mManager
                For Each p As DockablePaneBase In a.Panes
                    p.Manager = mManager
                Next
                mList.Add(a)
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As DockAreaPane
            Get
                Return mList(index)
            End Get
        End Property

        Friend ReadOnly Property Count() As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

#Region "Event arguments"

    ''' <summary>
    ''' Infragistics' pane event arguments carry the pane the event is about, and
    ''' PaneButtonEventArgs also carries the button. These stub classes carry nothing, so a handler
    ''' here can't tell which pane or button was involved.
    ''' </summary>
    Public Class PaneEventArgs
        Inherits EventArgs
    End Class

    Public Class ControlPaneEventArgs
        Inherits EventArgs
    End Class

    Public Class PanesEventArgs
        Inherits EventArgs
    End Class

    Public Class PaneButtonEventArgs
        Inherits PaneEventArgs
    End Class

    Public Class AfterNavigatorClosedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub PaneEventHandler(ByVal sender As Object, ByVal e As PaneEventArgs)
    Public Delegate Sub ControlPaneEventHandler(ByVal sender As Object, ByVal e As ControlPaneEventArgs)
    Public Delegate Sub PanesEventHandler(ByVal sender As Object, ByVal e As PanesEventArgs)
    Public Delegate Sub PaneButtonEventHandler(ByVal sender As Object, ByVal e As PaneButtonEventArgs)
    Public Delegate Sub AfterNavigatorClosedEventHandler(ByVal sender As Object, ByVal e As AfterNavigatorClosedEventArgs)

#End Region

#Region "Designer controls"

    ''' <summary>The strip where unpinned panes show their tabs; this stand-in pins every pane.</summary>
    Public Class UnpinnedTabArea
        Inherits Control

        Public Property Owner() As UltraDockManager
    End Class

    ''' <summary>The flyout that shows an unpinned pane; hidden, since every pane stays pinned.</summary>
    Public Class AutoHideControl
        Inherits Control

        Public Sub New()
            MyBase.New()
            Visible = False
        End Sub

        Public Property Owner() As UltraDockManager
    End Class

    ''' <summary>
    ''' The window around one pane's control: a caption with the pane's text and a close button
    ''' above the control.
    ''' </summary>
    Public Class DockableWindow
        Inherits Panel

        Private Const CloseBoxSize As Integer = 14

        Public Property Owner() As UltraDockManager

        Public Sub New()
            MyBase.New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Friend ReadOnly Property Pane() As DockableControlPane
            Get
                If Owner Is Nothing Then Return Nothing
                Return Owner.PaneOfWindow(Me)
            End Get
        End Property

        Private ReadOnly Property CaptionHeight() As Integer
            Get
                If Pane Is Nothing Then Return 0
                Return Font.Height + 6
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle() As Rectangle
            Get
                Dim r As Rectangle = MyBase.DisplayRectangle
                Dim h As Integer = CaptionHeight
                Return New Rectangle(r.X, r.Y + h, r.Width, Math.Max(0, r.Height - h))
            End Get
        End Property

        Private Function CloseBox() As Rectangle
            Dim h As Integer = CaptionHeight
            Dim x As Integer = If(RightToLeft = RightToLeft.Yes, 4, Width - CloseBoxSize - 4)
            Return New Rectangle(x, (h - CloseBoxSize) \ 2, CloseBoxSize, CloseBoxSize)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim p As DockableControlPane = Pane
            If p Is Nothing Then Return
            Dim caption As New Rectangle(0, 0, Width, CaptionHeight)
            Dim look As Appearance = If(p.Parent IsNot Nothing, p.Parent.DefaultPaneSettings.CaptionAppearance, Nothing)
            If look Is Nothing OrElse Not look.PaintBackground(e.Graphics, caption, Enabled) Then
                e.Graphics.FillRectangle(SystemBrushes.InactiveCaption, caption)
            End If
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis
            Dim textRect As New Rectangle(CloseBoxSize + 8, 0, Math.Max(0, Width - 2 * CloseBoxSize - 16), caption.Height)
            If RightToLeft = RightToLeft.Yes OrElse p.Settings.Appearance.TextHAlign = HAlign.Right Then
                flags = flags Or TextFormatFlags.Right Or TextFormatFlags.RightToLeft
            End If
            TextRenderer.DrawText(e.Graphics, p.Text, p.Settings.Appearance.FontData.Apply(Font), textRect, SystemColors.InactiveCaptionText, flags)
            Dim box As Rectangle = CloseBox()
            Using pen As New Pen(SystemColors.InactiveCaptionText, 2)
                e.Graphics.DrawLine(pen, box.Left + 3, box.Top + 3, box.Right - 3, box.Bottom - 3)
                e.Graphics.DrawLine(pen, box.Right - 3, box.Top + 3, box.Left + 3, box.Bottom - 3)
            End Using
        End Sub

        ''' <summary>The close button closes the pane.</summary>
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim p As DockableControlPane = Pane
            If p IsNot Nothing AndAlso e.Button = MouseButtons.Left AndAlso CloseBox().Contains(e.Location) Then
                p.Close()
                Owner.OnPaneButtonClick()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The docked area at one side of the host that holds pane windows; its inner edge is a
    ''' splitter the user drags to resize it.
    ''' </summary>
    Public Class WindowDockingArea
        Inherits Panel

        Private mDragging As Boolean
        Private mDragStart As Point
        Private mStartSize As Size

        Public Property Owner() As UltraDockManager

        Private ReadOnly Property SplitterWidth() As Integer
            Get
                If Owner Is Nothing Then Return 4
                Return Math.Max(2, Owner.SplitterBarWidth)
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle() As Rectangle
            Get
                Dim r As Rectangle = MyBase.DisplayRectangle
                Dim s As Integer = SplitterWidth
                Select Case Dock
                    Case DockStyle.Left : Return New Rectangle(r.X, r.Y, Math.Max(0, r.Width - s), r.Height)
                    Case DockStyle.Right : Return New Rectangle(r.X + s, r.Y, Math.Max(0, r.Width - s), r.Height)
                    Case DockStyle.Top : Return New Rectangle(r.X, r.Y, r.Width, Math.Max(0, r.Height - s))
                    Case DockStyle.Bottom : Return New Rectangle(r.X, r.Y + s, r.Width, Math.Max(0, r.Height - s))
                End Select
                Return r
            End Get
        End Property

        Private Function SplitterRect() As Rectangle
            Dim s As Integer = SplitterWidth
            Select Case Dock
                Case DockStyle.Left : Return New Rectangle(Width - s, 0, s, Height)
                Case DockStyle.Right : Return New Rectangle(0, 0, s, Height)
                Case DockStyle.Top : Return New Rectangle(0, Height - s, Width, s)
                Case DockStyle.Bottom : Return New Rectangle(0, 0, Width, s)
            End Select
            Return Rectangle.Empty
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As Rectangle = SplitterRect()
            If r.IsEmpty Then Return
            If Owner Is Nothing OrElse Not Owner.SplitterBarAppearance.PaintBackground(e.Graphics, r, Enabled) Then
                e.Graphics.FillRectangle(SystemBrushes.ControlDark, r)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left AndAlso SplitterRect().Contains(e.Location) Then
                mDragging = True
                mDragStart = Control.MousePosition
                mStartSize = Size
                Capture = True
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim r As Rectangle = SplitterRect()
            If mDragging Then
                Dim d As Point = Control.MousePosition - New Size(mDragStart)
                Select Case Dock
                    Case DockStyle.Left : Width = Math.Max(SplitterWidth + 20, mStartSize.Width + d.X)
                    Case DockStyle.Right : Width = Math.Max(SplitterWidth + 20, mStartSize.Width - d.X)
                    Case DockStyle.Top : Height = Math.Max(SplitterWidth + 20, mStartSize.Height + d.Y)
                    Case DockStyle.Bottom : Height = Math.Max(SplitterWidth + 20, mStartSize.Height - d.Y)
                End Select
            ElseIf r.Contains(e.Location) Then
                Cursor = If(Dock = DockStyle.Left OrElse Dock = DockStyle.Right, Cursors.VSplit, Cursors.HSplit)
            Else
                Cursor = Cursors.Default
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If mDragging Then
                mDragging = False
                Capture = False
                If Owner IsNot Nothing Then Owner.OnSplitterDragged(Me)
            End If
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Manages the dock areas of its host form. The layout (each area's and pane's size and whether
    ''' it is closed) is written by SaveAsBinary and read back and applied by LoadFromBinary.
    ''' </summary>
    Public Class UltraDockManager
        Inherits Component
        Implements ISupportInitialize

        Private Const LayoutSignature As String = "UltraDockManager.Layout"
        Private Const LayoutVersion As Integer = 1

        Private ReadOnly mDockAreas As DockAreasCollection
        Private mHostControl As Control
        Private ReadOnly mDefaultGroupSettings As New GroupSettings()
        Private ReadOnly mDefaultPaneSettings As New PaneSettings()
        Private ReadOnly mNavigatorSettings As New NavigatorSettings()
        Private mSplitterBarAppearance As New Appearance()
        Private mUnpinnedTabAreaAppearance As New Appearance()
        Private mSplitterBarWidth As Integer = 4

        ''' <summary>
        ''' In this stub, AfterDockChange fires when an open pane is closed, on every Show, and once
        ''' per area during LoadFromBinary. AfterPaneButtonClick fires only for the caption's close
        ''' button, and AfterSplitterDrag fires after a splitter drag. AfterHideFlyout,
        ''' AfterNavigatorClosed and AfterToggleDockState are never raised here, unlike
        ''' Infragistics, which raises each on the matching user action.
        ''' </summary>
        Public Event AfterDockChange As PaneEventHandler
        Public Event AfterHideFlyout As ControlPaneEventHandler
        Public Event AfterNavigatorClosed As AfterNavigatorClosedEventHandler
        Public Event AfterPaneButtonClick As PaneButtonEventHandler
        Public Event AfterSplitterDrag As PanesEventHandler
        Public Event AfterToggleDockState As PaneEventHandler

        Public Sub New()
            MyBase.New()
            mDockAreas = New DockAreasCollection(Me)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property DockAreas() As DockAreasCollection
            Get
                Return mDockAreas
            End Get
        End Property

        Public Property HostControl() As Control
            Get
                Return mHostControl
            End Get
            Set(ByVal value As Control)
                mHostControl = value
            End Set
        End Property

        Public ReadOnly Property DefaultGroupSettings() As GroupSettings
            Get
                Return mDefaultGroupSettings
            End Get
        End Property

        Public ReadOnly Property DefaultPaneSettings() As PaneSettings
            Get
                Return mDefaultPaneSettings
            End Get
        End Property

        Public ReadOnly Property NavigatorSettings() As NavigatorSettings
            Get
                Return mNavigatorSettings
            End Get
        End Property

        Public Property SplitterBarAppearance() As Appearance
            Get
                Return mSplitterBarAppearance
            End Get
            Set(ByVal value As Appearance)
                mSplitterBarAppearance = If(value, New Appearance())
            End Set
        End Property

        Public Property UnpinnedTabAreaAppearance() As Appearance
            Get
                Return mUnpinnedTabAreaAppearance
            End Get
            Set(ByVal value As Appearance)
                mUnpinnedTabAreaAppearance = If(value, New Appearance())
            End Set
        End Property

        Public Property SplitterBarWidth() As Integer
            Get
                Return mSplitterBarWidth
            End Get
            Set(ByVal value As Integer)
                mSplitterBarWidth = value
            End Set
        End Property

        ''' <summary>
        ''' This stub only stores these values; Infragistics draws captions, tabs, drag windows and
        ''' buttons by them. This stub's DockableWindow and WindowDockingArea read none of them,
        ''' only SplitterBarWidth and SplitterBarAppearance.
        ''' </summary>
        Public Property BorderStyleUnpinnedTabArea() As UIElementBorderStyle
        Public Property CaptionStyle() As CaptionStyle
        Public Property DragWindowColor() As Color
        Public Property DragWindowStyle() As DragWindowStyle
        Public Property LayoutStyle() As DockAreaLayoutStyle
        Public Property ShowDisabledButtons() As Boolean
        Public Property ShowMaximizeButton() As Boolean
        Public Property ShowMenuButton() As DefaultableBoolean
        Public Property ShowUnpinnedTabAreas() As DefaultableBoolean
        Public Property UnpinnedTabStyle() As TabStyle
        Public Property UseFlatMode() As DefaultableBoolean
        Public Property UseOsThemes() As DefaultableBoolean
        Public Property WindowStyle() As WindowStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Once the designer has set everything, the pane windows show their captions.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each a As DockAreaPane In mDockAreas
                For Each p As DockablePaneBase In a.Panes
                    Dim cp As DockableControlPane = TryCast(p, DockableControlPane)
                    If cp IsNot Nothing AndAlso cp.Window IsNot Nothing Then cp.Window.PerformLayout() : cp.Window.Invalidate()
                Next
            Next
        End Sub

        Friend Function PaneOfWindow(ByVal window As DockableWindow) As DockableControlPane
            For Each a As DockAreaPane In mDockAreas
                For Each p As DockablePaneBase In a.Panes
                    Dim cp As DockableControlPane = TryCast(p, DockableControlPane)
                    If cp IsNot Nothing AndAlso cp.Control IsNot Nothing AndAlso cp.Control.Parent Is window Then Return cp
                Next
            Next
            Return Nothing
        End Function

        Friend Sub OnPaneStateChanged(ByVal pane As DockablePaneBase)
            RaiseEvent AfterDockChange(Me, New PaneEventArgs())
        End Sub

        Friend Sub OnPaneButtonClick()
            RaiseEvent AfterPaneButtonClick(Me, New PaneButtonEventArgs())
        End Sub

        Friend Sub OnSplitterDragged(ByVal area As WindowDockingArea)
            For Each a As DockAreaPane In mDockAreas
                If a.Area Is area Then a.ReadSizeFromArea()
            Next
            RaiseEvent AfterSplitterDrag(Me, New PanesEventArgs())
        End Sub

#Region "Layout"

        ''' <summary>Writes the layout to the file, creating its folder when missing.</summary>
        Public Sub SaveAsBinary(ByVal fileName As String)
            Dim folder As String = Path.GetDirectoryName(fileName)
            If Not String.IsNullOrEmpty(folder) AndAlso Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                SaveAsBinary(fs)
            End Using
        End Sub

        ''' <summary>Writes the layout: for every area and pane its key, size and closed state.</summary>
        Public Sub SaveAsBinary(ByVal stream As Stream)
            ' The stream holds the signature string, the layout number and the area count. Then,
            ' for each area, it holds the key bytes, width, height, closed flag, docked location
            ' and pane count, followed by the same four fields for each of that area's panes.
            ' Infragistics' SaveAsBinary instead stores its whole serialized layout, including
            ' dock positions and pinned and floating state, so a file written by one can't be
            ' loaded by the other.
            Dim w As New BinaryWriter(stream, System.Text.Encoding.UTF8)
            w.Write(LayoutSignature)
            w.Write(LayoutVersion)
            w.Write(mDockAreas.Count)
            For Each a As DockAreaPane In mDockAreas
                a.ReadSizeFromArea()
                WritePane(w, a)
                w.Write(CInt(a.DockedLocation))
                w.Write(a.Panes.Count)
                For Each p As DockablePaneBase In a.Panes
                    WritePane(w, p)
                Next
            Next
            w.Flush()
        End Sub

        Private Shared Sub WritePane(ByVal w As BinaryWriter, ByVal p As DockablePaneBase)
            w.Write(p.Key.ToByteArray())
            w.Write(p.Size.Width)
            w.Write(p.Size.Height)
            w.Write(p.Closed)
        End Sub

        ''' <summary>Reads a layout file written by SaveAsBinary and applies it.</summary>
        Public Sub LoadFromBinary(ByVal fileName As String)
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                LoadFromBinary(fs)
            End Using
        End Sub

        ''' <summary>
        ''' Reads a layout written by SaveAsBinary and applies it to the areas and panes with the same
        ''' keys: their sizes and which are closed. A stream that holds no layout raises an error and
        ''' changes nothing.
        ''' </summary>
        Public Sub LoadFromBinary(ByVal stream As Stream)
            Dim r As New BinaryReader(stream, System.Text.Encoding.UTF8)
            If r.ReadString() <> LayoutSignature Then Throw New InvalidDataException("The stream does not hold a dock manager layout.")
            Dim version As Integer = r.ReadInt32()
            If version <> LayoutVersion Then Throw New InvalidDataException("Unknown dock manager layout version " & version & ".")

            ' Everything is read first, so a damaged stream changes nothing.
            Dim states As New Dictionary(Of Guid, KeyValuePair(Of Size, Boolean))
            Dim areaCount As Integer = r.ReadInt32()
            For i As Integer = 0 To areaCount - 1
                ReadPane(r, states)
                ' The docked location saved for each area is read and dropped, and only sizes and
                ' closed flags are applied. Loading therefore never moves or re-docks an area,
                ' unlike Infragistics' LoadFromBinary, which restores where each pane is docked or
                ' floating.
                r.ReadInt32()
                Dim paneCount As Integer = r.ReadInt32()
                For j As Integer = 0 To paneCount - 1
                    ReadPane(r, states)
                Next
            Next

            If mHostControl IsNot Nothing Then mHostControl.SuspendLayout()
            Try
                For Each a As DockAreaPane In mDockAreas
                    Dim state As KeyValuePair(Of Size, Boolean)
                    For Each p As DockablePaneBase In a.Panes
                        If states.TryGetValue(p.Key, state) Then
                            p.Size = state.Key
                            p.SetClosed(state.Value)
                            p.ApplyVisibility()
                        End If
                    Next
                    If states.TryGetValue(a.Key, state) Then
                        a.Size = state.Key
                        a.SetClosed(state.Value)
                        a.ApplyVisibility()
                    End If
                    RaiseEvent AfterDockChange(Me, New PaneEventArgs())
                Next
            Finally
                If mHostControl IsNot Nothing Then mHostControl.ResumeLayout(True)
            End Try
        End Sub

        Private Shared Sub ReadPane(ByVal r As BinaryReader, ByVal states As Dictionary(Of Guid, KeyValuePair(Of Size, Boolean)))
            Dim key As New Guid(r.ReadBytes(16))
            Dim size As New Size(r.ReadInt32(), r.ReadInt32())
            Dim closed As Boolean = r.ReadBoolean()
            states(key) = New KeyValuePair(Of Size, Boolean)(size, closed)
        End Sub

#End Region

    End Class

End Namespace
