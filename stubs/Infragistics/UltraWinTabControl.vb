' Stands in for the Infragistics controls of namespace Infragistics.Win.UltraWinTabControl
' (UltraTabControl, UltraTab, UltraTabPageControl, UltraTabSharedControlsPage and their enums),
' which can't be had here. The tab control is built on the WinForms TabControl: each UltraTab
' shows its UltraTabPageControl page, and ActiveTab and PerformAction switch the pages.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTabs

Namespace Infragistics.Win.UltraWinTabControl

    Public Enum UltraTabControlAction
        FirstTab = 0
        NextTab = 1
        SelectNextTab = 2
        ShowNextVisibleTab = 3
        NextPage = 4
        ActivateInitialTab = 5
        ShowActiveTab = 6
        EnsureTabVisible = 7
        RestoreTabContent = 8
        ActivateActiveTab = 17
    End Enum

    Public Enum UltraTabControlStyle
        [Default] = 0
        Flat = 1
        ExcelAdjacent = 2
        OneNoteTop = 3
        PropertyPage2003 = 4
        VisualStudio2005 = 5
        Office2003Ribbon = 6
        Office2007Ribbon = 7
        Office2010Backstage = 8
    End Enum

    Public Enum ViewStyle
        [Default] = 0
        Office2003 = 1
        VisualStudio2005 = 2
        Office2007 = 3
        OutlookNavigationBar = 4
    End Enum

    ''' <summary>The page that one UltraTab shows.</summary>
    Public Class UltraTabPageControl
        Inherits TabPage

        ''' <summary>
        ''' While the designer sets up its tab control (which still has its default size), the page keeps
        ''' the designer's bounds, which its controls are placed against.
        ''' </summary>
        Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
            Dim Owner As UltraTabControl = TryCast(Parent, UltraTabControl)
            If Owner IsNot Nothing AndAlso Owner.Initializing Then Return
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub
    End Class

    ''' <summary>The page whose controls the tab control shows on every tab.</summary>
    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    ''' <summary>One tab: its caption and the page it shows.</summary>
    Public Class UltraTab
        Private mText As String = ""
        Private mTabPage As UltraTabPageControl
        Friend Owner As UltraTabControl

        Public Property Text() As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = If(value, "")
                If mTabPage IsNot Nothing Then mTabPage.Text = mText
            End Set
        End Property

        Public Property TabPage() As UltraTabPageControl
            Get
                Return mTabPage
            End Get
            Set(ByVal value As UltraTabPageControl)
                mTabPage = value
                If mTabPage IsNot Nothing Then mTabPage.Text = mText
                If Owner IsNot Nothing Then Owner.ArrangePages()
            End Set
        End Property
    End Class

    ''' <summary>The tabs of an UltraTabControl, in the order they are shown.</summary>
    Public Class UltraTabsCollection
        Implements IEnumerable

        Private ReadOnly mOwner As UltraTabControl
        Private ReadOnly mList As New List(Of UltraTab)

        Friend Sub New(ByVal owner As UltraTabControl)
            mOwner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraTab
            Get
                Return mList(index)
            End Get
        End Property

        Public Sub AddRange(ByVal tabs() As UltraTab)
            For Each t As UltraTab In tabs
                t.Owner = mOwner
                mList.Add(t)
            Next
            mOwner.ArrangePages()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A tab control whose tabs are UltraTab objects showing UltraTabPageControl pages. Setting
    ''' ActiveTab shows that tab's page; PerformAction moves to the first or next tab.
    ''' </summary>
    Public Class UltraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private ReadOnly mTabs As UltraTabsCollection
        Private mSharedControlsPage As UltraTabSharedControlsPage
        Private WithEvents mActiveTabAppearance As New Appearance()
        Private WithEvents mSelectedTabAppearance As New Appearance()
        Private WithEvents mClientAreaAppearance As New Appearance()
        Private ReadOnly mTabPageMargins As New Margins()
        Private mStyle As UltraTabControlStyle
        Private mViewStyle As ViewStyle
        Private mTabButtonStyle As UIElementButtonStyle
        Private mTabLayoutStyle As TabLayoutStyle
        Private mTabOrientation As TabOrientation
        Private mImageTransparentColor As Color = Color.Empty
        Private mInitializing As Boolean

        Public Sub New()
            MyBase.New()
            mTabs = New UltraTabsCollection(Me)
        End Sub

        ''' <summary>Keeps the shared controls page out of the pages, which must all be TabPages.</summary>
        Protected Overrides Function CreateControlsInstance() As Control.ControlCollection
            Return New UltraTabControlControls(Me)
        End Function

        Public Class UltraTabControlControls
            Inherits TabControl.ControlCollection

            Private ReadOnly mOwner As UltraTabControl

            Public Sub New(ByVal owner As UltraTabControl)
                MyBase.New(owner)
                mOwner = owner
            End Sub

            Public Overrides Sub Add(ByVal value As Control)
                If TypeOf value Is UltraTabSharedControlsPage Then
                    mOwner.mSharedControlsPage = CType(value, UltraTabSharedControlsPage)
                    Return
                End If
                MyBase.Add(value)
            End Sub
        End Class

        Public ReadOnly Property Tabs() As UltraTabsCollection
            Get
                Return mTabs
            End Get
        End Property

        Public Property SharedControlsPage() As UltraTabSharedControlsPage
            Get
                Return mSharedControlsPage
            End Get
            Set(ByVal value As UltraTabSharedControlsPage)
                mSharedControlsPage = value
            End Set
        End Property

        ''' <summary>The tab whose page is shown; setting it shows that tab's page.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ActiveTab() As UltraTab
            Get
                Dim page As TabPage = MyBase.SelectedTab
                For Each t As UltraTab In mTabs
                    If t.TabPage Is page Then Return t
                Next
                Return Nothing
            End Get
            Set(ByVal value As UltraTab)
                If value IsNot Nothing AndAlso value.TabPage IsNot Nothing AndAlso TabPages.Contains(value.TabPage) Then
                    MyBase.SelectedTab = value.TabPage
                End If
            End Set
        End Property

        ''' <summary>Orders the pages as the tabs are ordered; pages without a tab keep their place after them.</summary>
        Friend Sub ArrangePages()
            Dim index As Integer = 0
            For Each t As UltraTab In mTabs
                Dim page As UltraTabPageControl = t.TabPage
                If page Is Nothing Then Continue For
                page.Text = t.Text
                Dim current As Integer = TabPages.IndexOf(page)
                If current <> index Then
                    Dim selected As TabPage = MyBase.SelectedTab
                    If current >= 0 Then TabPages.Remove(page)
                    TabPages.Insert(index, page)
                    If selected IsNot Nothing AndAlso TabPages.Contains(selected) Then MyBase.SelectedTab = selected
                End If
                index += 1
            Next
            ApplyClientArea()
        End Sub

        ''' <summary>Carries out a tab action: the first tab, the next tab, or showing the active tab.</summary>
        Public Sub PerformAction(ByVal action As UltraTabControlAction)
            If TabPages.Count = 0 Then Return
            Select Case action
                Case UltraTabControlAction.FirstTab, UltraTabControlAction.ActivateInitialTab
                    SelectedIndex = 0
                Case UltraTabControlAction.NextTab, UltraTabControlAction.SelectNextTab, _
                     UltraTabControlAction.ShowNextVisibleTab, UltraTabControlAction.NextPage
                    If SelectedIndex < TabPages.Count - 1 Then SelectedIndex += 1
                Case Else
                    ' ActivateActiveTab, ShowActiveTab, EnsureTabVisible, RestoreTabContent: the
                    ' active tab is the one shown; make sure its page is up and drawn.
                    If SelectedTab IsNot Nothing Then
                        SelectedTab.Show()
                        SelectedTab.Refresh()
                    End If
            End Select
        End Sub

        Public Property ActiveTabAppearance() As Appearance
            Get
                Return mActiveTabAppearance
            End Get
            Set(ByVal value As Appearance)
                mActiveTabAppearance = If(value, New Appearance())
                Invalidate()
            End Set
        End Property

        Public Property SelectedTabAppearance() As Appearance
            Get
                Return mSelectedTabAppearance
            End Get
            Set(ByVal value As Appearance)
                mSelectedTabAppearance = If(value, New Appearance())
                Invalidate()
            End Set
        End Property

        Public Property ClientAreaAppearance() As Appearance
            Get
                Return mClientAreaAppearance
            End Get
            Set(ByVal value As Appearance)
                mClientAreaAppearance = If(value, New Appearance())
                ApplyClientArea()
            End Set
        End Property

        Private Sub ClientAreaChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mClientAreaAppearance.Changed
            ApplyClientArea()
        End Sub

        Private Sub TabAppearanceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mActiveTabAppearance.Changed, mSelectedTabAppearance.Changed
            Invalidate()
        End Sub

        ''' <summary>Pages take the client area's colours, and its margins as padding.</summary>
        Private Sub ApplyClientArea()
            For Each page As TabPage In TabPages
                If Not mClientAreaAppearance.BackColor.IsEmpty Then
                    Try
                        page.BackColor = mClientAreaAppearance.BackColor
                    Catch ex As ArgumentException
                    End Try
                End If
                If Not mClientAreaAppearance.ForeColor.IsEmpty Then page.ForeColor = mClientAreaAppearance.ForeColor
                page.Padding = New Padding(mTabPageMargins.Left, mTabPageMargins.Top, mTabPageMargins.Right, mTabPageMargins.Bottom)
            Next
        End Sub

        Public ReadOnly Property TabPageMargins() As Margins
            Get
                Return mTabPageMargins
            End Get
        End Property

        Public Property Style() As UltraTabControlStyle
            Get
                Return mStyle
            End Get
            Set(ByVal value As UltraTabControlStyle)
                mStyle = value
                ' The flat styles draw their tabs as buttons.
                Select Case value
                    Case UltraTabControlStyle.Flat : Appearance = TabAppearance.FlatButtons
                    Case Else : Appearance = TabAppearance.Normal
                End Select
            End Set
        End Property

        Public Property ViewStyle() As ViewStyle
            Get
                Return mViewStyle
            End Get
            Set(ByVal value As ViewStyle)
                mViewStyle = value
            End Set
        End Property

        Public Property TabButtonStyle() As UIElementButtonStyle
            Get
                Return mTabButtonStyle
            End Get
            Set(ByVal value As UIElementButtonStyle)
                mTabButtonStyle = value
            End Set
        End Property

        Public Property TabLayoutStyle() As TabLayoutStyle
            Get
                Return mTabLayoutStyle
            End Get
            Set(ByVal value As TabLayoutStyle)
                mTabLayoutStyle = value
            End Set
        End Property

        ''' <summary>
        ''' Where the tabs stand. They stay above the pages: the designer placed every page below a row of
        ''' tabs at the tab control's full width, and the page's controls fill that width.
        ''' </summary>
        Public Property TabOrientation() As TabOrientation
            Get
                Return mTabOrientation
            End Get
            Set(ByVal value As TabOrientation)
                mTabOrientation = value
            End Set
        End Property

        Public Property ImageTransparentColor() As Color
            Get
                Return mImageTransparentColor
            End Get
            Set(ByVal value As Color)
                mImageTransparentColor = value
            End Set
        End Property

        Friend ReadOnly Property Initializing() As Boolean
            Get
                Return mInitializing
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            ArrangePages()
            If TabPages.Count > 0 AndAlso SelectedIndex < 0 Then SelectedIndex = 0
        End Sub
    End Class

End Namespace
