''' <summary>
''' The text boxes' character settings. The designer files set BravotroTextBox.TxtCollationType to
''' one of RplaceCharMode; ReplaceText and AcceptChar do what each mode names.
''' The program's own texts, and so the rows it writes (descriptions, names), use the Arabic
''' Yeh and Kaf (ي ك); a Persian keyboard types the Farsi ones (ی ک). "Collation" brings typed text to
''' the program's form so that searches and comparisons find what was saved.
''' </summary>
Public Class Settings

    Public Enum RplaceCharMode
        ''' <summary>Every replacement: Ye and Ke as for Collation, Alef Maksura to Yeh, digits to 0-9.</summary>
        All
        ''' <summary>Arabic Yeh, Alef Maksura and Kaf become the Persian Yeh and Kaf.</summary>
        ArabicCharToPersianChar
        ''' <summary>Arabic Yeh and Kaf become the Persian Yeh and Kaf.</summary>
        Arabi_Farsi_Yeh__Kaf
        ''' <summary>Persian Yeh and Kaf become the program's (Arabic) Yeh and Kaf.</summary>
        Collation
        ''' <summary>Ye and Ke as for Collation, Persian and Arabic-Indic digits become 0-9.</summary>
        Common
        ''' <summary>The text is kept as typed.</summary>
        DoNot_Change
        ''' <summary>Only English letters, digits, Persian letters, spaces and punctuation; then as Common.</summary>
        EngAndNumberAndPersianChar
        ''' <summary>Ye and Ke are left as typed; digits become 0-9.</summary>
        IgnoreYeKe
        ''' <summary>No line breaks: Enter moves on; otherwise as Common.</summary>
        NoEnter
        ''' <summary>Ye and Ke as for Collation.</summary>
        YasKe
        ''' <summary>Ye and Ke as for Collation (set on the read-only boxes that show a picked name or rate).</summary>
        YekKeReadOnlyBashad
    End Enum

    Private Const ArabicYeh As Char = ChrW(&H64A)
    Private Const AlefMaksura As Char = ChrW(&H649)
    Private Const FarsiYeh As Char = ChrW(&H6CC)
    Private Const ArabicKaf As Char = ChrW(&H643)
    Private Const Keheh As Char = ChrW(&H6A9)

    ''' <summary>The character that Mode puts in place of C (C itself when the mode leaves it).</summary>
    Public Shared Function ReplaceChar(ByVal C As Char, ByVal Mode As RplaceCharMode) As Char
        Select Case Mode
            Case RplaceCharMode.DoNot_Change
                Return C
            Case RplaceCharMode.ArabicCharToPersianChar
                If C = ArabicYeh OrElse C = AlefMaksura Then Return FarsiYeh
                If C = ArabicKaf Then Return Keheh
                Return C
            Case RplaceCharMode.Arabi_Farsi_Yeh__Kaf
                If C = ArabicYeh Then Return FarsiYeh
                If C = ArabicKaf Then Return Keheh
                Return C
            Case RplaceCharMode.Collation, RplaceCharMode.YasKe, RplaceCharMode.YekKeReadOnlyBashad
                Return ToProgramYeKe(C)
            Case RplaceCharMode.IgnoreYeKe
                Return ToLatinDigit(C)
            Case Else ' All, Common, EngAndNumberAndPersianChar, NoEnter
                Return ToLatinDigit(ToProgramYeKe(C))
        End Select
    End Function

    ''' <summary>Text with every character replaced as Mode says (and line breaks dropped for NoEnter).</summary>
    Public Shared Function ReplaceText(ByVal Text As String, ByVal Mode As RplaceCharMode) As String
        If String.IsNullOrEmpty(Text) OrElse Mode = RplaceCharMode.DoNot_Change Then Return Text
        Dim SB As New System.Text.StringBuilder(Text.Length)
        For Each C As Char In Text
            If Mode = RplaceCharMode.NoEnter AndAlso (C = vbCr OrElse C = vbLf) Then
                Continue For
            End If
            If Mode = RplaceCharMode.EngAndNumberAndPersianChar AndAlso Not AcceptChar(C, Mode) Then
                Continue For
            End If
            SB.Append(ReplaceChar(C, Mode))
        Next
        Return SB.ToString()
    End Function

    ''' <summary>False when Mode refuses a typed character C.</summary>
    Public Shared Function AcceptChar(ByVal C As Char, ByVal Mode As RplaceCharMode) As Boolean
        Select Case Mode
            Case RplaceCharMode.NoEnter
                Return Not (C = vbCr OrElse C = vbLf)
            Case RplaceCharMode.EngAndNumberAndPersianChar
                If Char.IsControl(C) OrElse C = " "c Then Return True
                If (C >= "a"c AndAlso C <= "z"c) OrElse (C >= "A"c AndAlso C <= "Z"c) OrElse Char.IsDigit(C) Then Return True
                ' The Arabic block holds the Persian letters and digits (U+0600-U+06FF), with ZWNJ.
                If AscW(C) >= &H600 AndAlso AscW(C) <= &H6FF Then Return True
                If AscW(C) = &H200C Then Return True
                Return Char.IsPunctuation(C) OrElse Char.IsSymbol(C)
            Case Else
                Return True
        End Select
    End Function

    Private Shared Function ToProgramYeKe(ByVal C As Char) As Char
        If C = FarsiYeh OrElse C = AlefMaksura Then Return ArabicYeh
        If C = Keheh Then Return ArabicKaf
        Return C
    End Function

    Private Shared Function ToLatinDigit(ByVal C As Char) As Char
        Dim Code As Integer = AscW(C)
        If Code >= &H6F0 AndAlso Code <= &H6F9 Then Return ChrW(AscW("0"c) + Code - &H6F0)
        If Code >= &H660 AndAlso Code <= &H669 Then Return ChrW(AscW("0"c) + Code - &H660)
        Return C
    End Function

End Class
