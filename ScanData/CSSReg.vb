''' <summary>
''' Provides string helpers that pull the extension, directory and file name out of a path, and that
''' look up the program registered to open a file extension under HKEY_CLASSES_ROOT. Every method
''' catches any exception and returns an empty string instead. The helpers share no state, so they
''' can be called in any order.
''' </summary>
Public Class CSSReg

    Public Function RetFormat(ByVal FileName As String) As String
        Dim Temp As String
        Dim i As Integer
        Dim Ext As String
        Try
            If FileName.Length > 0 Then
                Temp = ""
                For i = 0 To FileName.Length - 1
                    ' Walks the name from the last character backwards and prepends each character
                    ' to Temp until a dot is met. This returns only the text after the last dot,
                    ' so "a.b.txt" gives "txt", and a name with no dot gives "".
                    Ext = FileName.ToCharArray(FileName.Length - 1 - i, 1)
                    If Ext = "." Then
                        RetFormat = Temp
                        Exit Function
                    End If
                    Temp = Ext & Temp
                Next
            End If
            RetFormat = ""
        Catch ex As Exception
            RetFormat = ""
        End Try
    End Function

    Public Function RetDirectory(ByVal Path As String, ByVal FileName As String) As String
        Try
            Path = Trim(Path)
            FileName = Trim(FileName)
            ' Only the lengths are compared, not the contents; the extra 1 drops the separator.
            ' For example, "C:\a\b.txt" (10 chars) with "b.txt" (5) keeps 10-5-1=4 chars, giving
            ' "C:\a".
            If Len(Path) > Len(FileName) And Len(Path) > 0 And Len(FileName) > 0 Then
                Path = Path.ToCharArray(0, Path.Length - FileName.Length - 1)
                RetDirectory = Path
                Exit Function
            End If
            RetDirectory = ""
        Catch ex As Exception
            RetDirectory = ""
        End Try
    End Function

    Public Function RetFileName(ByVal PathAndFile As String) As String
        Dim i As Integer
        Try
            RetFileName = ""
            PathAndFile = Trim(PathAndFile)
            If Len(PathAndFile) > 0 Then
                ' The backward scan stops at the last backslash; if there is none, the whole
                ' trimmed string is returned.
                For i = 0 To PathAndFile.Length - 1
                    If PathAndFile.ToCharArray(PathAndFile.Length - 1 - i, 1) = "\" Then RetFileName = RetFileName : Exit Function
                    RetFileName = PathAndFile.ToCharArray(PathAndFile.Length - 1 - i, 1) & RetFileName
                Next
            Else
                RetFileName = ""
                Exit Function
            End If
        Catch ex As Exception
            RetFileName = ""
        End Try
    End Function

    Public Function RetSof(ByVal FormatName As String) As String
        Dim txt As String
        Dim i As Integer
        txt = ""
        Try
            Using extKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("." & Trim(FormatName))
            If extKey.GetValueNames.Length > 0 Then
                txt = extKey.GetValue("")
                ' The extension key's default value names a type key, whose Shell\Open\Command
                ' default holds the command line. A missing key makes a later call throw, and the
                ' Catch then returns "".
                Using typeKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(txt), shellKey As Microsoft.Win32.RegistryKey = typeKey.OpenSubKey("Shell"), openKey As Microsoft.Win32.RegistryKey = shellKey.OpenSubKey("Open"), cmdKey As Microsoft.Win32.RegistryKey = openKey.OpenSubKey("Command")
                    txt = cmdKey.GetValue("")
                End Using
                txt = txt.Trim
                If New String(txt.ToCharArray(txt.Length - 2, 2)) = "%1" Then txt = New String(txt.ToCharArray(0, txt.Length - 2))
                ' After a trailing "%1" is removed, the command is cut before a quote that is
                ' followed by "%" or before the character ahead of a "/". For example,
                ' "\"C:\app.exe\" \"%1\"" becomes "\"C:\app.exe\"", with its quotes kept.
                For i = 0 To txt.Length - 1
                    If txt(i) = """" Then
                        If i + 1 < txt.Length Then
                            If txt(i + 1) = "%" Then
                                txt = Trim(New String(txt.ToCharArray(0, i)))
                                GoTo CheckSofEnd
                            End If
                        End If
                    End If
                    If txt(i) = "/" Then
                        txt = Trim(New String(txt.ToCharArray(0, i - 1)))
                        GoTo CheckSofEnd
                    End If
                Next
            End If
            End Using
CheckSofEnd:
            RetSof = Trim(txt)
        Catch ex As Exception
            RetSof = ""
        End Try
    End Function

End Class
