Imports System.IO

Namespace ProjectSecurity
    ''' <summary>
    ''' The program's settings file, AppSettings.xml, beside the program (the application's base
    ''' folder; when it is not there, the folder of WinAppXml.dll). It holds the connection string
    ''' that every form reads with New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value.
    ''' </summary>
    Public Class ConfigConnection
        Public Const SettingsFileName As String = "AppSettings.xml"

        ''' <summary>The settings as read from the file; SaveSettings writes them back.</summary>
        Public Class SetConfig
            Private ReadOnly mAppSettings As AppSettings
            Private ReadOnly mFileName As String

            Public Sub New(ByVal FileName As String)
                mFileName = FileName
                mAppSettings = New AppSettings(New ClassXml(FileName))
            End Sub

            Public ReadOnly Property AppSettings() As AppSettings
                Get
                    Return mAppSettings
                End Get
            End Property

            Public ReadOnly Property FileName() As String
                Get
                    Return mFileName
                End Get
            End Property
        End Class

        ''' <summary>Full path of the settings file in use.</summary>
        Public Shared Function SettingsFilePath() As String
            Dim BaseDir As String = AppDomain.CurrentDomain.BaseDirectory
            Dim Candidate As String = Path.Combine(BaseDir, SettingsFileName)
            If File.Exists(Candidate) Then Return Candidate
            Dim LibDir As String = Path.GetDirectoryName(GetType(ConfigConnection).Assembly.Location)
            If Not String.IsNullOrEmpty(LibDir) Then
                Dim Beside As String = Path.Combine(LibDir, SettingsFileName)
                If File.Exists(Beside) Then Return Beside
            End If
            Return Candidate
        End Function

        Public Function GetSettings() As SetConfig
            Return New SetConfig(SettingsFilePath())
        End Function

        ''' <summary>Writes the settings back to the file they were read from.</summary>
        Public Sub SaveSettings(ByVal Settings As SetConfig)
            Dim Xml As New ClassXml(Settings.FileName)
            Settings.AppSettings.WriteTo(Xml)
            Xml.Save()
        End Sub

        ''' <summary>Stores a new connection string in the settings file.</summary>
        Public Sub SaveConnectionString(ByVal ConnectionString As String)
            Dim Settings As SetConfig = GetSettings()
            Settings.AppSettings.ConnectionString.Value = ConnectionString
            SaveSettings(Settings)
        End Sub
    End Class
End Namespace
