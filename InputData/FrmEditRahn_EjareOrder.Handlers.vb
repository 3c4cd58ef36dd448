' Event handlers that no other piece of FrmEditRahn_EjareOrder holds:
' the Accept and Cancel buttons.
Partial Public Class FrmEditRahn_EjareOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the edited request as FrmEditKharid does: the fixed fields, then the regions,
    ''' property types and facilities, each old set deleted before the new one is written. A failed
    ''' step stops the later ones; the list row is refreshed only when every step succeeded.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If Not StaticDataValidation() Then Exit Sub
        If Not ValidationMainData() Then Exit Sub
        If Not DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) = Windows.Forms.DialogResult.OK Then Exit Sub

        If Not EditDataStatic(GetSetProperties.Id) Then Exit Sub

        If Not DeleteDataMantaghe(GetSetProperties.Id) Then Exit Sub
        If Not EditDataMantaghe(GetSetProperties.Id) Then Exit Sub

        If Not DeleteDataMelkType(GetSetProperties.Id) Then Exit Sub
        If Not EditDataMelkType(GetSetProperties.Id) Then Exit Sub

        If Not DeleteDataDynamic(GetSetProperties.Id) Then Exit Sub
        If Not EditDataDynamic(GetSetProperties.Id) Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات امكانات صورت نگرفت اين ركورد را ويرايش كنيد.")
            Exit Sub
        End If

        DialogDescription.Show.InfoMsgBox("ثبت ويرايش اطلاعات با موفقيت صورت گرفت.")
        UpdateDirectItem(GetSetItem, txtPersons.Tag)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives the list row its normal colours back (GetSetItem marked it as being edited) and
    ''' closes; FormClosing clears the editing mark.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Try
            GetSetItem.ForeColor = RequireClass.DesignClass.DefaultForeColorForListViewItem
            GetSetItem.BackColor = RequireClass.DesignClass.DefaultBackColorForListViewItem
        Catch : End Try
        Me.Close()
    End Sub

End Class
