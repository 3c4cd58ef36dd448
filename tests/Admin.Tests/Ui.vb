Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' What only these tests use; the message boxes are answered by ../Shared/Ui.vb. A modal dialog that a
' menu opens (frmChangeActiveYear, FrmSetting ...) is filled in and accepted from inside its modal
' loop, with the same timer.
Public Module AdminUi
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

    ''' <summary>
    ''' Runs Action (which opens the modal form FormName); once that form is shown, Drive fills it in
    ''' and presses its buttons as a user would (posted to the form's message loop, so the boxes it
    ''' opens are answered too). Message boxes are answered with Answer.
    ''' </summary>
    Public Sub Driving(ByVal Action As Action, ByVal FormName As String, ByVal Drive As Action(Of Form),
                       Optional ByVal Answer As DialogResult = DialogResult.OK)
        Dim Driven As Boolean = False
        Ticking(Action, Sub()
                            If AnswerBox(Answer) Then Exit Sub
                            If Driven OrElse FormName Is Nothing Then Exit Sub
                            For Each F As Form In Application.OpenForms
                                If F.GetType().Name = FormName AndAlso F.Visible AndAlso F.Modal Then
                                    Driven = True
                                    Dim Target As Form = F
                                    F.BeginInvoke(New MethodInvoker(Sub() Drive(Target)))
                                    Exit Sub
                                End If
                            Next
                        End Sub)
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
End Module
