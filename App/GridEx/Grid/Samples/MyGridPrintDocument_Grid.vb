' Prints a grid through the Janus GridEX print pipeline and paints a report header, a horizontal
' rule and a three-part footer onto every page. The constructor clones the default page settings.
' It then blocks on a modal FrmStrHeader dialog, whose Tag supplies the header texts kept in
' ShowStr. OnQueryPageSettings hands the cloned settings to every page. OnPrintPage lets the base
' class draw the grid first, then reads the company name, footer texts and the IsDate/IsPCount
' switches from MyGetSetSV, so MyGetSetSV must be assigned before printing starts. CounterPage
' counts the pages drawn until a caller resets it through PageCounter.
Imports System
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Printing

Imports RequireClass
Imports System.ComponentModel

Namespace GridEx.Grid.Samples
    ''' <summary>
    ''' A custom GridEXPrintDocument that prints a report header and footer.
    ''' </summary>
    Public Class MyGridPrintDocument_Grid
        Inherits Janus.Windows.GridEX.GridEXPrintDocument

        ''' <summary>
        ''' Holds the flag given to the constructor, which also passes the same flag to the header
        ''' dialog.
        ''' </summary>
        Public Property StaticTextIsEnable() As Boolean
            Get
                Return mStaticTextIsEnable
            End Get
            Set(value As Boolean)
                mStaticTextIsEnable = value
            End Set
        End Property
        Private mStaticTextIsEnable As Boolean
        ''' <summary>
        ''' Supplies the company name, footer texts and the date/page-label switches that
        ''' OnPrintPage reads on every page; it has no default, so it must be set before the first
        ''' page prints or reading CName fails.
        ''' </summary>
        Public Property MyGetSetSV() As RequireClass.SaveItem.PublicSaveCoPro
            Get
                Return sv
            End Get
            Set(value As RequireClass.SaveItem.PublicSaveCoPro)
                sv = value
            End Set
        End Property
        Public Property GetSetStrReportHeaderPropertice() As RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem
            Get
                Return mGetSetStrReportHeaderPropertice
            End Get
            Set(value As RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem)
                mGetSetStrReportHeaderPropertice = value
            End Set
        End Property

        ''' <summary>
        ''' Header texts returned by the dialog through its Tag; OnPrintPage reads txtDynamic and
        ''' TxtStatic from it, so it must not be Nothing when printing.
        ''' </summary>
        Dim ShowStr As RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem
        ''' <summary>
        ''' Incremented once at the end of each OnPrintPage call; PageCounter lets a caller read or
        ''' reset it between print runs.
        ''' </summary>
        Dim CounterPage As Integer
        Dim ShowStrUpPage As String = "بسمه تعالي"
        ''' <summary>
        ''' Overwritten with MyGetSetSV.CName at the start of every page, so this initial value is
        ''' never printed.
        ''' </summary>
        Dim ShowStrSubUpPage As String = "شرکت نمونه"
        Dim frm As New WinPrintShape.FrmPrintShape

        Dim sv As RequireClass.SaveItem.PublicSaveCoPro
        Dim mGetSetStrReportHeaderPropertice As RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem = Nothing

        ''' <summary>
        ''' Initializes a new instance of the MyGridPrintDocument.
        ''' </summary>
        Public Sub New(ByVal GTPropertice As RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem, ByVal StaticTextIsEnable As Boolean)
            MyBase.New()

            mGetSetStrReportHeaderPropertice = GTPropertice
            ' Works on a copy of the default page settings, so later changes made through
            ' PageSettings leave DefaultPageSettings untouched.
            m_documentPageSettings = DirectCast(Me.DefaultPageSettings.Clone(), PageSettings)
            Try
            Catch ex As Exception
            End Try

            ' Starts empty and is exposed through PrintableElements for callers to fill.
            m_additionalPrintableElements = New Hashtable()


            ' The dialog is modal, so construction blocks until the user closes it; this local frm
            ' hides the class field of the same name.
            Dim frm As New FrmStrHeader
            frm.StaticTextIsEnable = StaticTextIsEnable
            Me.StaticTextIsEnable = StaticTextIsEnable
            ' The dialog receives the header item passed in as GTPropertice, which was stored into
            ' the backing field at the start of the constructor.
            frm.GetSetStrReportHeaderPropertice = GetSetStrReportHeaderPropertice
            frm.ShowDialog()
            ' Reads the dialog's result from Tag before Dispose; the late-bound assignment needs
            ' Tag to hold a header save item or Nothing.
            ShowStr = frm.Tag
            frm.Dispose()

        End Sub

#Region " PrintDocument "

        ''' <summary>
        ''' Overriden OnQueryPageSettings.
        ''' </summary>
        Protected Overrides Sub OnQueryPageSettings(ByVal e As QueryPageSettingsEventArgs)
            ' Every page gets the same settings object, so replacing it through PageSettings
            ' during printing affects only pages queried afterwards.
            e.PageSettings = m_documentPageSettings

            MyBase.OnQueryPageSettings(e)
        End Sub

        ''' <summary>
        ''' Overriden OnPrintPage.
        ''' </summary>
        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            ' The base class paints the grid first, and everything below is drawn on top of that
            ' page.
            MyBase.OnPrintPage(e)

            Dim MyGetSetSV As RequireClass.SaveItem.PublicSaveCoPro = Me.MyGetSetSV()
            ShowStrSubUpPage = MyGetSetSV.CName

            Dim ShowStrDown As String = MyGetSetSV.RDownLeft
            Dim ShowStrDownCenter As String = MyGetSetSV.RDownCenter
            Dim ShowStrDownRight As String = MyGetSetSV.RDownRight


            '-------------------------------------------------------

            Dim frmF As New Font("Zar", 3, FontStyle.Bold, GraphicsUnit.Millimeter)
            Dim frmFHead As New Font("Zar", 4, FontStyle.Bold, GraphicsUnit.Millimeter)
            Dim PageDateFont As New Font("Zar", 3, FontStyle.Bold, GraphicsUnit.Millimeter)
            Dim DateFont As New Font("NPW Zar Bold", 3, FontStyle.Regular, GraphicsUnit.Millimeter)
            Dim PageNumberFont As New Font("NPW ZAR BOLD", 5, FontStyle.Bold, GraphicsUnit.Millimeter)


            Dim FooterFont As New Font("Zar", 4, FontStyle.Bold, GraphicsUnit.Millimeter)
            Dim FooterBrush As Brush = Brushes.Black

            Dim LeftTextPaddingValue As Integer = 20
            Dim RightTextPaddingValue As Integer = 40

            Dim PieceReportDesc As Integer = 2

            ' The footer baseline sits 80 units above the page bottom; with PageBounds in
            ' hundredths of an inch, a page 1100 units high puts it at 1020.
            Dim YIsr As Integer = e.PageBounds.Height - 80
            Dim StrDef1 As Integer = 5
            ' StrDef1 and StrDef cancel out here (5 - 5), so Y1 + StrDef1 - StrDef is just Y1.
            Dim StrDef As Integer = 5

            ' The / operator gives a Double that is rounded on assignment to Integer; for example
            ' 827 / 2 = 413.5 becomes 414 under banker's rounding.
            Dim X1 As Integer = e.PageBounds.Width / 2
            Dim M1 As Integer = (e.Graphics.MeasureString(ShowStrUpPage, frmFHead).Width) / 2
            ' Y1 and Y both hold the height of the company name in the heading font, so the header
            ' rows stack in steps of that height.
            Dim Y1 As Integer = e.Graphics.MeasureString(ShowStrSubUpPage, frmFHead).Height

            Dim X As Integer = e.PageBounds.Width / 2
            Dim M As Integer = (e.Graphics.MeasureString(ShowStrSubUpPage, frmFHead).Width) / 2
            Dim Y As Integer = e.Graphics.MeasureString(ShowStrSubUpPage, frmFHead).Height

            ' X - M puts the midpoint of the company name at the page centre.
            e.Graphics.DrawString(ShowStrSubUpPage, frmFHead, FooterBrush, X - M, Y1 + StrDef1 - StrDef)
            ' The number is drawn at 20 plus its own measured width, so a number 30 units wide
            ' starts at x = 50 rather than at the margin.
            e.Graphics.DrawString(CStr(Page), PageNumberFont, FooterBrush, 20 + e.Graphics.MeasureString(CStr(Page), PageNumberFont).Width, Y1 + StrDef1 - StrDef)

            Dim XX1 As Integer = e.PageBounds.Width / 2
            Dim Y1Line As Integer = 25

            Dim Y2 As Integer

            ' With dynamic text present, that text takes the row below the company name and any
            ' static text takes the row below it. The rule then moves down by YT: with Y1 = Y = 20
            ' and YT = 15 it lands at 80 instead of 65.
            If Trim(ShowStr.txtDynamic) <> "" Then

                Dim MT As Integer = (e.Graphics.MeasureString(ShowStr.txtDynamic, frmF).Width) / 2
                Dim YT As Integer = e.Graphics.MeasureString(ShowStr.txtDynamic, frmF).Height
                e.Graphics.DrawString(ShowStr.txtDynamic, frmF, FooterBrush, XX1 - MT, Y1 + Y + StrDef1 - StrDef)

                ' Unlike the outer test, this check does not trim, so whitespace-only static text
                ' still counts as present and shifts the rule down.
                If ShowStr.TxtStatic <> "" Then

                    Dim MTSub As Integer = (e.Graphics.MeasureString(ShowStr.TxtStatic, frmF).Width) / 2
                    Dim YTSub As Integer = e.Graphics.MeasureString(ShowStr.TxtStatic, frmF).Height
                    e.Graphics.DrawString(ShowStr.TxtStatic, frmF, FooterBrush, XX1 - MTSub, Y1 + Y + YT + StrDef1 - StrDef)

                    Y2 = (Y1 + Y + YT + Y1Line)

                Else

                    Y2 = (Y1 + Y + Y1Line)

                End If


                e.Graphics.DrawLine(Pens.Black, 10, Y2, e.PageBounds.Width - 10, Y2)

            Else


                ' Without dynamic text, the static text moves up into the dynamic row and the rule
                ' is always drawn at Y1 + Y + 25.
                If Trim(ShowStr.TxtStatic) <> "" Then

                    Dim MTSub As Integer = (e.Graphics.MeasureString(ShowStr.TxtStatic, frmF).Width) / 2
                    Dim YTSub As Integer = e.Graphics.MeasureString(ShowStr.TxtStatic, frmF).Height
                    e.Graphics.DrawString(ShowStr.TxtStatic, frmF, FooterBrush, XX1 - MTSub, Y1 + Y + StrDef1 - StrDef)


                Else

                    Dim MTSub As Integer = (e.Graphics.MeasureString("", frmF).Width) / 2
                    e.Graphics.DrawString("", frmF, FooterBrush, XX1 - MTSub, Y1 + Y + StrDef1)

                End If


                Dim Y2Sub As Integer
                Y2Sub = (Y1 + Y + Y1Line)

                e.Graphics.DrawLine(Pens.Black, 10, Y2Sub, e.PageBounds.Width - 10, Y2Sub)

            End If


            Dim ClassTime As New ClassDateTime

            ' ToShortDateString follows the current culture, so the text passed to
            ' GetshamsiHistory depends on the machine's date format.
            Dim DateToShow As String = ClassTime.GetshamsiHistory(DateTime.Now.ToShortDateString)
            Dim StrDate2 As Integer = e.Graphics.MeasureString(DateToShow, DateFont).Width

            If MyGetSetSV.IsDate Then
                e.Graphics.DrawString(DateToShow, DateFont, FooterBrush, LeftTextPaddingValue, Y1 + Y + StrDef1 - StrDef)
                ' The label starts right after the date, at x = 20 + date width + 2, and sits 4
                ' units higher than the date.
                e.Graphics.DrawString(":تاريخ گزارشگيري", frmF, FooterBrush, LeftTextPaddingValue + StrDate2 + PieceReportDesc, Y1 + Y + StrDef1 - StrDef - 4)

                ' This fixed box at the top-left is drawn whenever the date is shown.
                Dim r As New Rectangle(10, 20, 160, 55)
                e.Graphics.DrawRectangle(Pens.Black, r)
            End If

            If MyGetSetSV.IsPCount Then
                ' The page label shares the date label's x position but sits on the company-name
                ' row; it uses StrDate2 even when IsDate is false.
                e.Graphics.DrawString(":صفحه شماره", PageDateFont, FooterBrush, LeftTextPaddingValue + StrDate2 + PieceReportDesc, StrDef1 + Y1 - StrDef)
            End If

            Dim StrDownLeft As Integer = e.Graphics.MeasureString(ShowStrDown, FooterFont).Width
            ' The centre footer starts at half the page width minus half its text width. The right
            ' footer ends 40 units before the page edge, so a page 850 wide and a text 200 wide
            ' give x = 610.
            Dim StrDCenter As Integer = e.PageBounds.Width / 2 - (e.Graphics.MeasureString(ShowStrDownCenter, FooterFont).Width / 2)
            Dim StrDRight As Integer = e.PageBounds.Width - (e.Graphics.MeasureString(ShowStrDownRight, FooterFont).Width + RightTextPaddingValue)


            e.Graphics.DrawString(ShowStrDown, FooterFont, FooterBrush, LeftTextPaddingValue, YIsr)
            e.Graphics.DrawString(ShowStrDownCenter, FooterFont, FooterBrush, StrDCenter, YIsr)
            e.Graphics.DrawString(ShowStrDownRight, FooterFont, FooterBrush, StrDRight, YIsr)


            Dim nPrint As New PrintableTextBox

            ' This runs after the header and footer, so anything it draws lands on top of them.
            nPrint.Print(Me, e)


            CounterPage = CounterPage + 1

            ' The fonts are created for each page and disposed here; Brushes.Black is a shared
            ' system brush and is not disposed.
            frmF.Dispose()
            frmFHead.Dispose()
            PageDateFont.Dispose()
            DateFont.Dispose()
            PageNumberFont.Dispose()
            FooterFont.Dispose()

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets the collection of additional IPrintable objects.
        ''' </summary>

        Dim m_additionalPrintableElements As Hashtable

        ''' <summary>
        ''' Returns the live table, so callers add and remove entries directly.
        ''' </summary>
        Public ReadOnly Property PrintableElements() As Hashtable
            Get
                Return m_additionalPrintableElements
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the page settings used to print.
        ''' </summary>

        Dim m_documentPageSettings As PageSettings

        ''' <summary>
        ''' Replacing this object changes what OnQueryPageSettings hands out to later pages.
        ''' </summary>
        Public Property PageSettings() As PageSettings
            Get
                Return m_documentPageSettings
            End Get

            Set(ByVal Value As PageSettings)
                m_documentPageSettings = Value
            End Set
        End Property

#End Region


        ''' <summary>
        ''' Reads or resets the count kept by OnPrintPage; nothing in this class resets it between
        ''' print jobs.
        ''' </summary>
        Public Property PageCounter As Integer
            Get
                Return CounterPage
            End Get
            Set(value As Integer)
                CounterPage = value
            End Set
        End Property

    End Class

End Namespace
