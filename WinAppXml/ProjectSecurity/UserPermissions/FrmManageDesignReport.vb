Imports System.Drawing.Printing
Imports System.IO

Namespace ProjectSecurity.UserPermissions.Business
    ''' <summary>
    ''' Designs a printed report from a list form's rows: the titles (GozareshDesc1 / 2), which columns
    ''' print and in what order, a sum row for the numeric columns; prints or previews it. The design is
    ''' saved per user, form (ParentName) and FormModel in ReportDesigns.xml beside the settings file.
    ''' The rows come from GetSetLst (a ListView) or GetSetWinGridEx (a grid whose DataSource holds them).
    ''' </summary>
    Partial Public Class FrmManageDesignReport

        ''' <summary>The kind of list the report is made from; it keys the saved design.</summary>
        Public Enum Model
            ''' <summary>
            ''' These names reach the saved design only through FormModel.ToString() in DesignKey,
            ''' so renaming a member leaves designs saved under the old name unused.
            ''' </summary>
            ClassPublick
            DesignReport
            Dynamic
            EditList
            ForLvItemAndMakeAutomaticReport
            FormGrid
            FreeDesign
            FrmMainEntity
            FromList
            GetOnlyLIstView
            InputData
            List
            ListForm
            ListView
            ListviewModel
            Main
            ManageDesignReport
            ModelSearch
            Multi
            MyListView
            NoGroup_NextHeader
            NormalShow
            OneTable
            OnlyView
            PreviewList
            Report
            ReportWithOutDatail
            Search
            Type02
        End Enum

        ''' <summary>
        ''' The file sits in the folder of the settings file that ConfigConnection.SettingsFilePath
        ''' picks, and is shared by all users and forms.
        ''' </summary>
        Public Const DesignFileName As String = "ReportDesigns.xml"
        Private Const DesignSection As String = "ReportDesigns"

        ''' <summary>
        ''' The caller sets these fields before the form is shown; the Load handler copies them into
        ''' the controls once, and later changes to them are not seen.
        ''' </summary>
        Public GozareshDesc1 As String = ""
        Public GozareshDesc2 As String = ""
        Public CreateSumOfValue As Boolean = False
        Public FormModel As Model = Model.List
        Public ParentName As String = ""

        ''' <summary>
        ''' When both sources are set, ReadData uses mLst and ignores mWinGridEx.
        ''' </summary>
        Private mParentObject As Object
        Private mUserName As String = ""
        Private mLst As ListView
        Private mWinGridEx As Object

        ' The report's data: one header and one string per cell; the columns' print order is the
        ' order of ChkLstColumns' items, whose values are column indexes here.
        Private mHeaders As New List(Of String)
        ''' <summary>
        ''' Each row array has exactly one cell per entry of mHeaders, so a column index taken from
        ''' ChkLstColumns is valid in every row.
        ''' </summary>
        Private mRows As New List(Of String())
        ''' <summary>
        ''' mPrintColumns is filled by CreateDocument. mPrintRow and mPageNo carry the position from
        ''' one PrintPage call to the next, and BeginPrint resets them so that each preview or print
        ''' starts at the first row.
        ''' </summary>
        Private mPrintColumns As List(Of Integer)
        Private mPrintRow As Integer
        Private mPageNo As Integer

        Public Property GetSetParentObject() As Object
            Get
                Return mParentObject
            End Get
            Set(ByVal value As Object)
                mParentObject = value
            End Set
        End Property

        Public Property GetSetUserName() As String
            Get
                Return mUserName
            End Get
            Set(ByVal value As String)
                ' The name is trimmed because it becomes part of DesignKey; otherwise " u1" and
                ' "u1" would keep separate designs.
                mUserName = Trim(value)
            End Set
        End Property

        Public Property GetSetLst() As ListView
            Get
                Return mLst
            End Get
            Set(ByVal value As ListView)
                mLst = value
            End Set
        End Property

        Public Property GetSetWinGridEx() As Object
            Get
                Return mWinGridEx
            End Get
            Set(ByVal value As Object)
                mWinGridEx = value
            End Set
        End Property

        Public Sub New()
            InitializeComponent()
        End Sub

        Private ReadOnly Property DesignKey() As String
            Get
                ' With ParentName "" and a parent control named FrmList, user u1 and FormModel
                ' List, the key is "u1|FrmList|List". A "|Sum" or "|Title2" suffix keys the
                ' related settings.
                Dim Parent As String = ParentName
                If Parent = "" AndAlso TypeOf mParentObject Is Control Then Parent = CType(mParentObject, Control).Name
                Return mUserName & "|" & Parent & "|" & FormModel.ToString()
            End Get
        End Property

        Private Shared Function DesignFilePath() As String
            Return Path.Combine(Path.GetDirectoryName(ConfigConnection.SettingsFilePath()), DesignFileName)
        End Function

        Private Sub FrmManageDesignReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' ReadData must run before LoadDesign, because LoadDesign checks the saved column
            ' indexes against mHeaders.
            Try
                txtDesc1.Text = GozareshDesc1
                txtDesc2.Text = GozareshDesc2
                ChkSum.Checked = CreateSumOfValue
                ReadData()
                LoadDesign()
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات گزارش.")
            End Try
        End Sub

        ''' <summary>Copies the rows and headers of the list or grid the report is made from.</summary>
        Private Sub ReadData()
            ' Both lists are cleared so that a second call does not add a repeat of the columns.
            mHeaders.Clear()
            mRows.Clear()
            If mLst IsNot Nothing Then
                For Each Col As ColumnHeader In mLst.Columns
                    mHeaders.Add(Col.Text)
                Next
                For Each Itm As ListViewItem In mLst.Items
                    Dim Cells(mHeaders.Count - 1) As String
                    For i As Integer = 0 To mHeaders.Count - 1
                        ' A row with fewer subitems than columns is padded with "", which keeps
                        ' every row as long as mHeaders.
                        Cells(i) = If(i < Itm.SubItems.Count, Itm.SubItems(i).Text, "")
                    Next
                    mRows.Add(Cells)
                Next
                Exit Sub
            End If
            If mWinGridEx Is Nothing Then Exit Sub
            ' The grid (late bound: the report grid's type lives above this library) shows the rows of
            ' its DataSource (a DataTable, DataView or DataSet with DataMember) through its columns.
            Dim Table As DataTable = Nothing
            Dim Source As Object = Nothing
            Dim Member As String = ""
            Try
                ' Properties are read late-bound; if the object lacks them, Source becomes Nothing
                ' and the report has no columns or rows.
                Source = mWinGridEx.DataSource
                Member = CStr(If(mWinGridEx.DataMember, ""))
            Catch
                Source = Nothing
            End Try
            If TypeOf Source Is DataTable Then
                Table = CType(Source, DataTable)
            ElseIf TypeOf Source Is DataView Then
                ' ToTable copies only the rows the view currently shows, in its sort order.
                Table = CType(Source, DataView).ToTable()
            ElseIf TypeOf Source Is DataSet Then
                Dim Ds As DataSet = CType(Source, DataSet)
                ' A DataMember naming a table of the set selects that table; otherwise the first
                ' table is used, and an empty set gives no data.
                If Member <> "" AndAlso Ds.Tables.Contains(Member) Then
                    Table = Ds.Tables(Member)
                ElseIf Ds.Tables.Count > 0 Then
                    Table = Ds.Tables(0)
                End If
            End If
            If Table Is Nothing Then Exit Sub
            ' The grid's visible columns, with their captions; all the table's columns when it has none.
            Dim Fields As New List(Of String)
            Try
                For Each Col As Object In mWinGridEx.RootTable.Columns
                    ' The grid column's DataMember names the field, with its Key as the fallback.
                    ' Hidden columns and columns whose field is not in the table are left out.
                    Dim Field As String = CStr(If(Col.DataMember, ""))
                    If Field = "" Then Field = CStr(If(Col.Key, ""))
                    If CBool(Col.Visible) AndAlso Table.Columns.Contains(Field) Then
                        Fields.Add(Field)
                        mHeaders.Add(If(CStr(If(Col.Caption, "")) <> "", CStr(Col.Caption), Field))
                    End If
                Next
            Catch
                ' Any late-bound failure drops the grid's columns entirely, so the fallback below
                ' takes every column of the table.
                Fields.Clear()
                mHeaders.Clear()
            End Try
            If Fields.Count = 0 Then
                For Each Col As DataColumn In Table.Columns
                    Fields.Add(Col.ColumnName)
                    mHeaders.Add(If(Col.Caption <> "", Col.Caption, Col.ColumnName))
                Next
            End If
            For Each Row As DataRow In Table.Rows
                ' Rows marked deleted are skipped, because reading the current values of a deleted
                ' DataRow throws.
                If Row.RowState = DataRowState.Deleted Then Continue For
                Dim Cells(Fields.Count - 1) As String
                For i As Integer = 0 To Fields.Count - 1
                    ' DBNull prints as an empty cell; other values go through CStr, so numbers and
                    ' dates take the current culture's format.
                    Cells(i) = If(IsDBNull(Row(Fields(i))), "", CStr(Row(Fields(i))))
                Next
                mRows.Add(Cells)
            Next
        End Sub

        ''' <summary>
        ''' An entry of ChkLstColumns: ToString makes the list show the header, and Index points
        ''' into mHeaders and into each row array.
        ''' </summary>
        Private Class ColumnEntry
            Public Index As Integer
            Public Header As String
            Public Overrides Function ToString() As String
                Return Header
            End Function
        End Class

        ''' <summary>Lists the columns in the saved order and ticks the saved ones (all when none is saved).</summary>
        Private Sub LoadDesign()
            ChkLstColumns.Items.Clear()
            ' The saved value lists "index:tick" pairs in print order. With four headers,
            ' "2:1;0:0;1:1" gives the items 2 (ticked), 0, 1 (ticked), and then 3 unticked from
            ' the loop below.
            Dim Saved As String = New ClassXml(DesignFilePath()).GetValue(DesignSection, DesignKey, "")
            Dim Used As New HashSet(Of Integer)
            If Saved <> "" Then
                Dim Parts() As String = Saved.Split(";"c)
                For Each Part As String In Parts
                    Dim Bits() As String = Part.Split(":"c)
                    Dim Idx As Integer
                    ' Parts that are malformed, out of range (for example after the list lost
                    ' columns) or repeated are ignored, so each index enters the list at most
                    ' once.
                    If Bits.Length = 2 AndAlso Integer.TryParse(Bits(0), Idx) AndAlso Idx >= 0 AndAlso Idx < mHeaders.Count AndAlso Not Used.Contains(Idx) Then
                        Used.Add(Idx)
                        ChkLstColumns.Items.Add(New ColumnEntry With {.Index = Idx, .Header = mHeaders(Idx)}, Bits(1) = "1")
                    End If
                Next
                Dim SumText As String = New ClassXml(DesignFilePath()).GetValue(DesignSection, DesignKey & "|Sum", "")
                ' A saved sum setting overrides CreateSumOfValue; it is read only when a column
                ' design was saved.
                If SumText <> "" Then ChkSum.Checked = (SumText = "1")
                Dim TitleText As String = New ClassXml(DesignFilePath()).GetValue(DesignSection, DesignKey & "|Title2", Nothing)
                ' The default Nothing tells an absent title from a saved "". A saved title fills
                ' txtDesc2 only when the caller left GozareshDesc2 empty.
                If TitleText IsNot Nothing AndAlso txtDesc2.Text = "" Then txtDesc2.Text = TitleText
            End If
            For i As Integer = 0 To mHeaders.Count - 1
                If Not Used.Contains(i) Then
                    ' Columns not found in the saved design are appended in their natural order.
                    ' They are ticked only when no design was saved at all, and a column with an
                    ' empty header is never ticked.
                    ChkLstColumns.Items.Add(New ColumnEntry With {.Index = i, .Header = mHeaders(i)}, Saved = "" AndAlso mHeaders(i) <> "")
                End If
            Next
        End Sub

        Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
            Try
                ' The items' current order and tick states are written as "index:tick" pairs
                ' joined by ";", the format LoadDesign parses.
                Dim Parts As New List(Of String)
                For i As Integer = 0 To ChkLstColumns.Items.Count - 1
                    Dim Entry As ColumnEntry = CType(ChkLstColumns.Items(i), ColumnEntry)
                    Parts.Add(Entry.Index & ":" & If(ChkLstColumns.GetItemChecked(i), "1", "0"))
                Next
                Dim Xml As New ClassXml(DesignFilePath())
                Xml.SetValue(DesignSection, DesignKey, String.Join(";", Parts.ToArray()))
                Xml.SetValue(DesignSection, DesignKey & "|Sum", If(ChkSum.Checked, "1", "0"))
                Xml.SetValue(DesignSection, DesignKey & "|Title2", txtDesc2.Text)
                Xml.Save()
                DialogDescription.Show.InfoMsgBox("طرح گزارش ذخيره گرديد.")
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ذخيره طرح گزارش با شكست روبه رو گرديد.")
            End Try
        End Sub

        Private Sub MoveItem(ByVal Offset As Integer)
            Dim i As Integer = ChkLstColumns.SelectedIndex
            Dim j As Integer = i + Offset
            ' Nothing happens with no selection or when the item is already at the top or bottom.
            If i < 0 OrElse j < 0 OrElse j >= ChkLstColumns.Items.Count Then Exit Sub
            Dim Entry As Object = ChkLstColumns.Items(i)
            Dim Checked As Boolean = ChkLstColumns.GetItemChecked(i)
            ChkLstColumns.Items.RemoveAt(i)
            ChkLstColumns.Items.Insert(j, Entry)
            ' The item is removed and re-inserted to move it, so its tick state and the selection
            ' are restored by hand.
            ChkLstColumns.SetItemChecked(j, Checked)
            ChkLstColumns.SelectedIndex = j
        End Sub

        Private Sub BtnUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnUp.Click
            MoveItem(-1)
        End Sub

        Private Sub BtnDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDown.Click
            MoveItem(1)
        End Sub

        Private Function CreateDocument() As PrintDocument
            ' The print columns follow the order of ChkLstColumns, keeping only the ticked items.
            mPrintColumns = New List(Of Integer)
            For i As Integer = 0 To ChkLstColumns.Items.Count - 1
                If ChkLstColumns.GetItemChecked(i) Then mPrintColumns.Add(CType(ChkLstColumns.Items(i), ColumnEntry).Index)
            Next
            If mPrintColumns.Count = 0 Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا حداقل يك ستون را براي گزارش انتخاب كنيد.")
                Return Nothing
            End If
            Dim Doc As New PrintDocument
            Doc.DocumentName = txtDesc1.Text
            Doc.DefaultPageSettings.Landscape = ChkLandscape.Checked
            ' Preview and print each run the document from the start, so the row and page counters
            ' are reset on every BeginPrint rather than once.
            AddHandler Doc.BeginPrint, Sub(s As Object, ev As PrintEventArgs)
                                           mPrintRow = 0
                                           mPageNo = 0
                                       End Sub
            AddHandler Doc.PrintPage, AddressOf PrintPage
            Return Doc
        End Function

        ''' <summary>Sums of the numeric print columns (Nothing for a column with a non-numeric cell).</summary>
        Private Function ColumnSums() As Decimal?()
            ' Each sum is over every row, not just those on the current page, and is taken from
            ' the printed text rather than from the source values.
            Dim Sums(mPrintColumns.Count - 1) As Decimal?
            For c As Integer = 0 To mPrintColumns.Count - 1
                Dim Total As Decimal = 0
                ' A column is numeric only if the report has rows, so an empty report prints no
                ' sums.
                Dim Numeric As Boolean = mRows.Count > 0
                For Each Row As String() In mRows
                    ' Thousands separators are removed and empty cells skipped. For example, cells
                    ' "1,200", "" and "35.5" sum to 1235.5, while one cell "abc" leaves the whole
                    ' column without a sum.
                    Dim Cell As String = Replace(Trim(Row(mPrintColumns(c))), ",", "")
                    Dim V As Decimal
                    If Cell = "" Then Continue For
                    If Decimal.TryParse(Cell, V) Then
                        Total += V
                    Else
                        Numeric = False
                        Exit For
                    End If
                Next
                If Numeric Then Sums(c) = Total
            Next
            Return Sums
        End Function

        ''' <summary>
        ''' Called once per page. Rows continue from mPrintRow, and setting HasMorePages asks for
        ''' another call.
        ''' </summary>
        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Dim Bounds As Rectangle = e.MarginBounds
            Dim Fnt As New Font("Tahoma", 9)
            Dim TitleFont As New Font("Tahoma", 12, FontStyle.Bold)
            ' Text is laid out right to left, and Near alignment places it against each cell's
            ' right side.
            Dim Fmt As New StringFormat(StringFormatFlags.DirectionRightToLeft)
            Fmt.Alignment = StringAlignment.Near
            Fmt.LineAlignment = StringAlignment.Center
            Fmt.Trimming = StringTrimming.EllipsisCharacter
            Dim CenterFmt As New StringFormat(StringFormatFlags.DirectionRightToLeft)
            CenterFmt.Alignment = StringAlignment.Center
            ' The row height is the body font's line height plus 6 units of padding.
            Dim RowHeight As Integer = CInt(Fnt.GetHeight(e.Graphics)) + 6
            Dim Y As Single = Bounds.Top
            mPageNo += 1

            ' The titles print on the first page only; later pages start directly with the header
            ' row.
            If mPageNo = 1 Then
                e.Graphics.DrawString(txtDesc1.Text, TitleFont, Brushes.Black, New RectangleF(Bounds.Left, Y, Bounds.Width, TitleFont.GetHeight(e.Graphics) + 4), CenterFmt)
                Y += TitleFont.GetHeight(e.Graphics) + 6
                If txtDesc2.Text <> "" Then
                    e.Graphics.DrawString(txtDesc2.Text, Fnt, Brushes.Black, New RectangleF(Bounds.Left, Y, Bounds.Width, RowHeight), CenterFmt)
                    Y += RowHeight
                End If
            End If

            ' The columns run from the right edge to the left, widths shared in proportion to their text.
            Dim Widths(mPrintColumns.Count - 1) As Single
            Dim TotalWidth As Single = 0
            For c As Integer = 0 To mPrintColumns.Count - 1
                ' A column's width is the widest of its header and its first 50 cells plus 8. The
                ' widths are then scaled to fill the margin width, so 100 and 300 on a 600-wide
                ' page become 150 and 450.
                Dim W As Single = e.Graphics.MeasureString(mHeaders(mPrintColumns(c)), Fnt).Width
                For r As Integer = 0 To Math.Min(mRows.Count, 50) - 1
                    W = Math.Max(W, e.Graphics.MeasureString(mRows(r)(mPrintColumns(c)), Fnt).Width)
                Next
                Widths(c) = W + 8
                TotalWidth += Widths(c)
            Next
            For c As Integer = 0 To Widths.Length - 1
                Widths(c) = Widths(c) * Bounds.Width / TotalWidth
            Next

            Dim DrawRow = Sub(Cells As String(), Bold As Boolean)
                              ' X starts at the right margin, so the first print column is the
                              ' rightmost one on the page.
                              Dim X As Single = Bounds.Right
                              Dim F As Font = If(Bold, New Font(Fnt, FontStyle.Bold), Fnt)
                              For c As Integer = 0 To Cells.Length - 1
                                  X -= Widths(c)
                                  Dim Cell As New RectangleF(X, Y, Widths(c), RowHeight)
                                  e.Graphics.DrawRectangle(Pens.Gray, Cell.X, Cell.Y, Cell.Width, Cell.Height)
                                  e.Graphics.DrawString(Cells(c), F, Brushes.Black, RectangleF.Inflate(Cell, -2, 0), Fmt)
                              Next
                              Y += RowHeight
                          End Sub

            Dim HeaderCells(mPrintColumns.Count - 1) As String
            For c As Integer = 0 To mPrintColumns.Count - 1
                HeaderCells(c) = mHeaders(mPrintColumns(c))
            Next
            ' The header row is drawn at the top of every page's table.
            DrawRow(HeaderCells, True)

            While mPrintRow < mRows.Count
                ' When the next row would cross the bottom margin, the page ends and the next call
                ' resumes at the same mPrintRow.
                If Y + RowHeight > Bounds.Bottom Then
                    e.HasMorePages = True
                    Exit Sub
                End If
                Dim Cells(mPrintColumns.Count - 1) As String
                For c As Integer = 0 To mPrintColumns.Count - 1
                    Cells(c) = mRows(mPrintRow)(mPrintColumns(c))
                Next
                DrawRow(Cells, False)
                mPrintRow += 1
            End While

            If ChkSum.Checked Then
                ' When no room is left for the sum row, it moves to a new page, which then holds
                ' only the header row and the sums.
                If Y + RowHeight > Bounds.Bottom Then
                    e.HasMorePages = True
                    Exit Sub
                End If
                Dim Sums() As Decimal? = ColumnSums()
                Dim SumCells(mPrintColumns.Count - 1) As String
                For c As Integer = 0 To mPrintColumns.Count - 1
                    ' The format adds group separators and keeps at most two decimals, so 1234.5
                    ' prints as 1,234.5 and 0 prints as 0.
                    SumCells(c) = If(Sums(c).HasValue, Sums(c).Value.ToString("#,##0.##"), "")
                Next
                ' The label goes in the first, rightmost column, and only when that column has no
                ' sum of its own.
                If SumCells.Length > 0 AndAlso SumCells(0) = "" Then SumCells(0) = "جمع"
                DrawRow(SumCells, True)
            End If
            e.HasMorePages = False
        End Sub

        Private Sub BtnPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPreview.Click
            Try
                Dim Doc As PrintDocument = CreateDocument()
                If Doc Is Nothing Then Exit Sub
                Using Dlg As New PrintPreviewDialog
                    Dlg.Document = Doc
                    ' The preview window is mirrored to match the right-to-left layout of the
                    ' printed page.
                    Dlg.RightToLeft = RightToLeft.Yes
                    Dlg.RightToLeftLayout = True
                    Dlg.WindowState = FormWindowState.Maximized
                    Dlg.ShowDialog(Me)
                End Using
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام نمايش گزارش.")
            End Try
        End Sub

        Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPrint.Click
            Try
                Dim Doc As PrintDocument = CreateDocument()
                If Doc Is Nothing Then Exit Sub
                Using Dlg As New PrintDialog
                    Dlg.Document = Doc
                    Dlg.UseEXDialog = True
                    ' The document prints only if the user confirms the dialog, on the printer and
                    ' settings chosen there.
                    If Dlg.ShowDialog(Me) = DialogResult.OK Then Doc.Print()
                End Using
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام چاپ گزارش.")
            End Try
        End Sub
    End Class
End Namespace
