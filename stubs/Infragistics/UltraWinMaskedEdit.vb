' Stands in for the Infragistics controls of namespace Infragistics.Win.UltraWinMaskedEdit
' (UltraMaskedEdit and EditAsType), which can't be had here. The masked edit is built on the
' WinForms TextBox and keeps its numeric input mask: "n" is a digit place, "," the thousands
' separator and "." the decimal point; a mask that starts with {LOC} uses the current culture's
' separators instead. It shows the thousands separators; Text gives the number without them.
Imports System.Globalization
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinMaskedEdit

    Public Enum EditAsType
        UseMaskSettings = 0
        UseSpecifiedMask = 1
        AllCategories = 2
        Number = 3
        Numeric = 4
        LocalNumeric = 5
        [Decimal] = 6
        [Double] = 7
        Currency = 8
    End Enum

    ''' <summary>
    ''' A text box that accepts only what its numeric InputMask allows (digits, as many as the mask
    ''' has places before and after the decimal point, and a leading minus) and, while it does not
    ''' have the focus, shows its number with the mask's thousands separators. Text returns
    ''' the number without the separators; Value returns it as a Decimal (Nothing for an empty,
    ''' nullable edit).
    ''' </summary>
    Public Class UltraMaskedEdit
        Inherits TextBox

        Private mInputMask As String = ""
        Private mEditAs As EditAsType
        Private mAppearance As Appearance = New Appearance()
        Private mNullText As String = ""
        Private mNullable As Boolean = True
        Private mMinValue As Object
        Private mMaxValue As Object
        Private mFormatting As Boolean

        Public Sub New()
            MyBase.New()
            AddHandler mAppearance.Changed, AddressOf AppearanceChanged
        End Sub

        Public Property InputMask() As String
            Get
                Return mInputMask
            End Get
            Set(ByVal value As String)
                mInputMask = If(value, "")
                If Not String.IsNullOrEmpty(MyBase.Text) Then MyBase.Text = FormatText(MyBase.Text, Not Focused)
            End Set
        End Property

        Public Property EditAs() As EditAsType
            Get
                Return mEditAs
            End Get
            Set(ByVal value As EditAsType)
                mEditAs = value
            End Set
        End Property

        Public Property Appearance() As Appearance
            Get
                Return mAppearance
            End Get
            Set(ByVal value As Appearance)
                If mAppearance IsNot Nothing Then RemoveHandler mAppearance.Changed, AddressOf AppearanceChanged
                mAppearance = If(value, New Appearance())
                AddHandler mAppearance.Changed, AddressOf AppearanceChanged
                ApplyAppearance()
            End Set
        End Property

        Public Property NullText() As String
            Get
                Return mNullText
            End Get
            Set(ByVal value As String)
                mNullText = If(value, "")
            End Set
        End Property

        Public Property Nullable() As Boolean
            Get
                Return mNullable
            End Get
            Set(ByVal value As Boolean)
                mNullable = value
            End Set
        End Property

        Public Property MinValue() As Object
            Get
                Return mMinValue
            End Get
            Set(ByVal value As Object)
                mMinValue = value
            End Set
        End Property

        Public Property MaxValue() As Object
            Get
                Return mMaxValue
            End Get
            Set(ByVal value As Object)
                mMaxValue = value
            End Set
        End Property

        ''' <summary>
        ''' The number as typed, without the thousands separators that the edit shows (so it reads
        ''' as a number in code and in SQL parameters); a value set from code is shown in the mask's form.
        ''' </summary>
        Public Overrides Property Text() As String
            Get
                Dim shown As String = MyBase.Text
                Dim intPlaces, fracPlaces As Integer
                Dim grouped As Boolean
                CountPlaces(intPlaces, fracPlaces, grouped)
                If grouped AndAlso GroupSeparator.Length > 0 AndAlso GroupSeparator <> DecimalSeparator Then
                    Return shown.Replace(GroupSeparator, "")
                End If
                Return shown
            End Get
            Set(ByVal value As String)
                MyBase.Text = FormatText(value, Not Focused)
            End Set
        End Property

        ''' <summary>The number in the edit, or Nothing when it is empty and nullable (0 when not).</summary>
        Public Property Value() As Object
            Get
                Dim d As Decimal
                If TryParseNumber(MyBase.Text, d) Then Return d
                If mNullable Then Return Nothing
                Return 0D
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse Convert.IsDBNull(value) Then
                    MyBase.Text = ""
                Else
                    MyBase.Text = FormatText(Convert.ToString(value, CultureInfo.CurrentCulture), Not Focused)
                End If
            End Set
        End Property

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            ApplyAppearance()
        End Sub

        Private Sub ApplyAppearance()
            mAppearance.ApplyTo(Me)
            Select Case mAppearance.TextHAlign
                Case HAlign.Left : TextAlign = HorizontalAlignment.Left
                Case HAlign.Center : TextAlign = HorizontalAlignment.Center
                Case HAlign.Right : TextAlign = HorizontalAlignment.Right
            End Select
        End Sub

