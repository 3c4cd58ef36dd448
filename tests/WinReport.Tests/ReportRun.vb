Imports System.Drawing.Printing

''' <summary>
''' Runs a report form as FrmMain opens it (GetSetUserName, GetSetNewSalId, ShowDialog) and as the
''' user works it: the default filters (the working year, all parties), then the preview button.
''' The report grid window (CssReportGridEX's FrmReportGridEX) is read and closed; with
''' WithPrintPreview its print preview (FrmPrintPreviewGrid) is opened from the grid's menu, its
''' header dialog (FrmStrHeader) confirmed and its document printed to a preview.
''' </summary>
Public Class ReportRun
    Public Table As DataTable
    Public GridCaption As String
    Public Messages As New List(Of String)
    Public PreviewPages As PreviewPageInfo()
    Public PrintedRows As Integer
    Public PrintedTotals As New Dictionary(Of String, String)

    Public Function Rows(ByVal Column As String, ByVal Value As String) As DataRow()
        Return Table.AsEnumerable().Where(Function(R) Convert.ToString(R(Column)).Trim() = Value).ToArray()
    End Function

    Public Shared Function Open(ByVal MakeForm As Func(Of Form), Optional ByVal WithPrintPreview As Boolean = False) As ReportRun
        Return Ui.Run(Function()
                          Dim Run As New ReportRun
                          Using W As New DialogWatcher
                              W.OnForm = Function(F As Form)
                                             Try
                                                 Return Watch(F, Run, WithPrintPreview)
                                             Catch ex As Exception
                                                 Run.Messages.Add(F.GetType().Name & ": " & ex.ToString())
                                                 F.Close()
                                                 Return True
                                             End Try
                                         End Function
                              Dim Frm As Form = MakeForm()
                              CallByName(Frm, "GetSetUserName", CallType.Let, "admin")
                              CallByName(Frm, "GetSetNewSalId", CallType.Let, Vouchers.IdSal)
                              AddHandler Frm.Shown, Sub()
                                                        Try
                                                            Ui.Click(Frm, "BtnPreview_Click")
                                                        Finally
                                                            Frm.Close()
                                                        End Try
                                                    End Sub
                              Frm.ShowDialog()
                              Frm.Dispose()
                              Run.Messages.AddRange(W.Messages)
                          End Using
                          Return Run
                      End Function)
    End Function

    Private Shared Function Watch(ByVal F As Form, ByVal Run As ReportRun, ByVal WithPrintPreview As Boolean) As Boolean
        Select Case F.GetType().Name
            Case "FrmReportGridEX"
                Dim Grid As Object = Ui.Find(F, "WinGridEX1")
                Run.Table = CType(Grid.DataSource, DataSet).Tables(CStr(Grid.DataMember)).Copy()
                Run.GridCaption = F.Text
                If WithPrintPreview Then
                    ' Opened after this tick, inside the grid window's own modal loop.
                    F.BeginInvoke(New MethodInvoker(Sub()
                                                        Try
                                                            Ui.Click(F, "TSMPrintPreview_Click")
                                                        Catch ex As Exception
                                                            Run.Messages.Add("TSMPrintPreview_Click: " & ex.ToString())
                                                        Finally
                                                            F.Close()
                                                        End Try
                                                    End Sub))
                Else
                    F.Close()
                End If
                Return True
            Case "FrmStrHeader"
                Ui.Click(F, "BtnOk_Click")
                Return True
            Case "FrmPrintPreviewGrid"
                Dim Doc As Object = CType(F, Object).m_gridPrintDocument
                Run.PrintedRows = Doc.GridEX.GetRows().Length
                Dim Total As Object = Doc.GridEX.GetTotalRow()
                For Each C As Object In Doc.GridEX.VisibleColumns()
                    If Total IsNot Nothing Then Run.PrintedTotals(CStr(C.DataMember)) = CStr(Total.Cells(C).Text)
                Next
                Dim Controller As New PreviewPrintController
                CType(Doc, PrintDocument).PrintController = Controller
                CType(Doc, PrintDocument).Print()
                Run.PreviewPages = Controller.GetPreviewPageInfo()
                F.Close()
                Return True
        End Select
        Return False
    End Function
End Class
