Imports System.IO

''' <summary>
''' The look the forms share (list colours, list column widths, the main window's background) and
''' the session values that the main window sets once and the other forms read.
''' </summary>
Public Class DesignClass

    ''' <summary>Colours of a list row as loaded.</summary>
    Public Shared DefaultBackColorForListViewItem As Color = Color.White
    Public Shared DefaultForeColorForListViewItem As Color = Color.Black

    ''' <summary>Colours of the row just added.</summary>
    Public Shared BackColorForSelectItemOnListViewWhenInsert As Color = Color.FromArgb(204, 255, 204)
    Public Shared ForeColorForSelectItemOnListViewWhenInsert As Color = Color.DarkGreen

    ''' <summary>Colours of the row just edited.</summary>
    Public Shared BackColorForSelectItemOnListViewWhenUpdate As Color = Color.FromArgb(255, 255, 192)
    Public Shared ForeColorForSelectItemOnListViewWhenUpdate As Color = Color.DarkBlue

    ''' <summary>Which program of the family is running (set by the main window at start).</summary>
    Public Shared StaticIdSoftware As SoftwareCollection.SoftwareName = SoftwareCollection.SoftwareName.None

    ''' <summary>The company (agency) the user logged in to (tblCoPro.Id); the first one until the log-in sets it.</summary>
    Public Shared Property GetSetIdCoPro As Object = 1

    ''' <summary>That company's database name.</summary>
    Public Shared Property GetSetDBNameWithCompany As String = ""

    ''' <summary>The connection string the user logged in with.</summary>
    Public Shared Property ConnStrLogin As String = ""

    ''' <summary>Look of the main window's explorer bar (values of the explorer bar's own enumerations).</summary>
    Public Shared Property GetSetUltraExplorerBarStyle As Object = 0
    Public Shared Property GetSetUltraExplorerBarViewStyle As Object = 0

    ''' <summary>Folder of the report designs that ship with the program.</summary>
    Public Shared ReadOnly Property DefaultRptStaticPath As String
        Get
            Return Path.Combine(Application.StartupPath, "Reports")
        End Get
    End Property

    ''' <summary>The version the updater compares with the published list.</summary>
    Public Shared ReadOnly Property UpdatorVersion As String
        Get
            Return Application.ProductVersion
        End Get
    End Property

    ''' <summary>Folder that keeps each form's list layout, next to the program.</summary>
    Private Shared ReadOnly Property FormatFolder As String
        Get
            Return Path.Combine(Application.StartupPath, "Format")
        End Get
    End Property

    Private Shared Function WidthFile(ByVal FormName As String, ByVal ListName As String) As String
        Return Path.Combine(FormatFolder, FormName & "_" & ListName & ".Lst")
    End Function

    ''' <summary>Keeps the list's column widths for the form (one "index=width" line per column).</summary>
    Public Shared Sub SaveWidthOFColumn(ByVal Lst As ListView, ByVal FormName As String)
        Try
            If Not Directory.Exists(FormatFolder) Then Directory.CreateDirectory(FormatFolder)
            Dim Lines As New List(Of String)
            For I As Integer = 0 To Lst.Columns.Count - 1
                Lines.Add(I & "=" & Lst.Columns(I).Width)
            Next
            File.WriteAllLines(WidthFile(FormName, Lst.Name), Lines.ToArray)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Gives the list's columns the widths kept by SaveWidthOFColumn, if any.</summary>
    Public Shared Sub LoadWidthOFColumn(ByVal Lst As ListView, ByVal FormName As String)
        Try
            Dim FileName As String = WidthFile(FormName, Lst.Name)
            If Not File.Exists(FileName) Then Exit Sub
            For Each Line As String In File.ReadAllLines(FileName)
                Dim Parts() As String = Line.Split("="c)
                If Parts.Length <> 2 Then Continue For
                Dim I, W As Integer
                If Integer.TryParse(Parts(0), I) AndAlso Integer.TryParse(Parts(1), W) AndAlso I < Lst.Columns.Count Then
                    Lst.Columns(I).Width = W
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Keeps the column widths of a report grid (its RootTable's columns, by key).</summary>
    Public Shared Sub SaveWidthOFColumn(ByVal Grid As Object, ByVal FormName As String)
        Try
            If Not Directory.Exists(FormatFolder) Then Directory.CreateDirectory(FormatFolder)
            Dim Lines As New List(Of String)
            For Each Col As Object In Grid.RootTable.Columns
                Lines.Add(CStr(Col.Key) & "=" & CStr(Col.Width) & "=" & CStr(Col.Visible))
            Next
            File.WriteAllLines(WidthFile(FormName, CStr(Grid.Name)), Lines.ToArray)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Gives a report grid's columns the widths kept by SaveWidthOFColumn (and their visibility when LoadVisible).</summary>
    Public Shared Sub LoadWidthOFColumn(ByVal Grid As Object, ByVal FormName As String, ByVal LoadWidth As Boolean, ByVal LoadVisible As Boolean)
        Try
            Dim FileName As String = WidthFile(FormName, CStr(Grid.Name))
            If Not File.Exists(FileName) Then Exit Sub
            Dim Kept As New Dictionary(Of String, String())
            For Each Line As String In File.ReadAllLines(FileName)
                Dim Parts() As String = Line.Split("="c)
                If Parts.Length >= 2 Then Kept(Parts(0)) = Parts
            Next
            For Each Col As Object In Grid.RootTable.Columns
                Dim Parts() As String = Nothing
                If Not Kept.TryGetValue(CStr(Col.Key), Parts) Then Continue For
                Dim W As Integer
                If LoadWidth AndAlso Integer.TryParse(Parts(1), W) Then Col.Width = W
                Dim V As Boolean
                If LoadVisible AndAlso Parts.Length >= 3 AndAlso Boolean.TryParse(Parts(2), V) Then Col.Visible = V
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Keeps the captions of a report grid's columns for the company and form.</summary>
    Public Shared Sub SaveAllColumnCaptionFromDtMain(ByVal Grid As Object, ByVal DBName As String, ByVal FormName As String)
        Try
            If Not Directory.Exists(FormatFolder) Then Directory.CreateDirectory(FormatFolder)
            Dim Lines As New List(Of String)
            For Each Col As Object In Grid.RootTable.Columns
                Lines.Add(CStr(Col.Key) & "=" & CStr(Col.Caption))
            Next
            File.WriteAllLines(Path.Combine(FormatFolder, DBName & "_" & FormName & ".Cap"), Lines.ToArray)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The main window's background picture (Format\BackGround.jpg, if present) and status bar colour.</summary>
    Public Shared Sub LoadBackGroundOfMainForm(ByVal MainForm As Form, ByVal Status As StatusStrip)
        Try
            Dim Pic As String = Path.Combine(FormatFolder, "BackGround.jpg")
            If File.Exists(Pic) Then
                MainForm.BackgroundImage = Image.FromFile(Pic)
                MainForm.BackgroundImageLayout = ImageLayout.Stretch
            End If
            For Each C As Control In MainForm.Controls
                If TypeOf C Is MdiClient Then C.BackColor = Color.FromArgb(220, 230, 245)
            Next
            If Status IsNot Nothing Then Status.BackColor = Color.FromArgb(210, 222, 240)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The settings the user may edit (report footer texts, the folder backups go to), from
    ''' tblCustomize; an empty item when none are kept.
    ''' </summary>
    Public Function LoadEditableData(ByVal ConnStr As String) As SaveItem.PublicCustomizeSaveItem
        Dim Item As New SaveItem.PublicCustomizeSaveItem
        Try
            Dim Dt As DataTable = GetTable(ConnStr, "SELECT Id, RDownCenter, RDownLeft, RDownRight, SharePathToDefault FROM tblCustomize ORDER BY Id")
            If Dt.Rows.Count > 0 Then
                Item.RDownCenter = NzStr(Dt.Rows(0)("RDownCenter"))
                Item.RDownLeft = NzStr(Dt.Rows(0)("RDownLeft"))
                Item.RDownRight = NzStr(Dt.Rows(0)("RDownRight"))
                Item.SharePathToDefault = NzStr(Dt.Rows(0)("SharePathToDefault"))
            End If
        Catch ex As Exception
        End Try
        Return Item
    End Function

End Class

''' <summary>Names of the databases and folders the backup tools use.</summary>
Public Class DBManagement
    Public Shared DBName As String = "Amlak"
    Public Shared DefaultPathToSave As String = ""
End Class

''' <summary>Whether the program is being restarted (change user) rather than closed.</summary>
Public Class LoginStateManagement
    Public Shared RahAndazieMojadad As Boolean = False
End Class

''' <summary>Frees what closed forms left behind.</summary>
Public Class MemoryMangement
    Public Shared Sub GC_Collect(ByVal Frm As Object)
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class

''' <summary>The separators the forms put between the parts of a text.</summary>
Public Class Seperator
    ''' <summary>Between the groups of digits of an amount, and between the names of a list.</summary>
    Public Shared SeperatorForFormatMoney As String = ","
    ''' <summary>Between the fields of a deal's description.</summary>
    Public Shared SeperatorForTafsilyGroup As String = " - "
    ''' <summary>Between hours and minutes.</summary>
    Public Shared SeperatorForFormatHour As String = ":"
End Class

Namespace SoftwareCollection
    ''' <summary>The programs of the family; the number is the program's id (the lock uses 15 for this one).</summary>
    Public Enum SoftwareName
        None = 0
        Pay = 14
        amlak = 15
    End Enum
End Namespace

Namespace WinPayOperation
    ''' <summary>Settings the report grid borrows from the payroll program.</summary>
    Public Class PaySetting
        Public Shared PicWidth As Integer = 60
        Public Shared PicHeight As Integer = 60

        ''' <summary>A number of minutes written as days, hours and minutes (a day having HourMinuteInEachDay minutes).</summary>
        Public Shared Function RetFormatOfMonly_To_DayHourMinut(ByVal Sep As String, ByVal Minutes As Object, ByVal HourMinuteInEachDay As Object, ByVal ShowZero As Boolean) As String
            Dim Total As Decimal = CDec(Minutes)
            Dim Neg As Boolean = Total < 0
            Total = Math.Abs(Total)
            Dim PerDay As Decimal = CDec(If(HourMinuteInEachDay Is Nothing OrElse HourMinuteInEachDay Is DBNull.Value, 0, HourMinuteInEachDay))
            Dim Days As Decimal = 0
            If PerDay > 0 Then
                Days = Math.Floor(Total / PerDay)
                Total -= Days * PerDay
            End If
            Dim Hours As Decimal = Math.Floor(Total / 60)
            Dim Mins As Decimal = Total - Hours * 60
            Dim S As String = Format(Hours, "00") & Sep & Format(Mins, "00")
            If Days > 0 OrElse ShowZero Then S = Days & " روز " & S
            Return If(Neg, "-" & S, S)
        End Function
    End Class
End Namespace
