''' <summary>
''' Pairs a numeric value with display text that is trimmed on every assignment, carries free-form
''' tag and kind strings, and converts to a string as its text.
''' </summary>
Public Class ListItem
    Private myval As Double
    Private mytag As String
    Private mytext As String
    Private Kind As String

    Public Sub New(ByVal txt As String, ByVal Val As Double)
        Value = Val
        ' A Nothing txt throws here before the setter runs.
        Text = txt.Trim
    End Sub
    Public Sub New()
        Value = 0.0
        Text = ""
    End Sub
    Property Value() As Double
        Get
            Return myval
        End Get
        Set(ByVal Value As Double)
            myval = Value
        End Set
    End Property
    Property Tag() As String
        Get
            Return mytag
        End Get
        Set(ByVal Value As String)
            mytag = Value
        End Set
    End Property
    Property Text() As String
        Get
            Return mytext
        End Get
        Set(ByVal Value As String)
            ' Trimming here means " Total " is stored as "Total". Assigning Nothing throws, so
            ' mytext stays non-null after either constructor.
            mytext = Value.Trim
        End Set
    End Property
    Property KindValue() As String
        Get
            Return Kind
        End Get
        Set(ByVal value As String)
            Kind = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        ' Returns the stored text, so the item displays by its text wherever ToString is called.
        Return mytext.Trim
    End Function
End Class
