Imports Janus.Windows.GridEX
Imports RequireClass.ResultBack
Imports RequireClass.SaveItem

''' <summary>
''' Turns a list into a grid for the report display (CssStimulManager_DaefaultQuery):
''' ConvertLVToDT copies a ListView's columns and rows into a DataTable, and
''' CreateWinGridExFormat_Shared formats the columns of a WinGridEX bound to such a table
''' (thousands separators and a sum under the number columns, centred headers).
''' A list column's Tag is its PublicDataTypeForColumn (ColumnName, DataType); the first column
''' without one is the row number, which becomes the key column KeyClmName.
''' </summary>
Public Class CssSearchByGridOperation

    Private mKeyClmName As String = "Radif"

    ''' <summary>The name of the table's key (row number) column; it is neither formatted nor summed.</summary>
    Public Property KeyClmName() As String
        Get
            Return mKeyClmName
        End Get
        Set(ByVal value As String)
            mKeyClmName = value
        End Set
    End Property

    ''' <summary>
    ''' A DataTable (in a DataSet) with one column per list column and one row per list item (only
    ''' the selected items when LVModelBySelectedItem is True). Obj is the table; Obj_Other is an
    ''' ArrayList of its columns and Obj_Other2 an ArrayList of the list columns' widths, in the same
    ''' order. On failure Result is False, ResultError True and Obj holds the message.
    ''' </summary>
    Public Function ConvertLVToDT(ByVal LV As System.Windows.Forms.ListView, Optional ByVal LVModelBySelectedItem As Boolean = False) As PublicResultBackProfessional
        Dim Res As New PublicResultBackProfessional
        Try
            Dim DT As New DataTable(If(String.IsNullOrEmpty(LV.Name), "ListData", LV.Name))
            Dim DS As New DataSet
            DS.Tables.Add(DT)
            Dim ColumnsOfTable As New ArrayList
            Dim Widths As New ArrayList
            Dim Kinds As New List(Of ColumnKind)
            Dim KeyUsed As Boolean = False

            For i As Integer = 0 To LV.Columns.Count - 1
                Dim Header As ColumnHeader = LV.Columns(i)
                Dim Tag As PublicDataTypeForColumn = TryCast(Header.Tag, PublicDataTypeForColumn)
                Dim Name As String
                Dim Kind As ColumnKind
                If Tag IsNot Nothing AndAlso Not String.IsNullOrEmpty(Tag.ColumnName) Then
                    Name = Tag.ColumnName
                    Kind = If(IsNumberType(Tag.DataType), ColumnKind.Number, ColumnKind.Text)
                ElseIf Not KeyUsed Then
                    Name = mKeyClmName
                    Kind = ColumnKind.Key
                    KeyUsed = True
                Else
                    Name = If(String.IsNullOrEmpty(Header.Name), "Column" & i, Header.Name)
                    Kind = ColumnKind.Text
                End If
                Dim Unique As String = Name
                Dim n As Integer = 1
                Do While DT.Columns.Contains(Unique)
                    n += 1
                    Unique = Name & n
                Loop
                Dim Column As New DataColumnPLus
                Column.ColumnName = Unique
                Column.Caption = Header.Text
                Column.DataType = If(Kind = ColumnKind.Number, GetType(Decimal), If(Kind = ColumnKind.Key, GetType(Long), GetType(String)))
                Column.Tag = Tag
                DT.Columns.Add(Column)
                ColumnsOfTable.Add(Column)
                Widths.Add(Header.Width)
                Kinds.Add(Kind)
            Next

            Dim Items As IEnumerable = If(LVModelBySelectedItem, CType(LV.SelectedItems, IEnumerable), CType(LV.Items, IEnumerable))
            Dim RowNumber As Long = 0
            For Each Item As ListViewItem In Items
                RowNumber += 1
                Dim Row As DataRow = DT.NewRow()
                For i As Integer = 0 To Kinds.Count - 1
                    Dim Text As String = If(i < Item.SubItems.Count, Item.SubItems(i).Text, "")
                    Select Case Kinds(i)
                        Case ColumnKind.Key
                            Dim Number As Long
                            Row(i) = If(Long.TryParse(Text, Number), Number, RowNumber)
                        Case ColumnKind.Number
                            Dim Number As Decimal
                            If Decimal.TryParse(Text.Replace(",", "").Trim(), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, Number) Then
                                Row(i) = Number
                            Else
                                Row(i) = DBNull.Value
                            End If
                        Case Else
                            Row(i) = Text
                    End Select
                Next
                DT.Rows.Add(Row)
            Next
            DT.AcceptChanges()

            Res.Result = True
            Res.ResultError = False
            Res.Obj = DT
            Res.Obj_Other = ColumnsOfTable
            Res.Obj_Other2 = Widths
        Catch ex As Exception
            Res.Result = False
            Res.ResultError = True
            Res.Obj = ex.Message
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Formats the columns of a grid bound to a table from ConvertLVToDT (or any table): headers
    ''' centred; number columns (by their PublicDataTypeForColumn, or untyped numeric columns) shown
    ''' as #,##0 with their sum in the total row; the key column KeyClmName and columns captioned
    ''' "-1" left out (the latter hidden). Obj holds the grid on success, the message on failure.
    ''' </summary>
    Public Function CreateWinGridExFormat_Shared(ByVal GridEx As WinGridEX, ByVal KeyClmName As String) As PublicResultBackProfessional
        Dim Res As New PublicResultBackProfessional
        Try
            Dim DT As DataTable = Nothing
            If TypeOf GridEx.DataSource Is DataSet Then
                DT = CType(GridEx.DataSource, DataSet).Tables(GridEx.DataMember)
            ElseIf TypeOf GridEx.DataSource Is DataTable Then
                DT = CType(GridEx.DataSource, DataTable)
            End If
            For i As Integer = 0 To GridEx.CurrentTable.Columns.Count - 1
                Dim GQT As GridEXColumn = GridEx.CurrentTable.Columns(i)
                If GQT.Caption = "-1" OrElse Not GQT.Visible Then
                    GQT.Visible = False
                    Continue For
                End If
                GQT.HeaderAlignment = TextAlignment.Center
                If String.Equals(GQT.DataMember, KeyClmName, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim Tag As PublicDataTypeForColumn = Nothing
                If DT IsNot Nothing AndAlso DT.Columns.Contains(GQT.DataMember) Then
                    Dim Plus As DataColumnPLus = TryCast(DT.Columns(GQT.DataMember), DataColumnPLus)
                    If Plus IsNot Nothing Then Tag = TryCast(Plus.Tag, PublicDataTypeForColumn)
                End If
                Dim IsNumber As Boolean
                If Tag IsNot Nothing Then
                    IsNumber = IsNumberType(Tag.DataType)
                Else
                    IsNumber = GQT.Type Is GetType(Decimal) OrElse GQT.Type Is GetType(Long) OrElse GQT.Type Is GetType(Integer) OrElse GQT.Type Is GetType(Double)
                End If
                If IsNumber Then
                    GQT.FormatString = "#,##0"
                    GQT.AggregateFunction = AggregateFunction.Sum
                    GQT.TotalFormatString = GQT.FormatString
                End If
            Next
            Res.Result = True
            Res.ResultError = False
            Res.Obj = GridEx
        Catch ex As Exception
            Res.Result = False
            Res.ResultError = True
            Res.Obj = ex.Message
        End Try
        Return Res
    End Function

    Private Enum ColumnKind
        Key
        Number
        Text
    End Enum

    ''' <summary>True for the PublicDataTypeForColumn kinds that hold numbers (money, integer, number ...).</summary>
    Private Shared Function IsNumberType(ByVal Kind As RequireClass.CssEnum.ShareCssEnum.DataType) As Boolean
        Return Kind = RequireClass.CssEnum.ShareCssEnum.DataType.Integer Or Kind = RequireClass.CssEnum.ShareCssEnum.DataType.RealNumber Or Kind = RequireClass.CssEnum.ShareCssEnum.DataType.fourDecimalNumber
    End Function

End Class
