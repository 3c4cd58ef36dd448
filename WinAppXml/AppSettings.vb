Imports System.Data.SqlClient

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

        ''' <summary>Of the session's connection string: the file's, which a new value goes to with the file's database.</summary>
        Friend FileItem As SettingItem

        Public Property Value() As String
            Get
                Return mValue
            End Get
            Set(ByVal value As String)
                mValue = If(value, "")
                If FileItem IsNot Nothing Then FileItem.Value = WithDatabase(mValue, New SqlConnectionStringBuilder(FileItem.Value).InitialCatalog)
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

    ''' <summary>The database of the agency the user logged in to (the log-in sets it; "" until then).</summary>
    Public Shared SessionDatabase As String = ""

    ''' <summary>
    ''' The connection string; once the log-in has set SessionDatabase it names that database, while
    ''' the settings file keeps its own (Item(ConnectionStringKey)), also when a new one is given here.
    ''' </summary>
    Public ReadOnly Property ConnectionString() As SettingItem
        Get
            If SessionDatabase = "" Then Return Item(ConnectionStringKey)
            Return New SettingItem(ConnectionStringKey, WithDatabase(Item(ConnectionStringKey).Value, SessionDatabase)) With {.FileItem = Item(ConnectionStringKey)}
        End Get
    End Property

    ''' <summary>ConnStr pointed at another database of the same server.</summary>
    Public Shared Function WithDatabase(ByVal ConnStr As String, ByVal Database As String) As String
        Dim B As New SqlConnectionStringBuilder(ConnStr)
        B.InitialCatalog = Database
        Return B.ConnectionString
    End Function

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
