Imports Xunit

' Shared by the test projects (linked into each, see their .vbproj): finding a form's controls and
' the rows of its list.
Public Module FormHelpers
    Public Function Find(ByVal Frm As Control, ByVal Name As String) As Control
        Dim Found() As Control = Frm.Controls.Find(Name, True)
        Assert.True(Found.Length > 0, Frm.Name & " has no control " & Name)
        Return Found(0)
    End Function

    Public Sub SetText(ByVal Frm As Control, ByVal Name As String, ByVal Text As String)
        Find(Frm, Name).Text = Text
    End Sub

    ''' <summary>Shows a form (its Load runs) and lets it settle.</summary>
    Public Function Open(Of T As Form)(ByVal Frm As T) As T
        Frm.Show()
        Application.DoEvents()
        Return Frm
    End Function

    Public Function Lv(ByVal Frm As Form, Optional ByVal Name As String = "LVData") As ListView
        Return CType(Find(Frm, Name), ListView)
    End Function

    ''' <summary>The list's row whose column Col shows Text, or Nothing.</summary>
    Public Function Row(ByVal List As ListView, ByVal Col As Integer, ByVal Text As String) As ListViewItem
        For Each Itm As ListViewItem In List.Items
            If Itm.SubItems.Count > Col AndAlso Itm.SubItems(Col).Text = Text Then Return Itm
        Next
        Return Nothing
    End Function

    ''' <summary>Selects exactly this row.</summary>
    Public Sub SelectOnly(ByVal List As ListView, ByVal Itm As ListViewItem)
        For Each Other As ListViewItem In List.Items
            Other.Selected = False
        Next
        Itm.Selected = True
    End Sub
End Module
