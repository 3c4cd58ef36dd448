' Event handlers and members that no other piece of FrmSearchRahn_Ejare holds:
' the form's Load, which builds the facility check lists that the search reads, the person,
' street and property-type pickers that the Enter keys of their boxes open, and GetSetUserName.
Partial Public Class FrmSearchRahn_Ejare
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

    ''' <summary>
    ''' Reads the connection string, then lays out one check list per facility: facilities with
    ''' details (type 2) on Panel2 into ArryOfListView, yes/no facilities (type 1) on Panel4 into
    ''' ArryOfListView1. The search is later built from the items checked in these lists.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        RefreshDataDynamicListViewFacility()
        RefreshDataDynamicListView()
    End Sub

    Private Function RefreshDataDynamicListViewFacility() As Boolean
        CreateLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, " TypeFacility ='2' ", False), Panel2)
    End Function

    Private Function RefreshDataDynamicListView() As Boolean
        CreateLst1(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacility(ConnStr, " TypeFacility ='1' ", False), Panel4)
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
                AddHandler Lst.ItemChecked, AddressOf LstChecked_ItemChecked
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

    ''' <summary>
    ''' Builds one captioned check list per facility row of ds.Tables(1) on mPanel, in rows of
    ''' 157-pixel columns, and keeps them in ArryOfListView1. Label and list share one ListItem whose Tag is
    ''' the facility and whose Tag3/Tag4 are the list and the label.
    ''' </summary>
    Private Function CreateLst1(ByVal ds As System.Data.DataSet, ByVal mPanel As System.Windows.Forms.Panel) As Boolean
        Try
            ArryOfListView1.Clear()
            Dim myTop As Integer = 50
            Dim myLeft As Integer = 30
            For i As Integer = 0 To ds.Tables(1).Rows.Count - 1
                Dim Lst As New WinCreatorComponent.ListView
                Dim Lbl As New Label
                Dim TagLable As New RequireClass.ListItem
                Dim Facility As New RequireClass.SaveItem.PublicFacilitySaveItem
                AddHandler Lst.ItemChecked, AddressOf LstChecked_ItemChecked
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
                FillLst(New RequireClass.LoadClass.LoadDSTable.FillDs().FillDsFacilityDetails(ConnStr, "", StrSe, False), Lst, True)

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
                ArryOfListView1.Add(Lst)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Picks the persons to search for in FrmPersons: their names fill txtPersons one per line and
    ''' ArrayOfPersons holds them. A cancelled picker clears the choice.
    ''' </summary>
    Private Sub ClickBtnPerson()
        Dim Frm As New BasicData.FrmPersons()
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.ShowDialog()
        ArrayOfPersons.Clear()
        If Frm.Tag Is Nothing Then
            txtPersons.Text = ""
            txtPersons.Tag = Nothing
            Exit Sub
        End If
        Dim Names As New List(Of String)
        For Each Item As ListViewItem In CType(Frm.Tag, ListView.SelectedListViewItemCollection)
            Dim Persons As RequireClass.SaveItem.PublicPersonsSaveItem = Item.Tag
            Names.Add(Persons.FN_LN)
            ArrayOfPersons.Add(Persons)
        Next
        txtPersons.Text = String.Join(vbNewLine, Names.ToArray())
        txtPersons.Tag = Frm.Tag
    End Sub

    ''' <summary>
    ''' Picks the streets to search in FrmStreet, each shown as its path
    ''' Ostan/Shahr/Mantaghe/Bolvar/street, one per line; ArrayOfMantaghe holds them.
    ''' </summary>
    Private Sub ClickBtnMantaghe()
        Dim Frm As New BasicData.FrmStreet()
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.ShowDialog()
        ArrayOfMantaghe.Clear()
        If Frm.Tag Is Nothing Then
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
            Exit Sub
        End If
        Dim Names As New List(Of String)
        For Each Item As ListViewItem In CType(Frm.Tag, ListView.SelectedListViewItemCollection)
            Dim Street As RequireClass.SaveItem.PublicStreetSaveItem = Item.Tag
            Names.Add(Street.Bolvar.Mantaghe.Shahr.Ostan.Name & "/" & Street.Bolvar.Mantaghe.Shahr.Name & "/" & Street.Bolvar.Mantaghe.Name & "/" & Street.Bolvar.Name & "/" & Street.Name)
            ArrayOfMantaghe.Add(Street)
        Next
        txtMantaghe.Text = String.Join(vbNewLine, Names.ToArray())
        txtMantaghe.Tag = Frm.Tag
    End Sub

    ''' <summary>
    ''' Picks the property types to search in FrmMelkType, joined with SeperatorForFormatMoney;
    ''' ArrayOfMelkType holds them.
    ''' </summary>
    Private Sub ClickBtnMelkType()
        Dim Frm As New BasicData.FrmMelkType()
        Frm.ISDoubleClickOrEnter = True
        Frm.GetSetUserName = GetSetUserName
        Frm.ShowDialog()
        ArrayOfMelkType.Clear()
        If Frm.Tag Is Nothing Then
            txtMelkType.Text = ""
            txtMelkType.Tag = Nothing
            Exit Sub
        End If
        Dim Names As New List(Of String)
        For Each Item As ListViewItem In CType(Frm.Tag, ListView.SelectedListViewItemCollection)
            Dim MelkType As RequireClass.SaveItem.PublicMelkTypeSaveItem = Item.Tag
            Names.Add(MelkType.Name)
            ArrayOfMelkType.Add(MelkType)
        Next
        txtMelkType.Text = String.Join(RequireClass.Seperator.SeperatorForFormatMoney, Names.ToArray())
        txtMelkType.Tag = Frm.Tag
    End Sub

End Class
