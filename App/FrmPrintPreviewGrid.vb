' A form that previews and prints a Janus GridEX grid through a custom grid print document, and
' keeps page orientation and margins between sessions. On load it reads the connection string and
' enables the page-option toolbar only for users with design access. It loads the company print
' items into a reusable shape dialog and the print document, restores saved page settings,
' prepares the document and fits the zoom to the page width. Toolbar buttons are dispatched by
' their Tag, and page setup or page-option changes redraw the preview. Zoom follows either a
' percentage or a named layout in the combo box, and closing the form writes the page settings
' back to XML.
Imports GridEx.Grid.Samples
Imports System.Drawing.Printing
Imports WinPrintShape
Imports RequireClass.SaveItem
Imports DialogDescription.Show
Imports System.Text.RegularExpressions
Imports RequireClass
Public Class FrmPrintPreviewGrid
    ''' <summary>
    ''' فعال کردن یا غیر فعال کردن  برچسب کاربر
    ''' </summary>
    Public Property StaticTextIsEnable() As Boolean
        Get
            Return mStaticTextIsEnable
        End Get
        Set(ByVal Value As Boolean)
            mStaticTextIsEnable = Value
        End Set
    End Property
    ''' <summary>
    ''' Read only once, when Load passes it to the print document constructor, so it must be set
    ''' before the form is shown.
    ''' </summary>
    Private mStaticTextIsEnable As Boolean
    ''' <summary>
    ''' Also passed to the print document constructor in Load, so it must be assigned before
    ''' showing; it is Nothing unless a caller sets it.
    ''' </summary>
    Protected mGetSetStrReportHeaderPropertice As SaveItem.PublicReportHeaderProperticeSaveItem = Nothing
    Public Property GetSetStrReportHeaderPropertice() As SaveItem.PublicReportHeaderProperticeSaveItem
        Get
            Return Me.mGetSetStrReportHeaderPropertice
        End Get
        Set(ByVal Value As SaveItem.PublicReportHeaderProperticeSaveItem)
            mGetSetStrReportHeaderPropertice = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored trimmed and combined with the menu name in the design-access check that enables the
    ''' page-option toolbar.
    ''' </summary>
    Private UserName As String = ""
    Public Property GetSetMenuName() As String
        Get
            Return MenuName
        End Get
        Set(ByVal Value As String)
            MenuName = Trim(Value)
        End Set
    End Property

    Private MenuName As String = ""

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    ''' <summary>
    ''' Handed to the print document as its GridEX in Load; it is typed Object, so a wrong value
    ''' only fails at that assignment.
    ''' </summary>
    Public WinGrideEx As Object
    Public ConnStr As String

    ''' <summary>
    ''' Its Name keys the saved settings file, so pointing it at another form changes which settings
    ''' file is read and written.
    ''' </summary>
    Public ParentPrintForm As Form = Me
    ''' <summary>
    ''' Created in Load; handlers that run before a successful Load find it Nothing, and their Try
    ''' blocks catch the resulting exception.
    ''' </summary>
    Public m_gridPrintDocument As MyGridPrintDocument_Grid
    ''' <summary>
    ''' A single shape dialog is reused for every page-option request, so its state carries over
    ''' between openings.
    ''' </summary>
    Private frmPrintShapeStatic As FrmPrintShape

#Region "Form Event"

    ''' <summary>
    ''' Settings are written in this folder to a file named "_" plus the form name, with no
    ''' extension.
    ''' </summary>
    Public PathSettingSave As String = Application.StartupPath & "\Format\"

    ''' <summary>
    ''' Every failure is swallowed so that a missing document or a write error never blocks closing.
    ''' </summary>
    Private Sub FrmPrintPreviewGrid_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSetting(m_gridPrintDocument.DefaultPageSettings)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes a one-row PrinterSetting table and returns False on any error, for example when the
    ''' Format folder does not exist.
    ''' </summary>
    Private Function SaveSetting(ByVal PageSetting As PageSettings) As Boolean
        Try
            Dim ds As DataSet = New DataSet
            Dim Dtb As DataTable = New DataTable
            Dtb.TableName = "PrinterSetting"
            Dtb.Columns.Add("Landscape", GetType(Boolean))
            Dtb.Columns.Add("Margin_L", GetType(Long))
            Dtb.Columns.Add("Margin_R", GetType(Long))
            Dtb.Columns.Add("Margin_T", GetType(Long))
            Dtb.Columns.Add("Margin_B", GetType(Long))
            ds.Tables.Add(Dtb)

            Dim drRow As DataRow
            drRow = Dtb.NewRow
            drRow("Landscape") = PageSetting.Landscape
            drRow("Margin_L") = PageSetting.Margins.Left
            drRow("Margin_R") = PageSetting.Margins.Right
            drRow("Margin_T") = PageSetting.Margins.Top
            drRow("Margin_B") = PageSetting.Margins.Bottom
            Dtb.Rows.Add(drRow)
            ds.WriteXml(PathSettingSave & "_" & ParentPrintForm.Name)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Changes the passed PageSettings in place from the first saved row. A missing file, table or
    ''' row raises an exception, returns False and leaves the settings as they were.
    ''' </summary>
    Private Function LoadSetting(ByVal PageSetting As PageSettings) As Boolean
        Try
            Dim ds As DataSet = New DataSet
            ds.ReadXml(PathSettingSave & "_" & ParentPrintForm.Name)
            Dim Dtb As DataTable = ds.Tables("PrinterSetting")
            Dim drRow As DataRow = Dtb.Rows(0)
            PageSetting.Landscape = CBool(drRow("Landscape"))
            PageSetting.Margins.Left = CInt(drRow("Margin_L"))
            PageSetting.Margins.Right = CInt(drRow("Margin_R"))
            PageSetting.Margins.Top = CInt(drRow("Margin_T"))
            PageSetting.Margins.Bottom = CInt(drRow("Margin_B"))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub FrmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value

            tblPageOption.Enabled = CssOperation.CheckAccessToDesign(MenuName, UserName)

            frmPrintShapeStatic = New FrmPrintShape
            frmPrintShapeStatic.GetSetOnlyShowPage = True
            ' The loaded company items are shared by the shape dialog and the print document, so
            ' both start from the same data.
            Dim ManageData As RequireClass.CompanyManagement.ManageData = New RequireClass.CompanyManagement.ManageData(CStr(DesignClass.GetSetIdCoPro), ConnStr)
            frmPrintShapeStatic.GetSetSVData = ManageData.LoadSaveItem(ManageData.FillDSMain)
            m_gridPrintDocument = New MyGridPrintDocument_Grid(GetSetStrReportHeaderPropertice, StaticTextIsEnable)
            m_gridPrintDocument.MyGetSetSV = frmPrintShapeStatic.GetSetSVData
            ' The default top margin of 120 is set before LoadSetting, so a saved file overrides
            ' it and the value only applies when no file exists.
            m_gridPrintDocument.PageSettings.Margins.Top = 120
            m_gridPrintDocument.GridEX = WinGrideEx
            m_gridPrintDocument.TranslateSystemColors = False
            m_gridPrintDocument.FitColumns = Janus.Windows.GridEX.FitColumnsMode.NoFit
            Me.printPreviewControl1.Document = m_gridPrintDocument
            ' LoadSetting edits DefaultPageSettings, so the document must get these settings
            ' before the load runs.
            Me.m_gridPrintDocument.DefaultPageSettings = m_gridPrintDocument.PageSettings
            LoadSetting(Me.m_gridPrintDocument.DefaultPageSettings)
            Me.pageSetupDialog1.Document = m_gridPrintDocument
            Me.printDialog1.Document = m_gridPrintDocument
            printPreviewControl1.Document = m_gridPrintDocument
            ' The document is prepared first so that TotalPages is valid when the page spinner
            ' range is set.
            m_gridPrintDocument.PrepareDocument()
            printPreviewControl1.InvalidatePreview()
            Me.numericUpDown1.Maximum = m_gridPrintDocument.TotalPages
            Me.numericUpDown1.Minimum = 1
            Me.printPreviewControl1.Columns = 1
            Me.printPreviewControl1.Rows = 1
            ' Fits the page width: a control 800 wide and page bounds 850 wide give a zoom of
            ' about 0.94; a zero width is skipped to avoid dividing by zero.
            If m_gridPrintDocument.DefaultPageSettings.Bounds.Width > 0 Then
                Me.printPreviewControl1.Zoom = printPreviewControl1.Width / m_gridPrintDocument.DefaultPageSettings.Bounds.Width
            End If
        Catch ex As Exception
            InfoMsgBox(ex.Message)
        End Try
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region "Toolbar click event handler"
    ''' <summary>
    ''' ZoomIn multiplies by 1.2 and ZoomOut by 0.8, so 1.0 goes to 1.2 then 1.44, or down to 0.8.
    ''' </summary>
    Const ZOOM_STEP As Double = 0.2
    ''' <summary>
    ''' Lower limit that RefreshZoom clamps to, so zooming out repeatedly cannot reach zero.
    ''' </summary>
    Const MINIMUM_ZOOM_FACTOR As Double = 0.02
    Private Sub toolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick
        Try

            ' Unknown or empty tags match no case and do nothing.
            Dim ButtonTage As String = CType(e.Button.Tag, String)
            Select Case ButtonTage
                Case "Print"
                    Print()
                Case "Cancel"
                    Close()
                Case "ZoomIn"
                    ZoomIn()
                Case "ZoomOut"
                    ZoomOut()
                Case "PageSetup"
                    PageSetup()
                Case "PageOption"
                    ShowPageOption()
            End Select
        Catch ex As Exception
            InfoMsgBox(ex.Message)
        End Try
    End Sub

    Private Sub numericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numericUpDown1.ValueChanged
        Try
            ' The one-based spinner value becomes a zero-based StartPage capped at the last page:
            ' a value of 5 with Page 3 gives StartPage 2, and 0 or less gives 0.
            If Me.numericUpDown1.Value > 0 Then
                If numericUpDown1.Value <= CType(m_gridPrintDocument.Page, Decimal) Then
                    Me.printPreviewControl1.StartPage = CInt(Me.numericUpDown1.Value - 1)
                Else
                    Me.printPreviewControl1.StartPage = Me.m_gridPrintDocument.Page - 1
                End If
            Else
                Me.printPreviewControl1.StartPage = 0
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Print()
        Try
            printDialog1.Document = m_gridPrintDocument
            ' Offers the whole range from page 1 to the document's Page count in the printer
            ' dialog.
            printDialog1.PrinterSettings = m_gridPrintDocument.PrinterSettings
            printDialog1.PrinterSettings.FromPage = 1
            printDialog1.PrinterSettings.ToPage = m_gridPrintDocument.Page
            If Me.printDialog1.ShowDialog = DialogResult.OK Then
                Me.printPreviewControl1.Document.Print()
            End If
        Catch ex As Exception
            InfoMsgBox(ex.Message)
        End Try
    End Sub
    Private Sub ShowPageOption()
        frmPrintShapeStatic.GetSetOnlyShowPage = True
        frmPrintShapeStatic.GetSetSVData = m_gridPrintDocument.MyGetSetSV
        frmPrintShapeStatic.ShowDialog()
        ' A non-Nothing Tag means the dialog returned edited items. PageCounter is reset before
        ' the preview is redrawn so that page numbering restarts.
        If frmPrintShapeStatic.Tag IsNot Nothing Then
            m_gridPrintDocument.MyGetSetSV = CType(frmPrintShapeStatic.Tag, RequireClass.SaveItem.PublicSaveCoPro)
            m_gridPrintDocument.PageCounter = 0
            printPreviewControl1.InvalidatePreview()
        End If
    End Sub

    Private Sub PageSetup()
        ' On OK the document is prepared again and the spinner maximum is recomputed, because new
        ' margins or orientation change the page count.
        Me.pageSetupDialog1.PageSettings = Me.m_gridPrintDocument.DefaultPageSettings
        If Me.pageSetupDialog1.ShowDialog = DialogResult.OK Then
            Me.m_gridPrintDocument.DefaultPageSettings = Me.pageSetupDialog1.PageSettings
            m_gridPrintDocument.PrepareDocument()
            printPreviewControl1.InvalidatePreview()
            Me.numericUpDown1.Maximum = m_gridPrintDocument.TotalPages
            Me.numericUpDown1.Minimum = 1
        End If
    End Sub

