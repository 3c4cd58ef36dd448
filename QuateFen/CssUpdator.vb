Imports System.Linq
Imports System.IO
Imports System.Net
Imports RequireClass.ResultBack

''' <summary>
''' Finds and takes a newer version of the program (MnuFindNewVersion). The version list names the
''' newest version on its first line and, on each line after it, a file of that version relative to
''' the list's address ("#" lines are comments). The list is read from the setting UpdateAddress of
''' the program's settings file when it has one, else from the address the caller gives.
''' </summary>
Public Class CssUpdator
    Public Const AddressKey As String = "UpdateAddress"

    ''' <summary>
    ''' Compares the list's version with CurrentVersion. Result is True only when a newer version was
    ''' found and its files were downloaded into the program's folder (the caller then closes the
    ''' program); otherwise Obj holds the reason. ConnStr is the caller's connection (not needed here).
    ''' </summary>
    Public Shared Function Run(ByVal Owner As Form, ByVal ConnStr As String, ByVal CurrentVersion As String, ByVal ListAddress As String) As PublicResultBackProfessional
        Dim Res As New PublicResultBackProfessional
        Try
            Dim Setting As String = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings(AddressKey).Value
            If Setting <> "" Then ListAddress = Setting
            Owner.Cursor = Cursors.WaitCursor
            Dim ListUri As New Uri(ListAddress)
            Using Web As New WebClient With {.Encoding = System.Text.Encoding.UTF8}
                Dim Lines As String() = Web.DownloadString(ListUri).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries) _
                                           .Select(Function(L) L.Trim()).Where(Function(L) L <> "" AndAlso Not L.StartsWith("#")).ToArray()
                Dim NewVersion As New Version(Lines(0))
                If NewVersion <= New Version(CurrentVersion) Then
                    Res.Obj = "نسخه جديدتري از نرم افزار يافت نشد. نسخه فعلي " & CurrentVersion & " و آخرين نسخه " & NewVersion.ToString() & " است."
                    Return Res
                End If
                Owner.Cursor = Cursors.Default
                If DialogDescription.Show.QuestionMsgBox("نسخه جديد " & NewVersion.ToString() & " نرم افزار يافت شد. آيا مايل به دريافت آن هستيد؟") <> DialogResult.OK Then
                    Res.Obj = "دريافت نسخه جديد توسط كاربر لغو شد."
                    Return Res
                End If
                Owner.Cursor = Cursors.WaitCursor
                ' Every file is downloaded first; then each takes its place (a running program's file
                ' can be renamed, not overwritten, so the old one is kept as .old).
                For Each Name As String In Lines.Skip(1)
                    Dim Target As String = Path.Combine(Application.StartupPath, Name)
                    Directory.CreateDirectory(Path.GetDirectoryName(Target))
                    Web.DownloadFile(New Uri(ListUri, Name), Target & ".new")
                Next
                For Each Name As String In Lines.Skip(1)
                    Dim Target As String = Path.Combine(Application.StartupPath, Name)
                    If File.Exists(Target & ".old") Then File.Delete(Target & ".old")
                    If File.Exists(Target) Then File.Move(Target, Target & ".old")
                    File.Move(Target & ".new", Target)
                Next
                Owner.Cursor = Cursors.Default
                DialogDescription.Show.InfoMsgBox("نسخه " & NewVersion.ToString() & " نرم افزار دريافت شد. نرم افزار بسته مي شود؛ لطفا آن را دوباره اجرا كنيد.")
                Res.Result = True
            End Using
        Catch ex As Exception
            Res.ResultError = True
            Res.Obj = ex.Message
        Finally
            Owner.Cursor = Cursors.Default
        End Try
        Return Res
    End Function
End Class
