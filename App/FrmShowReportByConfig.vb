' Collects two report header lines and page settings, then hands the rows of the grid in GDEX to a
' report builder for display. Load copies DescHeader1 and DescHeader2 into the text boxes and
' stores a PageSettings object in BtnPageOption.Tag. That Tag object is the shared page state: the
' page setup dialog and both orientation radio buttons update it, and OK passes it to the report
' call. GDEX must be assigned before OK is pressed, because OK reads its rows first.
Imports System.Windows.Forms
Imports DialogDescription
Imports WinCreatorComponent
Imports RequireClass
Imports System.Drawing.Printing
Imports WinPrintShape

Public Class FrmShowReportByConfig
    'تعدادي متغير لانتقال به فرمهاي مختلف براي تغيير عناوين گزارش
    Public GozareshDesc1 As String = ""
    Public GozareshDesc2 As String = ""
    Private mCreateSumOfValue As Boolean = True
    Public Property CreateSumOfValue() As Boolean
        Get
            Return mCreateSumOfValue
        End Get
        Set(ByVal value As Boolean)
            mCreateSumOfValue = value
        End Set
    End Property

    Dim ConnStr As String = ""
    Dim DefaultMaxIdDabirkhaneh As String = ""
    Dim LenS As Int32
    Dim LenV As Int32
    Dim StrSearch As String = ""
    Dim UserName As String = ""
    Public ParentForm_ As System.Windows.Forms.Form = Nothing
    Public GridEx As Janus.Windows.GridEX.GridEX

    Private mGetSetLst As Object = Nothing
    Public Property GetSetLst() As Object
        Get
            Return mGetSetLst
        End Get
        Set(ByVal value As Object)
            mGetSetLst = value
        End Set
    End Property

    Private mGetSetWinGridEx As Object
    Public Property GetSetWinGridEx() As Object
        Get
            Return mGetSetWinGridEx
        End Get
        Set(ByVal value As Object)
            mGetSetWinGridEx = value
        End Set
    End Property

    Private mGetSetParentObject As Object
    Public Property GetSetParentObject() As Object
        Get
            Return mGetSetParentObject
        End Get
        Set(ByVal value As Object)
            mGetSetParentObject = value
        End Set
    End Property

    Private mParentName As String = ""

    Public Property ParentName() As String
        Get
            Return mParentName
        End Get
        Set(ByVal value As String)
            mParentName = value
        End Set
    End Property

    Public Property GetSetStrSearch() As String
        Get
            Return StrSearch
        End Get
        Set(ByVal value As String)
            StrSearch = value
        End Set
    End Property

    Public Property GetSetUserName() As String
        Get
            Return (UserName)
        End Get
        Set(ByVal value As String)
            ' The value is stored trimmed, so setting "  abc  " makes the getter return "abc".
            UserName = Trim(value)
        End Set
    End Property


    Private Sub Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The connection string is read once at load and is later passed unchanged into the report
        ' call.
        ConnStr = RequireClass.DesignClass.ConnStrLogin
        txtDesc1.Text = DescHeader1
        txtDesc2.Text = DescHeader2

        ' A new PageSettings starts from the default printer's settings, so the radio buttons
        ' begin by mirroring that printer's orientation.
        Dim PageSettings As PageSettings = New PageSettings
        BtnPageOption.Tag = PageSettings
        If PageSettings.Landscape Then
            RBPageLandscape.Checked = True
        Else
            RBPagePortriat.Checked = True
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        ' Tag is set to Nothing so a caller that checks the form's Tag after it closes finds no
        ' result.
        Me.Tag = Nothing
        Me.Close()
    End Sub

    Private Sub txtDesc_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc1.KeyPress, txtDesc2.KeyPress, RBPagePortriat.KeyPress, RBPageLandscape.KeyPress
        ' Enter (character 13) moves focus to the next tab stop, with the last argument making it
        ' wrap from the last control back to the first.
        If e.KeyChar = ChrW(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
    Private Sub BtnPageOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPageOption.Click
        pageSetupDialog1.Document = New Printing.PrintDocument
        ' The stored Tag settings are reused only when the dialog already has PageSettings and Tag
        ' is not Nothing, so earlier choices show up again when the dialog reopens.
        If pageSetupDialog1.PageSettings Is Nothing Then
            pageSetupDialog1.PageSettings = New Printing.PageSettings
        ElseIf Not BtnPageOption.Tag Is Nothing Then
            pageSetupDialog1.PageSettings = CType(BtnPageOption.Tag, PageSettings)
        End If

        If pageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The dialog's settings replace the Tag object. Setting a radio button here raises its
            ' CheckedChanged handler, which writes the same orientation back into that object.
            BtnPageOption.Tag = pageSetupDialog1.PageSettings
            If pageSetupDialog1.PageSettings.Landscape Then
                RBPageLandscape.Checked = True
            Else
                RBPagePortriat.Checked = True
            End If

        End If
    End Sub

    Private Sub RBPagePortriat_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RBPagePortriat.CheckedChanged
        ' The Tag object is created here if it is still Nothing. The handler then changes the
        ' shared object in place, and only the button that became checked writes Landscape; the
        ' unchecked button's event does nothing.
        If BtnPageOption.Tag Is Nothing Then BtnPageOption.Tag = New PageSettings
        Dim PageSettings As PageSettings = CType(BtnPageOption.Tag, PageSettings)
        If RBPagePortriat.Checked Then PageSettings.Landscape = False
    End Sub

    Private Sub RBPageLandscape_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RBPageLandscape.CheckedChanged
        If BtnPageOption.Tag Is Nothing Then BtnPageOption.Tag = New PageSettings
        Dim PageSettings As PageSettings = CType(BtnPageOption.Tag, PageSettings)
        If RBPageLandscape.Checked Then PageSettings.Landscape = True
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        ' With no grid rows, an information message is shown and no report is built.
        If GDEX.GetRows.Length > 0L Then

            Me.Cursor = Cursors.WaitCursor
            Dim Result As New ResultBack.PublicResultBackProfessional
            ' The call receives the grid, this form, the connection string, both header texts,
            ' GetSetShowDownPageByAcc, fixed flags and the page settings chosen on this form.
            Result = CssStimulManager_DaefaultQuery.ConvertWinGrideEXAndShowRpt(GDEX, Me, ConnStr, txtDesc1.Text, txtDesc2.Text, False, Me.GetSetShowDownPageByAcc, False, True, CType(BtnPageOption.Tag, PageSettings))

            ' The success branch does nothing. Both failure combinations show Result.Obj in an
            ' error box with the same title.
            If Result.Result And Not Result.ResultError Then
            ElseIf Not Result.Result And Not Result.ResultError Then
                DialogDescription.Show.ErrorMsgBox(Result.Obj, True, "بروز خطا در هنگام طراحي گزارش")

            ElseIf Not Result.Result And Result.ResultError Then

                DialogDescription.Show.ErrorMsgBox(Result.Obj, True, "بروز خطا در هنگام طراحي گزارش")
            End If
            Me.Cursor = Cursors.Default
        Else
            DialogDescription.Show.InfoMsgBox("اطلاعاتي جهت چاپ وجود ندارد .")
        End If
    End Sub

    ''' <summary>
    ''' This value is forwarded as an argument of the report call in BtnOk_Click.
    ''' </summary>
    Public Property GetSetShowDownPageByAcc As Boolean = False

    Public Property GDEX As WinCreatorComponent.WinGridEX

    Public GetSetShowAsDefault As Boolean = False

    ''' <summary>
    ''' DescHeader1 and DescHeader2 are copied into the text boxes only in Load, so they must be set
    ''' before the form is shown.
    ''' </summary>
    Public DescHeader1 As String = ""
    Public DescHeader2 As String = ""
    Public CurrentStaticIdSoftware As SoftwareCollection.SoftwareName = SoftwareCollection.SoftwareName.None


End Class
