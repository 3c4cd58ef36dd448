''' <summary>
''' The program's own message boxes. Every caller passes Persian text; the box is right to left
''' (frmMessageBox). The members are Shared so that both DialogDescription.Show.InfoMsgBox(...)
''' and (New DialogDescription.Show).InfoMsgBox(...) work, as the callers use both.
''' </summary>
Public Class Show

    ''' <summary>Shows an information message with an OK button.</summary>
    Public Shared Function InfoMsgBox(ByVal Message As String) As DialogResult
        Return ShowBox(DialogClass.frmMessageBox.BoxKind.Info, Message, "", False, False)
    End Function

    ''' <summary>
    ''' Shows an error message. ErrorDetail is the technical text (ex.Message, Err.Description);
    ''' it is shown under the message only when ShowDetail is True and it is not empty.
    ''' </summary>
    Public Shared Function ErrorMsgBox(Optional ByVal ErrorDetail As String = "", Optional ByVal ShowDetail As Boolean = False, Optional ByVal Message As String = "") As DialogResult
        Return ShowBox(DialogClass.frmMessageBox.BoxKind.Error, Message, ErrorDetail, ShowDetail, False)
    End Function

    ''' <summary>
    ''' Asks a yes/no question. Returns DialogResult.OK when the user answers yes ("بله"),
    ''' DialogResult.No for no, and DialogResult.Cancel when ShowCancel is True and the user cancels
    ''' (closing the box counts as cancel).
    ''' </summary>
    Public Shared Function QuestionMsgBox(ByVal Message As String, Optional ByVal ShowCancel As Boolean = False) As DialogResult
        Return ShowBox(DialogClass.frmMessageBox.BoxKind.Question, Message, "", False, ShowCancel)
    End Function

    Private Shared Function ShowBox(ByVal Kind As DialogClass.frmMessageBox.BoxKind, ByVal Message As String,
                                    ByVal Detail As String, ByVal ShowDetail As Boolean, ByVal ShowCancel As Boolean) As DialogResult
        Using Frm As New DialogClass.frmMessageBox()
            Frm.SetMessage(Kind, Message, Detail, ShowDetail, ShowCancel)
            ' The active top-level window (the main window when an MDI child is active) owns the box.
            Dim Owner As Form = Form.ActiveForm
            If Owner IsNot Nothing AndAlso Owner.Visible AndAlso Not Owner.IsDisposed Then
                Return Frm.ShowDialog(Owner)
            End If
            Frm.StartPosition = FormStartPosition.CenterScreen
            Return Frm.ShowDialog()
        End Using
    End Function
End Class
