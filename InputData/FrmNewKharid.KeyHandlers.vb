' This partial form code enables the search inputs, moves focus along the form when keys are
' pressed, and puts "0.00" back into the four price and area masked fields whenever they are left
' empty. It also runs a FileWorker's CountWords on a BackgroundWorker thread. When the worker
' finishes, the handler shows any error, deletes the file at SharedPathFile only after a
' successful run, and always sets the form enabled again.
Imports System.Drawing.Printing
Imports InputData.ClsMain.Temp
Imports InputData.ClsMain
Imports System.IO
Imports PicPreview.FileWorker
Imports System.ComponentModel
Imports PicPreview
Imports DialogDescription
Imports ScanData
Imports DynamicReport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports WinCreatorComponent

Partial Public Class FrmNewKharid
    Inherits System.Windows.Forms.Form

#Region " Active & Deactive Controls Method "

    Private Sub Active()
        Me.UltraMskPriceMin.Enabled = True
        Me.UltraMskPriceMax.Enabled = True
        Me.txtDesc.Enabled = True
        Me.txtDate.Enabled = True
        Me.BtnMantaghe.Enabled = True
        Me.BtnMelkType.Enabled = True
        Me.UltraMskBedRooms.Enabled = True
        Me.UltraMskInfrastructureMin.Enabled = True
        Me.UltraMskInfrastructureMax.Enabled = True
        Me.Panel4.Enabled = True
        Me.Panel6.Enabled = True
        Me.Panel2.Enabled = True
        Me.BtnAccept.Enabled = True
        Me.BtnClear.Enabled = True
    End Sub


#End Region

#Region " All Keydown Event "


    ''' <summary>
    ''' Only the Enter character (Chr 13) is acted on. SelectNextControl moves forward to the next
    ''' tab stop, searches nested controls, and wraps to the first control after the last one, so
    ''' Enter works like Tab across these seven inputs.
    ''' </summary>
    Private Sub SelectedEvent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, txtDesc.KeyPress, UltraMskInfrastructureMin.KeyPress, UltraMskInfrastructureMax.KeyPress, UltraMskBedRooms.KeyPress, UltraMskPriceMin.KeyPress, UltraMskPriceMax.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.SelectNextControl(DirectCast(sender, System.Windows.Forms.Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Any key, not just Enter, calls ClickBtnPerson. The Tag check has an empty body, so focus
    ''' stays on txtPersons afterwards.
    ''' </summary>
    Private Sub txtPersons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPersons.KeyPress
        ClickBtnPerson()
        If (Me.txtPersons.Tag IsNot Nothing) Then
        End If
    End Sub

    ''' <summary>
    ''' Any key calls ClickBtnMantaghe. Focus moves on to txtMelkType only if the Tag is non-Nothing
    ''' after that call. Together with the next handler this forms the chain txtMantaghe, then
    ''' txtMelkType, then UltraMskBedRooms.
    ''' </summary>
    Private Sub txtMantaghe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMantaghe.KeyPress
        ClickBtnMantaghe()
        If (Me.txtMantaghe.Tag IsNot Nothing) Then
            Me.txtMelkType.Focus()
        End If
    End Sub

    Private Sub txtMelkType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMelkType.KeyPress
        ClickBtnMelkType()
        If (Me.txtMelkType.Tag IsNot Nothing) Then
            Me.UltraMskBedRooms.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This runs on key release, so after the user deletes every character (for example with
    ''' Backspace) the field at once reads "0.00" again and never stays empty. The three handlers
    ''' below do the same for their own fields.
    ''' </summary>
    Private Sub UltraMskInfrastructureMin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskInfrastructureMin.KeyUp
        If UltraMskInfrastructureMin.Text = "" Then
            UltraMskInfrastructureMin.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskInfrastructureMax_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskInfrastructureMax.KeyUp
        If UltraMskInfrastructureMax.Text = "" Then
            UltraMskInfrastructureMax.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskPriceMin_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceMin.KeyUp
        If UltraMskPriceMin.Text = "" Then
            UltraMskPriceMin.Text = "0.00"
        End If
    End Sub

    Private Sub UltraMskPriceMax_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPriceMax.KeyUp
        If UltraMskPriceMax.Text = "" Then
            UltraMskPriceMax.Text = "0.00"
        End If
    End Sub

#End Region

#Region " Background_Worker Sent Files Section "

    ''' <summary>
    ''' Exactly one branch is taken: an error shows a message, a cancellation only enables the form,
    ''' and success deletes the shared file. Any exception from the delete is swallowed, so a locked
    ''' or missing file never blocks re-enabling.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If Not (e.Error Is Nothing) Then
                DialogDescription.Show.ErrorMsgBox("Error: " + e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
                Me.Enabled = True
            ElseIf e.Cancelled Then
                Me.Enabled = True
            Else
                Try
                    If File.Exists(SharedPathFile) = True Then
                        File.Delete(SharedPathFile)
                    End If
                Catch ex As Exception
                End Try
                Me.Enabled = True
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox("Error: " + e.Error.Message, True, "بروز خطا در هنگام تكميل عمليات.")
            Me.Enabled = True
        End Try
        Me.Focus()
    End Sub

    ''' <summary>
    ''' No progress is shown, so any progress the worker reports has no visible effect.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub

    ''' <summary>
    ''' This runs on a thread-pool thread. If e.Argument is not a FileWorker, DirectCast throws, and
    ''' BackgroundWorker passes that exception to the completed handler as e.Error.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim processor As BackgroundWorker = DirectCast(sender, BackgroundWorker)
        Dim fw As FileWorker = DirectCast(e.Argument, FileWorker)
        fw.CountWords(processor, e)
    End Sub

#End Region

End Class
