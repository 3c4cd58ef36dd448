' Stands in for the Infragistics controls of namespace Infragistics.Win.Misc (UltraGroupBox and
' UltraLabel with their appearances and the group box's view, caption, header and border enums),
' which can't be had here. The controls are built on the WinForms GroupBox and Label.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.Misc

    Public Enum GroupBoxViewStyle
        [Default] = 0
        Office2003 = 1
        Office2007 = 2
        VisualStudio2005 = 3
        XPCommandBar = 4
    End Enum

    Public Enum GroupBoxCaptionAlignment
        [Default] = 0
        Near = 1
        Center = 2
        Far = 3
        Left = 4
        Right = 5
        FarCenter = 6
        GreaterThanBorders = 7
    End Enum

    Public Enum GroupBoxHeaderPosition
        [Default] = 0
        TopOutsideBorder = 1
        TopCenter = 2
        TopRight = 3
        BottomCenter = 4
        BottomLeft = 5
        Left = 6
        LeftTop = 7
        RightTop = 8
    End Enum

    Public Enum GroupBoxBorderStyle
        [Default] = 0
        ClientArea = 2
        Etched = 3
        Office2003 = 4
        Rectangular3D = 5
        Rectangular3DHeaderOnly = 6
        RectangularDoubleSolid = 7
        RectangularSolid = 8
        Rounded2 = 9
        RoundedFlatSystem = 10
        RoundedHeavy = 11
        RoundedRectangle = 12
        RoundedSoft = 13
        RoundedSolid = 14
        RoundedSquare = 15
        ThickSoft = 16
    End Enum

    ''' <summary>
    ''' A group box that paints its background from Appearance and ContentAreaAppearance, its caption
    ''' from HeaderAppearance at HeaderPosition and CaptionAlignment, and its border in the
    ''' appearance's border colour.
    ''' </summary>
    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Private WithEvents mAppearance As New Appearance()
        Private WithEvents mContentAreaAppearance As New Appearance()
        Private WithEvents mHeaderAppearance As New Appearance()
        Private mCaptionAlignment As GroupBoxCaptionAlignment
        Private mHeaderPosition As GroupBoxHeaderPosition
        Private mBorderStyle As GroupBoxBorderStyle
        Private mHeaderBorderStyle As UIElementBorderStyle
        Private mViewStyle As GroupBoxViewStyle
        Private mInitializing As Boolean

        Public Sub New()
            MyBase.New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Property Appearance() As Appearance
            Get
                Return mAppearance
            End Get
            Set(ByVal value As Appearance)
                mAppearance = If(value, New Appearance())
                ApplyAppearance()
            End Set
        End Property

        Public Property ContentAreaAppearance() As Appearance
            Get
                Return mContentAreaAppearance
            End Get
            Set(ByVal value As Appearance)
                mContentAreaAppearance = If(value, New Appearance())
                Invalidate()
            End Set
        End Property

        Public Property HeaderAppearance() As Appearance
            Get
                Return mHeaderAppearance
            End Get
            Set(ByVal value As Appearance)
                mHeaderAppearance = If(value, New Appearance())
                Invalidate()
            End Set
        End Property

        Public Property CaptionAlignment() As GroupBoxCaptionAlignment
            Get
                Return mCaptionAlignment
            End Get
            Set(ByVal value As GroupBoxCaptionAlignment)
                mCaptionAlignment = value : Invalidate()
            End Set
        End Property

        Public Property HeaderPosition() As GroupBoxHeaderPosition
            Get
                Return mHeaderPosition
            End Get
            Set(ByVal value As GroupBoxHeaderPosition)
                mHeaderPosition = value : Invalidate()
            End Set
        End Property

        Public Property BorderStyle() As GroupBoxBorderStyle
            Get
                Return mBorderStyle
            End Get
            Set(ByVal value As GroupBoxBorderStyle)
                ' Only stored: OnPaint always draws a one-pixel rectangle whatever the value,
                ' whereas Infragistics draws the chosen border style.
                mBorderStyle = value : Invalidate()
            End Set
        End Property

        Public Property HeaderBorderStyle() As UIElementBorderStyle
            Get
                Return mHeaderBorderStyle
            End Get
            Set(ByVal value As UIElementBorderStyle)
                mHeaderBorderStyle = value : Invalidate()
            End Set
        End Property

        Public Property ViewStyle() As GroupBoxViewStyle
            Get
                Return mViewStyle
            End Get
            Set(ByVal value As GroupBoxViewStyle)
                ' Only stored and never read when painting, whereas in Infragistics the view style
                ' changes how the box is drawn.
                mViewStyle = value : Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            ApplyAppearance()
        End Sub

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mAppearance.Changed
            If Not mInitializing Then ApplyAppearance()
        End Sub

        Private Sub OtherAppearanceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mContentAreaAppearance.Changed, mHeaderAppearance.Changed
            If Not mInitializing Then Invalidate()
        End Sub

        Private Sub ApplyAppearance()
            mAppearance.ApplyTo(Me)
            Invalidate()
        End Sub

        Private ReadOnly Property HeaderAtBottom() As Boolean
            Get
                Return mHeaderPosition = GroupBoxHeaderPosition.BottomCenter OrElse mHeaderPosition = GroupBoxHeaderPosition.BottomLeft
            End Get
        End Property

        Private ReadOnly Property HeaderHeight() As Integer
            Get
                Return Font.Height + 4
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle() As Rectangle
            Get
                Dim r As Rectangle = ClientRectangle
                Dim h As Integer = HeaderHeight
                If HeaderAtBottom Then
                    Return New Rectangle(r.X + 3, r.Y + 3, Math.Max(0, r.Width - 6), Math.Max(0, r.Height - h - 3))
                End If
                Return New Rectangle(r.X + 3, r.Y + h, Math.Max(0, r.Width - 6), Math.Max(0, r.Height - h - 3))
            End Get
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            mAppearance.PaintBackground(e.Graphics, ClientRectangle, Enabled)
            mContentAreaAppearance.PaintBackground(e.Graphics, BorderRectangle(), Enabled)
        End Sub

        Private Function BorderRectangle() As Rectangle
            Dim r As Rectangle = ClientRectangle
            Dim half As Integer = HeaderHeight \ 2
            If HeaderAtBottom Then
                Return New Rectangle(r.X, r.Y, r.Width - 1, Math.Max(0, r.Height - half - 1))
            End If
            Return New Rectangle(r.X, r.Y + half, r.Width - 1, Math.Max(0, r.Height - half - 1))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim border As Rectangle = BorderRectangle()
            Dim borderColor As Color = If(mAppearance.BorderColor.IsEmpty, SystemColors.ControlDark, mAppearance.BorderColor)
            Using p As New Pen(borderColor)
                g.DrawRectangle(p, border)
            End Using
            If String.IsNullOrEmpty(Text) Then Return

            ' The caption sits on the border line, at the near side, centre or far side; in a
            ' right-to-left box the near side is the right one.
            Dim size As Size = TextRenderer.MeasureText(g, Text, Font)
            Dim w As Integer = Math.Min(size.Width + 6, Math.Max(0, Width - 16))
            Dim rtl As Boolean = (RightToLeft = RightToLeft.Yes)
            Dim x As Integer
            Select Case mCaptionAlignment
                Case GroupBoxCaptionAlignment.Center, GroupBoxCaptionAlignment.FarCenter
                    x = (Width - w) \ 2
                Case GroupBoxCaptionAlignment.Far
                    x = If(rtl, 8, Width - w - 8)
                Case GroupBoxCaptionAlignment.Right
                    x = Width - w - 8
                Case GroupBoxCaptionAlignment.Left
                    x = 8
                Case Else
                    x = If(rtl, Width - w - 8, 8)
            End Select
            Dim y As Integer = If(HeaderAtBottom, Height - HeaderHeight, 0)
            Dim caption As New Rectangle(x, y, w, HeaderHeight)
            If Not mHeaderAppearance.PaintBackground(g, caption, Enabled) Then
                Dim back As Color = BackColor
                If back.A < 255 Then back = SystemColors.Control
                Using b As New SolidBrush(back)
                    g.FillRectangle(b, caption)
                End Using
            End If
            If mHeaderBorderStyle <> UIElementBorderStyle.None AndAlso mHeaderBorderStyle <> UIElementBorderStyle.Default Then
                Using p As New Pen(borderColor)
                    g.DrawRectangle(p, caption.X, caption.Y, caption.Width - 1, caption.Height - 1)
                End Using
            End If
            Dim fore As Color = If(mHeaderAppearance.ForeColor.IsEmpty, ForeColor, mHeaderAppearance.ForeColor)
            If Not Enabled Then fore = SystemColors.GrayText
            Dim flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis
            If rtl Then flags = flags Or TextFormatFlags.RightToLeft
            TextRenderer.DrawText(g, Text, mHeaderAppearance.FontData.Apply(Font), caption, fore, flags)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
    End Class

    ''' <summary>A label whose colours, font and text alignment come from its Appearance.</summary>
    Public Class UltraLabel
        Inherits Label

        Private WithEvents mAppearance As New Appearance()

        Public Property Appearance() As Appearance
            Get
                Return mAppearance
            End Get
            Set(ByVal value As Appearance)
                mAppearance = If(value, New Appearance())
                ApplyAppearance()
            End Set
        End Property

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mAppearance.Changed
            ApplyAppearance()
        End Sub

        Private Sub ApplyAppearance()
            mAppearance.ApplyTo(Me)
            TextAlign = mAppearance.TextAlignment(TextAlign)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            mAppearance.PaintBackground(e.Graphics, ClientRectangle, Enabled)
        End Sub
    End Class

End Namespace
