' Collects a date, a progress text and an amount, and returns them to the caller as a
' PublicConditionsSaveItem stored in the form's Tag. Load clears Tag, and Cancel closes without
' setting it, so the caller reads Nothing unless Accept passed validation. Accept runs
' DataValidation first. It then converts the date text through ClassDateTime.miladi and builds the
' item with AddDirectItem before closing.
Imports WinCreatorComponent

Public Class FrmNewConditions

#Region "Events"
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            Dim ConvertDate As New RequireClass.ClassDateTime
            Me.Tag = Me.AddDirectItem(CDate(ConvertDate.miladi(Trim(txtDate.Text))), Trim(txtIncrease.Text), Trim(UltraMskPrice.Text))
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order (date, amount, progress) and stops at the first failure,
    ''' focusing that control and returning False.
    ''' </summary>
    Public Function DataValidation() As Boolean
        DataValidation = True
        ' The trimmed text of an empty date mask is only its separators, so this catches a date
        ' that was never typed.
        If Trim(txtDate.Text) = "/  /" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            txtDate.Focus()
            DataValidation = False
            Exit Function
        Else
            Dim DataValid As New RequireClass.ValidationData
            If DataValid.ValidData(txtDate.Text) = False Then
                DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & DataValid.MinYearMD & " و " & DataValid.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                DataValidation = False
                Exit Function
            End If
        End If


        ' OrElse skips the zero comparison for non-numeric text, so text such as "abc" is rejected
        ' without a conversion error.
        If Not IsNumeric(UltraMskPrice.Text) = True OrElse UltraMskPrice.Text = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا  مبلغ را به طور صحيح انتخاب كنيد.")
            UltraMskPrice.Focus()
            DataValidation = False
            Exit Function
        End If

        If Trim(txtIncrease.Text) = "" Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا پيشرفت كار را به طور كامل وارد كنيد.")
            txtIncrease.Focus()
            DataValidation = False
            Exit Function

        End If
    End Function
    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Tag = Nothing
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Parses the amount with CDec. Any exception returns Nothing, which Accept then places in Tag.
    ''' </summary>
    Public Function AddDirectItem(ByVal DateStep As Date, ByVal IncreaseStep As String, ByVal PriceStep As String) As RequireClass.SaveItem.PublicConditionsSaveItem
        Try
            Dim PaymentSaveItem As New RequireClass.SaveItem.PublicConditionsSaveItem
            Dim ConvertDate As New RequireClass.ClassDateTime

            PaymentSaveItem.DateStep = DateStep
            PaymentSaveItem.PriceStep = CDec(PriceStep)
            PaymentSaveItem.IncreaseStep = IncreaseStep


            Return PaymentSaveItem

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub UltraMskPrice_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPrice.KeyUp
        ' Puts 0 back when the amount field is cleared, so it never stays empty.
        If UltraMskPrice.Text = "" Then UltraMskPrice.Text = 0
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UltraMskPrice.KeyPress, txtDate.KeyPress, txtIncrease.KeyPress
        ' Enter (character 13) moves focus to the next control in tab order instead of submitting.
        If e.KeyChar = Chr(13) Then SelectNextControl(sender, True, True, True, True)
    End Sub
End Class
