' Building save items from the rows the lists and views return.
Namespace SaveItem

    Partial Public Class PublicKarshenasSaveItem
        ''' <summary>Fills the item from an expert's row (columns of the same names as the properties).</summary>
        Public Shared Function FillSV(ByVal Row As DataRow, ByVal Item As PublicKarshenasSaveItem) As PublicKarshenasSaveItem
            If Item Is Nothing Then Item = New PublicKarshenasSaveItem
            FillFromRow(Item, Row)
            If NzStr(Item.FN_LN) = "" Then Item.FN_LN = (NzStr(Item.Name) & " " & NzStr(Item.Family)).Trim
            Return Item
        End Function
    End Class

    Partial Public Class PublicReportFilesSaveItem
        ''' <summary>Fills the item from a tblReportFiles row; the report file itself only when WithFile.</summary>
        Public Shared Function FillSV(ByVal Row As DataRow, ByVal Item As PublicReportFilesSaveItem, ByVal WithFile As Boolean) As PublicReportFilesSaveItem
            If Item Is Nothing Then Item = New PublicReportFilesSaveItem
            Dim KeepFile As Object = Item.ReportFile
            FillFromRow(Item, Row)
            If Not WithFile Then Item.ReportFile = KeepFile
            Return Item
        End Function
    End Class

    Partial Public Class PublicSVKarshenasCalc
        ''' <summary>
        ''' The experts of a deal from its view row, whose columns are numbered IdKarshenas1,
        ''' IdNerkhKarshenas1, PriceNerkhKarshenas1, PriceNerkhSabetKarshenas1, KarshenasName1, 2 ...
        ''' Obj is a Collection(Of PublicSVKarshenasCalc); MaxCount -1 takes every one present.
        ''' </summary>
        Public Shared Function RetArrOfSVKarshenasCalcDynamics(ByVal Row As DataRow, ByVal MaxCount As Integer) As ResultBack.PublicResultBackProfessional
            Dim R As New ResultBack.PublicResultBackProfessional
            Try
                Dim Coll As New ObjectModel.Collection(Of PublicSVKarshenasCalc)
                Dim I As Integer = 1
                While Row.Table.Columns.Contains("IdKarshenas" & I) AndAlso (MaxCount < 0 OrElse I <= MaxCount)
                    If Row("IdKarshenas" & I) IsNot DBNull.Value Then
                        Dim S As New PublicSVKarshenasCalc
                        S.IdKarshenas = CDec(Row("IdKarshenas" & I))
                        S.IdNerkhKarshenas = NzDec(Row, "IdNerkhKarshenas" & I)
                        S.PriceNerkhKarshenas = NzDec(Row, "PriceNerkhKarshenas" & I)
                        S.PriceNerkhSabetKarshenas = NzDec(Row, "PriceNerkhSabetKarshenas" & I)
                        If Row.Table.Columns.Contains("KarshenasName" & I) Then S.KarshenasName = NzStr(Row("KarshenasName" & I))
                        Coll.Add(S)
                    End If
                    I += 1
                End While
                R.Obj = Coll
                R.Result = True
                R.ResultError = False
            Catch ex As Exception
                R.Obj = ex.Message
                R.Result = False
                R.ResultError = True
            End Try
            Return R
        End Function

        Private Shared Function NzDec(ByVal Row As DataRow, ByVal Column As String) As Decimal
            If Not Row.Table.Columns.Contains(Column) OrElse Row(Column) Is DBNull.Value Then Return 0
            Return CDec(Row(Column))
        End Function
    End Class

End Namespace

Namespace SaveItem

    Partial Public Class PublicReportHeaderProperticeSaveItem
        Public Sub New()
        End Sub

        ''' <summary>The report's heading (txtDynamic) and the line under it (TxtStatic).</summary>
        Public Sub New(ByVal txtDynamic As String, ByVal TxtStatic As String)
            Me.txtDynamic = txtDynamic
            Me.TxtStatic = TxtStatic
        End Sub
    End Class

End Namespace
