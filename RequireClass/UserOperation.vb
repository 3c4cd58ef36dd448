' The state of the logged-in users (tblUserState: one row per user who has the program open).
Namespace UserOperation

    Public Class UserOperation

        ''' <summary>Marks the user as no longer connected (on exit, backup, restore, update).</summary>
        Public Shared Function UpdateUserPropertyStateDisConnect(ByVal UserName As String, ByVal ConnStr As String) As ResultBack.PublicResultBackProfessional
            Dim R As New ResultBack.PublicResultBackProfessional
            Try
                Execute(ConnStr, "UPDATE tblUserState SET IsConnected = 0, LastActive = @Now WHERE UserName = @UserName",
                        P("@Now", Date.Now), P("@UserName", NzStr(UserName)))
                R.Result = True
                R.ResultError = False
            Catch ex As Exception
                R.Result = False
                R.ResultError = True
                R.Obj = ex.Message
            End Try
            Return R
        End Function

        ''' <summary>
        ''' Takes the user off every row and one-editor-at-a-time operation the user holds open
        ''' (UserEditor, the commission-rate flag), so other users can select them. The user's
        ''' connection state in tblUserState is left as it is.
        ''' </summary>
        Public Shared Function DeleteOneUserForSelectOtherOperation(ByVal UserName As String, ByVal ConnStr As String) As ResultBack.PublicResultBackProfessional
            Dim R As New ResultBack.PublicResultBackProfessional
            Try
                For Each T As String In {"tblDateGhati", "tblNerkhGroup", "tblFacilityHome", "tblPishForoosh", "tblRahnEjareFacilityHome", "tblKharidFacilityHome",
                                         "tblRahnEjareForOrderFacilityHome", "tblPhone", "tblSarGhofli", "tblVam", "tblKharidPhone", "tblKharidSarGhofli", "tblKharidVam",
                                         "tblSabteMelk", "tblSabteChangeMelk", "tblSabtePhone", "tblSabteVam", "tblSabteSarGhofli", "tblSabtePishForoosh", "tblSabteRahnEjare", "tblSanad"}
                    Execute(ConnStr, "UPDATE " & T & " SET UserEditor = NULL WHERE UserEditor = @UserName", P("@UserName", NzStr(UserName)))
                Next
                Execute(ConnStr, "UPDATE tblSetting SET FlagForNerkh = 0, UserEditorForNerkh = NULL WHERE UserEditorForNerkh = @UserName", P("@UserName", NzStr(UserName)))
                R.Result = True
                R.ResultError = False
            Catch ex As Exception
                R.Result = False
                R.ResultError = True
                R.Obj = ex.Message
            End Try
            Return R
        End Function

    End Class

    Public Class CheckUserState

        ''' <summary>The connection FirstIntialaize was given, which CheckActiveUser goes on using.</summary>
        Private Shared SessionConnStr As String = ""

        ''' <summary>Records that the user has the program open on this computer.</summary>
        Public Shared Function FirstIntialaize(ByVal UserName As String, ByVal ConnStr As String) As ResultBack.PublicResultBackProfessional
            Dim R As New ResultBack.PublicResultBackProfessional
            Try
                SessionConnStr = ConnStr
                Dim N As Integer = Execute(ConnStr, "UPDATE tblUserState SET IsConnected = 1, ComputerName = @ComputerName, LoginTime = @Now, LastActive = @Now WHERE UserName = @UserName",
                                           P("@ComputerName", Environment.MachineName), P("@Now", Date.Now), P("@UserName", NzStr(UserName)))
                If N = 0 Then
                    Execute(ConnStr, "INSERT INTO tblUserState (UserName, IsConnected, ComputerName, LoginTime, LastActive) VALUES (@UserName, 1, @ComputerName, @Now, @Now)",
                            P("@UserName", NzStr(UserName)), P("@ComputerName", Environment.MachineName), P("@Now", Date.Now))
                End If
                R.Result = True
                R.ResultError = False
            Catch ex As Exception
                R.Result = False
                R.ResultError = True
                R.Obj = ex.Message
            End Try
            Return R
        End Function

        ''' <summary>
        ''' Called by the main window's timer: refreshes the user's last activity. When the user's
        ''' row says the user was disconnected (by the administrator), the timers stop, the user is
        ''' told and the main window closes; Result is then False.
        ''' </summary>
        Public Shared Function CheckActiveUser(ByVal MainForm As Form, ByVal TimerActive As Timer, ByVal TimerConnect As Timer, ByVal UserName As String) As ResultBack.PublicResultBackProfessional
            Dim R As New ResultBack.PublicResultBackProfessional
            Try
                Dim ConnStr As String = If(SessionConnStr <> "", SessionConnStr, New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value)
                If ConnStr = "" Then
                    R.Result = True
                    Return R
                End If
                Dim Dt As DataTable = GetTable(ConnStr, "SELECT IsConnected FROM tblUserState WHERE UserName = @UserName", P("@UserName", NzStr(UserName)))
                If Dt.Rows.Count > 0 AndAlso Dt.Rows(0)("IsConnected") IsNot DBNull.Value AndAlso Not CBool(Dt.Rows(0)("IsConnected")) Then
                    TimerActive.Enabled = False
                    TimerConnect.Enabled = False
                    DialogDescription.Show.InfoMsgBox("ارتباط شما با نرم افزار توسط مدير سيستم قطع شده است.")
                    MainForm.Close()
                    R.Result = False
                Else
                    Execute(ConnStr, "UPDATE tblUserState SET LastActive = @Now WHERE UserName = @UserName", P("@Now", Date.Now), P("@UserName", NzStr(UserName)))
                    R.Result = True
                End If
                R.ResultError = False
            Catch ex As Exception
                R.Result = False
                R.ResultError = True
                R.Obj = ex.Message
            End Try
            Return R
        End Function

    End Class

End Namespace

' The agency's own details that printed reports carry (tblCoPro).
Namespace CompanyManagement

    Public Class ManageData

        Private ReadOnly IdCoPro As Object
        Private ReadOnly ConnStr As String

        Public Sub New(ByVal IdCoPro As Object, ByVal ConnStr As String)
            Me.IdCoPro = IdCoPro
            Me.ConnStr = ConnStr
        End Sub

        Private Function Query() As String
            Return "SELECT Id, CName, IsDate, IsPCount, RDownCenter, RDownLeft, RDownRight FROM tblCoPro WHERE Id = @Id"
        End Function

        ''' <summary>The company's row in Tables(0); an empty table when it cannot be read.</summary>
        Public Function FillDSMain() As DataSet
            Dim Ds As New DataSet
            Try
                Ds.Tables.Add(GetTable(ConnStr, Query, P("@Id", Val(NzStr(IdCoPro)))))
            Catch ex As Exception
                Ds.Tables.Add(New DataTable)
            End Try
            Return Ds
        End Function

        ''' <summary>The company's details as a PublicSaveCoPro, or Nothing when there is no row.</summary>
        Public Function LoadSaveItem(ByVal Ds As DataSet) As SaveItem.PublicSaveCoPro
            If Ds Is Nothing OrElse Ds.Tables.Count = 0 OrElse Ds.Tables(0).Rows.Count = 0 Then Return Nothing
            Dim Row As DataRow = Ds.Tables(0).Rows(0)
            Dim S As New SaveItem.PublicSaveCoPro
            S.CName = NzStr(Row("CName"))
            S.IsDate = Row("IsDate") IsNot DBNull.Value AndAlso CBool(Row("IsDate"))
            S.IsPCount = Row("IsPCount") IsNot DBNull.Value AndAlso CBool(Row("IsPCount"))
            S.RDownCenter = NzStr(Row("RDownCenter"))
            S.RDownLeft = NzStr(Row("RDownLeft"))
            S.RDownRight = NzStr(Row("RDownRight"))
            Return S
        End Function

        ''' <summary>The company's row as a DataTable in Obj (for the designed reports).</summary>
        Public Function FillDtMain() As ResultBack.PublicResultBackProfessional
            Dim R As New ResultBack.PublicResultBackProfessional
            Try
                R.Obj = GetTable(ConnStr, Query, P("@Id", Val(NzStr(IdCoPro))))
                R.Result = True
                R.ResultError = False
            Catch ex As Exception
                R.Obj = ex.Message
                R.Result = False
                R.ResultError = True
            End Try
            Return R
        End Function

    End Class

End Namespace
