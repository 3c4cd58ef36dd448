' Loads rows from tblMelkProperties into the LVData list view and opens a report designer over
' that list. On load it reads the connection string, builds the list columns, restores the saved
' list layout and then fills the list. FillDs queries the database into a DataSet, and FillLst
' turns that DataSet's result table into numbered list items. The form-level dt is shared by both
' methods and keeps the columns added to it.
Imports RequireClass
Imports System.Data.SqlClient
Imports CssEnumClass = RequireClass.CssEnum.ShareCssEnum


Public Class FrmServis
    ''' <summary>
    ''' Set in the Load handler before RefreshData runs, so FillDs always connects with the
    ''' configured string.
    ''' </summary>
    Private ConnStr As String = ""
    Private StrSearch As String = ""
    Dim dt As New DataTable()
    Private UserName As String = ""
    Private MenuName As String = "MenuItem016"
    Private NewSalId As String = "1386"
    ''' <summary>
    ''' Each of these setters trims surrounding spaces, so the getters return trimmed text.
    ''' </summary>
    Public Property GetSetMenuName() As String
        Set(ByVal value As String)
            MenuName = Trim(value)
        End Set
        Get
            Return MenuName
        End Get
    End Property
    Public Property GetSetUserName() As String
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
        Get
            Return UserName
        End Get
    End Property
    Public Property GetSetNewSalId() As String
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property

    ''' <summary>
    ''' Columns must exist before LoadState and before RefreshData adds items under them.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CnnnStr As New WinAppXml.ProjectSecurity.ConfigConnection()
        ConnStr = CnnnStr.GetSettings().AppSettings.ConnectionString.Value
        CreateColumn()
        LoadClass.LoadDesign.LoadState(LVData)
        RefreshData()
    End Sub

    ''' <summary>
    ''' True only when FillLst finished without an exception.
    ''' </summary>
    Private Function RefreshData() As Boolean
        Return FillLst(FillDs())
    End Function

    Private Function FillDs() As DataSet
        Dim ds As DataSet = New DataSet()
        Dim da As SqlDataAdapter = New SqlDataAdapter()
        Dim com As SqlCommand = New SqlCommand()
        Dim cnn As SqlConnection = New SqlConnection()
        ' Any failure here is swallowed. The returned DataSet may then lack a result table, and
        ' FillLst reports the error when it reads Tables(1).
        Try
            cnn.ConnectionString = ConnStr
            com.CommandText = "Select Id,Masahat,Tedad from tblMelkProperties"
            dt.Columns.Add("Id")
            dt.Columns.Add("Masahat")
            dt.Columns.Add("Tedad")
            ' dt enters the DataSet first under the default name Table1. Fill writes to a table
            ' named Table, so it creates a second table, and the query rows land in Tables(1), not
            ' in dt.
            ds.Tables.Add(dt)
            da.SelectCommand = com
            com.Connection = cnn
            cnn.Open()
            da.Fill(ds)
            cnn.Close()
        Catch ex As Exception

        Finally
            ' Closes the connection when Fill threw after Open succeeded.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
        Return ds
    End Function

    Private Function FillLst(ByVal ds As DataSet) As Boolean
        Try
            LVData.Items.Clear()
            Dim Everythings As Boolean = False
            Dim dc As DataColumn
            For i = 0 To ds.Tables(1).Rows.Count - 1
                dc = New DataColumn()
                dc.Caption = "فر"
                dc.ColumnName = i
                dt.Columns.Add(dc)
            Next
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim item As New SaveItem.PublicTwoSaveItem()
                item.Id = CDec(ds.Tables(1).Rows(i)("Id"))
                item.Name = CType(ds.Tables(1).Rows(i)("Name"), String)
                Dim StudentItem As New ListViewItem()
                ' The row number is zero-padded to the digit count of the total. With 120 rows the
                ' format is {0:D3}, so the fifth item shows 005.
                StudentItem.Text = String.Format("{0:D" & CType(CStr(ds.Tables(1).Rows.Count).Length, String) & "}", i + 1)
                StudentItem.SubItems.Add(item.Name)
                StudentItem.StateImageIndex = 0
                ' The Tag carries the row's Id and Name, so code holding only the list item can
                ' still reach its values.
                StudentItem.Tag = item
                StudentItem.BackColor = DesignClass.DefaultBackColorForListViewItem
                StudentItem.ForeColor = DesignClass.DefaultForeColorForListViewItem
                LVData.Items.Add(StudentItem)
            Next
            Everythings = True
            Return Everythings
        Catch ex As Exception
            ' Any exception, including a missing result table, ends here with a message and False.
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام بارگذاري اطلاعات .")
            Return False
        End Try
    End Function

    Private Sub CreateColumn()
        LVData.Columns.Clear()
        LVData.Columns.Add("0", "رديف", 60)
        LVData.Columns("0").Tag = Nothing
        LVData.Columns.Add("1", "سرويس آشپزخانه", 300)
        ' The column Tag records that column 1 shows the Name field as a String. Column 0's Tag
        ' stays Nothing.
        Dim item As New RequireClass.SaveItem.PublicDataTypeForColumn()
        item.ColumnName = "Name"
        item.DataType = CssEnumClass.DataType.String
        LVData.Columns("1").Tag = item
        ' Saved widths are applied after the columns exist and are keyed by this form's name.
        DesignClass.LoadWidthOFColumn(LVData, Me.Name)
    End Sub

    ''' <summary>
    ''' Hands the list view, the form text and the user to FrmManageDesignReport in report mode,
    ''' then shows it modally.
    ''' </summary>
    Private Sub TSMReportDesigner_Click(sender As System.Object, e As System.EventArgs) Handles TSMReportDesigner.Click
        Try
            Dim frmReport As New FrmManageDesignReport
            frmReport.GetSetParentObject = Me
            frmReport.TopMost = TopMost
            frmReport.GozareshDesc1 = Text
            frmReport.GozareshDesc2 = ""
            frmReport.GetSetUserName = GetSetUserName
            frmReport.GetSetParentObject = Me
            frmReport.GetSetLst = LVData
            frmReport.CreateSumOfValue = False
            frmReport.FormModel = FrmManageDesignReport.Model.Report
            frmReport.ParentName = Me.Name
            frmReport.ShowDialog()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در هنگام طراحي گزارش .")
        End Try
        ' Runs whether or not the dialog failed.
        Cursor = Cursors.Default
    End Sub
End Class
