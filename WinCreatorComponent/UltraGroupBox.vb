Imports System.ComponentModel

''' <summary>
''' The project's group box: an Infragistics UltraGroupBox that, when MovableG is on, moves its form
''' when the user drags the box with the left mouse button. The forms that set MovableG have no border
''' (FormBorderStyle None) and are filled by this box, so it is what the user drags them by.
''' </summary>
Public Class UltraGroupBox
    Inherits Infragistics.Win.Misc.UltraGroupBox

    Private mMovableG As Boolean = False
    Private Dragging As Boolean = False
    Private DragStartMouse As Point
    Private DragStartForm As Point

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IContainer)
        MyClass.New()
        If Container IsNot Nothing Then Container.Add(Me)
    End Sub

    <DefaultValue(False)> _
    Public Property MovableG() As Boolean
        Get
            Return mMovableG
        End Get
        Set(ByVal value As Boolean)
            mMovableG = value
            If Not value Then Dragging = False
        End Set
    End Property

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Dim Frm As Form = FindForm()
        If mMovableG AndAlso e.Button = MouseButtons.Left AndAlso Frm IsNot Nothing AndAlso Frm.WindowState = FormWindowState.Normal Then
            Dragging = True
            DragStartMouse = Control.MousePosition
            DragStartForm = Frm.Location
            Capture = True
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Not Dragging Then Return
        Dim Frm As Form = FindForm()
        If Frm Is Nothing Then Return
        Dim Now As Point = Control.MousePosition
        Frm.Location = New Point(DragStartForm.X + Now.X - DragStartMouse.X, DragStartForm.Y + Now.Y - DragStartMouse.Y)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If Dragging Then
            Dragging = False
            Capture = False
        End If
    End Sub

End Class
