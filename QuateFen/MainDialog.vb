''' <summary>
''' Dialog form whose constructor only runs the designer's InitializeComponent.
''' </summary>
Public Class MainDialog

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
