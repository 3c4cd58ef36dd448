' Holds the property accessors and the load logic for a form that adds or edits a phone-sale
' record. String setters trim their input, and setting the item recolors the list row being
' edited. On load, the form reads the connection string, stamps today's date and clears its
' inputs. It then builds the expert-calculation controls, either empty in new mode or from the
' record's stored calculations in edit mode. A successful build enables only Next, while Back and
' Accept stay disabled throughout load.
Imports RequireClass
Partial Public Class FrmAddEditSabteForooshPhone
    Inherits System.Windows.Forms.Form

#Region "Properties"

    Public Property GetSetNewSalId As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            ' Trimming here keeps surrounding whitespace out of the stored year id.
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

#End Region
    Public Property GetSetLst As ListView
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
    Public Property GetSetProperties() As SaveItem.PublicSabtePhoneSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As SaveItem.PublicSabtePhoneSaveItem)
            MyRs = value
        End Set
    End Property

    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            Dim MyBackColor As System.Drawing.Color
            ' The row is highlighted with the update colors before it is stored, so value must not
            ' be Nothing.
            value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All navigation starts disabled, and only Next is re-enabled after the controls build
        ' successfully.
        BtnNext.Enabled = False
        BtnBack.Enabled = False
        BtnAccept.Enabled = False
        ' ConnStr must be set here, before ExecAllUc and LoadAllUc, which both receive it.
        ConnStr = (New WinAppXml.ProjectSecurity.ConfigConnection).GetSettings.AppSettings.ConnectionString.Value

        txtDate.Text = (New ClassDateTime).GetshamsiHistory(Date.Now.ToShortDateString)

        ClearData()

        If GetSetFormMode = FormMode.NewMode Then
            ' Passing Nothing as the existing calculations builds the group box with no saved
            ' values.
            Dim RsI As ResultBack.PublicResultBackProfessional = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            If RsI.Result And Not RsI.ResultError Then
                ArrOfUcKarshenasCalc = RsI.Obj
                BtnNext.Enabled = True
            Else
                BtnNext.Enabled = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
            End If

        Else
            Text = "ويرايش اطلاعات " & " ثبت فروش تلفن مربوط به رديف " & Radif
            ' The result of LoadData is checked only later, together with the control build, so a
            ' failed load still builds the controls but leaves every button disabled.
            Dim RsLoad As ResultBack.PublicResultBack = LoadData(GetSetProperties)

            Dim Rs As ResultBack.PublicResultBackProfessional = LoadAllUc(GetSetProperties)
            Dim ArrOfKarshenas As ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc)
            ' Stored calculations are reused only when the query succeeded and returned the
            ' expected collection type; otherwise the controls are built empty, as in new mode.
            If Rs.Result And Not Rs.ResultError And TypeOf Rs.Obj Is ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc) Then
                ArrOfKarshenas = Rs.Obj
                Rs = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, ArrOfKarshenas, ConnStr)
            Else
                Rs = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
            End If

            If Rs.Result And Not Rs.ResultError And RsLoad.Result Then
                ArrOfUcKarshenasCalc = Rs.Obj
                ' The current user is recorded as this record's editor only after both the data
                ' load and the control build succeed.
                UpdateUserEditorForSabtePhone(GetSetProperties.Id, GetSetUserName)
                BtnNext.Enabled = True
            Else
                BtnNext.Enabled = False
                BtnBack.Enabled = False
                BtnAccept.Enabled = False
            End If
        End If
        txtIdForosh.Focus()
    End Sub
    Public Function LoadAllUc(ByVal LdI As SaveItem.PublicSabtePhoneSaveItem) As ResultBack.PublicResultBackProfessional
        Dim FillLs As New LoadClass.LoadDSTable.FillDs
        'ارسال شماره پرونده برای خواندن کل پرونده 
        Dim Rs As RequireClass.ResultBack.PublicResultBackProfessional = FillLs.FillDtVIEW_SabtePhone(ConnStr, "Id = " & LdI.Id, "Id")
        If Rs.Result And Not Rs.ResultError Then
            Dim MyDt As DataTable = Rs.Obj
            ' When no row matches, Rs still carries the DataTable in Obj, so the caller's type
            ' check fails and it falls back to an empty build.
            If MyDt.Rows.Count > 0 Then
                Rs = SaveItem.PublicSVKarshenasCalc.RetArrOfSVKarshenasCalcDynamics(MyDt.Rows(0), -1)
            End If
        End If
        Return Rs
    End Function

End Class
