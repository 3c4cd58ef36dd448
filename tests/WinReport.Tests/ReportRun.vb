Imports System.Drawing.Printing

''' <summary>
''' Runs a report form as FrmMain opens it (GetSetUserName, GetSetNewSalId, ShowDialog) and as the
''' user works it: the default filters (the working year, or the year picked as Year, all
''' parties), then the preview button.
''' The report grid window (CssReportGridEX's FrmReportGridEX) is read and closed; with
''' WithPrintPreview its print preview (FrmPrintPreviewGrid) is opened from the grid's menu, its
''' header dialog (FrmStrHeader) confirmed and its document printed to a preview; with
''' WithDesignedReport the grid menu's designed report (FrmShowReportByConfig) is shown and the
''' data that reaches the report engine's preview is read.
''' </summary>
Public Class ReportRun
    Public Table As DataTable
    Public ReportDesc2 As String
    Public Messages As New List(Of String)
    Public PreviewPages As PreviewPageInfo()
    Public PrintedRows As Integer
    Public PrintedTotals As New Dictionary(Of String, String)
    Public DesignedReportTables As New List(Of DataTable)

    Public Function Rows(ByVal Column As String, ByVal Value As String) As DataRow()
        Return Table.AsEnumerable().Where(Function(R) Convert.ToString(R(Column)).Trim() = Value).ToArray()
    End Function

    Public Shared Function Open(ByVal MakeForm As Func(Of Form), Optional ByVal WithPrintPreview As Boolean = False, Optional ByVal WithDesignedReport As Boolean = False, Optional ByVal Year As String = Nothing) As ReportRun
        Return Ui.Run(Function()
                          Dim Run As New ReportRun
                          ' What frmLogin leaves for the session.
                          RequireClass.DesignClass.ConnStrLogin = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
                          Using W As New DialogWatcher
                              W.OnForm = Function(F As Form)
                                             Try
                                                 Return Watch(F, Run, WithPrintPreview, WithDesignedReport)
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
                                                            If Year IsNot Nothing Then
                                                                Dim Cmb As ComboBox = CType(Ui.Find(Frm, "CmbSal"), ComboBox)
                                                                Cmb.SelectedItem = Cmb.Items.Cast(Of Object)().First(Function(S) CStr(S.Id) = Year)
                                                            End If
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

    Private Shared Function Watch(ByVal F As Form, ByVal Run As ReportRun, ByVal WithPrintPreview As Boolean, ByVal WithDesignedReport As Boolean) As Boolean
        Select Case F.GetType().Name
            Case "FrmReportGridEX"
                Dim Grid As Object = Ui.Find(F, "WinGridEX1")
                Run.Table = CType(Grid.DataSource, DataSet).Tables(CStr(Grid.DataMember)).Copy()
                Run.ReportDesc2 = CType(F, Object).ReportDesc2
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
                ElseIf WithDesignedReport Then
                    ' The grid menu's designed report: FrmShowReportByConfig, then the report's preview.
                    F.BeginInvoke(New MethodInvoker(Sub() Ui.Click(F, "TSMReportStatic_Click")))
                Else
                    F.Close()
                End If
                Return True
            Case "FrmShowReportByConfig"
                F.BeginInvoke(New MethodInvoker(Sub() Ui.Click(F, "BtnOk_Click")))
                Return True
            Case "Form"
                ' The report engine stand-in's preview: a tab with a grid for each data source.
                For Each G As DataGridView In AllGrids(F)
                    Dim T As DataTable = TryCast(G.DataSource, DataTable)
                    If T IsNot Nothing Then Run.DesignedReportTables.Add(T.Copy())
                Next
                F.Close()
                For Each Other As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If Other.GetType().Name = "FrmShowReportByConfig" OrElse Other.GetType().Name = "FrmReportGridEX" Then Other.Close()
                Next
                Return True
            Case "FrmStrHeader"
                Ui.Click(F, "BtnOk_Click")
                Return True
            Case "FrmPrintPreviewGrid"
                ' Its Load builds the document (after the header dialog closes); until then, wait.
                Dim Doc As Object = CType(F, Object).m_gridPrintDocument
                If Doc Is Nothing OrElse Application.OpenForms.Cast(Of Form)().Any(Function(X) X.GetType().Name = "FrmStrHeader") Then Return False
                Run.PrintedRows = Doc.GridEX.GetRows().Length
                ' The grid stand-in's total row, as its print document reads it.
                Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
                Dim Grid As Object = Doc.GridEX
                Dim Total As Object = Grid.GetType().GetMethod("GetTotalRow", Flags).Invoke(Grid, Nothing)
                For Each C As Object In Grid.GetType().GetMethod("VisibleColumns", Flags).Invoke(Grid, Nothing)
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

    Private Shared Function AllGrids(ByVal C As Control) As List(Of DataGridView)
        Dim L As New List(Of DataGridView)
        For Each Child As Control In C.Controls
            If TypeOf Child Is DataGridView Then L.Add(CType(Child, DataGridView))
            L.AddRange(AllGrids(Child))
        Next
        Return L
    End Function
End Class
