Imports System.Data.SqlClient
Imports Xunit

' The forms are shown (under Xvfb) and driven through their own controls. While a modal form runs,
' a timer ticking inside its modal loop does the user's part; boxes of DialogDescription.Show are
' answered OK / yes and their texts kept.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui
    Public ReadOnly Property ConnStr As String
        Get
            Return New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        End Get
    End Property

    Public Function Scalar(ByVal Sql As String, ByVal ParamArray NameValue() As Object) As Object
        Using Cn As New SqlConnection(ConnStr), Cmd As New SqlCommand(Sql, Cn)
            For I As Integer = 0 To NameValue.Length - 1 Step 2
                Cmd.Parameters.AddWithValue(CStr(NameValue(I)), NameValue(I + 1))
            Next
            Cn.Open()
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A name no other row has: the tests share the database with the program.</summary>
    Public Function UniqueName(ByVal Prefix As String) As String
        Return Prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Public Function Find(ByVal Frm As Control, ByVal Name As String) As Control
        Dim Found() As Control = Frm.Controls.Find(Name, True)
        Assert.True(Found.Length > 0, Frm.Name & " has no control " & Name)
        Return Found(0)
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

    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs Action (which shows a modal form); on each tick the open boxes are answered and Act does the user's part.
    ''' A failure in Act, or 30 seconds, closes the open forms and fails.</summary>
    Public Sub Driving(ByVal Action As Action, ByVal Act As Action)
        Messages.Clear()
        Dim Started As Date = Now
        Dim Failure As Exception = Nothing
        Using Tm As New Timer()
            Tm.Interval = 100
            AddHandler Tm.Tick, Sub()
                                    For Each F As Form In Application.OpenForms
                                        If F.GetType().Name = "frmMessageBox" AndAlso F.Visible AndAlso F.Modal Then
                                            Messages.Add(F.Text & ": " & Find(F, "lblMessage").Text)
                                            F.DialogResult = DialogResult.OK
                                            Exit Sub
                                        End If
                                    Next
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

    Public Sub NoErrors()
        For Each M As String In Messages
            Assert.False(M.StartsWith(DialogDescription.Resources.CaptionError), M)
        Next
    End Sub
End Module
