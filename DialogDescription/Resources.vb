''' <summary>
''' The texts and pictures the message boxes show: the Persian captions of the box kinds and the
''' button labels.
''' </summary>
Public NotInheritable Class Resources
    Private Sub New()
    End Sub

    Public Const CaptionInfo As String = "پيغام"
    Public Const CaptionError As String = "خطا"
    Public Const CaptionQuestion As String = "پرسش"
    Public Const CaptionDetail As String = "جزئيات خطا :"

    Public Const TextOk As String = "تاييد"
    Public Const TextYes As String = "بله"
    Public Const TextNo As String = "خير"
    Public Const TextCancel As String = "انصراف"

    Public Shared ReadOnly Property IconInfo() As Image
        Get
            Return SystemIcons.Information.ToBitmap()
        End Get
    End Property

    Public Shared ReadOnly Property IconError() As Image
        Get
            Return SystemIcons.Error.ToBitmap()
        End Get
    End Property

    Public Shared ReadOnly Property IconQuestion() As Image
        Get
            Return SystemIcons.Question.ToBitmap()
        End Get
    End Property
End Class
