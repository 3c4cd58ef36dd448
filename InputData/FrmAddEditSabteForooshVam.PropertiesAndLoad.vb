' Sets up a form for adding or editing one loan-sale record. Its properties take the caller's year
' id, user name, ListView, row number, record data and selected item before the form loads. On
' load, the form either builds empty calculation controls for a new record, or reads the stored
' record and its calculation rows and fills the controls with them. The Next button is enabled
' only when that setup succeeds.
Imports System.Collections.ObjectModel
Imports InputData.ClsMain.ClsSaveFieldsDB
Imports InputData.ClsMain.ClsCalc
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports RequireClass.LoadClass.LoadDSTable
Imports RequireClass.DesignClass

Partial Public Class FrmAddEditSabteForooshVam
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' The string setters for year id, user name and row number trim the value before storing it,
    ''' so the getters return it without surrounding spaces.
    ''' </summary>
    Property GetSetNewSalId() As String
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property
    Property GetSetUserName() As String
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
        Get
            Return UserName
        End Get
    End Property

    ''' <summary>
    ''' اطلاعات ليست وويو مربوط به فرم جاري</summary>
    Property GetSetLst() As ListView
        Set(ByVal value As ListView)
            Lst = value
        End Set
        Get
            Return Lst
        End Get
    End Property
    ''' <summary>
    ''' شماره رديف جهت واكشي ركورد مربوطه</summary>
    Property GetSetRadif() As String
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
        Get
            Return Radif
        End Get
    End Property

    ''' <summary>
    ''' اطلاعات آيتمي كه بايد ويرايش شود</summary>
    Property GetSetProperties() As PublicSabteVamSaveItem
        Set(ByVal value As PublicSabteVamSaveItem)
            MyRs = value
        End Set
        Get
            Return MyRs
        End Get
    End Property

    ''' <summary>
    ''' دريافت ايتم ليست وويو جهت ويرايش
    ''' </summary>
    Property GetSetItem() As ListViewItem
        Set(ByVal value As ListViewItem)
            ' The passed item is recoloured with the update-selection colours before it is stored,
            ' so the caller's ListView shows which row is being edited; a Nothing value would fail
            ' here.
            value.BackColor = BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
        Get
            Return MyItem
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Next, Back and Accept start disabled and stay that way unless the calculation controls are
    ''' built without error.
    ''' </summary>
    Private Sub FrmTypeL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnNext.Enabled = False
        BtnBack.Enabled = False
        BtnAccept.Enabled = False
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(DateTime.Now.ToShortDateString)
        ClearData()
        ' New mode passes Nothing as the saved rows, so ExecAllUc builds the controls with no
        ' stored calculation data.
        If GetSetFormMode = FormMode.NewMode Then
            Dim StatusResult As PublicResultBackProfessional = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            If StatusResult.Result And Not StatusResult.ResultError Then
                ArrOfUcKarshenasCalc = StatusResult.Obj
                BtnNext.Enabled = True
            Else
                BtnNext.Enabled = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
            End If
        Else
            Text = "ويرايش اطلاعات ثبت فروش وام مربوط به رديف " & Radif
            ' This path reads GetSetProperties, so that property must be set before the form is
            ' shown in any mode other than new.
            Dim StatusLoad As PublicResultBack = LoadData(GetSetProperties)
            Dim StatusResultFill As PublicResultBackProfessional = LoadAllUc(GetSetProperties)
            Dim StatusResult As PublicResultBackProfessional
            ' The stored rows are passed only when LoadAllUc succeeded and returned a collection;
            ' when no row matched, Obj still holds a DataTable, so the controls are built empty
            ' instead.
            If StatusResultFill.Result And Not StatusResultFill.ResultError AndAlso TypeOf StatusResultFill.Obj Is Collection(Of PublicSVKarshenasCalc) Then
                Dim MyLStSabtVam As Collection(Of PublicSVKarshenasCalc) = StatusResultFill.Obj
                StatusResult = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, MyLStSabtVam, ConnStr)
            Else
                StatusResult = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            End If
            ' Editing is allowed only when both LoadData and the control setup succeed, and only
            ' then is the current user recorded as the editor of the record.
            If StatusResult.Result And Not StatusResult.ResultError And StatusLoad.Result Then
                ArrOfUcKarshenasCalc = StatusResult.Obj
                BtnNext.Enabled = True
                UpdateUserEditorForSabteVam(GetSetProperties.Id, GetSetUserName)

            Else
                BtnNext.Enabled = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
            End If
        End If
        txtIdForosh.Focus()
    End Sub

    ''' <summary>
    ''' ارسال به تابع لود
    ''' </summary>
    Function LoadAllUc(ByVal LdI As PublicSabteVamSaveItem) As PublicResultBackProfessional
        ' Reads the view rows whose Id equals the record's Id, which is joined into the filter
        ' text as is.
        Dim stsDT As PublicResultBackProfessional = New FillDs().FillDtVIEW_SabteVam(ConnStr, "Id = " & LdI.Id, "Id")
        If stsDT.Result And Not stsDT.ResultError Then
            Dim DtLoad As DataTable = stsDT.Obj
            ' With no matching row, the fill result is returned unchanged; otherwise the first row
            ' is turned into the calculation collection.
            If DtLoad.Rows.Count > 0 Then
                stsDT = PublicSVKarshenasCalc.RetArrOfSVKarshenasCalcDynamics(DtLoad.Rows(0), -1)
            End If
        End If
        Return stsDT
    End Function

End Class
