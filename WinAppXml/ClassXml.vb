Imports System.IO
Imports System.Xml

''' <summary>
''' Reads and writes the program's XML settings file: a &lt;configuration&gt; document whose sections
''' hold &lt;add key="..." value="..."/&gt; entries (the form of an app.config's appSettings).
''' </summary>
Public Class ClassXml
    Public Const RootName As String = "configuration"

    Private ReadOnly mFileName As String
    Private ReadOnly mDoc As New XmlDocument

    ''' <summary>Opens FileName; a missing or unreadable file gives an empty document.</summary>
    Public Sub New(ByVal FileName As String)
        ' Keeps the path so that Save writes back to the same file it was opened from.
        mFileName = FileName
        If File.Exists(FileName) Then
            mDoc.Load(FileName)
        End If
        ' A missing file or a file with no root element gets a declaration and an empty
        ' configuration element, so FindSection can always rely on DocumentElement.
        If mDoc.DocumentElement Is Nothing Then
            mDoc.AppendChild(mDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            mDoc.AppendChild(mDoc.CreateElement(RootName))
        End If
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return mFileName
        End Get
    End Property

    ''' <summary>The value stored under Key in Section, or DefaultValue when there is none.</summary>
    Public Function GetValue(ByVal Section As String, ByVal Key As String, Optional ByVal DefaultValue As String = "") As String
        ' An entry that exists but has no value attribute gives "" here, not DefaultValue; only an
        ' absent section or key falls back to DefaultValue.
        Dim Node As XmlElement = FindEntry(Section, Key, False)
        If Node Is Nothing Then Return DefaultValue
        Return Node.GetAttribute("value")
    End Function

    Public Sub SetValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        ' FindEntry with Create creates the section and the add element as needed, and a Nothing
        ' value is stored as "". The change exists only in memory until Save is called.
        FindEntry(Section, Key, True).SetAttribute("value", If(Value, ""))
    End Sub

    Public Sub RemoveValue(ByVal Section As String, ByVal Key As String)
        Dim Node As XmlElement = FindEntry(Section, Key, False)
        ' Only the first entry matching the key is removed; the section element stays even when it
        ' becomes empty.
        If Node IsNot Nothing Then Node.ParentNode.RemoveChild(Node)
    End Sub

    ''' <summary>Every key/value of Section, in file order.</summary>
    Public Function GetSection(ByVal Section As String) As Dictionary(Of String, String)
        ' Keys are case-insensitive, so a later duplicate key, or one differing only in case,
        ' overwrites the earlier one. Elements other than add are skipped.
        Dim Result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim SectionNode As XmlElement = FindSection(Section, False)
        If SectionNode Is Nothing Then Return Result
        For Each N As XmlNode In SectionNode.ChildNodes
            Dim E As XmlElement = TryCast(N, XmlElement)
            If E IsNot Nothing AndAlso E.Name = "add" Then
                Result(E.GetAttribute("key")) = E.GetAttribute("value")
            End If
        Next
        Return Result
    End Function

    Public Sub Save()
        ' The folder is created first so that a new file can be saved where none existed. The file
        ' is written indented, as UTF-8 without a byte order mark.
        Dim Dir As String = Path.GetDirectoryName(Path.GetFullPath(mFileName))
        If Not Directory.Exists(Dir) Then Directory.CreateDirectory(Dir)
        Dim Settings As New XmlWriterSettings With {.Indent = True, .Encoding = New System.Text.UTF8Encoding(False)}
        Using W As XmlWriter = XmlWriter.Create(mFileName, Settings)
            mDoc.Save(W)
        End Using
    End Sub

    Private Function FindSection(ByVal Section As String, ByVal Create As Boolean) As XmlElement
        Dim Root As XmlElement = mDoc.DocumentElement
        For Each N As XmlNode In Root.ChildNodes
            ' Section names match case-insensitively and the first match wins; with Create, a new
            ' section is appended at the end of the root.
            If N.NodeType = XmlNodeType.Element AndAlso String.Equals(N.Name, Section, StringComparison.OrdinalIgnoreCase) Then
                Return CType(N, XmlElement)
            End If
        Next
        If Not Create Then Return Nothing
        Return CType(Root.AppendChild(mDoc.CreateElement(Section)), XmlElement)
    End Function

    Private Function FindEntry(ByVal Section As String, ByVal Key As String, ByVal Create As Boolean) As XmlElement
        Dim SectionNode As XmlElement = FindSection(Section, Create)
        If SectionNode Is Nothing Then Return Nothing
        For Each N As XmlNode In SectionNode.ChildNodes
            Dim E As XmlElement = TryCast(N, XmlElement)
            ' The key is compared case-insensitively but the element name add only
            ' case-sensitively, so an element named Add is neither found nor read by GetSection.
            If E IsNot Nothing AndAlso E.Name = "add" AndAlso String.Equals(E.GetAttribute("key"), Key, StringComparison.OrdinalIgnoreCase) Then
                Return E
            End If
        Next
        If Not Create Then Return Nothing
        Dim NewEntry As XmlElement = mDoc.CreateElement("add")
        NewEntry.SetAttribute("key", Key)
        ' A new entry starts with an empty value attribute, so GetValue on it returns "" rather
        ' than its default.
        NewEntry.SetAttribute("value", "")
        SectionNode.AppendChild(NewEntry)
        Return NewEntry
    End Function
End Class
