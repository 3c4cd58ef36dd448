Imports RequireClass

''' <summary>
''' How the user leaves the program (FrmMain.FunctionExitModel reads GetSetExitModel once the
''' dialog closes, and MenuItem28_Click acts on it): exit (ExitAndClose), exit and back up
''' (OnlyExit: the backup tool backs up and does not start the program again), change user
''' (Cancel: the main window closes and the log-in comes back), cancel (None: nothing happens).
''' </summary>
Public Class FrmExitWithBackup

    Private ExitModel As CssEnum.ExitModel = CssEnum.ExitModel.None

    Public Property GetSetExitModel() As CssEnum.ExitModel
        Get
            Return ExitModel
        End Get
        Set(ByVal value As CssEnum.ExitModel)
            ExitModel = value
        End Set
    End Property

    Private Sub Choose(ByVal Model As CssEnum.ExitModel)
        GetSetExitModel = Model
        DialogResult = If(Model = CssEnum.ExitModel.None, DialogResult.Cancel, DialogResult.OK)
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Choose(CssEnum.ExitModel.ExitAndClose)
    End Sub

    Private Sub BtnExitAndBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExitAndBackup.Click
        Choose(CssEnum.ExitModel.OnlyExit)
    End Sub

    Private Sub BtnChangeUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChangeUser.Click
        Choose(CssEnum.ExitModel.Cancel)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Choose(CssEnum.ExitModel.None)
    End Sub

End Class
