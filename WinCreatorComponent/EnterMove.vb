''' <summary>
''' Enter moves to the next control in tab order on the project's controls, as the forms' own
''' SelectedEvent_KeyPress handlers do. The move happens only when the control still holds the focus
''' after its KeyPress handlers ran, so a form handler that already moved on is not doubled.
''' </summary>
Friend Module EnterMove

    ''' <summary>
    ''' Called after the control's KeyPress ran with the key it got. The base controls mark keys they
    ''' use themselves as handled (a masked box marks every key), so e.Handled is not asked here: the
    ''' focus tells whether a handler already moved on.
    ''' </summary>
    Friend Sub MoveNextOnEnter(ByVal Ctl As Control, ByVal e As KeyPressEventArgs)
        If e.KeyChar <> ChrW(Keys.Enter) Then Return
        If Ctl.IsDisposed Then Return
        Dim Frm As Form = Ctl.FindForm()
        ' A handler may have closed the form (a search box that runs its search on Enter, say).
        If Frm Is Nothing OrElse Frm.IsDisposed OrElse Frm.Disposing OrElse Not Frm.Visible Then Return
        If Not HoldsFocus(Frm, Ctl) Then Return
        Frm.SelectNextControl(Ctl, True, True, True, True)
        e.Handled = True
    End Sub

    ''' <summary>True when Ctl (or a part of it, such as a numeric box's edit) is the form's active control.</summary>
    Private Function HoldsFocus(ByVal Frm As Form, ByVal Ctl As Control) As Boolean
        Dim Active As Control = Frm.ActiveControl
        Do While Active IsNot Nothing
            If Active Is Ctl OrElse Ctl.Contains(Active) Then Return True
            Dim Inner As ContainerControl = TryCast(Active, ContainerControl)
            If Inner Is Nothing OrElse Inner.ActiveControl Is Nothing OrElse Inner.ActiveControl Is Active Then Return False
            Active = Inner.ActiveControl
        Loop
        Return False
    End Function

End Module
