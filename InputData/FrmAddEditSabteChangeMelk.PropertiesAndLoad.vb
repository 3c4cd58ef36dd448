' Supplies wrapper properties for state the caller sets on the form, and the load routine that
' prepares the form in new or edit mode. String setters trim their input. The item setter recolors
' the list row before storing it. On load the buttons are disabled, the connection string and the
' current date (via GetshamsiHistory) are read, and the fields are cleared. The calculator
' controls are then built through UcKarshenasCalc.ExecAllUc; in edit mode the stored record is
' loaded first and its saved calculator values are passed in.
Imports System.Collections.ObjectModel
Imports WinCreatorComponent
Partial Public Class FrmAddEditSabteChangeMelk : Inherits WinCreatorComponent.FrmWithOperation

    Public Property GetSetNewSalId() As String
        Set(value As String)
            ' Surrounding spaces are removed, so " 1402 " is stored and returned as "1402".
            NewSalId = Trim(value)
        End Set
        Get
            Return NewSalId
        End Get
    End Property

    Public Property GetSetUserName() As String
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
        Get
            Return UserName
        End Get
    End Property

    Public Property GetSetLst() As ListView
        Set(ByVal Value As ListView)
            Lst = Value
        End Set
        Get
            Return Lst
        End Get
    End Property

    Public Property GetSetRadif() As String
        Set(ByVal Value As String)
            Radif = Trim(Value)
        End Set
        Get
            Return Radif
        End Get
    End Property

    Public Property GetSetProperties() As RequireClass.SaveItem.PublicSabteChangeMelkSaveItem
        Set(ByVal Value As RequireClass.SaveItem.PublicSabteChangeMelkSaveItem)
            MyRs = Value
        End Set
        Get
            Return MyRs
        End Get
    End Property

    Public Property GetSetItem() As System.Windows.Forms.ListViewItem
        Set(ByVal Value As System.Windows.Forms.ListViewItem)
            ' Value must not be Nothing, because its colors are set before it is stored.
            Value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = Value
        End Set
        Get
            Return MyItem
        End Get
    End Property

    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All three buttons start disabled. Only a successful build of the calculator controls
        ' re-enables Next, and no path in this routine enables Back or Accept.
        Me.BtnNext.Enabled = False
        Me.BtnBack.Enabled = False
        Me.BtnAccept.Enabled = False
        ' ConnStr must be set here, before ExecAllUc and LoadAllUc use it.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings().AppSettings.ConnectionString.Value
        Me.txtDate.Text = (New RequireClass.ClassDateTime).GetshamsiHistory(Date.Now.ToShortDateString)
        ClearData()

        ' Any other mode is handled as an edit, which needs GetSetProperties and Radif to have
        ' been set by the caller.
        If GetSetFormMode = FormMode.NewMode Then
            Dim RsUc As RequireClass.ResultBack.PublicResultBackProfessional = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            If RsUc.Result And Not RsUc.ResultError Then
                Me.ArrOfUcKarshenasCalc = RsUc.Obj
                Me.BtnNext.Enabled = True
            Else
                Me.BtnNext.Enabled = False
                Me.BtnBack.Enabled = False
                Me.BtnAccept.Enabled = False
            End If
        Else
            ' The title includes the row number held in Radif.
            Me.Text = "ويرايش اطلاعات ثبت معاوضه ملك مربوط به رديف " & Radif
            ' If the record fails to load, the fields are cleared and the routine returns with
            ' every button disabled, and the focus call is skipped.
            If LoadData(GetSetProperties).Result = False Then
                ClearData()
                Exit Sub
            End If
            Dim Rs0 As RequireClass.ResultBack.PublicResultBackProfessional = LoadAllUc(GetSetProperties)
            Dim RsUc As RequireClass.ResultBack.PublicResultBackProfessional
            ' If the saved calculator values cannot be read, the controls are still built, with
            ' Nothing as in new mode, instead of stopping.
            If Rs0.Result And Not Rs0.ResultError Then
                Dim ArrSt As Collection(Of RequireClass.SaveItem.PublicSVKarshenasCalc) = Rs0.Obj
                RsUc = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, ArrSt, ConnStr)
            Else
                RsUc = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            End If
            If RsUc.Result And Not RsUc.ResultError Then
                Me.ArrOfUcKarshenasCalc = RsUc.Obj
                ' Conditions are loaded and the editing user recorded only after the controls are
                ' built successfully.
                LoadDataConditions(GetSetProperties)
                UpdateUserEditorForSabteChangeMelk(GetSetProperties.Id, GetSetUserName)
                Me.BtnNext.Enabled = True
            Else
                Me.BtnNext.Enabled = False
                Me.BtnBack.Enabled = False
                Me.BtnAccept.Enabled = False
            End If
        End If
        Me.BtnIdForosh1.Focus()
    End Sub

    Public Function LoadAllUc(ByVal LdI As RequireClass.SaveItem.PublicSabteChangeMelkSaveItem) As RequireClass.ResultBack.PublicResultBackProfessional
        ' The filter is built by concatenation, so a record with Id 5 gives "Id = 5", sorted by
        ' Id.
        Dim Rps As RequireClass.ResultBack.PublicResultBackProfessional = (New RequireClass.LoadClass.LoadDSTable.FillDs).FillDtVIEW_SabteChangeMelk(ConnStr, "Id = " & LdI.Id, "Id")
        If Rps.Result And Not Rps.ResultError Then
            Dim Dt As DataTable = Rps.Obj
            If Dt.Rows.Count > 0 Then
                ' Only the first matching row is converted, and that conversion's result is
                ' returned directly.
                Return RequireClass.SaveItem.PublicSVKarshenasCalc.RetArrOfSVKarshenasCalcDynamics(Dt.Rows(0), -1)
            End If
            Rps.Result = False
        End If
        ' When the query fails or finds no row, the query result itself is returned, marked as not successful.
        Return Rps
    End Function

End Class
