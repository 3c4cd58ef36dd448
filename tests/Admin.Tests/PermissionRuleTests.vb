Imports Xunit
Imports WinAppXml.ProjectSecurity.UserPermissions.Business

' The rules ApplyUserPermissions rests on, on FrmMain's own menus and tool bar.
Public Class PermissionRuleTests

    ''' <summary>
    ''' Flattens depth-first, each item ahead of its own drop-down items. It descends only through
    ''' ToolStripMenuItem, so buttons and separators are listed but never opened.
    ''' </summary>
    Private Shared Function AllItems(ByVal Items As ToolStripItemCollection) As List(Of ToolStripItem)
        Dim L As New List(Of ToolStripItem)
        For Each Itm As ToolStripItem In Items
            L.Add(Itm)
            If TypeOf Itm Is ToolStripMenuItem Then L.AddRange(AllItems(CType(Itm, ToolStripMenuItem).DropDownItems))
        Next
        Return L
    End Function

    ''' <summary>
    ''' Saves one CanShow = False row per name under UserName. Names not passed get no row at all.
    ''' </summary>
    Private Shared Sub Store(ByVal UserName As String, ByVal ParamArray Denied() As String)
        Dim L As New List(Of MainFormPermissions.MenuPermission)
        For Each M As String In Denied
            L.Add(New MainFormPermissions.MenuPermission With {.MenuName = M, .CanShow = False})
        Next
        MainFormPermissions.SavePermissions(UserName, L)
    End Sub

    <Fact>
    Public Sub UserWithNoRightsRowsSeesEveryMenu()
        ' A fresh unique name has no rights rows. Plain is a FrmMain that never went through
        ' LoadUserProfile, so it is the baseline every item is compared with.
        Dim Name As String = UniqueName("norights")
        Using Plain As New QuateFen.FrmMain, Main As QuateFen.FrmMain = LoggedIn(Session(Name))
            Dim Shown As Integer = 0
            For Each Itm As ToolStripItem In AllItems(Plain.MainMenuStrip.Items)
                ' Unnamed items are skipped because MenuOf can only find an item by its name.
                If Itm.Name = "" Then Continue For
                Assert.True(Itm.Available = MenuOf(Main, Itm.Name).Available, Itm.Name)
                Assert.True(Itm.Enabled = MenuOf(Main, Itm.Name).Enabled, Itm.Name)
                If Itm.Available Then Shown += 1
            Next
            ' Guards against a vacuous pass: the comparison must have covered more than 100
            ' visible items.
            Assert.True(Shown > 100)
            Assert.True(MenuOf(Main, "MenuItem055").Available)
            Assert.True(MenuOf(Main, "TMenuItem011").Available)
        End Using
    End Sub

    <Fact>
    Public Sub RightWithCanShowFalseHidesTheItemItsButtonAndAnEmptiedMenu()
        Dim Name As String = UniqueName("denied")
        Try
            ' The year list (and its tool-bar button TMenuItem011) and every item of MenuItem013.
            Store(Name, "MenuItem011", "MenuItem0131", "MenuItem0132", "MenuItem0133", "MenuItem0134", "MenuItem0135")
            ' MenuItem013 and TMenuItem011 have no rows of their own. The first must be hidden
            ' because all five of its items are denied, the second because it is MenuItem011's
            ' button.
            Using Main As QuateFen.FrmMain = LoggedIn(Session(Name))
                For Each Hidden As String In {"MenuItem011", "TMenuItem011", "MenuItem0131", "MenuItem013"}
                    Assert.False(MenuOf(Main, Hidden).Available, Hidden & " should be hidden")
                    Assert.False(MenuOf(Main, Hidden).Enabled, Hidden & " should be disabled")
                Next
                ' Items with no denied row stay available, as do siblings of denied ones.
                Assert.True(MenuOf(Main, "MenuItem012").Available)
                Assert.True(MenuOf(Main, "TMenuItem055").Available)
            End Using
        Finally
            MainFormPermissions.DeletePermissions(Name)
        End Try
    End Sub

    <Fact>
    Public Sub DeniedMenuShutsItsItemsAndTheirButtons()
        Dim Name As String = UniqueName("nobasic")
        Try
            ' Only the parent menu is stored. Its items, their items and their tool-bar buttons
            ' are all expected to be closed too.
            Store(Name, "MenuItem01")
            Using Main As QuateFen.FrmMain = LoggedIn(Session(Name))
                For Each Hidden As String In {"MenuItem01", "MenuItem011", "MenuItem0131", "TMenuItem011"}
                    Assert.False(MenuOf(Main, Hidden).Available, Hidden & " should be hidden")
                    Assert.False(MenuOf(Main, Hidden).Enabled, Hidden & " should be disabled")
                Next
                ' Other top-level menus and their items are untouched by MenuItem01's row.
                Assert.True(MenuOf(Main, "MenuItem02").Available)
                Assert.True(MenuOf(Main, "MenuItem0211").Enabled)
            End Using
        Finally
            MainFormPermissions.DeletePermissions(Name)
        End Try
    End Sub
End Class
