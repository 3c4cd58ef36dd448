''' <summary>
''' One appearance of a tab group's settings as an item of TabGroupSettingsControl's appearance
''' combo: the combo shows Name, the property grid edits Appearance.
''' </summary>
Public Class AppearanceWrapper

    Private ReadOnly mAppearance As Infragistics.Win.Appearance
    Private ReadOnly mName As String

    Public Sub New(ByVal Appearance As Infragistics.Win.Appearance, ByVal Name As String)
        mAppearance = Appearance
        mName = Name
    End Sub

    Public ReadOnly Property Appearance() As Infragistics.Win.Appearance
        Get
            Return mAppearance
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return mName
    End Function

End Class