#Region "Mask"

        Private ReadOnly Property UsesLocale() As Boolean
            Get
                Return mInputMask.StartsWith("{LOC}", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Private ReadOnly Property MaskBody() As String
            Get
                If UsesLocale Then Return mInputMask.Substring(5)
                Return mInputMask
            End Get
        End Property

        Private ReadOnly Property DecimalSeparator() As String
            Get
                If UsesLocale Then Return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                Return "."
            End Get
        End Property

        Private ReadOnly Property GroupSeparator() As String
            Get
                If UsesLocale Then Return CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
                Return ","
            End Get
        End Property

        ''' <summary>Digit places of the mask before and after its decimal point (-1: no mask).</summary>
        Private Sub CountPlaces(ByRef intPlaces As Integer, ByRef fracPlaces As Integer, ByRef grouped As Boolean)
            Dim body As String = MaskBody
            If body.Length = 0 Then
                intPlaces = -1 : fracPlaces = -1 : grouped = False
                Return
            End If
            Dim dot As Integer = body.IndexOf("."c)
            Dim intPart As String = If(dot >= 0, body.Substring(0, dot), body)
            Dim fracPart As String = If(dot >= 0, body.Substring(dot + 1), "")
            intPlaces = intPart.Length - intPart.Replace("n", "").Replace("N", "").Length
            fracPlaces = fracPart.Length - fracPart.Replace("n", "").Replace("N", "").Length
            grouped = intPart.Contains(",")
        End Sub

        ''' <summary>Reads the number from the text, taking either form of the separators.</summary>
        Private Function TryParseNumber(ByVal s As String, ByRef result As Decimal) As Boolean
            If s Is Nothing Then Return False
            Dim t As String = s.Trim()
            If t.Length = 0 Then Return False
            Dim gs As String = GroupSeparator
            Dim ds As String = DecimalSeparator
            If gs.Length > 0 AndAlso gs <> ds Then t = t.Replace(gs, "")
            If ds <> "." Then t = t.Replace(ds, ".")
            Return Decimal.TryParse(t, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, result)
        End Function

        ''' <summary>
        ''' The text in the mask's form: the number rounded to the mask's decimal places, with its
        ''' thousands separators when showSeparators is set (while the user edits they stay out of
        ''' the caret's way). Text that is not a number, or an edit without a mask, stays as given.
        ''' </summary>
        Private Function FormatText(ByVal s As String, ByVal showSeparators As Boolean) As String
            If s Is Nothing Then Return ""
            Dim intPlaces, fracPlaces As Integer
            Dim grouped As Boolean
            CountPlaces(intPlaces, fracPlaces, grouped)
            If intPlaces < 0 Then Return s
            Dim d As Decimal
            If Not TryParseNumber(s, d) Then Return If(s.Trim().Length = 0, "", s)
            d = Math.Round(d, fracPlaces, MidpointRounding.AwayFromZero)
            Dim nfi As NumberFormatInfo = CType(CultureInfo.InvariantCulture.NumberFormat.Clone(), NumberFormatInfo)
            nfi.NumberGroupSeparator = GroupSeparator
            nfi.NumberDecimalSeparator = DecimalSeparator
            Dim fmt As String = If(grouped AndAlso showSeparators, "#,0", "0")
            If fracPlaces > 0 Then fmt &= "." & New String("0"c, fracPlaces)
            Return d.ToString(fmt, nfi)
        End Function

        ''' <summary>Counts the digits before and after the decimal separator in the text.</summary>
        Private Sub CountDigits(ByVal s As String, ByRef intDigits As Integer, ByRef fracDigits As Integer)
            Dim ds As String = DecimalSeparator
            Dim dot As Integer = s.IndexOf(ds, StringComparison.Ordinal)
            Dim intPart As String = If(dot >= 0, s.Substring(0, dot), s)
            Dim fracPart As String = If(dot >= 0, s.Substring(dot + ds.Length), "")
            intDigits = 0 : fracDigits = 0
            For Each c As Char In intPart
                If Char.IsDigit(c) Then intDigits += 1
            Next
            For Each c As Char In fracPart
                If Char.IsDigit(c) Then fracDigits += 1
            Next
        End Sub

#End Region

        ''' <summary>
        ''' Lets through what the mask allows: control keys, digits up to the mask's places, one
        ''' decimal separator when the mask has decimals, and a leading minus; a digit typed into a
        ''' lone 0 (one a form puts back into an emptied box) takes its place. The KeyPress event is
        ''' raised first, so the form's handlers see every key.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse [ReadOnly] Then Return
            Dim intPlaces, fracPlaces As Integer
            Dim grouped As Boolean
            CountPlaces(intPlaces, fracPlaces, grouped)
            If intPlaces < 0 Then Return
            If Char.IsDigit(e.KeyChar) AndAlso MyBase.Text = "0" Then SelectAll()

            Dim before As String = MyBase.Text.Substring(0, SelectionStart)
            Dim after As String = MyBase.Text.Substring(SelectionStart + SelectionLength)
            Dim ch As String = e.KeyChar.ToString()
            If ch = "." OrElse ch = DecimalSeparator Then ch = DecimalSeparator
            Dim candidate As String = before & ch & after

            If Char.IsDigit(e.KeyChar) Then
                Dim i, f As Integer
                CountDigits(candidate, i, f)
                If i > intPlaces OrElse f > fracPlaces Then e.Handled = True
            ElseIf ch = DecimalSeparator Then
                If fracPlaces <= 0 OrElse (before & after).Contains(DecimalSeparator) Then
                    e.Handled = True
                ElseIf e.KeyChar.ToString() <> DecimalSeparator Then
                    ' The key typed was "." where the culture writes another decimal separator.
                    e.Handled = True
                    MyBase.Text = candidate
                    SelectionStart = before.Length + ch.Length
                End If
            ElseIf e.KeyChar = "-"c Then
                If before.Length <> 0 OrElse after.StartsWith("-") Then e.Handled = True
            ElseIf ch = GroupSeparator Then
                ' Separators are put in by the edit itself.
                e.Handled = True
            Else
                e.Handled = True
            End If
        End Sub

        ''' <summary>When editing ends the number is shown in the mask's form, with its separators.</summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ShowFormatted()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            ShowFormatted()
            MyBase.OnLostFocus(e)
        End Sub

        Private Sub ShowFormatted()
            Dim formatted As String = FormatText(MyBase.Text, True)
            If formatted <> MyBase.Text Then MyBase.Text = formatted
        End Sub

        ''' <summary>Editing starts on the bare number, all of it selected.</summary>
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            Dim bare As String = Text
            If bare <> MyBase.Text Then MyBase.Text = bare
            MyBase.OnGotFocus(e)
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf SelectAll))
        End Sub

    End Class

End Namespace
