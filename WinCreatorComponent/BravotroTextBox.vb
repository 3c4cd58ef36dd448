Imports System.ComponentModel

''' <summary>
''' The project's text box: a TextBox whose text is kept in the form that TxtCollationType names
''' (Settings.RplaceCharMode: Ye/Ke, digits, allowed characters, no line breaks), and on which Enter
''' moves to the next control.
''' </summary>
Public Class BravotroTextBox
    Inherits System.Windows.Forms.TextBox

    Private mTxtCollationType As Settings.RplaceCharMode = Settings.RplaceCharMode.Collation
    Private Replacing As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IContainer)
        MyClass.New()
        If Container IsNot Nothing Then Container.Add(Me)
    End Sub

    ''' <summary>How typed, pasted and set text is changed; see Settings.RplaceCharMode.</summary>
    <DefaultValue(GetType(Settings.RplaceCharMode), "Collation")> _
    Public Property TxtCollationType() As Settings.RplaceCharMode
        Get
            Return mTxtCollationType
        End Get
        Set(ByVal value As Settings.RplaceCharMode)
            mTxtCollationType = value
            ApplyMode()
        End Set
    End Property

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If Not Char.IsControl(e.KeyChar) Then
            If Not Settings.AcceptChar(e.KeyChar, mTxtCollationType) Then
                e.Handled = True
                Return
            End If
            e.KeyChar = Settings.ReplaceChar(e.KeyChar, mTxtCollationType)
        ElseIf e.KeyChar = ChrW(Keys.Enter) AndAlso Multiline AndAlso mTxtCollationType = Settings.RplaceCharMode.NoEnter Then
            ' No line break goes into the text; Enter moves on as in a one-line box.
            MyBase.OnKeyPress(e)
            EnterMove.MoveNextOnEnter(Me, e)
            e.Handled = True
            Return
        End If
        Dim Key As Char = e.KeyChar
        MyBase.OnKeyPress(e)
        If Key = ChrW(Keys.Enter) AndAlso Not Multiline Then
            EnterMove.MoveNextOnEnter(Me, e)
            e.Handled = True
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        ' Pasted text and text set by the code are brought to the same form as typed text.
        ' When the text is replaced, the replacing raises TextChanged with the final text.
        If Not Replacing AndAlso ApplyMode() Then Return
        MyBase.OnTextChanged(e)
    End Sub

    ''' <summary>Replaces the text as the mode says; True when it changed.</summary>
    Private Function ApplyMode() As Boolean
        Dim Current As String = MyBase.Text
        Dim Changed As String = Settings.ReplaceText(Current, mTxtCollationType)
        If Changed = Current Then Return False
        Dim Caret As Integer = SelectionStart
        Replacing = True
        Try
            MyBase.Text = Changed
            SelectionStart = Math.Min(Caret, Changed.Length)
        Finally
            Replacing = False
        End Try
        Return True
    End Function

End Class
