Imports System.ComponentModel

''' <summary>The project's number box: a NumericUpDown on which Enter takes the typed number and moves to the next control.</summary>
Public Class NumericUpDown
    Inherits System.Windows.Forms.NumericUpDown

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IContainer)
        MyClass.New()
        If Container IsNot Nothing Then Container.Add(Me)
    End Sub

    ''' <summary>Keys typed into the box's edit part come here (the base raises KeyPress and refuses non-digits).</summary>
    Protected Overrides Sub OnTextBoxKeyPress(ByVal source As Object, ByVal e As KeyPressEventArgs)
        Dim IsEnter As Boolean = (e.KeyChar = ChrW(Keys.Enter))
        MyBase.OnTextBoxKeyPress(source, e)
        If IsEnter Then
            ' The typed number becomes the Value before the focus leaves.
            ValidateEditText()
            EnterMove.MoveNextOnEnter(Me, e)
            e.Handled = True
        End If
    End Sub

End Class
