' Holds report settings passed to its constructor and, when Run is called, copies them onto a new
' FrmReportGridEX, shows that form modally and disposes it afterwards.
Imports System.Data.SqlClient
Public Class CssReportGridEX


    Dim ConnStr As String = ""
    Dim DT As DataTable
    Dim myName As String = ""
    Dim Caption As String = ""
    Dim Sal As String = ""
    Dim UserName As String = ""
    Dim MenuName As String = ""
    Dim Lst As ListView
    Dim ReportDesc1 As String = ""
    Dim ReportDesc2 As String = ""
    ''' <summary>
    ''' Only stores the arguments; no form exists until Run, so each call to Run builds a fresh form
    ''' from the same values.
    ''' </summary>
    Sub New(ByVal ConnStr As String, ByVal DT As DataTable, ByVal myName As String, ByVal Caption As String, _
                ByVal Sal As String, ByVal UserName As String, ByVal MenuName As String, ByVal Lst As ListView, _
                ByVal ReportDesc1 As String, ByVal ReportDesc2 As String)

        Me.ConnStr = ConnStr
        Me.DT = DT
        Me.myName = myName
        Me.Caption = Caption
        Me.Sal = Sal
        Me.UserName = UserName
        Me.MenuName = MenuName
        Me.Lst = Lst
        Me.ReportDesc1 = ReportDesc1
        Me.ReportDesc2 = ReportDesc2

    End Sub


    Public Sub Run()
        Dim MyFrm As New FrmReportGridEX
        MyFrm.ConnStr = ConnStr
        MyFrm.DTData = DT
        MyFrm.Name = myName
        MyFrm.GetSetNewSalId = Sal
        MyFrm.GetSetUserName = UserName
        MyFrm.GetSetMenuName = MenuName
        MyFrm.Text = Caption
        MyFrm.GetSetLst = Lst
        MyFrm.ReportDesc1 = ReportDesc1
        MyFrm.ReportDesc2 = ReportDesc2
        ' ShowDialog blocks until the form closes, so the Dispose below runs only after the user
        ' is finished with it.
        MyFrm.ShowDialog()
        MyFrm.Dispose()
    End Sub


End Class
