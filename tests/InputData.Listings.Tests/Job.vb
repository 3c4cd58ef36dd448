Imports System.Reflection
Imports Xunit

' One listing or applicant job as its list form does it: add through the entry form's save path (the
' row is in the table and in the list), find it with the list's search (the list shows it alone), edit
' it (the row is marked as being edited while the form is open, and the table and the list show the new
' value), and delete it from the list's menu.
Public Module Job
    Public Sub Run(ByVal List As Form, ByVal Table As String, ByVal Desc As String,
                   ByVal NewFrm As Form, ByVal FillNew As Action(Of Form),
                   ByVal Search As Func(Of String),
                   ByVal MakeEdit As Func(Of ListViewItem, Form), ByVal EditBox As String, ByVal EditValue As String, ByVal EditColumn As String,
                   Optional ByVal Refresh As Action(Of String) = Nothing,
                   Optional ByVal EditMore As Action(Of Form) = Nothing, Optional ByVal AfterEdit As Action(Of Object) = Nothing)
        Try
            Open(NewFrm)
            FillNew(NewFrm)
            ClickAnswering(NewFrm, "BtnAccept")
            NewFrm.Close()
            NoErrors()
            Assert.Equal(1, Count(Table, "Description", Desc))
            Assert.NotNull(RowWith(Lv(List), Desc))

            Dim Filter As String = Search()
            Assert.False(String.IsNullOrEmpty(Filter))
            If Refresh Is Nothing Then
                Dim L As Object = List
                L.GetSetStrSearch = Filter
                Assert.True(L.RefreshData(Filter, L.GetSetStrSearch2))
            Else
                Refresh(Filter)
            End If
            Assert.Equal(1, Lv(List).Items.Count)

            Dim Itm As ListViewItem = Lv(List).Items(0)
            Dim Id As Object = Itm.Tag.Id
            Dim Edit As Form = MakeEdit(Itm)
            Open(Edit)
            Assert.Equal("admin", Editor(Table, Id))
            SetText(Edit, EditBox, EditValue)
            If EditMore IsNot Nothing Then EditMore(Edit)
            ClickAnswering(Edit, "BtnAccept")
            NoErrors()
            If Not Edit.IsDisposed Then Edit.Close()
            Assert.Equal(CDec(EditValue), CDec(Scalar("SELECT " & EditColumn & " FROM " & Table & " WHERE Id = @i", "@i", Id)))
            Assert.True(Shows(Itm, EditValue), "the list row does not show " & EditValue)
            Assert.Equal("", Editor(Table, Id))
            If AfterEdit IsNot Nothing Then AfterEdit(Id)

            SelectOnly(Lv(List), Itm)
            ClickMenu(List, "ToolStripMenuItem4")
            NoErrors()
            Assert.Equal(0, Count(Table, "Id", Id))
            Assert.Null(RowWith(Lv(List), Desc))
        Finally
            List.Close()
        End Try
    End Sub

    ''' <summary>Whether a cell of the row shows the number Value (in whatever format the list writes it).</summary>
    Public Function Shows(ByVal Itm As ListViewItem, ByVal Value As String) As Boolean
        For Each Cell As ListViewItem.ListViewSubItem In Itm.SubItems
            Dim T As String = Replace(Cell.Text, ",", "")
            If IsNumeric(T) AndAlso CDec(T) = CDec(Value) Then Return True
        Next
        Return False
    End Function

    ''' <summary>The facility check box of the entry form (LstFacility) that shows the test facility's detail.</summary>
    Public Function FacilityItem(ByVal Frm As Form) As ListViewItem
        For Each It As ListViewItem In CType(Find(Frm, "LstFacility"), ListView).Items
            If It.Text = Seed.Facility & ": " & Seed.FacilityDetail Then Return It
        Next
        Assert.True(False, "no facility item")
        Return Nothing
    End Function

    ''' <summary>How many facility rows (LinkTable) the listing of Table with this description has.</summary>
    Public Function FacilityRows(ByVal Table As String, ByVal LinkTable As String, ByVal LinkColumn As String, ByVal Desc As String) As Integer
        Dim Id As Object = Scalar("SELECT Id FROM " & Table & " WHERE Description = @d", "@d", Desc)
        Return Count(LinkTable, LinkColumn, Id)
    End Function

    ''' <summary>Runs a form's own private member, as its buttons do (Active after a person is picked).</summary>
    Public Sub Invoke(ByVal Frm As Form, ByVal Member As String)
        Frm.GetType().GetMethod(Member, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Frm, Nothing)
    End Sub

    ''' <summary>The filter a search form hands back in Tag after its accept button.</summary>
    Public Function SearchByPerson(ByVal Frm As Form, ByVal B As Seed, Optional ByVal WithFacility As Boolean = False) As String
        Open(Frm)
        Dim F As Object = Frm
        F.ArrayOfPersons.Add(B.Person)
        SetTag(Frm, "txtPersons", B.Person)
        If WithFacility Then
            Dim Ticked As Boolean = False
            For Each Lst As ListView In F.ArryOfListView
                For Each It As ListViewItem In Lst.Items
                    If It.Text = Seed.FacilityDetail AndAlso Lst.Tag.Tag.Name = Seed.Facility Then It.Checked = True : Ticked = True
                Next
            Next
            Assert.True(Ticked, "the search form offers no list for the test facility")
        End If
        ClickAnswering(Frm, "BtnAccept")
        NoErrors()
        If Not Frm.IsDisposed Then Frm.Close()
        Return CStr(Frm.Tag)
    End Function
End Module
