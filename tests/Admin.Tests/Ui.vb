Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' The forms are shown (under Xvfb) and driven through their own controls and handlers, as a user
' would. Every box of DialogDescription.Show (frmMessageBox, modal) that appears meanwhile is
' answered by a timer that ticks inside the box's own modal loop; its texts are kept so a test can
' see what the program said. A modal dialog that a menu opens (frmChangeActiveYear, FrmSetting ...)
' is filled in and accepted the same way, from inside its modal loop.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui
    Public ReadOnly Property ConnStr As String
        Get
            Return New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        End Get
    End Property

    Public Function Scalar(ByVal Sql As String, ByVal ParamArray NameValue() As Object) As Object
        Using Cn As New SqlConnection(ConnStr)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                For I As Integer = 0 To NameValue.Length - 1 Step 2
                    Cmd.Parameters.AddWithValue(CStr(NameValue(I)), If(NameValue(I + 1), DBNull.Value))
                Next
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Exec(ByVal Sql As String, ByVal ParamArray NameValue() As Object)
        Using Cn As New SqlConnection(ConnStr)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                For I As Integer = 0 To NameValue.Length - 1 Step 2
                    Cmd.Parameters.AddWithValue(CStr(NameValue(I)), If(NameValue(I + 1), DBNull.Value))
                Next
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A name no other row has: the tests share the database with the program.</summary>
    Public Function UniqueName(ByVal Prefix As String) As String
        Return Prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Public Function Find(ByVal Frm As Control, ByVal Name As String) As Control
        Dim Found() As Control = Frm.Controls.Find(Name, True)
        Assert.True(Found.Length > 0, Frm.Name & " has no control " & Name)
        Return Found(0)
    End Function

    Public Sub SetText(ByVal Frm As Control, ByVal Name As String, ByVal Text As String)
        Find(Frm, Name).Text = Text
    End Sub

    ''' <summary>The texts of the boxes answered during the last Answering / Driving call, with their caption.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs Action; each message box it opens is answered with Answer.</summary>
    Public Sub Answering(ByVal Action As Action, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Driving(Action, Nothing, Nothing, Answer)
    End Sub

    ''' <summary>
    ''' Runs Action (which opens the modal form FormName); once that form is shown, Drive fills it in
    ''' and presses its buttons as a user would (posted to the form's message loop, so the boxes it
    ''' opens are answered too). Message boxes are answered with Answer.
    ''' </summary>
    Public Sub Driving(ByVal Action As Action, ByVal FormName As String, ByVal Drive As Action(Of Form),
                       Optional ByVal Answer As DialogResult = DialogResult.OK)
        Messages.Clear()
        Dim Driven As Boolean = False
        Using Tm As New Timer()
            Tm.Interval = 50
            AddHandler Tm.Tick, Sub()
                                    For Each F As Form In Application.OpenForms
                                        If F.GetType().Name = "frmMessageBox" AndAlso F.Visible AndAlso F.Modal Then
                                            Dim Lbl() As Control = F.Controls.Find("lblMessage", True)
                                            Messages.Add(F.Text & ": " & If(Lbl.Length > 0, Lbl(0).Text, ""))
                                            F.DialogResult = Answer
                                            Exit Sub
                                        End If
                                    Next
                                    If Driven OrElse FormName Is Nothing Then Exit Sub
                                    For Each F As Form In Application.OpenForms
                                        If F.GetType().Name = FormName AndAlso F.Visible AndAlso F.Modal Then
                                            Driven = True
                                            Dim Target As Form = F
                                            F.BeginInvoke(New MethodInvoker(Sub() Drive(Target)))
                                            Exit Sub
                                        End If
                                    Next
                                End Sub
            Tm.Start()
            Try
                Action()
            Finally
                Tm.Stop()
            End Try
        End Using
        If FormName IsNot Nothing Then Assert.True(Driven, FormName & " was not opened")
    End Sub

    ''' <summary>Runs a handler of the form (also a Private one, as its control's event would), answering the boxes it opens.</summary>
    Public Sub Raise(ByVal Frm As Object, ByVal Handler As String, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Answering(Sub() Invoke(Frm, Handler, Frm, EventArgs.Empty), Answer)
    End Sub

    ''' <summary>Calls a member of the object (also a Private one).</summary>
    Public Function Invoke(ByVal Obj As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Dim M As MethodInfo = Obj.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Assert.True(M IsNot Nothing, Obj.GetType().Name & " has no " & Name)
        Try
            Return M.Invoke(Obj, Args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>A FrmMain's menu item or button (Friend fields of the designer).</summary>
    Public Function MenuOf(ByVal Main As Form, ByVal Name As String) As ToolStripItem
        Dim P As PropertyInfo = Main.GetType().GetProperty(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Assert.True(P IsNot Nothing, "FrmMain has no " & Name)
        Return CType(P.GetValue(Main, Nothing), ToolStripItem)
    End Function

    Public Sub NoErrors()
        For Each M As String In Messages
            Assert.False(M.StartsWith(DialogDescription.Resources.CaptionError), M)
        Next
    End Sub
End Module
