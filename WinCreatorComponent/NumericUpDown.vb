Imports System.ComponentModel

''' <summary>The project's number box: a NumericUpDown on which Enter moves to the next control.</summary>
Public Class NumericUpDown
    Inherits System.Windows.Forms.NumericUpDown

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IContainer)
        MyClass.New()
        If Container IsNot Nothing Then Container.Add(Me)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If Not e.Handled AndAlso e.KeyChar = ChrW(Keys.Enter) Then
            ' The typed number becomes the Value before the focus leaves.
            ValidateEditText()
        End If
        EnterMove.MoveNextOnEnter(Me, e)
    End Sub

End Class
