''' <summary>
''' The report grid that WinReport's detail reports open: the same window (FrmReportGridEX)
''' with the same arguments as CssReportGridEX.
''' </summary>
Public Class DormeliaReportGridEX
    Inherits CssReportGridEX

    Sub New(ByVal ConnStr As String, ByVal DT As DataTable, ByVal myName As String, ByVal Caption As String, _
                ByVal Sal As String, ByVal UserName As String, ByVal MenuName As String, ByVal Lst As ListView, _
                ByVal ReportDesc1 As String, ByVal ReportDesc2 As String)
        MyBase.New(ConnStr, DT, myName, Caption, Sal, UserName, MenuName, Lst, ReportDesc1, ReportDesc2)
    End Sub

End Class
