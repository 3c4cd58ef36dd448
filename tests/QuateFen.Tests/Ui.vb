Imports System.Reflection
Imports Xunit

' The program's windows are shown (under Xvfb) and driven through their own controls and handlers.
' Every modal window that opens meanwhile is answered by a timer that ticks inside its modal loop:
' DialogDescription's message boxes (frmMessageBox) with OK, others by the test's own answer. The
' session tests log in as their own user (qftest), so the administrator's state is left alone.
' Messages, AnswerBox, Find, ConnStr and Scalar are in ../Shared.
Public Module QuateFenUi
    Public Const TestUser As String = "qftest"
    Public Const SalId As String = "1405"

    ''' <summary>
    ''' Runs Action; each message box it opens is answered OK, each other modal window is given to
    ''' Answer (which closes it, e.g. by clicking one of its buttons).
    ''' </summary>
    Public Sub Answering(ByVal Action As Action, Optional ByVal Answer As Action(Of Form) = Nothing)
        Messages.Clear()
        Using Tm As New Timer()
            Tm.Interval = 50
            AddHandler Tm.Tick, Sub()
                                    For Each F As Form In Application.OpenForms
                                        If Not (F.Visible AndAlso F.Modal) Then Continue For
                                        If F.GetType().Name = "frmMessageBox" Then
                                            AnswerBox(DialogResult.OK)
                                        ElseIf Answer IsNot Nothing Then
                                            Answer(F)
                                        Else
                                            F.Close()
                                        End If
                                        Exit For
                                    Next
                                End Sub
            Tm.Start()
            Action()
            Tm.Stop()
        End Using
    End Sub

    Public Sub Pump(ByVal Ms As Integer)
        Dim Till As Date = Date.Now.AddMilliseconds(Ms)
        While Date.Now < Till
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Clicks the window's button (as the user would).</summary>
    Public Sub Click(ByVal Frm As Form, ByVal Name As String)
        CType(Find(Frm, Name), Button).PerformClick()
    End Sub

    ''' <summary>A field of the form (also a Friend or Private one, or a WithEvents one).</summary>
    Public Function Field(ByVal O As Object, ByVal Name As String) As Object
        Dim Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        ' A WithEvents field is a property over a hidden field.
        Dim P As PropertyInfo = O.GetType().GetProperty(Name, Flags)
        If P IsNot Nothing Then Return P.GetValue(O, Nothing)
        Return O.GetType().GetField(Name, Flags).GetValue(O)
    End Function

    ''' <summary>Runs a handler of the form (menu items' handlers are Private), answering what it opens.</summary>
    Public Sub Raise(ByVal Frm As Object, ByVal Handler As String, Optional ByVal Answer As Action(Of Form) = Nothing)
        Dim M As MethodInfo = Frm.GetType().GetMethod(Handler, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Assert.True(M IsNot Nothing, Frm.GetType().Name & " has no " & Handler)
        Answering(Sub() M.Invoke(Frm, New Object() {Frm, EventArgs.Empty}), Answer)
    End Sub

    ''' <summary>The test user (password qftest), made once.</summary>
    Public Sub EnsureTestUser()
        If Scalar("SELECT COUNT(*) FROM tblUsers WHERE UserName = @u", "@u", TestUser).ToString() = "0" Then
            Scalar("INSERT INTO tblUsers (UserName, Password, canChangePass) VALUES (@u, @p, 1)",
                   "@u", TestUser, "@p", New WinAppXml.ProjectSecurity.Encrypt().PassportCrypt(TestUser))
        End If
    End Sub

    ''' <summary>The main window opened (its Load run) for a session as the log-in gives it.</summary>
    Public Function OpenMain(Optional ByVal IdSal As String = SalId) As QuateFen.FrmMain
        EnsureTestUser()
        Dim Main As New QuateFen.FrmMain
        Main.Tag = New QuateFen.UserSession With {.UserName = TestUser, .IdSal = IdSal, .IdCompany = 1}
        Answering(Sub()
                      Main.Show()
                      Pump(300)
                  End Sub)
        Return Main
    End Function

    ''' <summary>Closes the main window without its exit question (as after a cancelled log-in).</summary>
    Public Sub CloseMain(ByVal Main As QuateFen.FrmMain)
        If Main.IsDisposed Then Return
        Main.ExitByCancelLogin = True
        Answering(Sub() Main.Close())
    End Sub

    Public Function Connected(ByVal User As String) As Object
        Return Scalar("SELECT IsConnected FROM tblUserState WHERE UserName = @u", "@u", User)
    End Function
End Module
