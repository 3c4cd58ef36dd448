Imports System.ComponentModel

''' <summary>
''' The project's combo box: a ComboBox whose items are the loaded rows (SelectedItem.Id is the
''' value, the item's text is shown, Text selects the item with that text), on which Enter moves to
''' the next control.
''' </summary>
Public Class BravotroComboBox
    Inherits System.Windows.Forms.ComboBox

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IContainer)
        MyClass.New()
        If Container IsNot Nothing Then Container.Add(Me)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Dim Key As Char = e.KeyChar
        MyBase.OnKeyPress(e)
        If Key = ChrW(Keys.Enter) Then
            EnterMove.MoveNextOnEnter(Me, e)
            e.Handled = True
        End If
    End Sub

End Class
