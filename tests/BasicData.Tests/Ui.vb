Imports System.Data.SqlClient
Imports Xunit

' The forms are shown (under Xvfb) and driven through their own menus, buttons and handlers, as a
' user would. A timer ticks inside every modal loop that opens meanwhile: it answers each box of
' DialogDescription.Show (frmMessageBox) with Answer (OK is yes) and keeps its text in Messages,
' and hands each form named by a Handler to it once, when the form shows. Find, SetText, Lv, Row,
' SelectOnly and Open are in ../Shared/Forms.vb, Messages, AnswerBox and NoErrors in ../Shared/Ui.vb.
Public Module BasicDataUi
    Public ReadOnly Property ConnStr As String
        Get
            Return New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        End Get
    End Property

    Public Function Scalar(ByVal Sql As String, ByVal ParamArray NameValue() As Object) As Object
        Using Cn As New SqlConnection(ConnStr & ";Pooling=false")
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                For I As Integer = 0 To NameValue.Length - 1 Step 2
                    Cmd.Parameters.AddWithValue(CStr(NameValue(I)), NameValue(I + 1))
                Next
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Function Count(ByVal Table As String, ByVal Column As String, ByVal Value As Object) As Integer
        Return CInt(Scalar("SELECT COUNT(*) FROM " & Table & " WHERE " & Column & " = @v", "@v", Value))
    End Function

    ''' <summary>A name no other row has: the tests share the database with the program.</summary>
    Public Function UniqueName(ByVal Prefix As String) As String
        Return Prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Types Text into a box and presses Enter there (some quick searches search on Enter).</summary>
    Public Sub Enter(ByVal Frm As Form, ByVal Name As String, ByVal Text As String)
        Dim Box As Control = Find(Frm, Name)
        Box.Text = Text
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, New Object() {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ''' <summary>The answer Answering gives each message box (OK is yes).</summary>
    Public Answer As DialogResult = DialogResult.OK

    ''' <summary>What to do with a form of a type when it shows (once): fill it and press its buttons.</summary>
    Public Class Handler
        Public TypeName As String
        Public Act As Action(Of Form)
        Public Done As Boolean
    End Class
    Public Function OnForm(ByVal TypeName As String, ByVal Act As Action(Of Form)) As Handler
        Return New Handler With {.TypeName = TypeName, .Act = Act}
    End Function

    ''' <summary>
    ''' Runs Action with the timer going. A handled form still open after its handler ran is closed; a
    ''' form still open after 30 s is cancelled and the test fails.
    ''' </summary>
    Public Sub Answering(ByVal Action As Action, ByVal ParamArray Handlers() As Handler)
        Messages.Clear()
        Dim Failure As Exception = Nothing
        Dim Started As Date = Now
        Using Tm As New Timer()
            Tm.Interval = 50
            AddHandler Tm.Tick, Sub()
                                    Dim Forms As New List(Of Form)
                                    For Each F As Form In Application.OpenForms
                                        If F.Visible Then Forms.Add(F)
                                    Next
                                    If AnswerBox(Answer) Then Exit Sub
                                    If (Now - Started).TotalSeconds > 30 Then
                                        Failure = New TimeoutException("a form stayed open: " & String.Join(", ", Forms.Select(Function(F) F.GetType().Name)))
                                        For Each F As Form In Forms
                                            If F.Modal Then F.DialogResult = DialogResult.Cancel
                                        Next
                                        Exit Sub
                                    End If
                                    For Each F As Form In Forms
                                        For Each H As Handler In Handlers
                                            If Not H.Done AndAlso F.GetType().Name = H.TypeName Then
                                                H.Done = True
                                                ' Run from the message queue, not inside the tick: a timer does
                                                ' not tick again while its Tick runs, and the handler's own
                                                ' boxes need the ticks.
                                                Dim Target As Form = F
                                                Dim Act As Action(Of Form) = H.Act
                                                F.BeginInvoke(New MethodInvoker(Sub()
                                                                                    Try
                                                                                        Act(Target)
                                                                                    Catch ex As Exception
                                                                                        Failure = ex
                                                                                    End Try
                                                                                    If Target.Visible Then Target.Close()
                                                                                End Sub))
                                                Exit Sub
                                            End If
                                        Next
                                    Next
                                End Sub
            Tm.Start()
            Try
                Action()
            Finally
                Tm.Stop()
            End Try
        End Using
        If Failure IsNot Nothing Then Throw New Exception("while a form was driven: " & Failure.ToString(), Failure)
        For Each H As Handler In Handlers
            Assert.True(H.Done, H.TypeName & " did not open")
        Next
    End Sub

    ''' <summary>Presses a button (the boxes it opens are answered by the running Answering).</summary>
    Public Sub Press(ByVal Frm As Form, ByVal ButtonName As String)
        CType(Find(Frm, ButtonName), Button).PerformClick()
    End Sub

    ''' <summary>Clicks an item of the list's context menu (ToolStripMenuItem2 new, 3 edit, 4 delete ...).</summary>
    Public Sub ClickMenu(ByVal Frm As Form, ByVal ItemName As String, ByVal ParamArray Handlers() As Handler)
        ClickMenuOf(Lv(Frm), ItemName, Handlers)
    End Sub
    Public Sub ClickMenuOf(ByVal Owner As Control, ByVal ItemName As String, ByVal ParamArray Handlers() As Handler)
        Dim Item As ToolStripItem = FindItem(Owner.ContextMenuStrip.Items, ItemName)
        Assert.True(Item IsNot Nothing, Owner.Name & "'s menu has no item " & ItemName)
        Answering(Sub() Item.PerformClick(), Handlers)
    End Sub

    Private Function FindItem(ByVal Items As ToolStripItemCollection, ByVal Name As String) As ToolStripItem
        For Each Item As ToolStripItem In Items
            If Item.Name = Name Then Return Item
            Dim Drop As ToolStripDropDownItem = TryCast(Item, ToolStripDropDownItem)
            If Drop IsNot Nothing AndAlso FindItem(Drop.DropDownItems, Name) IsNot Nothing Then Return FindItem(Drop.DropDownItems, Name)
        Next
        Return Nothing
    End Function
End Module
