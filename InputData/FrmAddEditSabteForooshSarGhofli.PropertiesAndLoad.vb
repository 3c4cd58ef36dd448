' Prepares this form to add or edit one record. The caller sets the GetSet properties first, then
' the Load handler uses them to choose between new and edit mode. In new mode the UcKarshenasCalc
' controls are built with no saved values. In edit mode the form is filled from GetSetProperties,
' LoadAllUc reads saved calculation values from the view row, and those values go into the same
' controls. Next is enabled only when loading succeeds.
Imports RequireClass.SaveItem

Partial Public Class FrmAddEditSabteForooshSarGhofli
    Inherits System.Windows.Forms.Form

    Public Property GetSetNewSalId As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property

    Public Property GetSetUserName As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property

    Public Property GetSetLst As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property

    Public Property GetSetRadif As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
    End Property
    Public Property GetSetProperties As PublicSabteSarGhofliSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As PublicSabteSarGhofliSaveItem)
            MyRs = value
        End Set
    End Property
    Public Property GetSetItem As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            ' value must not be Nothing, because its colors are changed before it is stored; this
            ' recolors the caller's own list row so the row being edited stands out.
            value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property
    ''' <summary>
    ''' Next, Back and Accept start disabled and stay that way if any load step fails, so the user
    ''' cannot move on with a half-filled form. ClearData runs before either mode fills the fields.
    ''' </summary>
    Private Sub FrmTypeL_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        BtnNext.Enabled = False
        BtnBack.Enabled = False
        BtnAccept.Enabled = False
        Dim MyCls As WinAppXml.ProjectSecurity.ConfigConnection = New WinAppXml.ProjectSecurity.ConfigConnection()
        ConnStr = MyCls.GetSettings.AppSettings.ConnectionString.Value
        ' The date shown is today's short date string converted by GetshamsiHistory.
        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString())

        ClearData()
        If GetSetFormMode = FormMode.NewMode Then
            ' Passing Nothing in place of saved values makes ExecAllUc build the controls empty.
            ' On success its Obj is read as the collection of UcKarshenasCalc controls.
            Dim ReturnRes As RequireClass.ResultBack.PublicResultBackProfessional = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            If ReturnRes.Result And ReturnRes.ResultError = False Then
                ArrOfUcKarshenasCalc = CType(ReturnRes.Obj, Collections.ObjectModel.Collection(Of UcKarshenasCalc))
                BtnNext.Enabled = True
            Else
                BtnNext.Enabled = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
            End If
        Else
            Me.Text = "ويرايش اطلاعات ثبت فروش سرقفلي مربوط به رديف " & Radif
            Dim ResultLoad As RequireClass.ResultBack.PublicResultBack = LoadData(GetSetProperties)
            Dim RetResu As RequireClass.ResultBack.PublicResultBackProfessional = LoadAllUc(GetSetProperties)
            Dim ArrOfSVKarshenasCalc As Collections.ObjectModel.Collection(Of PublicSVKarshenasCalc)
            ' The TypeOf check is needed because LoadAllUc returns the raw DataTable result when
            ' no row matches. In that case, or on failure, the controls are built empty instead of
            ' failing on the cast.
            If RetResu.Result = True And RetResu.ResultError = False AndAlso TypeOf RetResu.Obj Is Collections.ObjectModel.Collection(Of PublicSVKarshenasCalc) Then
                ArrOfSVKarshenasCalc = CType(RetResu.Obj, Collections.ObjectModel.Collection(Of PublicSVKarshenasCalc))
                RetResu = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, ArrOfSVKarshenasCalc, ConnStr)
            Else
                RetResu = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)

            End If
            ' Edit mode succeeds only if both LoadData and ExecAllUc succeed; then the current
            ' user is recorded as the editor of this record Id.
            If RetResu.Result And RetResu.ResultError = False And ResultLoad.Result Then
                ArrOfUcKarshenasCalc = CType(RetResu.Obj, Collections.ObjectModel.Collection(Of UcKarshenasCalc))
                UpdateUserEditorForSabteSarGhofli(CStr(GetSetProperties.Id), GetSetUserName)
                BtnNext.Enabled = True
            Else
                BtnNext.Enabled = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
            End If

        End If
        txtIdForosh.Focus()
    End Sub
    Public Function LoadAllUc(LdI As PublicSabteSarGhofliSaveItem) As RequireClass.ResultBack.PublicResultBackProfessional
        ' Reads the view row whose Id equals the record's Id, sorted by Id.
        Dim ReturnRes As RequireClass.ResultBack.PublicResultBackProfessional = New RequireClass.LoadClass.LoadDSTable.FillDs().FillDtVIEW_SabteSarGhofli(ConnStr, "Id = " & CStr(LdI.Id), "Id")
        If ReturnRes.Result And ReturnRes.ResultError = False Then
            Dim dt As DataTable = CType(ReturnRes.Obj, DataTable)
            ' With zero rows ReturnRes is returned unchanged, still holding the DataTable, so
            ' callers must check the type of Obj.
            If dt.Rows.Count > 0 Then
                ReturnRes = PublicSVKarshenasCalc.RetArrOfSVKarshenasCalcDynamics(dt.Rows(0), -1)
            End If
        End If
        Return ReturnRes
    End Function


End Class
