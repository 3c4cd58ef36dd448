' Sets up the form that adds or edits one record. The properties hand it a year id, user name,
' list view, record object and list item before it is shown, and string values are trimmed on the
' way in. On load the form reads the connection string, fills the date, clears the inputs and
' builds the calculation controls inside UltraGroupBoxKarshenas. In new mode those controls start
' empty; otherwise the record's fields and saved calculation items are loaded first and passed in.
' BtnNext is enabled only when building succeeds, so a failure leaves every navigation button
' disabled.
Imports System.Collections.ObjectModel
Imports WinCreatorComponent

Partial Public Class FrmAddEditSabtePishForoosh
    Inherits System.Windows.Forms.Form


    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            ' Trimming here means padded input and unpadded input store the same id.
            NewSalId = Trim(value)
        End Set
    End Property

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property

    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
    End Property

    Public Property GetSetProperties() As RequireClass.SaveItem.PublicSabtePishForooshSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicSabtePishForooshSaveItem)
            MyRs = value
        End Set
    End Property

    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' The item is recolored as it is assigned, so the row being edited stands out in the
            ' list while the form is open.
            value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate

            MyItem = value
        End Set
    End Property

    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' All three buttons start disabled and only BtnNext is turned back on below, once loading
        ' succeeds.
        BtnNext.Enabled = False
        BtnBack.Enabled = False
        BtnAccept.Enabled = False
        Dim Pconfig As New WinAppXml.ProjectSecurity.ConfigConnection
        Dim XmlConfig As WinAppXml.ProjectSecurity.ConfigConnection.SetConfig
        XmlConfig = Pconfig.GetSettings()
        ' ConnStr must be set before any call below, since ExecAllUc, LoadData and LoadAllUc all
        ' use it.
        ConnStr = XmlConfig.AppSettings.ConnectionString.Value

        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(DateTime.Now.ToShortDateString)


        ' Inputs are cleared before either mode fills them, so the form never shows stale values.
        ClearData()

        If GetSetFormMode = FormMode.NewMode Then
            Dim PrResulUcKarshs As RequireClass.ResultBack.PublicResultBackProfessional
            ' Passing Nothing for the saved items builds the controls with no earlier values.
            PrResulUcKarshs = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            If PrResulUcKarshs.Result = True And PrResulUcKarshs.ResultError = False Then
                ArrOfUcKarshenasCalc = CType(PrResulUcKarshs.Obj, Collection(Of UcKarshenasCalc))
                BtnNext.Enabled = True
            Else
                BtnNext.Enabled = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
            End If
        Else
            Dim PrResulUcKarshs As RequireClass.ResultBack.PublicResultBackProfessional
            Dim PrResulLoad As RequireClass.ResultBack.PublicResultBack
            ' LoadData's result is only checked later, together with the control build, so a
            ' failed field load still lets the controls be built but keeps BtnNext disabled.
            PrResulLoad = LoadData(GetSetProperties)
            PrResulUcKarshs = LoadAllUc(GetSetProperties)
            If PrResulUcKarshs.Result = True And PrResulUcKarshs.ResultError = False Then
                Dim ArrSVKarshenasCalcSave As Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc)
                ArrSVKarshenasCalcSave = CType(PrResulUcKarshs.Obj, Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc))
                ' The saved items read from the record are passed in, so each control starts with
                ' its stored values.
                PrResulUcKarshs = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, ArrSVKarshenasCalcSave, ConnStr)

            Else
                ' When the saved items cannot be read, the controls are still built, but empty, as
                ' in new mode.
                PrResulUcKarshs = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            End If
            ' Both the control build and the field load must succeed before the user may go on.
            If PrResulUcKarshs.Result = True And PrResulUcKarshs.ResultError = False AndAlso PrResulLoad.Result = True Then
                ArrOfUcKarshenasCalc = CType(PrResulUcKarshs.Obj, Collection(Of UcKarshenasCalc))
                ' The current user is recorded against the record's Id only after a successful
                ' load.
                UpdateUserEditorForSabtePishForoosh(GetSetProperties.Id, GetSetUserName)
                BtnNext.Enabled = True
            Else
                BtnNext.Enabled = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
            End If
        End If
        txtIdForosh.Focus()
    End Sub

    ''' <summary>
    ''' Reads the record's row by Id and converts its first row into saved calculation items. When
    ''' no row matches, the query result from FillDtVIEW_SabtePishForoosh is returned with Result set to False.
    ''' </summary>
    Public Function LoadAllUc(ByVal LdI As RequireClass.SaveItem.PublicSabtePishForooshSaveItem) As RequireClass.ResultBack.PublicResultBackProfessional
        Dim PrResul As RequireClass.ResultBack.PublicResultBackProfessional
        Dim Ds As New RequireClass.LoadClass.LoadDSTable.FillDs
        PrResul = Ds.FillDtVIEW_SabtePishForoosh(ConnStr, "Id = " & LdI.Id, "Id")
        ' When the query itself fails, its result is returned unchanged, and the caller then
        ' builds the controls without saved items.
        If PrResul.Result = True And PrResul.ResultError = False Then
            Dim Dt As DataTable = CType(PrResul.Obj, DataTable)
            If Dt.Rows.Count > 0 Then
                PrResul = RequireClass.SaveItem.PublicSVKarshenasCalc.RetArrOfSVKarshenasCalcDynamics(Dt.Rows(0), -1)
            Else
                PrResul.Result = False
            End If
        End If
        Return PrResul
    End Function

End Class
