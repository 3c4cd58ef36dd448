' Stand-in for Stimulsoft's Stimulsoft.Report.StiReport (the Stimulsoft Reports engine). A report engine is a
' renderer and is not rebuilt here: this report keeps its definition (an XML document that Save and Load
' write to and read from a file or a byte array), takes the data the code registers (RegData, DataStore,
' Dictionary.Synchronize) and Show displays that data in a plain preview window.
Imports System.IO
Imports System.Xml
Imports Stimulsoft.Report.Dictionary

Namespace Stimulsoft.Report

    Public Class StiReport
        Private mDefinition As XmlDocument
        Private mDataStore As New StiDataCollection
        Private mDictionary As StiDictionary

        Public Sub New()
            mDefinition = New XmlDocument
            ' A new Stimulsoft report already holds one page; this stub's definition starts as a
            ' lone root element with no pages, and nothing in the stub adds any.
            mDefinition.AppendChild(mDefinition.CreateElement("StiReport"))
            mDictionary = New StiDictionary(Me)
        End Sub

        ''' <summary>The report's definition as it is saved.</summary>
        Public ReadOnly Property Definition() As XmlDocument
            Get
                Return mDefinition
            End Get
        End Property

        Public Property ReportName() As String
            Get
                Return mDefinition.DocumentElement.GetAttribute("ReportName")
            End Get
            Set(ByVal value As String)
                mDefinition.DocumentElement.SetAttribute("ReportName", value)
            End Set
        End Property

        Public Property ReportAlias() As String
            Get
                Return mDefinition.DocumentElement.GetAttribute("ReportAlias")
            End Get
            Set(ByVal value As String)
                mDefinition.DocumentElement.SetAttribute("ReportAlias", value)
            End Set
        End Property

        ''' <summary>The file the definition was last loaded from or saved to.</summary>
        Public Property ReportFile() As String = ""

        ''' <summary>The data registered for the report.</summary>
        Public ReadOnly Property DataStore() As StiDataCollection
            Get
                Return mDataStore
            End Get
        End Property

        ''' <summary>The report's data sources (the tables of its definition).</summary>
        Public ReadOnly Property Dictionary() As StiDictionary
            Get
                Return mDictionary
            End Get
        End Property

#Region "Definition"

        Public Sub Load(ByVal Path As String)
            Dim D As New XmlDocument
            D.Load(Path)
            SetDefinition(D)
            ReportFile = Path
        End Sub

        Public Sub Load(ByVal Data As Byte())
            Using S As New MemoryStream(Data)
                Load(S)
            End Using
        End Sub

        Public Sub Load(ByVal Stream As Stream)
            Dim D As New XmlDocument
            D.Load(Stream)
            SetDefinition(D)
        End Sub

        Private Sub SetDefinition(ByVal D As XmlDocument)
            If D.DocumentElement Is Nothing Then D.AppendChild(D.CreateElement("StiReport"))
            mDefinition = D
        End Sub

        Public Sub Save(ByVal Path As String)
            Dim Folder As String = System.IO.Path.GetDirectoryName(Path)
            If Folder <> "" AndAlso Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
            mDefinition.Save(Path)
            ReportFile = Path
        End Sub

        Public Sub Save(ByVal Stream As Stream)
            mDefinition.Save(Stream)
        End Sub

        Public Function SaveToByteArray() As Byte()
            Using S As New MemoryStream
                mDefinition.Save(S)
                Return S.ToArray
            End Using
        End Function

#End Region

#Region "Data"

        ''' <summary>Registers a DataTable, DataView or DataSet (each of its tables) under Name.</summary>
        Public Sub RegData(ByVal Name As String, ByVal Data As Object)
            If TypeOf Data Is DataSet Then
                For Each T As DataTable In CType(Data, DataSet).Tables
                    mDataStore.Add(New StiData(T.TableName, T))
                Next
            Else
                mDataStore.Add(New StiData(Name, Data))
            End If
        End Sub

        Public Sub RegData(ByVal Name As String, ByVal [Alias] As String, ByVal Data As Object)
            Dim D As New StiData(Name, Data)
            D.Alias = [Alias]
            mDataStore.Add(D)
        End Sub

        Public Sub RegData(ByVal Data As DataSet)
            RegData(Data.DataSetName, Data)
        End Sub

#End Region

#Region "Preview"

        ''' <summary>Shows the registered data in a preview window.</summary>
        Public Sub Show()
            ' Stimulsoft's Show renders the report's pages and opens them in its viewer; here the
            ' definition is never read or rendered, and only the registered data is shown, one
            ' read-only grid per item, non-modal and with no owner.
            CreatePreview().Show()
        End Sub

        Public Sub Show(ByVal Owner As IWin32Window)
            CreatePreview().Show(Owner)
        End Sub

        Public Function ShowDialog() As DialogResult
            Return CreatePreview().ShowDialog()
        End Function

        Private Function CreatePreview() As Form
            Dim Frm As New Form
            Frm.Text = "پيش نمايش گزارش" & If(ReportAlias <> "", " - " & ReportAlias, If(ReportName <> "", " - " & ReportName, ""))
            Frm.RightToLeft = RightToLeft.Yes
            Frm.RightToLeftLayout = True
            Frm.StartPosition = FormStartPosition.CenterScreen
            Frm.Size = New Size(800, 560)
            Frm.Font = New Font("Tahoma", 8.25!)
            Dim Tabs As New TabControl
            Tabs.Dock = DockStyle.Fill
            For Each D As StiData In mDataStore
                Dim Page As New TabPage(If(D.Alias <> "", D.Alias, D.Name))
                Dim Grid As New DataGridView
                Grid.Dock = DockStyle.Fill
                Grid.ReadOnly = True
                Grid.AllowUserToAddRows = False
                Grid.AllowUserToDeleteRows = False
                Grid.BackgroundColor = SystemColors.Window
                Grid.DataSource = D.Data
                Page.Controls.Add(Grid)
                Tabs.TabPages.Add(Page)
            Next
            If Tabs.TabPages.Count = 0 Then
                Dim L As New Label
                L.Dock = DockStyle.Fill
                L.TextAlign = ContentAlignment.MiddleCenter
                L.Text = "اطلاعاتي جهت نمايش وجود ندارد ."
                Frm.Controls.Add(L)
            Else
                Frm.Controls.Add(Tabs)
            End If
            Return Frm
        End Function

#End Region

    End Class

End Namespace
