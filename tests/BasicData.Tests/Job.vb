Imports Xunit

''' <summary>
''' One basic-data job driven from its list form: the list fills from the table; the new form
''' (menu item NewItem) adds a row that is then in the table and in the list; the quick search
''' (QuickItem) and the job's search form (SearchItem) find it; the edit form (EditItem) changes
''' it; the delete item (DeleteItem) removes it from the table and the list.
''' </summary>
Public Class Job
    Public List As Form
    Public Table As String
    Public DbColumn As String = "Name"
    ''' <summary>The list column that shows the value.</summary>
    Public Col As Integer = 1
    Public NewForm As String
    Public FillNew As Action(Of Form, String) = Sub(F, V) SetText(F, "txtname", V)
    Public EditForm As String
    Public FillEdit As Action(Of Form, String) = Sub(F, V) SetText(F, "txtname", V)
    ''' <summary>Nothing when the job has no search form.</summary>
    Public SearchForm As String
    Public FillSearch As Action(Of Form, String) = Sub(F, V) SetText(F, "txtname", V)
    ''' <summary>Handlers for the pickers the new form opens (its parent's list).</summary>
    Public Pickers As Func(Of Handler()) = Function() New Handler() {}
    Public NewItem As String = "ToolStripMenuItem2"
    Public EditItem As String = "ToolStripMenuItem3"
    Public DeleteItem As String = "ToolStripMenuItem4"
    Public SearchItem As String = "ToolStripMenuItem6"
    Public QuickItem As String = "ToolStripMenuItem8"
    ''' <summary>How a value shows in the list, and how it is stored in the table.</summary>
    Public Shown As Func(Of String, String) = Function(V) V
    Public Stored As Func(Of String, Object) = Function(V) V
    ''' <summary>What is typed in the quick search to find the value (a list may not search every column).</summary>
    Public QuickText As Func(Of String, String) = Function(V) V
    ''' <summary>Reloads the whole list (the lists' RefreshData differ in their parameters).</summary>
    Public Reload As Action(Of Form) = Sub(F) CObj(F).RefreshData(ConnStr, "")

    Private Function ListView() As ListView
        Return Lv(List)
    End Function

    Public Sub Run(ByVal Value As String, ByVal Value2 As String)
        Try
            Open(List)
            ' The list holds the table's rows (reloaded when another user changed the table meanwhile).
            Dim Tries As Integer = 0
            Do Until CInt(Scalar("SELECT COUNT(*) FROM " & Table)) = ListView.Items.Count OrElse Tries = 3
                Tries += 1
                Reload(List)
            Loop
            Assert.Equal(CInt(Scalar("SELECT COUNT(*) FROM " & Table)), ListView.Items.Count)

            Dim NewHandlers As New List(Of Handler)(Pickers())
            NewHandlers.Insert(0, OnForm(NewForm, Sub(F)
                                                      FillNew(F, Value)
                                                      Press(F, "BtnAccept")
                                                  End Sub))
            ClickMenu(List, NewItem, NewHandlers.ToArray())
            NoErrors()
            Assert.Equal(1, Count(Table, DbColumn, Stored(Value)))
            Shows(Value, True, "after adding")

            ' The quick search over all columns filters the list to the new row.
            ClickMenu(List, QuickItem)
            Dim Quick As Form = Application.OpenForms.Cast(Of Form).Last(Function(F) F.GetType().Name = "FrmQuickSearchByName")
            CType(Find(Quick, "CmbColumn"), ComboBox).SelectedIndex = 0
            Enter(Quick, "TxtSearch", QuickText(Value))
            Shows(Value, True, "after the quick search")
            Assert.Equal(1, ListView.Items.Count)
            Quick.Close()
            Reload(List)

            If SearchForm IsNot Nothing Then
                ClickMenu(List, SearchItem, OnForm(SearchForm, Sub(F)
                                                                   FillSearch(F, Value)
                                                                   Press(F, "BtnAccept")
                                                               End Sub))
                Shows(Value, True, "after the search form")
                Assert.Equal(1, ListView.Items.Count)
            End If

            SelectOnly(ListView, Row(ListView, Col, Shown(Value)))
            ClickMenu(List, EditItem, OnForm(EditForm, Sub(F)
                                                            FillEdit(F, Value2)
                                                            Press(F, "BtnAccept")
                                                        End Sub))
            NoErrors()
            Assert.Equal(0, Count(Table, DbColumn, Stored(Value)))
            Assert.Equal(1, Count(Table, DbColumn, Stored(Value2)))
            Shows(Value2, True, "after editing")

            SelectOnly(ListView, Row(ListView, Col, Shown(Value2)))
            ClickMenu(List, DeleteItem)
            NoErrors()
            Assert.Equal(0, Count(Table, DbColumn, Stored(Value2)))
            Shows(Value2, False, "after deleting")
        Finally
            List.Close()
        End Try
    End Sub

    ''' <summary>Checks whether the list shows the value (the message lists what it shows).</summary>
    Private Sub Shows(ByVal Value As String, ByVal Expected As Boolean, ByVal StepName As String)
        Dim Texts As New List(Of String)
        For Each Itm As ListViewItem In ListView.Items
            Texts.Add(String.Join(" | ", Itm.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text)))
        Next
        Assert.True((Row(ListView, Col, Shown(Value)) IsNot Nothing) = Expected,
                    StepName & ": " & List.Name & If(Expected, " does not show ", " still shows ") & Shown(Value) & " in column " & Col & ": " & String.Join(" / ", Texts.Take(8)))
    End Sub

    ''' <summary>A handler that picks, in a list form opened as a picker, the row showing Text.</summary>
    Public Shared Function Pick(ByVal ListType As String, ByVal Col As Integer, ByVal Text As String) As Handler
        Return OnForm(ListType, Sub(F)
                                    Dim Itm As ListViewItem = Row(Lv(F), Col, Text)
                                    Assert.NotNull(Itm)
                                    SelectOnly(Lv(F), Itm)
                                    Press(F, "BtnCancle")
                                End Sub)
    End Function
End Class
