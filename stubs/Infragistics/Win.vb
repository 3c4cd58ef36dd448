' Stands in for the Infragistics controls' shared types of namespace Infragistics.Win (Appearance,
' its font data, the alignment, gradient, hatch, border and button enums, DefaultableBoolean and
' DefaultableInteger), which can't be had here.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum HAlign
        [Default] = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    ''' <summary>
    ''' This stub lists five gradient styles and no Default member. The library's GradientStyle has
    ''' Default and many more styles. A fresh Appearance here holds 0, which matches no member, so
    ''' PaintBackground treats it as no gradient.
    ''' </summary>
    Public Enum GradientStyle
        None = 1
        Vertical = 2
        Horizontal = 3
        ForwardDiagonal = 4
        DiagonalLeft = 5
    End Enum

    Public Enum GradientAlignment
        Container = 2
    End Enum

    Public Enum BackHatchStyle
        None = 1
        Horizontal = 2
        ForwardDiagonal = 3
        Percent25 = 4
        LightDownwardDiagonal = 5
        DarkDownwardDiagonal = 6
        ZigZag = 7
        Max = 8
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        None = 1
        Solid = 2
        Dotted = 3
        Etched = 4
        Rectangle = 5
        InsetSoft = 6
        Rounded1 = 7
        Rounded1Etched = 8
        Rounded3 = 9
        Rounded4 = 10
        RoundedSoft = 11
        SolidController = 12
        SolidWithRoundedCorners = 13
        WindowsVista = 14
    End Enum

    ''' <summary>
    ''' Only Default is defined here. The library's UIElementButtonStyle has a range of button
    ''' looks, such as flat and 3D, that code built against this stub cannot name.
    ''' </summary>
    Public Enum UIElementButtonStyle
        [Default] = 0
    End Enum

    ''' <summary>
    ''' An integer that may be left at its default: Value is meaningful only when IsDefault is False.
    ''' </summary>
    Public Structure DefaultableInteger
        Private mValue As Integer
        Private mIsSet As Boolean

        Public Shared ReadOnly Property [Default]() As DefaultableInteger
            Get
                Return New DefaultableInteger()
            End Get
        End Property

        Public Shared Function FromInteger(ByVal value As Integer) As DefaultableInteger
            Dim d As New DefaultableInteger()
            d.mValue = value
            d.mIsSet = True
            Return d
        End Function

        Public ReadOnly Property IsDefault() As Boolean
            Get
                Return Not mIsSet
            End Get
        End Property

        Public ReadOnly Property Value() As Integer
            Get
                Return mValue
            End Get
        End Property
    End Structure

    ''' <summary>The font part of an Appearance; an unset name leaves the control's own font.</summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class FontData
        ''' <summary>
        ''' Only the font name is kept here. Infragistics' FontData also carries a point size and
        ''' bold, italic, underline and strikeout settings, which this stub leaves out, so an
        ''' appearance here can change a control's typeface and nothing else of its font.
        ''' </summary>
        Private mName As String
        Friend Event Changed As EventHandler

        Public Property Name() As String
            Get
                Return mName
            End Get
            Set(ByVal value As String)
                mName = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The given font with this font data's name put in, or the font itself when no name is set.</summary>
        Friend Function Apply(ByVal baseFont As Font) As Font
            If String.IsNullOrEmpty(mName) OrElse baseFont Is Nothing Then Return baseFont
            If String.Equals(baseFont.Name, mName, StringComparison.OrdinalIgnoreCase) Then Return baseFont
            Try
                Return New Font(mName, baseFont.Size, baseFont.Style, baseFont.Unit, baseFont.GdiCharSet)
            Catch ex As ArgumentException
                Return baseFont
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Colours, gradient, hatch, alignment, image and font that a control paints with. Every change
    ''' raises Changed so the control that holds the appearance applies it again.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class Appearance
        Private mBackColor As Color = Color.Empty
        Private mBackColor2 As Color = Color.Empty
        Private mBackColorDisabled As Color = Color.Empty
        Private mBackColorDisabled2 As Color = Color.Empty
        Private mBackGradientAlignment As GradientAlignment
        Private mBackGradientStyle As GradientStyle
        Private mBackHatchStyle As BackHatchStyle
        Private mBorderColor As Color = Color.Empty
        Private mBorderColor2 As Color = Color.Empty
        Private mBorderColor3DBase As Color = Color.Empty
        Private mForeColor As Color = Color.Empty
        Private mImage As Object
        Private mImageHAlign As HAlign
        Private mTextHAlign As HAlign
        ''' <summary>
        ''' The vertical alignment exists here only as a name string. Infragistics' Appearance also
        ''' has a TextVAlign property of its VAlign enum, which this stub does not offer.
        ''' TextAlignment reads this string case-insensitively, and any other text falls back to the
        ''' row of the alignment it is given.
        ''' </summary>
        Private mTextVAlign As String = ""
        Private WithEvents mFontData As New FontData()

        Friend Event Changed As EventHandler

        Private Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Private Sub mFontData_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mFontData.Changed
            OnChanged()
        End Sub

        Public Property BackColor() As Color
            Get
                Return mBackColor
            End Get
            Set(ByVal value As Color)
                mBackColor = value : OnChanged()
            End Set
        End Property

        Public Property BackColor2() As Color
            Get
                Return mBackColor2
            End Get
            Set(ByVal value As Color)
                mBackColor2 = value : OnChanged()
            End Set
        End Property

        Public Property BackColorDisabled() As Color
            Get
                Return mBackColorDisabled
            End Get
            Set(ByVal value As Color)
                mBackColorDisabled = value : OnChanged()
            End Set
        End Property

        Public Property BackColorDisabled2() As Color
            Get
                Return mBackColorDisabled2
            End Get
            Set(ByVal value As Color)
                mBackColorDisabled2 = value : OnChanged()
            End Set
        End Property

        Public Property BackGradientAlignment() As GradientAlignment
            Get
                Return mBackGradientAlignment
            End Get
            Set(ByVal value As GradientAlignment)
                mBackGradientAlignment = value : OnChanged()
            End Set
        End Property

        Public Property BackGradientStyle() As GradientStyle
            Get
                Return mBackGradientStyle
            End Get
            Set(ByVal value As GradientStyle)
                mBackGradientStyle = value : OnChanged()
            End Set
        End Property

        Public Property BackHatchStyle() As BackHatchStyle
            Get
                Return mBackHatchStyle
            End Get
            Set(ByVal value As BackHatchStyle)
                mBackHatchStyle = value : OnChanged()
            End Set
        End Property

        Public Property BorderColor() As Color
            Get
                Return mBorderColor
            End Get
            Set(ByVal value As Color)
                mBorderColor = value : OnChanged()
            End Set
        End Property

        Public Property BorderColor2() As Color
            Get
                Return mBorderColor2
            End Get
            Set(ByVal value As Color)
                mBorderColor2 = value : OnChanged()
            End Set
        End Property

        Public Property BorderColor3DBase() As Color
            Get
                Return mBorderColor3DBase
            End Get
            Set(ByVal value As Color)
                mBorderColor3DBase = value : OnChanged()
            End Set
        End Property

        Public Property ForeColor() As Color
            Get
                Return mForeColor
            End Get
            Set(ByVal value As Color)
                mForeColor = value : OnChanged()
            End Set
        End Property

        Public Property Image() As Object
            Get
                Return mImage
            End Get
            Set(ByVal value As Object)
                mImage = value : OnChanged()
            End Set
        End Property

        Public Property ImageHAlign() As HAlign
            Get
                Return mImageHAlign
            End Get
            Set(ByVal value As HAlign)
                mImageHAlign = value : OnChanged()
            End Set
        End Property

        Public Property TextHAlign() As HAlign
            Get
                Return mTextHAlign
            End Get
            Set(ByVal value As HAlign)
                mTextHAlign = value : OnChanged()
            End Set
        End Property

        ''' <summary>TextHAlign by name ("Left", "Center", "Right"); an unknown name leaves the default.</summary>
        Public Property TextHAlignAsString() As String
            Get
                Return mTextHAlign.ToString()
            End Get
            Set(ByVal value As String)
                Dim h As HAlign
                If [Enum].TryParse(Of HAlign)(value, True, h) Then mTextHAlign = h Else mTextHAlign = HAlign.Default
                OnChanged()
            End Set
        End Property

        ''' <summary>The vertical text alignment by name ("Top", "Middle", "Bottom").</summary>
        Public Property TextVAlignAsString() As String
            Get
                Return mTextVAlign
            End Get
            Set(ByVal value As String)
                mTextVAlign = If(value, "")
                OnChanged()
            End Set
        End Property

        Public ReadOnly Property FontData() As FontData
            Get
                Return mFontData
            End Get
        End Property

        ''' <summary>The background colour to paint with, for an enabled or disabled element.</summary>
        Friend Function EffectiveBackColor(ByVal enabled As Boolean) As Color
            If Not enabled AndAlso Not mBackColorDisabled.IsEmpty Then Return mBackColorDisabled
            Return mBackColor
        End Function

        ''' <summary>
        ''' Fills the rectangle with the background: the gradient from BackColor to BackColor2 when a
        ''' gradient style is set, else BackColor; then the hatch in BorderColor-free ForeColor when set.
        ''' Returns False when the appearance has no background colour.
        ''' </summary>
        Friend Function PaintBackground(ByVal g As Graphics, ByVal rect As Rectangle, ByVal enabled As Boolean) As Boolean
            Dim c1 As Color = EffectiveBackColor(enabled)
            If c1.IsEmpty OrElse rect.Width <= 0 OrElse rect.Height <= 0 Then Return False
            Dim c2 As Color = If(enabled, mBackColor2, If(mBackColorDisabled2.IsEmpty, mBackColor2, mBackColorDisabled2))
            If c2.IsEmpty Then c2 = c1
            Dim mode As Drawing2D.LinearGradientMode
            Select Case mBackGradientStyle
                Case GradientStyle.Vertical : mode = Drawing2D.LinearGradientMode.Vertical
                Case GradientStyle.Horizontal : mode = Drawing2D.LinearGradientMode.Horizontal
                Case GradientStyle.ForwardDiagonal : mode = Drawing2D.LinearGradientMode.ForwardDiagonal
                Case GradientStyle.DiagonalLeft : mode = Drawing2D.LinearGradientMode.BackwardDiagonal
                Case Else : c2 = c1
            End Select
            If c1 = c2 Then
                Using b As New SolidBrush(c1)
                    g.FillRectangle(b, rect)
                End Using
            Else
                Using b As New Drawing2D.LinearGradientBrush(rect, c1, c2, mode)
                    g.FillRectangle(b, rect)
                End Using
            End If
            Return True
        End Function

        ''' <summary>The ContentAlignment of TextHAlign and the vertical alignment, or the given one where unset.</summary>
        Friend Function TextAlignment(ByVal fallback As ContentAlignment) As ContentAlignment
            Dim col As Integer
            Select Case mTextHAlign
                Case HAlign.Left : col = 0
                Case HAlign.Center : col = 1
                Case HAlign.Right : col = 2
                Case Else
                    Select Case fallback
                        Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft : col = 0
                        Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter : col = 1
                        Case Else : col = 2
                    End Select
            End Select
            Dim row As Integer
            Select Case mTextVAlign.ToLowerInvariant()
                Case "top" : row = 0
                Case "middle" : row = 1
                Case "bottom" : row = 2
                Case Else
                    Select Case fallback
                        Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight : row = 0
                        Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight : row = 1
                        Case Else : row = 2
                    End Select
            End Select
            Dim all() As ContentAlignment = {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight, _
                ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight, _
                ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}
            Return all(row * 3 + col)
        End Function

        ''' <summary>
        ''' Puts the appearance's colours and font on a control; unset parts leave the control's own.
        ''' </summary>
        Friend Sub ApplyTo(ByVal ctl As Control)
            If ctl Is Nothing Then Return
            If Not mBackColor.IsEmpty Then
                Try
                    ctl.BackColor = mBackColor
                Catch ex As ArgumentException
                    ' A control that refuses a transparent colour keeps its own.
                End Try
            End If
            If Not mForeColor.IsEmpty Then ctl.ForeColor = mForeColor
            Dim f As Font = mFontData.Apply(ctl.Font)
            If f IsNot ctl.Font Then ctl.Font = f
        End Sub
    End Class

    ''' <summary>Margins of a page within its control, in pixels.</summary>
    Public Class Margins
        Private mLeft, mTop, mRight, mBottom As Integer
        Friend Event Changed As EventHandler

        Public Property Left() As Integer
            Get
                Return mLeft
            End Get
            Set(ByVal value As Integer)
                mLeft = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Top() As Integer
            Get
                Return mTop
            End Get
            Set(ByVal value As Integer)
                mTop = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Right() As Integer
            Get
                Return mRight
            End Get
            Set(ByVal value As Integer)
                mRight = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Bottom() As Integer
            Get
                Return mBottom
            End Get
            Set(ByVal value As Integer)
                mBottom = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

End Namespace
