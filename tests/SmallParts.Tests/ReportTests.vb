Imports Xunit
Imports DynamicReport

Public Class ReportTests
    ' A list's report item opens FrmReportSelectData on the list (SetGetDataListStyle = LVData): the chosen columns of the chosen rows are printed.
    <Fact>
    Public Sub ChosenColumnsOfTheSelectedRowsReachThePrintedReport()
        ' A standalone list with three columns and three rows. It is put on a shown form, and only
        ' its second row is selected.
        Dim Lv As New ListView
        Lv.Columns.Add("رديف") : Lv.Columns.Add("نام") : Lv.Columns.Add("شهر")
        For Each R As String() In {New String() {"1", "الف", "تهران"}, New String() {"2", "ب", "قم"}, New String() {"3", "ج", "يزد"}}
            Lv.Items.Add(New ListViewItem(R))
        Next
        Dim Owner As New Form
        Owner.Controls.Add(Lv)
        Owner.Show()
        Lv.Items(1).Selected = True
        Dim Frm As New FrmReportSelectData With {.GetSetUserName = "admin", .GetSetMenuName = "بانك", .SetGetDataListStyle = Lv}
        Dim Lines As List(Of String()) = Nothing
        Dim Asked As Boolean = False
        ' Once the print preview is shown, its document's Lines are read and both forms are
        ' closed. Before that, the first tick with the form visible unchecks the first column,
        ' chooses selected rows only, and clicks BtnShow.
        Driving(Sub() Frm.ShowDialog(), Sub()
                                            Dim Preview As PrintPreviewDialog = Shown(Of PrintPreviewDialog)()
                                            If Preview IsNot Nothing Then
                                                Lines = CType(Preview.Document, FrmReportSelectData.ReportDocument).Lines
                                                Preview.Close()
                                                Frm.Close()
                                            ElseIf Frm.Visible And Not Asked Then
                                                ' Asked stops the choices from being made again on
                                                ' later ticks while the preview is being built.
                                                Asked = True
                                                CType(Find(Frm, "ChkColumns"), CheckedListBox).SetItemChecked(0, False)
                                                CType(Find(Frm, "RdbSelected"), RadioButton).Checked = True
                                                ClickLater(Frm, "BtnShow")
                                            End If
                                        End Sub)
        Owner.Close()
        Assert.NotNull(Lines)
        ' Two lines are expected: a heading line of the two checked columns, then the selected
        ' row, both without the unchecked first column.
        Assert.Equal(2, Lines.Count)
        Assert.Equal(New String() {"نام", "شهر"}, Lines(0))
        Assert.Equal(New String() {"ب", "قم"}, Lines(1))
    End Sub
End Class
