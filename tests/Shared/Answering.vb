Imports Xunit

' Shared by the test projects (linked into each, see their .vbproj): running a step with the timer
' that answers the message boxes (Ui.vb) going. A project that links this file supplies Lv
' (Forms.vb has the plain one).
Public Module Answers
    ''' <summary>Runs Action with a timer calling Tick every 50 ms (also inside the modal loops Action opens).</summary>
    Public Sub Ticking(ByVal Action As Action, ByVal Tick As Action)
        Messages.Clear()
        Using Tm As New Timer()
            Tm.Interval = 50
            AddHandler Tm.Tick, Sub() Tick()
            Tm.Start()
            Try
                Action()
            Finally
                Tm.Stop()
            End Try
        End Using
    End Sub

    ''' <summary>Runs Action; each message box it opens is answered with Answer.</summary>
    Public Sub Answering(ByVal Action As Action, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Ticking(Action, Sub() AnswerBox(Answer))
    End Sub

    ''' <summary>Clicks an item of the list's context menu (ToolStripMenuItem2 new, 3 edit, 4 delete ...).</summary>
    Public Sub ClickMenu(ByVal Frm As Form, ByVal ItemName As String, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Dim Menu As ContextMenuStrip = Lv(Frm).ContextMenuStrip
        Dim Item As ToolStripItem = Menu.Items(ItemName)
        Assert.NotNull(Item)
        Answering(Sub() Item.PerformClick(), Answer)
    End Sub
End Module
