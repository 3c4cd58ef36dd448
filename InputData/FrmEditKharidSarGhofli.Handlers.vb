' Event handlers that no other piece of FrmEditKharidSarGhofli holds:
' the person, region and clear buttons.
Partial Public Class FrmEditKharidSarGhofli
    Inherits System.Windows.Forms.Form

    Private Sub BtnPersonsProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPersonsProperties.Click
        ClickBtnPerson()
        If txtPersons.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnMantaghe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMantaghe.Click
        ClickBtnMantaghe()
        If txtMantaghe.Tag IsNot Nothing Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ClearData()
    End Sub

    ''' <summary>
    ''' Empties the inputs as FrmNewKharidSarGhofli's Clear does and leaves only the person picker
    ''' usable until an applicant is chosen again.
    ''' </summary>
    Private Sub ClearData()
        txtPersons.Clear()
        txtPersonsFax.Clear()
        txtPersonsMobil.Clear()
        TxtPersonsPhone.Clear()
        TxtAddressPersons.Clear()
        txtMantaghe.Clear()
        UltraMskAreaMin.Text = "0.00"
        UltraMskAreaMax.Text = "0.00"
        txtDate.Text = New RequireClass.ClassDateTime().GetshamsiHistory(DateTime.Now.ToShortDateString)
        UltraMskPriceMax.Text = "0.00"
        UltraMskPriceMin.Text = "0.00"
        txtDesc.Text = ""
        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = False
        Next
        LVDataMainPic.Items.Clear()
        InActive()
    End Sub

End Class
