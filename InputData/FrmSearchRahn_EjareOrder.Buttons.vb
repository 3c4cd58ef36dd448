' The buttons of FrmSearchRahn_EjareOrder that no other piece joins, as FrmSearchForosh has them: the pickers,
' building the filter (BtnAccept, handed back in Tag) and emptying it (BtnClear).
Partial Public Class FrmSearchRahn_EjareOrder

    ''' <summary>
    ''' The picker buttons share one pattern: open the picker, then move focus past the button only
    ''' if the text box's Tag is set afterwards.
    ''' </summary>
    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        If Not txtPersons.Tag Is Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnMantaghe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
        If Not txtMantaghe.Tag Is Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnMelkType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMelkType.Click
        ClickBtnMelkType()
        If Not txtMelkType.Tag Is Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Facility filters from both list groups are joined with OR, and the static field filter is
    ''' ANDed onto that. The result goes into Me.Tag for the caller; an empty string means no filter.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        ' Both list groups are turned into text before validation runs, so this work is done even
        ' when validation then fails and the form stays open.
        Dim NewStr As String = ""
        Dim Str1 As String = CreateAllDynamicSearchFormAllList(ArryOfListView)
        Dim str2 As String = CreateAllDynamicSearchFormAllList(ArryOfListView1)
        ' When validation fails, the form stays open and Me.Tag is left as it was.
        If StaticDataValidation() Then
            ' The column names go to CreateAllStaticSearch in this order; the branches below treat
            ' an empty str3 as no static filter.
            Dim str3 As String = Me.CreateAllStaticSearch("IdStreet", "IdPersons", "IdMelkType", "BedRooms", "Infrastructure", "PriceEjareMax", "PriceEjareMin", "PriceRahnMin", "PriceRahnMax", "DateRahnEjare")
            Dim Dynamic As String = ""
            ' Example: Str1 "(A)", str2 "(B)" and str3 "X" give "((A) or (B) ) And (X)".
            If Str1 <> "" And str2 <> "" Then
                Dynamic = Str1 & " or " & str2
            ElseIf Str1 <> "" Then
                Dynamic = Str1
            ElseIf str2 <> "" Then
                Dynamic = str2
            End If
            If Dynamic <> "" And str3 <> "" Then
                NewStr = "(" & Dynamic & " ) And (" & str3 & ")"
            ElseIf Dynamic <> "" Then
                NewStr = "(" & Dynamic & " )"
            ElseIf str3 <> "" Then
                NewStr = "(" & str3 & ")"
            End If
            Me.Tag = NewStr
            Me.Close()
        End If
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()
    End Sub

    ''' <summary>
    ''' Each text box and its Tag are cleared together, so the pickers' Tag checks see no selection.
    ''' The area, floor-count and floor fields are left as they are here.
    ''' </summary>
    Private Sub ClearData()
        Me.txtPersons.Clear()
        Me.txtPersons.Tag = Nothing
        Me.txtMantaghe.Clear()
        Me.txtMantaghe.Tag = Nothing
        Me.txtMelkType.Clear()
        Me.txtMelkType.Tag = Nothing
        ArrayOfPersons.Clear()
        ArrayOfMantaghe.Clear()
        ArrayOfMelkType.Clear()
        UltraMskBedRoom1.Text = ""
        UltraMskBedRoom2.Text = ""
        UltraMskInfrastructure1.Text = ""
        UltraMskInfrastructure2.Text = ""
        UltraMskPriceEjareMax.Text = ""
        UltraMskPriceEjareMin.Text = ""
        UltraMskPriceRahnMax.Text = ""
        UltraMskPriceRahnMin.Text = ""
        DateRahnEjare1.Text = ""
        DateRahnEjare2.Text = ""
        ' Every item in both list groups is unchecked; the lists and their items stay in place.
        For Each Lst As ListView In ArryOfListView
            For Each It As ListViewItem In Lst.Items
                It.Checked = False
            Next
        Next
        For Each Lst As ListView In ArryOfListView1
            For Each It As ListViewItem In Lst.Items
                It.Checked = False
            Next
        Next
    End Sub
End Class
