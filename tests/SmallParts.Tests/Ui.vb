' What only these tests use (../Shared has the rest). While a modal form runs, a timer ticking inside its
' modal loop does the user's part; boxes of DialogDescription.Show are answered OK / yes and their
' texts kept (AnswerBox and Messages of ../Shared/Ui.vb).
Public Module SmallPartsUi
    ''' <summary>A name no other row has: the tests share the database with the program.</summary>
    Public Function UniqueName(ByVal Prefix As String) As String
        Return Prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>The shown form of type T, or Nothing.</summary>
    Public Function Shown(Of T As Form)() As T
        For Each F As Form In Application.OpenForms
            If TypeOf F Is T AndAlso F.Visible Then Return CType(F, T)
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks a button after the current tick, so that a modal form it opens runs its own loop.</summary>
    Public Sub ClickLater(ByVal Frm As Form, ByVal ButtonName As String)
        Dim Btn As Button = CType(Find(Frm, ButtonName), Button)
        Frm.BeginInvoke(New MethodInvoker(AddressOf Btn.PerformClick))
    End Sub

    ''' <summary>Runs Action (which shows a modal form); on each tick the open boxes are answered and Act does the user's part.
    ''' A failure in Act, or 30 seconds, closes the open forms and fails.</summary>
    Public Sub Driving(ByVal Action As Action, ByVal Act As Action)
        Messages.Clear()
        Dim Started As Date = Now
        Dim Failure As Exception = Nothing
        Using Tm As New Timer()
            Tm.Interval = 100
            AddHandler Tm.Tick, Sub()
                                    If AnswerBox(DialogResult.OK) Then Exit Sub
                                    Try
                                        If (Now - Started).TotalSeconds > 30 Then Throw New TimeoutException("The forms were left open.")
                                        Act()
                                    Catch ex As Exception
                                        Failure = ex
                                        Tm.Stop()
                                        For Each F As Form In New ArrayList(Application.OpenForms)
                                            If F.Modal Then F.DialogResult = DialogResult.Cancel Else F.Close()
                                        Next
                                    End Try
                                End Sub
            Tm.Start()
            Action()
            Tm.Stop()
        End Using
        If Failure IsNot Nothing Then Throw New Exception("While the form ran: " & Failure.Message, Failure)
    End Sub
End Module
