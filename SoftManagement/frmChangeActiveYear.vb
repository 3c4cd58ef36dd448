Imports System.Data.SqlClient
Imports System.Globalization
Imports WinAppXml.ProjectSecurity

''' <summary>
''' Changes the working year (tblSal). LatestUserAndSal is the main window's session (an object with
''' UserName, IdSal and IdCompany); on OK the chosen year becomes the active one (tblSal.IsActive)
''' and Tag holds the new session (UserName, IdSal, IdCompany) for the main window to take IdSal from.
''' </summary>
Public Class frmChangeActiveYear

    ''' <summary>The session the dialog hands back in Tag.</summary>
    Public Class UserAndSal
        ''' <summary>
        ''' Holds the chosen user name; it stays "" only when neither the dialog's GetSetUserName
        ''' nor the incoming session gives one.
        ''' </summary>
        Public UserName As String = ""
        ''' <summary>
        ''' Holds the chosen year's Id as the trimmed string taken from the list item's Tag, not as
        ''' the column's own type.
        ''' </summary>
        Public IdSal As Object
        ''' <summary>
        ''' Copied unchanged from the incoming session; Nothing when that session has no IdCompany
        ''' member.
        ''' </summary>
        Public IdCompany As Object
    End Class

    ''' <summary>
    ''' Set through GetSetUserName; when not empty it takes precedence over the session's UserName
    ''' in the result built by BtnAccept_Click.
    ''' </summary>
    Private UserName As String = ""
    ''' <summary>
    ''' Only ever read through SessionValue, so any object with UserName, IdSal and IdCompany
    ''' members can be passed in, and Nothing just gives empty values.
    ''' </summary>
    Private mLatestUserAndSal As Object
    Private ConnStr As String = ""

    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            ' Trimming means a value of only spaces counts as empty, so the session's name is used
            ' instead.
            UserName = Trim(value)
        End Set
    End Property

    Public Property LatestUserAndSal() As Object
        Get
            Return mLatestUserAndSal
        End Get
        Set(ByVal value As Object)
            mLatestUserAndSal = value
        End Set
    End Property

    ''' <summary>Reads a member of the late-bound session object; Nothing when it has none.</summary>
    Private Shared Function SessionValue(ByVal Session As Object, ByVal Name As String) As Object
        If Session Is Nothing Then Return Nothing
        Try
            ' CallByName looks the member up by name at run time; a missing member and a getter
            ' that throws both end as Nothing.
            Return CallByName(Session, Name, CallType.Get)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes a date as a Persian-calendar year/month/day string, padded to 4/2/2 digits, so day 5
    ''' of month 1 of year 1402 gives "1402/01/05"; Nothing or DBNull give "" so empty columns show
    ''' blank cells.
    ''' </summary>
    Private Shared Function ToShamsi(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return ""
        Dim D As Date = CDate(Value)
        Dim Pc As New PersianCalendar
        Return Pc.GetYear(D).ToString("0000") & "/" & Pc.GetMonth(D).ToString("00") & "/" & Pc.GetDayOfMonth(D).ToString("00")
    End Function

    Private Sub frmChangeActiveYear_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Cleared first so that closing without OK leaves Tag as Nothing, which means no change
        ' was made.
        Tag = Nothing
        ConnStr = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        ' Gives "" when the session or its IdSal is missing; the value is compared with each
        ' item's text below so the current year comes up selected.
        Dim CurrentSal As String = Trim(CStr(If(SessionValue(mLatestUserAndSal, "IdSal"), "")))
        lblCurrent.Text = "سال مالي جاري : " & CurrentSal
        Try
            LVSal.Items.Clear()
            Using Cnn As New SqlConnection(ConnStr)
                Using Cmd As New SqlCommand("SELECT Id, StartDay, EndDay, IsActive FROM tblSal ORDER BY Id", Cnn)
                    Cnn.Open()
                    Using Rd As SqlDataReader = Cmd.ExecuteReader()
                        While Rd.Read()
                            ' The Id is trimmed for both the text and the Tag, so a padded value
                            ' still matches CurrentSal.
                            Dim Itm As New ListViewItem(Trim(CStr(Rd("Id"))))
                            Itm.SubItems.Add(ToShamsi(Rd("StartDay")))
                            Itm.SubItems.Add(ToShamsi(Rd("EndDay")))
                            Itm.Tag = Trim(CStr(Rd("Id")))
                            LVSal.Items.Add(Itm)
                            If Itm.Text = CurrentSal Then Itm.Selected = True
                        End While
                    End Using
                End Using
            End Using
            ' Falls back to the first year when the current one is not listed, so OK has a
            ' selection whenever any year exists.
            If LVSal.SelectedItems.Count = 0 AndAlso LVSal.Items.Count > 0 Then LVSal.Items(0).Selected = True
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري سالهاي مالي.")
        End Try
    End Sub

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        If LVSal.SelectedItems.Count = 0 Then
            DialogDescription.Show.ErrorMsgBox("", False, "لطفا سال مالي را انتخاب كنيد.")
            Exit Sub
        End If
        Dim IdSal As String = CStr(LVSal.SelectedItems(0).Tag)
        Try
            Using Cnn As New SqlConnection(ConnStr)
                ' One statement marks the chosen year active and every other row inactive, so at
                ' most one row keeps IsActive = 1.
                Using Cmd As New SqlCommand("UPDATE tblSal SET IsActive = CASE WHEN Id = @IdSal THEN 1 ELSE 0 END", Cnn)
                    Cmd.Parameters.Add("@IdSal", SqlDbType.NVarChar, 50).Value = IdSal
                    Cnn.Open()
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "تغيير سال مالي با شكست روبه رو گرديد.")
            ' On failure the dialog stays open and Tag stays Nothing.
            Exit Sub
        End Try
        Dim Result As New UserAndSal
        Result.UserName = If(UserName <> "", UserName, CStr(If(SessionValue(mLatestUserAndSal, "UserName"), "")))
        Result.IdSal = IdSal
        Result.IdCompany = SessionValue(mLatestUserAndSal, "IdCompany")
        Tag = Result
        DialogResult = DialogResult.OK
    End Sub

    Private Sub LVSal_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LVSal.DoubleClick
        ' Double-clicking a year runs the same check and update as the OK button.
        BtnAccept.PerformClick()
    End Sub
End Class
