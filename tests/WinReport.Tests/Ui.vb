Imports System.Collections.Concurrent
Imports System.Threading

' The forms run on one STA thread of their own, as they would in the program; each test hands
' its work to that thread and waits for it.
Public NotInheritable Class Ui
    Private Shared ReadOnly Work As New BlockingCollection(Of Action)

    Shared Sub New()
        Dim T As New Thread(Sub()
                                For Each A As Action In Work.GetConsumingEnumerable()
                                    A()
                                Next
                            End Sub)
        T.IsBackground = True
        T.SetApartmentState(ApartmentState.STA)
        T.Start()
    End Sub

    Public Shared Function Run(Of TResult)(ByVal F As Func(Of TResult)) As TResult
        Dim Done As New ManualResetEventSlim(False)
        Dim Result As TResult = Nothing
        Dim Err As Exception = Nothing
        Work.Add(Sub()
                     Try
                         Result = F()
                     Catch ex As Exception
                         Err = ex
                     Finally
                         Done.Set()
                     End Try
                 End Sub)
        If Not Done.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("The form did not finish.")
        If Err IsNot Nothing Then Throw New Exception(Err.ToString(), Err)
        Return Result
    End Function

    ''' <summary>Calls a form's own (private) event handler, as a click on its button does.</summary>
    Public Shared Sub Click(ByVal Target As Object, ByVal Handler As String)
        Dim M As Reflection.MethodInfo = Target.GetType().GetMethod(Handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        If M Is Nothing Then Throw New MissingMethodException(Target.GetType().Name, Handler)
        M.Invoke(Target, New Object() {Target, EventArgs.Empty})
    End Sub

    Public Shared Function Find(ByVal F As Control, ByVal Name As String) As Control
        Dim Found As Control() = F.Controls.Find(Name, True)
        If Found.Length = 0 Then Throw New ArgumentException("No control " & Name & " on " & F.Name)
        Return Found(0)
    End Function
End Class

''' <summary>
''' Stands in for the user in front of the modal windows a report opens: polls the open forms
''' (a WinForms timer keeps ticking inside every modal loop), notes and closes the program's
''' message boxes (DialogDescription's frmMessageBox) and hands every other new window to OnForm.
''' </summary>
Public NotInheritable Class DialogWatcher
    Implements IDisposable

    Private WithEvents Timer As New System.Windows.Forms.Timer
    Private ReadOnly Seen As New List(Of Form)
    Public ReadOnly Messages As New List(Of String)
    Public OnForm As Func(Of Form, Boolean)

    Public Sub New()
        Timer.Interval = 100
        Timer.Start()
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer.Tick
        Timer.Stop()
        Try
            For Each F As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not F.Visible OrElse Seen.Contains(F) Then Continue For
                If F.GetType().Name = "frmMessageBox" Then
                    Seen.Add(F)
                    Messages.Add(String.Join(" | ", AllTexts(F)))
                    F.Close()
                ElseIf OnForm IsNot Nothing AndAlso OnForm(F) Then
                    Seen.Add(F)
                End If
            Next
        Finally
            Timer.Start()
        End Try
    End Sub

    Private Shared Function AllTexts(ByVal C As Control) As List(Of String)
        Dim L As New List(Of String)
        For Each Child As Control In C.Controls
            If TypeOf Child Is Label OrElse TypeOf Child Is TextBoxBase Then
                If Child.Text.Trim() <> "" Then L.Add(Child.Text.Trim())
            End If
            L.AddRange(AllTexts(Child))
        Next
        Return L
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Stop()
        Timer.Dispose()
    End Sub
End Class
