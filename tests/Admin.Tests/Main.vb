Imports System.Reflection
Imports Xunit

' The main window as the log-in leaves it: FrmMain with the session in its Tag, its menus filtered
' by the user's rights through its own LoadUserProfile (MainFormPermissions.ApplyUserPermissions).
' It is not shown, so its Load (lock check, timers) does not run.
Public Module Main
    Public Function LoggedIn(ByVal Session As QuateFen.UserSession) As QuateFen.FrmMain
        Dim F As New QuateFen.FrmMain
        F.Tag = Session
        Answering(Sub() Invoke(F, "LoadUserProfile"))
        NoErrors()
        Return F
    End Function

    Public Function Session(ByVal UserName As String) As QuateFen.UserSession
        Return New QuateFen.UserSession With {.UserName = UserName, .IdSal = ActiveSal(), .IdCompany = 1D}
    End Function

    Public Function ActiveSal() As String
        Return CStr(Scalar("SELECT MIN(Id) FROM tblSal WHERE IsActive = 1"))
    End Function

    ''' <summary>Logs UserName in through frmLogin as a user would; the session it gives (Nothing when refused).</summary>
    Public Function LogIn(ByVal UserName As String, ByVal Password As String) As QuateFen.UserSession
        Using Frm As New QuateFen.frmLogin
            Answering(Sub()
                          Frm.Show()
                          Application.DoEvents()
                      End Sub)
            SetText(Frm, "txtUserName", UserName)
            SetText(Frm, "txtPassword", Password)
            Raise(Frm, "BtnOk_Click")
            Return TryCast(Frm.Tag, QuateFen.UserSession)
        End Using
    End Function

    ''' <summary>The menu items (with their sub-items) of MenuItem055_Click's list, from a new FrmMain as it builds them.</summary>
    Public Function OfferedMenus() As ArrayList
        Dim NewFrmMain As New QuateFen.FrmMain
        Dim ArrOfMenu As New ArrayList
        For Each Name As String In {"MenuItem021", "MenuItem024", "MenuItem031", "MenuItem034", "MenuItem041",
                                    "MenuItem042", "MenuItem044", "MenuItem046", "MenuItem047", "MenuItem048"}
            ArrOfMenu.Add(MenuOf(NewFrmMain, Name))
        Next
        Return ArrOfMenu
    End Function
End Module
