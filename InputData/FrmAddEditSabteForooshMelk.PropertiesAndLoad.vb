' Lets the caller hand the form its year id, user name, list view, row number, saved record and
' list item through properties, then fills the form when it loads. Load reads those properties, so
' they must be set before the form is shown. In new mode it clears the fields and builds the
' UcKarshenasCalc controls with no saved values. In edit mode it loads the record, reads its
' stored calculation rows through LoadAllUc, and passes them to ExecAllUc so the controls show the
' saved values.
Imports WinCreatorComponent
Imports RequireClass
Imports RequireClass.LoadClass.LoadDSTable

Partial Public Class FrmAddEditSabteForooshMelk
    Inherits WinCreatorComponent.FrmWithOperation

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            ' The id, user name and row number setters trim the value, so surrounding spaces are
            ' never stored.
            NewSalId = Trim(Value)
        End Set
    End Property
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            UserName = Trim(Value)
        End Set
    End Property
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal Value As ListView)
            Lst = Value

        End Set
    End Property
    Public Property GetSetRadif As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            Radif = Trim(Value)
        End Set
    End Property
    Public Property GetSetProperties As SaveItem.PublicSabteMelkSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal Value As SaveItem.PublicSabteMelkSaveItem)
            MyRs = Value
        End Set
    End Property
    Public Property GetSetItem As Windows.Forms.ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal Value As Windows.Forms.ListViewItem)
            ' Assigning an item recolours it with the update highlight before storing it, so the
            ' row being edited stands out in the list.
            Value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = Value
        End Set
    End Property

    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All three buttons start disabled, and only Next is enabled again, and only when
        ' ExecAllUc succeeds.
        BtnNext.Enabled = False
        BtnBack.Enabled = False
        BtnAccept.Enabled = False
        Dim WDb As New WinAppXml.ProjectSecurity.ConfigConnection
        ' The connection string is read on each load and kept in ConnStr for ExecAllUc and
        ' LoadAllUc.
        ConnStr = WDb.GetSettings.AppSettings.ConnectionString.Value
        Select Case GetSetFormMode
            Case FormMode.NewMode
                txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
                ClearData()
                ' Passing Nothing as the saved list builds the controls with no prior values.
                Dim Rs As ResultBack.PublicResultBackProfessional = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
                If Rs.Result = True And Rs.ResultError = False Then
                    ArrOfUcKarshenasCalc = Rs.Obj
                    BtnNext.Enabled = True
                Else
                    BtnNext.Enabled = False
                    BtnBack.Enabled = False
                    BtnAccept.Enabled = False
                End If
            Case Else
                Me.Text = ("ويرايش اطلاعات ثبت فروش ملك مربوط به رديف " & Radif)

                ' If the record can't be loaded, the form is cleared and Load returns early, so
                ' the buttons stay disabled and focus is not moved.
                If LoadData(GetSetProperties).Result = False Then
                    ClearData()
                    ClearTag()
                    Exit Sub
                End If
                Dim BRs As ResultBack.PublicResultBackProfessional = LoadAllUc(GetSetProperties)
                Dim Rs As ResultBack.PublicResultBackProfessional
                ' The TypeOf test guards the assignment below: when LoadAllUc found no row, Obj is
                ' still the DataTable, so the test fails and the controls are built empty.
                If (BRs.Result = True And BRs.ResultError = False) AndAlso TypeOf BRs.Obj Is ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc) Then
                    Dim Arr As ObjectModel.Collection(Of SaveItem.PublicSVKarshenasCalc) = BRs.Obj
                    Rs = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Arr, ConnStr)
                Else
                    Rs = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)
                End If
                If Rs.Result = True And Rs.ResultError = False Then
                    ArrOfUcKarshenasCalc = Rs.Obj
                    BtnNext.Enabled = True
                    ' The current user is recorded against the record's Id only after the controls
                    ' were built successfully.
                    UpdateUserEditorForSabteMelk(CStr(GetSetProperties.Id), GetSetUserName)
                Else
                    BtnNext.Enabled = False
                    BtnBack.Enabled = False
                    BtnAccept.Enabled = False
                End If

        End Select

        txtIdForosh.Focus()
    End Sub

    Public Function LoadAllUc(ByVal LdI As SaveItem.PublicSabteMelkSaveItem) As ResultBack.PublicResultBackProfessional
        ' The filter is built by concatenation, so Id 15 gives "Id = 15", and results are sorted
        ' by Id.
        Dim Rs As ResultBack.PublicResultBackProfessional = New FillDs().FillDtVIEW_SabteMelk(ConnStr, "Id = " & LdI.Id, "Id")

        If Rs.Result = True And Rs.ResultError = False Then
            Dim Dt As DataTable = Rs.Obj
            If Dt.Rows.Count > 0 Then
                ' Only the first matching row is converted; when no row matches, the fill result
                ' is returned as it came.
                Rs = RequireClass.SaveItem.PublicSVKarshenasCalc.RetArrOfSVKarshenasCalcDynamics(Dt.Rows(0), -1)
            End If

        End If
        Return Rs
    End Function
End Class
