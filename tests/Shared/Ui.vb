Imports Xunit

' Shared by the test projects (linked into each, see their .vbproj). The forms are shown (under Xvfb)
' and driven through their own controls and handlers, as a user would. Every box of
' DialogDescription.Show (frmMessageBox, modal) that appears meanwhile is answered by a timer that
' ticks inside the box's own modal loop (Answering.vb, or a project's own timer calling AnswerBox);
' its texts are kept so a test can see what the program said.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui
    ''' <summary>The texts of the boxes answered during the last Answering call, with their caption.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Answers the first shown message box with Answer and keeps its text; False when none is shown.</summary>
    Public Function AnswerBox(ByVal Answer As DialogResult) As Boolean
        For Each F As Form In Application.OpenForms
            If F.GetType().Name = "frmMessageBox" AndAlso F.Visible AndAlso F.Modal Then
                Dim Lbl() As Control = F.Controls.Find("lblMessage", True)
                Messages.Add(F.Text & ": " & If(Lbl.Length > 0, Lbl(0).Text, ""))
                F.DialogResult = Answer
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>The row's text under the column headed Heading.</summary>
    Public Function Cell(ByVal Itm As ListViewItem, ByVal Heading As String) As String
        For Each Col As ColumnHeader In Itm.ListView.Columns
            If Col.Text = Heading Then Return Itm.SubItems(Col.Index).Text
        Next
        Assert.True(False, "no column " & Heading)
        Return Nothing
    End Function

    Public Sub NoErrors()
        For Each M As String In Messages
            Assert.False(M.StartsWith(DialogDescription.Resources.CaptionError), M)
        Next
    End Sub
End Module
