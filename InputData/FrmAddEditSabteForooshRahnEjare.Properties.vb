' Exposes the form's working state as read-write properties, so a caller can set it before showing
' the form: identifiers, user name, the list view and its row, the save-item record, and the list
' item being edited. String setters trim their input, and the item setter also recolors the item
' as it stores it.
Option Strict On
Imports RequireClass
Imports System.Math
Imports WinCreatorComponent
Imports BasicData.BasicDataClass
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports DialogDescription
Imports System.Data.SqlClient
Imports RequireClass.SaveItem
Imports ScanData.ScanDataClass
Imports Infragistics.Win.Misc

Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form

#Region "Initialisation"

    ''' <summary>
    ''' Set And Get New Salid
    ''' </summary>
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            ' Trim removes leading and trailing spaces, so " 12 " is stored and later returned as
            ' "12"; the other string setters below behave the same way.
            NewSalId = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Set And Get User Name
    ''' </summary>
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property


    ''' <summary>
    ''' Set and Get  ListView
    ''' </summary>
    Public Property GetSetLst() As ListView
        Get
            Return CType(Lst, ListView)
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property


    '''' <summary>
    '''' Set And Get Radif Item In Listview 
    '''' </summary>
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
    End Property


    ''' <summary>
    ''' Set And Get Properties PublicSabteRahnEjareSaveItem
    ''' </summary>
    Public Property GetSetProperties() As PublicSabteRahnEjareSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As PublicSabteRahnEjareSaveItem)
            MyRs = value
        End Set
    End Property


    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' The item gets the update highlight colors before it is stored, so assigning it marks
            ' that row in the list view; value must not be Nothing, because its colors are set
            ' first.
            value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate

            MyItem = value
        End Set
    End Property


#End Region

End Class
