' Stand-in for Stimulsoft's Stimulsoft.Report.Dictionary (the Stimulsoft Reports engine's data dictionary):
' the data registered for a report (StiData, StiDataCollection) and the report's data sources (StiDictionary),
' which Synchronize writes into the report's definition.
Imports System.Xml

Namespace Stimulsoft.Report.Dictionary

    ''' <summary>A piece of data registered for a report under a name.</summary>
    Public Class StiData
        Public Sub New(ByVal Name As String, ByVal Data As Object)
            Me.Name = Name
            Me.Data = Data
        End Sub

        Public Property Name As String
        Public Property [Alias] As String = ""
        Public Property Data As Object
    End Class

    Public Class StiDataCollection
        Inherits System.Collections.ObjectModel.Collection(Of StiData)

        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As StiData
            Get
                For Each D As StiData In Me
                    If String.Compare(D.Name, Name, True) = 0 Then Return D
                Next
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>The data sources of a report: one for each piece of registered data, with its columns.</summary>
    Public Class StiDictionary
        Private mReport As StiReport

        Friend Sub New(ByVal Report As StiReport)
            mReport = Report
        End Sub

        ''' <summary>The names of the data sources the definition holds.</summary>
        Public ReadOnly Property DataSources() As List(Of String)
            Get
                Dim L As New List(Of String)
                For Each N As XmlElement In mReport.Definition.DocumentElement.SelectNodes("DataSource")
                    L.Add(N.GetAttribute("Name"))
                Next
                Return L
            End Get
        End Property

        ''' <summary>Writes a data source for each registered table (name, alias, columns) into the definition.</summary>
        Public Sub Synchronize()
            Dim Doc As XmlDocument = mReport.Definition
            For Each D As StiData In mReport.DataStore
                Dim T As DataTable = TryCast(D.Data, DataTable)
                If T Is Nothing AndAlso TypeOf D.Data Is DataView Then T = CType(D.Data, DataView).Table
                Dim Node As XmlElement = Nothing
                For Each N As XmlElement In Doc.DocumentElement.SelectNodes("DataSource")
                    If String.Compare(N.GetAttribute("Name"), D.Name, True) = 0 Then Node = N
                Next
                If Node Is Nothing Then
                    Node = Doc.CreateElement("DataSource")
                    Doc.DocumentElement.AppendChild(Node)
                End If
                Node.RemoveAll()
                Node.SetAttribute("Name", D.Name)
                Node.SetAttribute("Alias", D.Alias)
                If T IsNot Nothing Then
                    For Each C As DataColumn In T.Columns
                        Dim Col As XmlElement = Doc.CreateElement("Column")
                        Col.SetAttribute("Name", C.ColumnName)
                        Col.SetAttribute("Caption", C.Caption)
                        Col.SetAttribute("Type", C.DataType.FullName)
                        Node.AppendChild(Col)
                    Next
                End If
            Next
        End Sub
    End Class

End Namespace
