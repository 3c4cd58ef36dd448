Imports System.Security.Cryptography
Imports System.Text

Namespace ProjectSecurity
    ''' <summary>
    ''' The form in which user passwords are kept in tblUsers.Password: PassportCrypt gives the
    ''' SHA-256 digest of the trimmed-by-caller text as 64 upper-case hex digits, so a password is
    ''' checked by comparing PassportCrypt(typed text) with the stored value (FrmChPass, the login,
    ''' UserManager) and is never stored as it was typed.
    ''' </summary>
    Public Class Encrypt
        Public Function PassportCrypt(ByVal Text As String) As String
            Using Sha As SHA256 = SHA256.Create()
                Dim Hash() As Byte = Sha.ComputeHash(Encoding.UTF8.GetBytes(If(Text, "")))
                Dim Sb As New StringBuilder(Hash.Length * 2)
                For Each B As Byte In Hash
                    Sb.Append(B.ToString("X2"))
                Next
                Return Sb.ToString()
            End Using
        End Function
    End Class
End Namespace
