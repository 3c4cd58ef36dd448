' Runs a form for editing one Rahn/Ejare order record, whose values the caller passes in through
' the properties before showing it. On Load it reads the connection string and shows today's
' Shamsi date. It builds one checkbox ListView per type '2' facility in Panel2 and fills ListView1
' with type '1' facilities. It then loads the record into those controls and stamps the record in
' the database with the current user as its editor. Closing the form clears that stamp by writing
' DBNull through the same stored procedure, so GetSetProperties must be set before the form loads.
Imports System.Data.SqlClient
Imports System.Data
Imports DialogDescription
Imports RequireClass
Imports RequireClass.LoadClass
Imports RequireClass.LoadClass.LoadDSTable
Imports RequireClass.SaveItem
Partial Public Class FrmEditRahn_EjareOrder
    Inherits System.Windows.Forms.Form

#Region "VariablesShared"
#End Region


#Region "Properties"
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
            ' Trimmed here so stray spaces never reach the @UserEditor parameter written on Load.
            UserName = Trim(Value)
        End Set
    End Property

    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal Value As String)
            NewSalId = Trim(Value)
        End Set
    End Property

    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal Value As ListViewItem)
            ' The passed item is recoloured to mark it as being updated, so assigning Nothing
            ' would fail before MyItem is set.
            Value.BackColor = DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = Value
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

    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal Value As String)
            ' The trimmed value is appended to the UltraGroupBox3 caption on Load.
            Radif = Trim(Value)
        End Set
    End Property

    ''' <summary>
    ''' Load and FormClosing both read this record's Id.
    ''' </summary>
    Public Property GetSetProperties() As PublicRahnEjareForOrderFacilityHomeStaticSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal Value As PublicRahnEjareForOrderFacilityHomeStaticSaveItem)
            MyRs = Value
        End Set
    End Property

    Public Property GetSetMantaghe() As ArrayList
        Get
            Return ArrayOfMantaghe
        End Get
        Set(ByVal Value As ArrayList)
            ArrayOfMantaghe = Value
        End Set
    End Property

    Public Property GetSetMelkType() As ArrayList
        Get
            Return ArrayOfMelkType
        End Get
        Set(ByVal Value As ArrayList)
            ArrayOfMelkType = Value
        End Set
    End Property
#End Region


    Private Sub FrmEditKharid_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' DBNull.Value clears the editor column that Load filled with the user name.
        UpdateUserEditorForRahnEjareForOrderFacilityHome(CStr(GetSetProperties.Id), DBNull.Value)
    End Sub
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UltraGroupBox3.Text = "ويرايش اطلاعات متقاضي رهن و اجاره مربوط به رديف " & Radif
        ' ConnStr is assigned before the refresh calls below, which pass it to FillDs.
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings.AppSettings.ConnectionString.Value
        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
        RefreshDataDynamicListViewFacility()
        RefreshDataDynamicCheckBox()

        LoadDataStatic(GetSetProperties, GetSetMantaghe, GetSetMelkType)
        ' Runs after both refresh calls, so the facility list views and ListView1 already hold
        ' their items when the record is loaded into them.
        LoadDataDynamic(GetSetProperties)

        UpdateUserEditorForRahnEjareForOrderFacilityHome(CStr(GetSetProperties.Id), GetSetUserName)
    End Sub

    Private Function UpdateUserEditorForRahnEjareForOrderFacilityHome(ByVal Id As String, ByVal UserEditor As Object)
        Dim MyCom As New System.Data.SqlClient.SqlCommand
        Dim MyConB As New System.Data.SqlClient.SqlConnection
        Try
            MyConB.ConnectionString = ConnStr
            MyCom.CommandType = CommandType.StoredProcedure
            MyCom.Connection = MyConB
            MyConB.Open()
            MyCom.CommandText = "UpdateUserEditorForRahnEjareForOrderFacilityHome"
            MyCom.Parameters.Add("@Id", SqlDbType.Decimal)
            MyCom.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            MyCom.Parameters("@Id").Value = Trim(CStr(GetSetProperties.Id))
            MyCom.Parameters("@UserEditor").Value = UserEditor
            MyCom.ExecuteNonQuery()
            MyConB.Close()

        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If MyConB.State = ConnectionState.Open Then MyConB.Close()
        End Try
    End Function

    Private Function RefreshDataDynamicListViewFacility() As Boolean
        ' Each type '2' facility becomes a labelled checkbox ListView inside Panel2.
        CreateLst(New FillDs().FillDsFacility(ConnStr, " TypeFacility ='2' ", False), Panel2)
    End Function

    Private Function RefreshDataDynamicCheckBox() As Boolean
        FillCheck(New FillDs().FillDsFacility(ConnStr, " TypeFacility ='1' ", False))
    End Function

#Region "ListView"
    ''' <summary>
    ''' Reads the second table (index 1) of the dataset and turns each row into a ListViewItem whose
    ''' Tag is a PublicFacilitySaveItem. The item is also kept in ArrayOfCheck. Any exception
    ''' returns False and leaves whatever rows were added so far.
    ''' </summary>
    Private Function FillCheck(ByVal dsChk As System.Data.DataSet) As Boolean
        Try
            ArrayOfCheck.Clear()
            ListView1.Items.Clear()
            Dim Selected As Boolean = False

            For i As Integer = 0 To dsChk.Tables(1).Rows.Count - 1
                Dim item As New PublicFacilitySaveItem
                item.Id = dsChk.Tables(1).Rows(i).Item("Id")
                item.Name = dsChk.Tables(1).Rows(i).Item("Name")
                Dim MyItem As New ListViewItem
                MyItem.SubItems.Add(item.Name)
                MyItem.StateImageIndex = 0
                MyItem.Text = item.Name
                MyItem.Tag = item
                ListView1.Items.Add(MyItem)

                ArrayOfCheck.Add(MyItem)
            Next
            ' Selected is never set True in this method, so the first item is selected whenever
            ' the list is not empty.
            If Selected = False Then
                If ListView1.Items.Count > 0 Then
                    ListView1.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as FillCheck, but each Tag carries a detail row with its parent facility's Id
    ''' and Name and its ViewFacility flag. The target list is cleared first.
    ''' </summary>
    Private Function FillLst(ByVal dsLst As System.Data.DataSet, ByVal Lst As ListView) As Boolean
        Try
            Lst.Items.Clear()
            For i As Integer = 0 To dsLst.Tables(1).Rows.Count - 1
                Dim item As New PublicFacilityDetailsSaveItem
                item.Id = dsLst.Tables(1).Rows(i).Item("Id")
                item.Name = dsLst.Tables(1).Rows(i).Item("Name")
                item.Facility.Id = dsLst.Tables(1).Rows(i).Item("IdFacility")
                item.Facility.Name = dsLst.Tables(1).Rows(i).Item("Facility")
                item.ViewFacility = dsLst.Tables(1).Rows(i).Item("ViewFacility")
                Dim MyItem As New ListViewItem
                MyItem.SubItems.Add(item.Name)

                MyItem.StateImageIndex = 0
                MyItem.Text = item.Name
                MyItem.Tag = item
                Lst.Items.Add(MyItem)

            Next

            If dsLst.Tables(1).Rows.Count > 0 Then
                If Lst.Items.Count > 0 Then
                    Lst.Items(0).Selected = True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lays the lists out left to right from x=30, y=50, each 157 wide and 80 high under a label.
    ''' After each one, the code checks whether the next would still fit, using LstLeft + 2*157 + 20
    ''' against the panel width. For a 500 wide panel, the first list at 30 passes (364) and the
    ''' next goes to 197. At 197 the check fails (531), so the third wraps to x=30 and y = 50 + 80 +
    ''' 30 = 160.
    ''' </summary>
    Private Function CreateLst(ByVal ds As DataSet, ByVal mPanel As Panel)

        Try
            ArryOfListView.Clear()
            Dim Top As Integer = 50
            Dim LstLeft As Integer = 30
            Dim HorizontalSpace As Integer = 10
            Dim VerticalSpace As Integer = 30

            Dim LstWidth As Integer = 157
            Dim LstHeight As Integer = 80
            Dim Selected As Boolean = False
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim Lst As New WinCreatorComponent.ListView
                Dim LabNam As New Windows.Forms.Label
                Dim ListI As New ListItem
                Dim ItemL As New PublicFacilitySaveItem

                ItemL.Id = ds.Tables(1).Rows(i).Item("Id")
                ItemL.Name = ds.Tables(1).Rows(i).Item("Name")
                ItemL.TypeFacility = ds.Tables(1).Rows(i).Item("TypeFacility")

                ' One ListItem links the facility record, the list view and its label, so either
                ' control's Tag reaches the other control and the facility.
                ListI.Tag = ItemL
                ListI.Tag3 = Lst
                ListI.Tag4 = LabNam

                Lst.Tag = ListI
                LabNam.Tag = ListI
                LabNam.Parent = mPanel

                LabNam.Text = Lst.Tag.Tag.Name
                LabNam.RightToLeft = Windows.Forms.RightToLeft.Yes
                LabNam.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
                LabNam.BringToFront()


                LabNam.TextAlign = ContentAlignment.TopCenter
                LabNam.ForeColor = Color.Brown

                Lst.Parent = mPanel
                Lst.BringToFront()
                Lst.RightToLeftLayout = True

                Lst.CheckBoxes = True

                Lst.View = View.List
                Lst.Scrollable = True
                Lst.ContextMenuStrip = ContextMenuStrip2
                ' StrSe is a shared field overwritten on each pass, and it keeps only details of
                ' this facility with ViewFacility = 1.
                StrSe = " ( IdFacility = '" & Lst.Tag.Tag.Id & "' and ViewFacility=1)"
                FillLst(New FillDs().FillDsFacilityDetails(ConnStr, "", StrSe, False), Lst)
                Selected = True

                LabNam.Size = New Size(LstWidth, LabNam.Height)
                Lst.Size = New Size(LstWidth, LstHeight)
                LabNam.Location = New Point(LstLeft, Top)
                Lst.Location = New Point(LstLeft, Top + LabNam.Height)

                If LstLeft + 2 * Lst.Width + 2 * HorizontalSpace < mPanel.Width Then
                    LstLeft = LstLeft + Lst.Width + HorizontalSpace
                Else
                    LstLeft = 30
                    Top = VerticalSpace + LstHeight + Top
                End If

                ' ArryOfListView was cleared at the start, so it holds only the lists built by
                ' this call.
                ArryOfListView.Add(Lst)
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads the ListItem from the button's Tag and filters details by the facility Id reached
    ''' through Tag3's Tag. Unlike CreateLst, the filter has no ViewFacility condition. It then
    ''' refills the ListView held in the form's Lst field, the one set through GetSetLst.
    ''' </summary>
    Private Sub BtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        Dim tag As ListItem = CType(btn.Tag, ListItem)
        Dim cbo As ComboBox = CType(tag.Tag3, ComboBox)
        StrSe = " ( IdFacility = '" & cbo.Tag.Tag.Id & "')"
        FillLst(New FillDs().FillDsFacilityDetails(ConnStr, "", StrSe, False), Lst)
    End Sub
#End Region
End Class
