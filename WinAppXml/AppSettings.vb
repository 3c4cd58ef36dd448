''' <summary>
''' The &lt;appSettings&gt; section of the settings file: the connection string and any other
''' key the program stores there (Item).
''' </summary>
Public Class AppSettings
    Public Const SectionName As String = "appSettings"
    Public Const ConnectionStringKey As String = "ConnectionString"

    ''' <summary>One stored setting; Value is what the file holds.</summary>
    Public Class SettingItem
        Private ReadOnly mKey As String
        Private mValue As String

        Public Sub New(ByVal Key As String, ByVal Value As String)
            mKey = Key
            mValue = If(Value, "")
        End Sub

        Public ReadOnly Property Key() As String
            Get
                Return mKey
            End Get
        End Property

        Public Property Value() As String
            Get
                Return mValue
            End Get
            Set(ByVal value As String)
                mValue = If(value, "")
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return mValue
        End Function
    End Class

    Private ReadOnly mItems As New Dictionary(Of String, SettingItem)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Reads the section from an opened settings file.</summary>
    Public Sub New(ByVal Xml As ClassXml)
        For Each Pair As KeyValuePair(Of String, String) In Xml.GetSection(SectionName)
            mItems(Pair.Key) = New SettingItem(Pair.Key, Pair.Value)
        Next
    End Sub

    Public ReadOnly Property ConnectionString() As SettingItem
        Get
            Return Item(ConnectionStringKey)
        End Get
    End Property

    ''' <summary>The setting named Key; an absent one is created empty (and saved if given a value).</summary>
    Default Public ReadOnly Property Item(ByVal Key As String) As SettingItem
        Get
            Dim Result As SettingItem = Nothing
            If Not mItems.TryGetValue(Key, Result) Then
                Result = New SettingItem(Key, "")
                mItems(Key) = Result
            End If
            Return Result
        End Get
    End Property

    Public Function Contains(ByVal Key As String) As Boolean
        Return mItems.ContainsKey(Key)
    End Function

    ''' <summary>Writes every setting back into the opened file (the caller saves it).</summary>
    Public Sub WriteTo(ByVal Xml As ClassXml)
        For Each Itm As SettingItem In mItems.Values
            Xml.SetValue(SectionName, Itm.Key, Itm.Value)
        Next
    End Sub
End Class