#End Region

#Region "Zoom control"


    Private Sub comboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.SelectedIndexChanged
        Try
            RefreshZoom()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub comboBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.Validated
        Try
            RefreshZoom()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ZoomIn()
        ' The zoom is rounded to four decimals, and the combo box shows whole percent, for example
        ' 1.44 shows as "144%".
        RefreshZoom(System.Math.Round(Me.printPreviewControl1.Zoom * (1 + ZOOM_STEP), 4))
        Me.comboBox1.Text = (CLng(Me.printPreviewControl1.Zoom * 100)).ToString & "%"
    End Sub

    Private Sub ZoomOut()
        RefreshZoom(System.Math.Round(Me.printPreviewControl1.Zoom * (1 - ZOOM_STEP), 4))
        Me.comboBox1.Text = (CLng(Me.printPreviewControl1.Zoom * 100)).ToString & "%"
    End Sub
    Private Sub RefreshZoom()
        ' Keeps only digits and dots, so "150%" becomes 1.5 and "1%" is clamped to 0.02. Text with
        ' no digits goes to the named layouts, and unparsable text such as "1.2.3" throws to the
        ' caller's Try.
        Dim strZoom As String = Regex.Replace(Me.comboBox1.Text, "[^1234567890.]", String.Empty)
        If strZoom <> String.Empty Then
            Dim d As Double = (Double.Parse(strZoom) / 100)
            If d > MINIMUM_ZOOM_FACTOR Then
                Me.printPreviewControl1.Zoom = d
            Else
                Me.printPreviewControl1.Zoom = MINIMUM_ZOOM_FACTOR
            End If
        Else
            ' These named entries set the page grid and compute a fitting zoom instead of a
            ' percentage.
            Select Case Me.comboBox1.Text
                Case "تمام صفحه"
                    printPreviewControl1.Columns = 1
                    printPreviewControl1.Rows = 1
                    If Me.m_gridPrintDocument.DefaultPageSettings.Bounds.Width > 0 Then
                        Me.printPreviewControl1.Zoom = printPreviewControl1.Width / Me.m_gridPrintDocument.DefaultPageSettings.Bounds.Width
                    End If
                ' Fits the whole page by taking the smaller of the width and height ratios.
                Case "كل صفحه"
                    printPreviewControl1.Columns = 1
                    printPreviewControl1.Rows = 1
                    Me.printPreviewControl1.Zoom = System.Math.Min(printPreviewControl1.Width / Me.m_gridPrintDocument.DefaultPageSettings.Bounds.Width, printPreviewControl1.Height / Me.m_gridPrintDocument.DefaultPageSettings.Bounds.Height)
                ' Two pages side by side use half of the single-page fit.
                Case "دو صفحه"
                    printPreviewControl1.Columns = 2
                    printPreviewControl1.Rows = 1
                    Me.printPreviewControl1.Zoom = System.Math.Min(printPreviewControl1.Width / Me.m_gridPrintDocument.DefaultPageSettings.Bounds.Width, printPreviewControl1.Height / Me.m_gridPrintDocument.DefaultPageSettings.Bounds.Height) * 0.5
                ' The 2 by 2 grid uses the same half-size zoom as the two-page layout.
                Case "چهار صفحه"
                    printPreviewControl1.Columns = 2
                    printPreviewControl1.Rows = 2
                    Me.printPreviewControl1.Zoom = System.Math.Min(printPreviewControl1.Width / Me.m_gridPrintDocument.DefaultPageSettings.Bounds.Width, printPreviewControl1.Height / Me.m_gridPrintDocument.DefaultPageSettings.Bounds.Height) * 0.5
                ' Any other text leaves the layout and zoom unchanged.
                Case Else
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Values of zero or less are ignored, and values at or below 0.02 are clamped to 0.02.
    ''' </summary>
    Private Sub RefreshZoom(ByVal zoomFactor As Double)
        If zoomFactor > 0 Then
            If zoomFactor > MINIMUM_ZOOM_FACTOR Then
                Me.printPreviewControl1.Zoom = zoomFactor
            Else
                Me.printPreviewControl1.Zoom = MINIMUM_ZOOM_FACTOR
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reapplies the combo box zoom so that fit layouts follow the window size. Errors are
    ''' swallowed because a resize can come before Load creates the document, and the base resize
    ''' always runs.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        Try
            RefreshZoom()
        Catch ex As Exception

        End Try
        MyBase.OnResize(e)
    End Sub

#End Region

End Class
