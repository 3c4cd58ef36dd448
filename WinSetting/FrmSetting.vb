Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinExplorerBar
Imports RequireClass
Imports WinAppXml.ProjectSecurity

''' <summary>
''' The program's settings: the look of the main window's explorer bar (kept in the settings file,
''' AppSettings.xml, and put into DesignClass by LoadXml), and the backup folder and report footer
''' texts (tblCustomize, read back by DesignClass.LoadEditableData).
''' </summary>
Public Class FrmSetting

    ''' <summary>
    ''' Keys in the settings file's AppSettings, shared by LoadXml and BtnAccept_Click.
    ''' </summary>
    Public Const KeyExplorerBarStyle As String = "ExplorerBarStyle"
    Public Const KeyExplorerBarViewStyle As String = "ExplorerBarViewStyle"

    ''' <summary>
    ''' A combo item carrying an enum's integer value. ToString supplies the shown text.
    ''' </summary>
    Private Class EnumItem
        Public Value As Integer
        Public Text As String
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>Reads the explorer bar's look from the settings file into DesignClass.</summary>
    Public Shared Sub LoadXml()
        Try
            Dim Settings = New ConfigConnection().GetSettings().AppSettings
            ' Val turns a non-numeric value into 0.
            Dim StyleValue As Integer = CInt(Val(Settings(KeyExplorerBarStyle).Value))
            Dim ViewValue As Integer = CInt(Val(Settings(KeyExplorerBarViewStyle).Value))
            ' An undefined number leaves DesignClass's current style unchanged.
            If [Enum].IsDefined(GetType(UltraExplorerBarStyle), StyleValue) Then
                DesignClass.GetSetUltraExplorerBarStyle = CType(StyleValue, UltraExplorerBarStyle)
            End If
            If [Enum].IsDefined(GetType(UltraExplorerBarViewStyle), ViewValue) Then
                DesignClass.GetSetUltraExplorerBarViewStyle = CType(ViewValue, UltraExplorerBarViewStyle)
            End If
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در خواندن تنظيمات نرم افزار.")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the settings file again on each call.
    ''' </summary>
    Private Shared Function ConnStr() As String
        Return New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    End Function

    Private Shared Sub FillCombo(ByVal Cmb As ComboBox, ByVal EnumType As Type, ByVal Names As Dictionary(Of Integer, String), ByVal Current As Object)
        Cmb.Items.Clear()
        Dim CurrentValue As Integer = 0
        Try
            ' A value that can't be converted counts as 0.
            CurrentValue = Convert.ToInt32(Current)
        Catch
        End Try
        For Each E As Object In [Enum].GetValues(EnumType)
            Dim V As Integer = Convert.ToInt32(E)
            ' Values without a name in Names show the enum member's name.
            Dim Itm As New EnumItem With {.Value = V, .Text = If(Names.ContainsKey(V), Names(V), E.ToString())}
            Cmb.Items.Add(Itm)
            If V = CurrentValue Then Cmb.SelectedItem = Itm
        Next
        ' When Current matches no member, the first item is selected, so BtnAccept_Click always
        ' finds a SelectedItem while the enum has members.
        If Cmb.SelectedIndex < 0 AndAlso Cmb.Items.Count > 0 Then Cmb.SelectedIndex = 0
    End Sub

    Private Sub FrmSetting_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Run first, so the combos preselect the values stored in the file rather than stale ones.
        LoadXml()
        Try
            FillCombo(CmbStyle, GetType(UltraExplorerBarStyle), New Dictionary(Of Integer, String) From {
                      {0, "پيش فرض"}, {1, "منوي كشويي"}, {2, "فهرست"}, {3, "پنل پيمايش"}, {4, "جعبه ابزار"}},
                      DesignClass.GetSetUltraExplorerBarStyle)
            FillCombo(CmbViewStyle, GetType(UltraExplorerBarViewStyle), New Dictionary(Of Integer, String) From {
                      {0, "پيش فرض"}}, DesignClass.GetSetUltraExplorerBarViewStyle)
            Dim Item As SaveItem.PublicCustomizeSaveItem = New DesignClass().LoadEditableData(ConnStr())
            ' A Nothing field shows as an empty box.
            txtPathToSave.Text = If(Item.SharePathToDefault, "")
            txtRDownRight.Text = If(Item.RDownRight, "")
            txtRDownCenter.Text = If(Item.RDownCenter, "")
            txtRDownLeft.Text = If(Item.RDownLeft, "")
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري تنظيمات نرم افزار.")
        End Try
    End Sub

    Private Sub BtnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBrowse.Click
        Using Dlg As New FolderBrowserDialog
            Dlg.SelectedPath = txtPathToSave.Text
            If Dlg.ShowDialog(Me) = DialogResult.OK Then txtPathToSave.Text = Dlg.SelectedPath
        End Using
    End Sub

    ''' <summary>Writes the backup folder and footer texts into tblCustomize's row (adding it when missing).</summary>
    Private Sub SaveCustomize()
        Using Cnn As New SqlConnection(ConnStr())
            Cnn.Open()
            Dim Id As Object = Nothing
            ' MIN over an empty table returns DBNull. The branch below then inserts the row with
            ' Id 1.
            Using Cmd As New SqlCommand("SELECT MIN(Id) FROM tblCustomize", Cnn)
                Id = Cmd.ExecuteScalar()
            End Using
            Dim Sql As String
            If Id Is Nothing OrElse IsDBNull(Id) Then
                Sql = "INSERT INTO tblCustomize (Id, RDownCenter, RDownLeft, RDownRight, SharePathToDefault) " &
                      "VALUES (1, @RDownCenter, @RDownLeft, @RDownRight, @SharePathToDefault)"
            Else
                Sql = "UPDATE tblCustomize SET RDownCenter = @RDownCenter, RDownLeft = @RDownLeft, RDownRight = @RDownRight, " &
                      "SharePathToDefault = @SharePathToDefault WHERE Id = @Id"
            End If
            Using Cmd As New SqlCommand(Sql, Cnn)
                Cmd.Parameters.Add("@RDownCenter", SqlDbType.NVarChar, 200).Value = Trim(txtRDownCenter.Text)
                Cmd.Parameters.Add("@RDownLeft", SqlDbType.NVarChar, 200).Value = Trim(txtRDownLeft.Text)
                Cmd.Parameters.Add("@RDownRight", SqlDbType.NVarChar, 200).Value = Trim(txtRDownRight.Text)
                Cmd.Parameters.Add("@SharePathToDefault", SqlDbType.NVarChar, 500).Value = Trim(txtPathToSave.Text)
                ' Added in both cases. The INSERT text doesn't use it, and the UPDATE targets the
                ' lowest existing Id.
                Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = If(Id Is Nothing OrElse IsDBNull(Id), 1D, CDec(Id))
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        ' Nothing is saved unless the question returns OK.
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد تنظيمات را ثبت نماييد؟", False) <> DialogResult.OK Then Exit Sub
        Try
            Dim Config As New ConfigConnection
            Dim Settings As ConfigConnection.SetConfig = Config.GetSettings()
            Dim StyleValue As Integer = CType(CmbStyle.SelectedItem, EnumItem).Value
            Dim ViewValue As Integer = CType(CmbViewStyle.SelectedItem, EnumItem).Value
            Settings.AppSettings(KeyExplorerBarStyle).Value = CStr(StyleValue)
            Settings.AppSettings(KeyExplorerBarViewStyle).Value = CStr(ViewValue)
            ' The file is written before DesignClass and the database. If the file write fails,
            ' neither of them changes.
            Config.SaveSettings(Settings)
            DesignClass.GetSetUltraExplorerBarStyle = CType(StyleValue, UltraExplorerBarStyle)
            DesignClass.GetSetUltraExplorerBarViewStyle = CType(ViewValue, UltraExplorerBarViewStyle)
            ' The database is written after the file and DesignClass. If it fails, those changes
            ' stay, the error is shown and the dialog stays open.
            SaveCustomize()
            ' Updated only after the database write succeeded.
            DBManagement.DefaultPathToSave = Trim(txtPathToSave.Text)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت تنظيمات نرم افزار با شكست روبه رو گرديد.")
            Exit Sub
        End Try
        ' Reached only when every step above succeeded.
        DialogDescription.Show.InfoMsgBox("تنظيمات نرم افزار با موفقيت ثبت گرديد.")
        DialogResult = DialogResult.OK
    End Sub
End Class
