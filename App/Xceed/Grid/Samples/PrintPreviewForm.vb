' Shows a grid print document in a preview window and lets the user print it, zoom, change page
' setup, pick a page, edit a header and footer, and edit saved page options. The constructor
' attaches the document to the preview control and registers the header and footer. Load then
' reads the saved options into the document and into a shared FrmPrintShape instance that
' ShowPageOption reuses. Every change that alters layout resets the document's PageCounter and
' invalidates the preview, and a timer copies that counter into the page selector's maximum.
Imports WinPrintShape
Imports System.Text.RegularExpressions
Imports RequireClass
Imports RequireClass.SaveItem

Namespace Xceed.Grid.Samples
	Partial Public Class PrintPreviewForm
		Inherits System.Windows.Forms.Form
		Private frmPrintShapeStatic As WinPrintShape.FrmPrintShape
		Private UserName As String = ""
		Private MenuName As String = ""
		Private m_headerFooterEditor As HeaderFooterEditor
		Private m_gridPrintDocument As MyGridPrintDocument
		Private Const ZOOM_STEP As Double = 0.2
		Private Const MINIMUM_ZOOM_FACTOR As Double = 0.02
		Private ConnStr As String = ""
		Public Property GetSetStrReportHeaderPropertice() As PublicReportHeaderProperticeSaveItem
			Get
				Return m_StrReportHeaderPropertice
			End Get
			Set(ByVal value As PublicReportHeaderProperticeSaveItem)
				m_StrReportHeaderPropertice = value
			End Set
		End Property
		''' <summary>
		''' Backing field for GetSetStrReportHeaderPropertice; Load hands its value to the print
		''' document, so it must be set before the form loads.
		''' </summary>
		Private m_StrReportHeaderPropertice As PublicReportHeaderProperticeSaveItem = Nothing
		Public Sub New(ByVal gridPrintDocument As MyGridPrintDocument)
			m_gridPrintDocument = gridPrintDocument
			'
			' Required for Windows Form Designer support
			'
			InitializeComponent()

			Me.printPreviewControl1.Document = gridPrintDocument
			m_headerFooterEditor = New HeaderFooterEditor()
			' Registering here puts the editor's header and footer text boxes into the document
			' before the first preview is drawn.
			RegisterHeaderFooter()
		End Sub

		Public Property GetSetMenuName() As String
			Get
				Return Me.MenuName
			End Get
			Set(ByVal Value As String)
				' Trimmed because MenuName and UserName are passed to the design-access check in
				' Load.
				MenuName = Trim(Value)
			End Set
		End Property
		Public Property GetSetUserName() As String
			Get
				Return Me.UserName
			End Get
			Set(ByVal Value As String)
				UserName = Trim(Value)
			End Set
		End Property

		Private Sub Print()
			Try
				printDialog1.Document = m_gridPrintDocument
				' The dialog is given the document's own PrinterSettings object, so a printer
				' chosen in the dialog is the one Print uses.
				printDialog1.PrinterSettings = m_gridPrintDocument.PrinterSettings
				If printDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
					Me.printPreviewControl1.Document.Print()
				End If
			Catch ex As Exception
				DialogDescription.Show.InfoMsgBox(ex.Message)
			End Try
		End Sub

		Private Sub ShowPageOption()
			' frmPrintShapeStatic is created in Load, so this only works after the form has
			' loaded.
			frmPrintShapeStatic.GetSetOnlyShowPage = True
			frmPrintShapeStatic.GetSetSVData = m_gridPrintDocument.MyGetSetSV
			frmPrintShapeStatic.ShowDialog()
			' A non-Nothing Tag is read as a PublicSaveCoPro holding the edited options; otherwise
			' the options stay as they were.
			If frmPrintShapeStatic.Tag IsNot Nothing Then
				m_gridPrintDocument.MyGetSetSV = DirectCast(frmPrintShapeStatic.Tag, PublicSaveCoPro)
				' The counter goes back to 0 so the timer shows a maximum of 1 until the redrawn
				' document sets a new count.
				m_gridPrintDocument.PageCounter = 0
				Me.printPreviewControl1.InvalidatePreview()
			End If
		End Sub
		Private Sub PageSetup()
			Me.pageSetupDialog1.PageSettings = m_gridPrintDocument.PageSettings

			If Me.pageSetupDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				m_gridPrintDocument.PageSettings = Me.pageSetupDialog1.PageSettings
			End If
			' Reset and redraw run even when the dialog is cancelled.
			m_gridPrintDocument.PageCounter = 0
			Me.printPreviewControl1.InvalidatePreview()
		End Sub
		Private Sub ZoomIn()
			' Each step multiplies the zoom by 1.2 and rounds it to four places; for example, 1.0
			' becomes 1.2 and the combo box then shows "120%".
			RefreshZoom(Math.Round(Me.printPreviewControl1.Zoom * (1 + ZOOM_STEP), 4))
			Dim intZoom As Long = CLng(Math.Round(printPreviewControl1.Zoom * 100))
			Me.comboBox1.Text = intZoom.ToString & "%"
		End Sub
		Private Sub ZoomOut()
			' Each step multiplies by 0.8, so 1.0 becomes 0.8 and the combo box shows "80%".
			RefreshZoom(Math.Round(Me.printPreviewControl1.Zoom * (1 - ZOOM_STEP), 4))
			Dim intZoom As Long = CLng(Math.Round(printPreviewControl1.Zoom * 100))
			Me.comboBox1.Text = intZoom.ToString & "%"
		End Sub
		Private Sub RefreshZoom()
			' Only digits and dots are kept, so "150%" becomes "150", a zoom of 1.5; "1%" gives
			' 0.01, which is raised to the 0.02 minimum.
			Dim tmpstr As String = Regex.Replace(comboBox1.Text, "[^1234567890.]", String.Empty)
			If tmpstr <> String.Empty Then
				Dim s As Double
				If Not Double.TryParse(tmpstr, s) Then Exit Sub
				s = s / 100
				If (s > MINIMUM_ZOOM_FACTOR) Then
					Me.printPreviewControl1.Zoom = s
				Else
					Me.printPreviewControl1.Zoom = MINIMUM_ZOOM_FACTOR
				End If
			Else
				' Text with no digits is matched against the combo box's four named views: one
				' page fitted to width, one whole page, two pages side by side, or a two-by-two
				' grid.
				Select Case comboBox1.Text
					Case "تمام صفحه"
						Me.printPreviewControl1.Columns = 1
						Me.printPreviewControl1.Rows = 1
						If Me.m_gridPrintDocument.PageSettings.Bounds.Width > 0 Then
							' Fits the page width to the control width; the check on page width
							' avoids dividing by zero.
							Me.printPreviewControl1.Zoom = Me.printPreviewControl1.Width / Me.m_gridPrintDocument.PageSettings.Bounds.Width
						End If
					Case "كل صفحه"
						Me.printPreviewControl1.Columns = 1
						Me.printPreviewControl1.Rows = 1
						Me.printPreviewControl1.Zoom = System.Math.Min(Me.printPreviewControl1.Width / Me.m_gridPrintDocument.PageSettings.Bounds.Width, Me.printPreviewControl1.Height / Me.m_gridPrintDocument.PageSettings.Bounds.Height)
					Case "دو صفحه"
						Me.printPreviewControl1.Columns = 2
						Me.printPreviewControl1.Rows = 1
						' The zoom that fits one whole page is halved; for example, a control 850
						' wide showing a page 850 wide gives min(1.0, …) × 0.5 = 0.5.
						Me.printPreviewControl1.Zoom = System.Math.Min(Me.printPreviewControl1.Width / Me.m_gridPrintDocument.PageSettings.Bounds.Width, Me.printPreviewControl1.Height / Me.m_gridPrintDocument.PageSettings.Bounds.Height) * 0.5
					Case "چهار صفحه"
						Me.printPreviewControl1.Columns = 2
						Me.printPreviewControl1.Rows = 2
						Me.printPreviewControl1.Zoom = System.Math.Min(Me.printPreviewControl1.Width / Me.m_gridPrintDocument.PageSettings.Bounds.Width, Me.printPreviewControl1.Height / Me.m_gridPrintDocument.PageSettings.Bounds.Height) * 0.5
				End Select
			End If
		End Sub
		Private Sub RefreshZoom(ByVal zoomFactor As Double)
			' Zero or negative factors are ignored and the current zoom is kept.
			If zoomFactor > 0.0 Then
				If zoomFactor > MINIMUM_ZOOM_FACTOR Then
					Me.printPreviewControl1.Zoom = zoomFactor
				Else
					Me.printPreviewControl1.Zoom = MINIMUM_ZOOM_FACTOR
				End If
			End If
		End Sub
		Protected Overrides Sub OnResize(ByVal e As EventArgs)
			Try
				' A named view is fitted again to the new size; exceptions here are ignored so the
				' base resize still runs.
				RefreshZoom()
			Catch ex As Exception
			End Try
			MyBase.OnResize(e)
		End Sub


		Private Sub toolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick
			Try
				' Toolbar buttons are told apart by their string Tag, not by their index.
				Dim tag As String = CType(e.Button.Tag, String)
				Select Case tag
					Case "Print"
						Print()
					Case "Cancel"
						Me.Close()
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
				DialogDescription.Show.InfoMsgBox(ex.Message)
			End Try
		End Sub

		Private Sub comboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.SelectedIndexChanged
			RefreshZoom()
		End Sub

		Private Sub comboBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBox1.Validated
			RefreshZoom()
		End Sub

		Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
			Me.Close()
		End Sub

		Private Sub numericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numericUpDown1.ValueChanged
			Try
				If numericUpDown1.Value > 0 Then
					' The selector counts from 1 but StartPage counts from 0, so a value of 3
					' shows page index 2.
					printPreviewControl1.StartPage = Convert.ToInt32(numericUpDown1.Value - 1)
				Else
					printPreviewControl1.StartPage = 1
				End If
			Catch ex As Exception
			End Try
		End Sub


		Private Sub DeregisterHeaderFooter()
			m_gridPrintDocument.PrintableElements.Clear()
		End Sub
		Private Sub addTextBox(ByVal printableTextBox As PrintableTextBox)
			If printableTextBox IsNot Nothing Then
				' Each text box is keyed by its hash code in the document's PrintableElements.
				Me.m_gridPrintDocument.PrintableElements.Add(printableTextBox.GetHashCode(), printableTextBox)
			End If
		End Sub

		Private Sub RegisterHeaderFooter()
			' Clearing first means registering again replaces the header and footer rather than
			' adding them a second time.
			DeregisterHeaderFooter()
			addTextBox(m_headerFooterEditor.Header)
			addTextBox(m_headerFooterEditor.Footer)
			Me.printPreviewControl1.InvalidatePreview()
		End Sub
		Private Sub HeaderFooterDialog()
			' Any result other than Cancel applies the edited header and footer.
			If Not m_headerFooterEditor.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
				RegisterHeaderFooter()
			End If
		End Sub
		Private Sub button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button2.Click
			HeaderFooterDialog()
		End Sub
		Private Sub PrintPreviewForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			Me.ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value
			Me.tblPageOption.Enabled = CssOperation.CheckAccessToDesign(Me.MenuName, Me.UserName)
			frmPrintShapeStatic = New FrmPrintShape
			frmPrintShapeStatic.GetSetOnlyShowPage = True
			' The saved page options are loaded from the database with the connection string read
			' just above, then shared by the page-option dialog and the document.
			Dim tmpmanagedata As New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, Me.ConnStr)
			frmPrintShapeStatic.GetSetSVData = tmpmanagedata.LoadSaveItem(tmpmanagedata.FillDSMain())
			m_gridPrintDocument.MyGetSetSV = frmPrintShapeStatic.GetSetSVData
			m_gridPrintDocument.GetSetStrReportHeaderPropertice = Me.GetSetStrReportHeaderPropertice
			' PageSettings margins are in hundredths of an inch, so the top margin becomes 1.1
			' inches.
			Me.m_gridPrintDocument.PageSettings.Margins.Top = 110
		End Sub

		Private Sub PrintPreviewForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		End Sub

		Private Sub TimerPageCounter_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPageCounter.Tick
			' Keeps the page selector's maximum at 1 or more while the document has not counted
			' any pages yet.
			If m_gridPrintDocument.PageCounter > 0 Then
				Me.numericUpDown1.Maximum = Me.m_gridPrintDocument.PageCounter
			Else
				Me.numericUpDown1.Maximum = 1
			End If
		End Sub

	End Class
End Namespace
