Imports System.ComponentModel
Imports System.Globalization

''' <summary>
''' The project's masked box, used as the Shamsi date box (Mask "0000/00/00", text yyyy/MM/dd): a
''' MaskedTextBox on which Enter moves to the next control. When a full date is left that is not a
''' day of the Shamsi calendar (System.Globalization.PersianCalendar), its text turns red until it
''' is corrected; the forms' own checks (ValidationData.ValidData) then refuse it.
''' </summary>
Public Class BravotroMaskedTextBox
    Inherits System.Windows.Forms.MaskedTextBox

    Private Const DateMask As String = "0000/00/00"
    Private ReadOnly InvalidColor As Color = Color.Red
    Private ValidColor As Color = Color.Empty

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

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        CheckShamsiDate()
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        ' A date set by the code, or corrected by the user, takes the normal colour again.
        If ValidColor <> Color.Empty AndAlso IsShamsiDate(Text) Then ShowValid()
        MyBase.OnTextChanged(e)
    End Sub

    Private Sub CheckShamsiDate()
        If Mask <> DateMask Then Return
        If Not MaskCompleted OrElse IsShamsiDate(Text) Then
            ShowValid()
        ElseIf ValidColor = Color.Empty Then
            ValidColor = ForeColor
            ForeColor = InvalidColor
        End If
    End Sub

    Private Sub ShowValid()
        If ValidColor <> Color.Empty Then
            ForeColor = ValidColor
            ValidColor = Color.Empty
        End If
    End Sub

    ''' <summary>True when Text is yyyy/MM/dd naming a day of the Shamsi calendar.</summary>
    Friend Shared Function IsShamsiDate(ByVal Text As String) As Boolean
        If Text Is Nothing Then Return False
        Dim Parts() As String = Text.Trim().Split("/"c)
        If Parts.Length <> 3 Then Return False
        Dim Y, M, D As Integer
        If Not Integer.TryParse(Parts(0).Trim(), Y) OrElse Not Integer.TryParse(Parts(1).Trim(), M) OrElse Not Integer.TryParse(Parts(2).Trim(), D) Then Return False
        Dim PC As New PersianCalendar()
        If Y < 1 OrElse Y > PC.GetYear(PC.MaxSupportedDateTime) - 1 Then Return False
        If M < 1 OrElse M > 12 Then Return False
        Return D >= 1 AndAlso D <= PC.GetDaysInMonth(Y, M)
    End Function

End Class
