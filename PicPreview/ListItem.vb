''' <summary>
''' Holds a display text paired with a Decimal value, plus an optional path and a tag object of any
''' type, so the item can go into list controls that show ToString. Text is trimmed on every
''' assignment, so a Nothing text fails in Trim. The parameterless constructor sets Value to 0 and
''' Text to an empty string, and leaves Path as Nothing.
''' </summary>
Public Class ListItem
    Private myval As Decimal
    Private mytag As Object
    Private mytext As String
    Private mypath As String
    Public Sub New(ByVal txt As String, ByVal Val As Decimal)
        Me.Value = Val
        Me.Text = txt.Trim
    End Sub
    Public Sub New()
        Me.Value = 0
        Me.Text = ""
        Me.Tag = Nothing
    End Sub

    Public Property Value() As Decimal
        Get
            Return myval
        End Get
        Set(ByVal value As Decimal)
            myval = value
        End Set
    End Property
    Public Property Path() As String
        Get
            Return mypath
        End Get
        Set(ByVal value As String)
            mypath = value
        End Set
    End Property
    Public Property Tag() As Object
        Get
            Return mytag
        End Get
        Set(ByVal value As Object)
            mytag = value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return mytext
        End Get
        Set(ByVal value As String)

            mytext = value.Trim
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mytext.Trim
    End Function

End Class
