Imports System.Data.SqlClient
Imports RequireClass
Imports RequireClass.SaveItem
Imports WinAppXml.ProjectSecurity

''' <summary>
''' The print header and footer of the reports: the title printed at the top of each page (CName),
''' the three footer texts, and whether the date and the page number are printed; kept in the
''' company's row of tblCoPro (DesignClass.GetSetIdCoPro) and read by the report grid's print
''' document (MyGetSetSV).
''' Opened from the main menu it edits and saves the company's settings. With GetSetOnlyShowPage
''' (from a print preview) it edits GetSetSVData for the page being printed only. Either way, on OK
''' Tag holds the new PublicSaveCoPro; it stays Nothing when the dialog is cancelled.
''' </summary>
Public Class FrmPrintShape

    Private OnlyShowPage As Boolean = False
    Private SVData As PublicSaveCoPro

    Public Property GetSetOnlyShowPage() As Boolean
        Get
            Return OnlyShowPage
        End Get
        Set(ByVal value As Boolean)
            OnlyShowPage = value
        End Set
    End Property

    Public Property GetSetSVData() As PublicSaveCoPro
        Get
            Return SVData
        End Get
        Set(ByVal value As PublicSaveCoPro)
            SVData = value
        End Set
    End Property

    Private Shared Function ConnStr() As String
        Return New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
    End Function

    Private Shared Function ToBool(ByVal Value As Object) As Boolean
        If Value Is Nothing OrElse IsDBNull(Value) Then Return False
        If TypeOf Value Is String Then
            Dim B As Boolean
            If Boolean.TryParse(CStr(Value), B) Then Return B
            Return Val(Value) <> 0
        End If
        Return CBool(Value)
    End Function

    ''' <summary>
    ''' The fields are filled each time the dialog is shown (the print previews keep one instance and
    ''' show it again with new GetSetSVData).
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Visible Then LoadFields()
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub LoadFields()
        Tag = Nothing
        Try
            If Not OnlyShowPage Then
                Dim Manage As New CompanyManagement.ManageData(DesignClass.GetSetIdCoPro, ConnStr())
                SVData = Manage.LoadSaveItem(Manage.FillDSMain())
            End If
            If SVData Is Nothing Then SVData = New PublicSaveCoPro
            txtCName.Text = If(SVData.CName, "")
            txtRDownRight.Text = If(SVData.RDownRight, "")
            txtRDownCenter.Text = If(SVData.RDownCenter, "")
            txtRDownLeft.Text = If(SVData.RDownLeft, "")
            ChkIsDate.Checked = ToBool(SVData.IsDate)
            ChkIsPCount.Checked = ToBool(SVData.IsPCount)
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري تنظيمات چاپ.")
        End Try
    End Sub

    ''' <summary>Writes the settings into the company's row of tblCoPro (adding the row when missing).</summary>
    Private Shared Sub SaveData(ByVal Sv As PublicSaveCoPro)
        Using Cnn As New SqlConnection(ConnStr())
            Cnn.Open()
            Dim Count As Integer
            Using Cmd As New SqlCommand("UPDATE tblCoPro SET CName = @CName, IsDate = @IsDate, IsPCount = @IsPCount, " &
                                        "RDownCenter = @RDownCenter, RDownLeft = @RDownLeft, RDownRight = @RDownRight WHERE Id = @Id", Cnn)
                AddParameters(Cmd, Sv)
                Count = Cmd.ExecuteNonQuery()
            End Using
            If Count > 0 Then Exit Sub
            Using Cmd As New SqlCommand("INSERT INTO tblCoPro (Id, CName, IsDate, IsPCount, RDownCenter, RDownLeft, RDownRight) " &
                                        "VALUES (@Id, @CName, @IsDate, @IsPCount, @RDownCenter, @RDownLeft, @RDownRight)", Cnn)
                AddParameters(Cmd, Sv)
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Sub AddParameters(ByVal Cmd As SqlCommand, ByVal Sv As PublicSaveCoPro)
        Cmd.Parameters.Add("@Id", SqlDbType.Decimal).Value = CDec(Val(CStr(If(DesignClass.GetSetIdCoPro, 0))))
        Cmd.Parameters.Add("@CName", SqlDbType.NVarChar, 200).Value = Sv.CName
        Cmd.Parameters.Add("@IsDate", SqlDbType.Bit).Value = Sv.IsDate
        Cmd.Parameters.Add("@IsPCount", SqlDbType.Bit).Value = Sv.IsPCount
        Cmd.Parameters.Add("@RDownCenter", SqlDbType.NVarChar, 200).Value = Sv.RDownCenter
        Cmd.Parameters.Add("@RDownLeft", SqlDbType.NVarChar, 200).Value = Sv.RDownLeft
        Cmd.Parameters.Add("@RDownRight", SqlDbType.NVarChar, 200).Value = Sv.RDownRight
    End Sub

    Private Sub BtnAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAccept.Click
        Dim Sv As New PublicSaveCoPro
        Sv.CName = Trim(txtCName.Text)
        Sv.RDownRight = Trim(txtRDownRight.Text)
        Sv.RDownCenter = Trim(txtRDownCenter.Text)
        Sv.RDownLeft = Trim(txtRDownLeft.Text)
        Sv.IsDate = ChkIsDate.Checked
        Sv.IsPCount = ChkIsPCount.Checked
        If Not OnlyShowPage Then
            Try
                SaveData(Sv)
            Catch ex As Exception
                DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ثبت تنظيمات چاپ با شكست روبه رو گرديد.")
                Exit Sub
            End Try
            DialogDescription.Show.InfoMsgBox("تنظيمات چاپ با موفقيت ثبت گرديد.")
        End If
        SVData = Sv
        Tag = Sv
        DialogResult = DialogResult.OK
    End Sub
End Class
