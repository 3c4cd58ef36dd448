' Event handlers and members that no other piece of FrmEditKharid holds: the properties
' FrmKharid sets, Load (builds the facility lists, then shows the request and marks it as being
' edited) and FormClosing (clears the mark).
Partial Public Class FrmEditKharid
    Inherits System.Windows.Forms.Form

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal Value As String)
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
            ' The list row is shown in the update colours while it is being edited; BtnCancel_Click
            ' gives it its normal colours back.
            Value.BackColor = RequireClass.DesignClass.BackColorForSelectItemOnListViewWhenUpdate
            Value.ForeColor = RequireClass.DesignClass.ForeColorForSelectItemOnListViewWhenUpdate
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
            Radif = Trim(Value)
        End Set
    End Property

    Public Property GetSetProperties() As RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal Value As RequireClass.SaveItem.PublicKharidFacilityHomeStaticSaveItem)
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

    ''' <summary>
    ''' ConnStr is read first; the facility lists must exist before LoadDataDynamic ticks the
    ''' stored facilities in them.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UltraGroupBox3.Text = "ويرايش اطلاعات متقاضي خريد ملك مربوط به رديف " & Radif
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
        RefreshDataDynamicListViewFacility()
        RefreshDataDynamicCheckBox()

        LoadDataStatic(GetSetProperties, GetSetMantaghe, GetSetMelkType)
        LoadDataDynamic(GetSetProperties)

        UpdateUserEditorForKharidFacilityHome(CStr(GetSetProperties.Id), GetSetUserName)
    End Sub

    Private Sub FrmEditKharid_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UpdateUserEditorForKharidFacilityHome(CStr(GetSetProperties.Id), DBNull.Value)
    End Sub

    ''' <summary>
    ''' Marks the record as being edited by UserEditor (UpdateUserEditorForKharidFacilityHome); DBNull clears the mark.
    ''' </summary>
    Private Function UpdateUserEditorForKharidFacilityHome(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim Cmd As New System.Data.SqlClient.SqlCommand
        Dim Cnn As New System.Data.SqlClient.SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cnn.Open()
            Cmd.CommandText = "UpdateUserEditorForKharidFacilityHome"
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Cmd.Parameters("@Id").Value = Trim(CStr(GetSetProperties.Id))
            Cmd.Parameters("@UserEditor").Value = UserEditor
            Cmd.ExecuteNonQuery()
            Cnn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
        End Try
        Return Nothing
    End Function

    Private Function RefreshDataDynamicListViewFacility() As Boolean
        ' Facilities with details (type 2) each get their own check list on Panel2.
        CreateLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, " TypeFacility ='2' ", False), Panel2)
    End Function

    Private Function RefreshDataDynamicCheckBox() As Boolean
        ' Yes/no facilities (type 1) are the items of ListView1.
        FillCheck(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, " TypeFacility ='1' ", False))
    End Function

    ''' <summary>
    ''' Lists the yes/no facilities in ListView1, each item carrying its PublicFacilitySaveItem in
    ''' Tag, and keeps the items in ArrayOfCheck.
    ''' </summary>
    Private Function FillCheck(ByVal dsChk As System.Data.DataSet) As Boolean
        Try
            ArrayOfCheck.Clear()
            ListView1.Items.Clear()
            For i As Integer = 0 To dsChk.Tables(1).Rows.Count - 1
                Dim Item As New RequireClass.SaveItem.PublicFacilitySaveItem
                Item.Id = dsChk.Tables(1).Rows(i).Item("Id")
                Item.Name = dsChk.Tables(1).Rows(i).Item("Name")
                Dim LvItem As New ListViewItem
                LvItem.SubItems.Add(Item.Name)
                LvItem.StateImageIndex = 0
                LvItem.Text = Item.Name
                LvItem.Tag = Item
                ListView1.Items.Add(LvItem)
                ArrayOfCheck.Add(LvItem)
            Next
            If ListView1.Items.Count > 0 Then
                ListView1.Items(0).Selected = True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills one facility's list with its details, each item carrying its
    ''' PublicFacilityDetailsSaveItem in Tag. With YesNo the stored "0"/"1" show as
    ''' "ندارد"/"دارد". Returns False on any error.
    ''' </summary>
    Private Function FillLst(ByVal dsLst As System.Data.DataSet, ByVal Lst As System.Windows.Forms.ListView, Optional ByVal YesNo As Boolean = False) As Boolean
        Try
            Lst.Items.Clear()
            For i As Integer = 0 To dsLst.Tables(1).Rows.Count - 1
                Dim Item As New RequireClass.SaveItem.PublicFacilityDetailsSaveItem
                Item.Id = dsLst.Tables(1).Rows(i)("Id")
                Item.Name = dsLst.Tables(1).Rows(i)("Name")
                If YesNo Then
                    If Item.Name = "0" Then
                        Item.Name = "ندارد"
                    ElseIf Item.Name = "1" Then
                        Item.Name = "دارد"
                    End If
                End If
                Item.Facility.Id = dsLst.Tables(1).Rows(i)("IdFacility")
                Item.Facility.Name = dsLst.Tables(1).Rows(i)("Facility")
                Item.ViewFacility = dsLst.Tables(1).Rows(i)("ViewFacility")
                Dim LvItem As New ListViewItem
                LvItem.SubItems.Add(Item.Name)
                LvItem.StateImageIndex = 0
                LvItem.Text = Item.Name
                LvItem.Tag = Item
                Lst.Items.Add(LvItem)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one captioned check list per facility row of ds.Tables(1) on mPanel, in rows of
    ''' 157-pixel columns, and keeps them in ArryOfListView. Label and list share one ListItem whose Tag is
    ''' the facility and whose Tag3/Tag4 are the list and the label.
    ''' </summary>
    Private Function CreateLst(ByVal ds As System.Data.DataSet, ByVal mPanel As System.Windows.Forms.Panel) As Boolean
        Try
            ArryOfListView.Clear()
            Dim myTop As Integer = 50
            Dim myLeft As Integer = 30
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim Lst As New WinCreatorComponent.ListView
                Dim Lbl As New Label
                Dim TagLable As New RequireClass.ListItem
                Dim Facility As New RequireClass.SaveItem.PublicFacilitySaveItem
                Facility.Id = ds.Tables(1).Rows(i)("Id")
                Facility.Name = ds.Tables(1).Rows(i)("Name")
                Facility.TypeFacility = ds.Tables(1).Rows(i)("TypeFacility")
                TagLable.Tag = Facility
                TagLable.Tag3 = Lst
                TagLable.Tag4 = Lbl
                Lst.Tag = TagLable
                Lbl.Tag = TagLable

                Lbl.Parent = mPanel
                Lbl.Text = Facility.Name
                Lbl.RightToLeft = Windows.Forms.RightToLeft.Yes
                Lbl.BorderStyle = BorderStyle.Fixed3D
                Lbl.TextAlign = ContentAlignment.TopCenter
                Lbl.ForeColor = Color.Brown
                Lbl.BringToFront()

                Lst.Parent = mPanel
                Lst.RightToLeftLayout = True
                Lst.CheckBoxes = True
                Lst.View = View.List
                Lst.Scrollable = True
                Lst.ContextMenuStrip = ContextMenuStrip2
                Lst.BringToFront()
                StrSe = " ( IdFacility = '" & Facility.Id & "' and ViewFacility=1)"
                FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacilityDetails(ConnStr, "", StrSe, False), Lst)

                Lbl.Size = New Size(157, Lbl.Height)
                Lst.Size = New Size(157, 80)
                Lbl.Location = New Point(myLeft, myTop)
                Lst.Location = New Point(myLeft, myTop + Lbl.Height)
                If myLeft + (2 * Lst.Width) + 20 < mPanel.Width Then
                    myLeft = myLeft + Lst.Width + 10
                Else
                    myLeft = 30
                    myTop = myTop + 80 + 30
                End If
                ArryOfListView.Add(Lst)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
