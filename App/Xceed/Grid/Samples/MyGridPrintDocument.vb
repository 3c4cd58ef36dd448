' Prints an Xceed grid in landscape and adds a report header, date and page labels and a
' three-part footer to each page, followed by any extra printable elements. The constructor clones
' the default page settings, switches the copy to landscape and blocks on a modal FrmStrHeader
' dialog whose Tag fills ShowStr. OnQueryPageSettings supplies that copy for every page.
' OnPrintPage lets the base class draw the grid, then reads the company name, footer texts and
' switches from MyGetSetSV, which must be assigned first. Entries in PrintableElements are printed
' last on pages that aren't cancelled, and CounterPage counts the printed pages.
Imports System
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Printing

Imports RequireClass
Imports System.ComponentModel

Namespace Xceed.Grid.Samples


    Public Class MyGridPrintDocument
        Inherits Xceed.Grid.GridPrintDocument

#Region " Constructors "


        ''' <summary>
        ''' Must be assigned before printing, because OnPrintPage reads CName and the footer texts
        ''' from it on every page.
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
        ''' Header texts taken from the dialog's Tag; OnPrintPage reads txtDynamic and TxtStatic
        ''' from it, so it must not be Nothing when printing.
        ''' </summary>
        Dim ShowStr As RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem
        ''' <summary>
        ''' Incremented at the end of each OnPrintPage call and exposed through PageCounter.
        ''' </summary>
        Dim CounterPage As Integer
        Dim ShowStrUpPage As String = "بسمه تعالي"
        ''' <summary>
        ''' Replaced with MyGetSetSV.CName on every page before it is measured or drawn.
        ''' </summary>
        Dim ShowStrSubUpPage As String = "شرکت نمونه"
        Dim frm As New WinPrintShape.FrmPrintShape

        Dim sv As RequireClass.SaveItem.PublicSaveCoPro
        Dim mGetSetStrReportHeaderPropertice As RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem = Nothing

        ''' <summary>
        ''' Initializes a new instance of the MyGridPrintDocument.
        ''' </summary>
        Public Sub New(ByVal grid As GridControl, ByVal GTPropertice As RequireClass.SaveItem.PublicReportHeaderProperticeSaveItem)
            ' The grid is passed to the Xceed base document, which draws the rows during
            ' OnPrintPage.
            MyBase.New(grid)

            mGetSetStrReportHeaderPropertice = GTPropertice
            ' A copy of the defaults, so switching to landscape leaves DefaultPageSettings
            ' unchanged.
            m_documentPageSettings = DirectCast(Me.DefaultPageSettings.Clone(), PageSettings)
            ' Any exception raised while setting Landscape is swallowed, which leaves the copy's
            ' orientation as cloned.
            Try
                m_documentPageSettings.Landscape = True
            Catch ex As Exception
            End Try

            ' Callers fill this through PrintableElements, and OnPrintPage prints every entry
            ' after the header and footer.
            m_additionalPrintableElements = New Hashtable()

            ' The dialog is modal, so the constructor waits until the user closes it; this local
            ' frm hides the class field of the same name.
            Dim frm As New FrmStrHeader

            frm.GetSetStrReportHeaderPropertice = GetSetStrReportHeaderPropertice
            frm.ShowDialog()
            ' Tag must hold a header save item or Nothing for this late-bound assignment to
            ' succeed.
            ShowStr = frm.Tag
            frm.Dispose()

        End Sub

#End Region

#Region " PrintDocument "

        ''' <summary>
        ''' Overriden OnQueryPageSettings.
        ''' </summary>
        Protected Overrides Sub OnQueryPageSettings(ByVal e As QueryPageSettingsEventArgs)
            ' Every page is given the same settings object, including its landscape orientation.
            e.PageSettings = m_documentPageSettings

            MyBase.OnQueryPageSettings(e)
        End Sub

        ''' <summary>
        ''' Overriden OnPrintPage.
        ''' </summary>
        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)

            ' The base class draws the grid before the header and footer are painted over it.
            MyBase.OnPrintPage(e)

            Dim MyGetSetSV As RequireClass.SaveItem.PublicSaveCoPro = Me.MyGetSetSV()
            ShowStrSubUpPage = MyGetSetSV.CName

            Dim ShowStrDown As String = MyGetSetSV.RDownLeft
            Dim ShowStrDownCenter As String = MyGetSetSV.RDownCenter
            Dim ShowStrDownRight As String = MyGetSetSV.RDownRight


            '-------------------------------------------------------

            Dim frmF As New Font("Zar", 3, FontStyle.Bold, GraphicsUnit.Millimeter)
            Dim frmFHead As New Font("Zar", 4, FontStyle.Bold, GraphicsUnit.Millimeter)
            Dim PageDateFont As New Font("Zar", 5, FontStyle.Regular, GraphicsUnit.Millimeter)
            Dim DateFont As New Font("NPW Zar Bold", 3, FontStyle.Regular, GraphicsUnit.Millimeter)
            Dim PageNumberFont As New Font("NPW ZAR BOLD", 5, FontStyle.Bold, GraphicsUnit.Millimeter)


            Dim FooterFont As New Font("Zar", 4, FontStyle.Bold, GraphicsUnit.Millimeter)
            Dim FooterBrush As Brush = Brushes.Black

            Dim LeftTextPaddingValue As Integer = 20
            Dim RightTextPaddingValue As Integer = 40

            Dim PieceReportDesc As Integer = 2

            Dim YIsr As Integer = e.PageBounds.Height - 80
            ' With StrDef1 = 15 and StrDef = 5, the fixed top text is at y = 15 and the company
            ' name at Y1 + 10.
            Dim StrDef1 As Integer = 15
            Dim StrDef As Integer = 5

            Dim X1 As Integer = e.PageBounds.Width / 2
            Dim M1 As Integer = (e.Graphics.MeasureString(ShowStrUpPage, frmFHead).Width) / 2
            ' Y1 and Y measure the company name in PageDateFont (5 mm), so each header row below
            ' the top text is one line of that font.
            Dim Y1 As Integer = e.Graphics.MeasureString(ShowStrSubUpPage, PageDateFont).Height

            ' The fixed top text is centred by subtracting half its width from the page centre.
            e.Graphics.DrawString(ShowStrUpPage, frmFHead, FooterBrush, X1 - M1, StrDef1)

            Dim X As Integer = e.PageBounds.Width / 2
            Dim M As Integer = (e.Graphics.MeasureString(ShowStrSubUpPage, PageDateFont).Width) / 2
            Dim Y As Integer = e.Graphics.MeasureString(ShowStrSubUpPage, PageDateFont).Height

            e.Graphics.DrawString(ShowStrSubUpPage, PageDateFont, FooterBrush, X - M, Y1 + StrDef1 - StrDef)
            ' CurrentPageNumber comes from the base document; the number starts at 20 plus its own
            ' width, for example x = 45 for a number 25 units wide.
            e.Graphics.DrawString(CurrentPageNumber.ToString, PageNumberFont, FooterBrush, 20 + e.Graphics.MeasureString(CurrentPageNumber.ToString, PageNumberFont).Width, Y1 + StrDef1 - StrDef)

            Dim XX1 As Integer = e.PageBounds.Width / 2
            Dim Y1Line As Integer = 25

            Dim Y2 As Integer

            ' Dynamic text takes the row below the company name, and any static text goes one text
            ' height lower; Y2 records where a rule would fall.
            If Trim(ShowStr.txtDynamic) <> "" Then

                Dim MT As Integer = (e.Graphics.MeasureString(ShowStr.txtDynamic, frmF).Width) / 2
                Dim YT As Integer = e.Graphics.MeasureString(ShowStr.txtDynamic, frmF).Height
                e.Graphics.DrawString(ShowStr.txtDynamic, frmF, FooterBrush, XX1 - MT, Y1 + Y + StrDef1 - StrDef)

                ' This check does not trim, so static text made only of spaces still counts as
                ' present.
                If ShowStr.TxtStatic <> "" Then

                    Dim MTSub As Integer = (e.Graphics.MeasureString(ShowStr.TxtStatic, frmF).Width) / 2
                    Dim YTSub As Integer = e.Graphics.MeasureString(ShowStr.TxtStatic, frmF).Height
                    e.Graphics.DrawString(ShowStr.TxtStatic, frmF, FooterBrush, XX1 - MTSub, Y1 + Y + YT + StrDef1 - StrDef)

                    Y2 = (Y1 + Y + YT + Y1Line)

                Else

                    Y2 = (Y1 + Y + Y1Line)

                End If

            Else


                ' Without dynamic text, the static text moves up into the dynamic row.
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

            End If


            Dim ClassTime As New ClassDateTime

            ' ToShortDateString follows the current culture, so the string handed to
            ' GetshamsiHistory varies with the machine's date format.
            Dim DateToShow As String = ClassTime.GetshamsiHistory(DateTime.Now.ToShortDateString)
            Dim StrDate2 As Integer = e.Graphics.MeasureString(DateToShow, DateFont).Width

            If MyGetSetSV.IsDate Then
                e.Graphics.DrawString(DateToShow, DateFont, FooterBrush, LeftTextPaddingValue, Y1 + Y + StrDef1 - StrDef)
                ' The label follows the date at x = 20 + date width + 2, on the same row.
                e.Graphics.DrawString(":تاريخ گزارشگيري", frmF, FooterBrush, LeftTextPaddingValue + StrDate2 + PieceReportDesc, Y1 + Y + StrDef1 - StrDef)

                Dim r As New Rectangle(10, 20, 160, 60)
            End If

            If MyGetSetSV.IsPCount Then
                ' The page label uses the date label's x position, measured even when IsDate is
                ' false, on the company-name row.
                e.Graphics.DrawString(":صفحه شماره", PageDateFont, FooterBrush, LeftTextPaddingValue + StrDate2 + PieceReportDesc, StrDef1 + Y1 - StrDef)
            End If


            Dim StrDownLeft As Integer = e.Graphics.MeasureString(ShowStrDown, FooterFont).Width
            ' The centre footer is centred on half the page width; the right footer ends 40 units
            ' before the edge, so width 850 and text 200 give x = 610.
            Dim StrDCenter As Integer = e.PageBounds.Width / 2 - (e.Graphics.MeasureString(ShowStrDownCenter, FooterFont).Width / 2)
            Dim StrDRight As Integer = e.PageBounds.Width - (e.Graphics.MeasureString(ShowStrDownRight, FooterFont).Width + RightTextPaddingValue)


            e.Graphics.DrawString(ShowStrDown, FooterFont, FooterBrush, LeftTextPaddingValue, YIsr)
            e.Graphics.DrawString(ShowStrDownCenter, FooterFont, FooterBrush, StrDCenter, YIsr)
            e.Graphics.DrawString(ShowStrDownRight, FooterFont, FooterBrush, StrDRight, YIsr)

            ' The fonts are released before the extra elements print, because those elements draw
            ' with their own resources.
            frmF.Dispose()
            frmFHead.Dispose()
            PageDateFont.Dispose()
            DateFont.Dispose()
            PageNumberFont.Dispose()
            FooterFont.Dispose()

            ' Extra elements print only when the page isn't cancelled, and Hashtable enumeration
            ' order isn't defined, so overlapping elements may stack in any order.
            If Not e.Cancel Then
                Dim additionalElement As DictionaryEntry
                For Each additionalElement In m_additionalPrintableElements
                    ' Each value must implement IPrintable; any other value makes DirectCast throw
                    ' and aborts the page.
                    Dim printable As IPrintable = DirectCast(additionalElement.Value, IPrintable)
                    printable.Print(Me, e)
                Next additionalElement
            End If

            ' The count is kept whether or not the page was cancelled.
            CounterPage = CounterPage + 1


        End Sub




#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets the collection of additional IPrintable objects.
        ''' </summary>

        Dim m_additionalPrintableElements As Hashtable

        ''' <summary>
        ''' Returns the live table, so changes made by callers apply to the next printed page.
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
        ''' Replacing this object changes what OnQueryPageSettings returns for pages queried
        ''' afterwards.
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
        ''' Reads or resets the page count; nothing in this class resets it between print jobs.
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
