' Lets the user build a search filter as a stack of condition rows and hands it back as text in
' the form's Tag. Each row is a GroupBox kept in ArrListGroup, and its Tag is a ListItem that
' holds the row's controls: Tag2 is the field combo, Tag4 the comparison combo, Tag6 the value
' editor and Tag7 the And/Or combo that links the row to the next one. Choosing a field rebuilds
' the comparison list and swaps the value editor. It also stores the editor kind as a TypeValue in
' the field combo's Tag, which ValidationData and CreateSearchForOneGroup later read to know how
' to get the value. GetSetListColumn_PublicDataTypeForColumn must be set before the form loads,
' because building a row fills its field combo from that list.
Imports Infragistics.Win.UltraWinEditors
Imports RequireClass

Public Class FrmSearchCreator

#Region "GetSetShowBtnWithOutSearch"
    ''' <summary>
    ''' Defaults to True. The Load handler reads it once to show or hide BtnWithOutSearch, so it
    ''' must be set before the form is shown.
    ''' </summary>
    Private MShowBtnWithOutSearch As Boolean = True
    Public Property GetSetShowBtnWithOutSearch()
        Get
            Return MShowBtnWithOutSearch
        End Get
        Set(ByVal value)
            MShowBtnWithOutSearch = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Condition rows in display order. Index 0 is the row made at load, and DeleteEnvironment
    ''' never removes it. Only the last row has no Tag7 conjunction combo.
    ''' </summary>
    Private ArrListGroup As New ArrayList
    ''' <summary>
    ''' Kind of value editor currently in a row's Tag6, stored in that row's field combo Tag.
    ''' NothingType means no field is selected or no editor was built for the chosen field's type.
    ''' </summary>
    Public Enum TypeValue
        MaskedTextBoxForDate
        MaskedTextBoxForNumber
        ComboBox
        TextBox
        MultiLineTextBox
        CheckBox
        NothingType
    End Enum
#Region "GetSetListColumn_PublicDataTypeForColumn"
    ''' <summary>
    ''' ColumnHeader items whose Tag carries the column's SaveItem.PublicDataTypeForColumn
    ''' descriptor. FillComboField leaves out headers whose Tag is Nothing.
    ''' </summary>
    Private ArrListColumn As ArrayList
    Public Property GetSetListColumn_PublicDataTypeForColumn() As ArrayList
        Get
            GetSetListColumn_PublicDataTypeForColumn = ArrListColumn
        End Get

        Set(ByVal Value As ArrayList)
            ArrListColumn = Value
        End Set
    End Property
#End Region

#Region "EventFieldsSelectIndexChanged"
    ''' <summary>
    ''' Runs whenever a row's field combo changes, including the automatic selection made by
    ''' FillComboField. The sender's parent must be the row GroupBox with its ListItem already in
    ''' Tag, because Tag4 and Tag6 are reached through it by late binding.
    ''' </summary>
    Private Sub CmbComboField_SelectedIndexChanged(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs)
        Dim combo As ComboBox = CType(sender, ComboBox)
        Dim GBox As GroupBox = CType(combo.Parent, GroupBox)
        ' Reset first, so a cleared selection or an unhandled data type leaves the row marked as
        ' having no editor.
        combo.Tag = TypeValue.NothingType
        If Not combo.SelectedItem Is Nothing Then
            Dim PublisItem As ListItem = CType(combo.SelectedItem, ListItem)
            Dim ReadyClass As SaveItem.PublicDataTypeForColumn = CType(PublisItem.Tag, SaveItem.PublicDataTypeForColumn)
            ' The comparison choices depend on the descriptor, so they are rebuilt before the
            ' value editor.
            FillComboCompare(CType(GBox.Tag.Tag4, ComboBox), ReadyClass)
            ' IsCombo columns and DataType 2 both get a combo editor. FillComboValue then decides
            ' the combo's items and drop-down style from the descriptor.
            If ReadyClass.IsCombo Or ReadyClass.DataType = 2 Then
                ' The old editor is disposed before a new one takes the Tag6 slot, so the row
                ' shows one value control at a time.
                If Not GBox.Tag.Tag6 Is Nothing Then
                    GBox.Tag.Tag6.Dispose()
                End If
                Dim com As New ComboBox
                com.Parent = GBox
                com.FormattingEnabled = True
                ' Placed at x 66 with width 167, which leaves the left edge free for the And/Or
                ' combo at x 6.
                com.Location = New System.Drawing.Point(66, 19)
                com.Size = New System.Drawing.Size(167, 21)
                GBox.Tag.Tag6 = com
                FillComboValue(CType(GBox.Tag.Tag6, ComboBox), ReadyClass, Connstr)
                ' Marked ComboBox so CreateSearchForOneGroup reads the selected item's Tag instead
                ' of the editor's text.
                combo.Tag = TypeValue.ComboBox
            Else
                If Not GBox.Tag.Tag6 Is Nothing Then
                    GBox.Tag.Tag6.Dispose()
                End If
                ' Each data type code picks an editor: 5 and 1 get a narrow date mask at x 163, 3
                ' up to sixteen digits, 6 up to sixteen digits with two decimals, 10 three digits
                ' with two decimals, and 4 a text box.
                Select Case ReadyClass.DataType
                    Case 5
                        Dim Masked As New MaskedTextBox
                        Masked.Parent = GBox
                        ' Date entry as four, two and two digits. ValidationData later checks this
                        ' text with RequireClass.ValidationData.
                        Masked.Mask = "0000/00/00"
                        Masked.PromptChar = "_"
                        Masked.Location = New System.Drawing.Point(163, 19)
                        Masked.Size = New System.Drawing.Size(70, 21)
                        GBox.Tag.Tag6 = Masked
                        combo.Tag = TypeValue.MaskedTextBoxForDate
                    Case 1
                        Dim Masked As New MaskedTextBox
                        Masked.Parent = GBox
                        Masked.Mask = "0000/00/00"
                        Masked.PromptChar = "_"
                        Masked.Location = New System.Drawing.Point(163, 19)
                        Masked.Size = New System.Drawing.Size(70, 21)
                        GBox.Tag.Tag6 = Masked
                        combo.Tag = TypeValue.MaskedTextBoxForDate
                    Case 3
                        Dim Masked As New MaskedTextBox
                        Masked.Parent = GBox
                        ' Sixteen required digit positions. The text is later converted with CDec,
                        ' so anything IsNumeric rejects is stopped in ValidationData first.
                        Masked.Mask = "0000000000000000"
                        Masked.PromptChar = "_"
                        Masked.Location = New System.Drawing.Point(66, 19)
                        Masked.Size = New System.Drawing.Size(167, 21)
                        GBox.Tag.Tag6 = Masked
                        combo.Tag = TypeValue.MaskedTextBoxForNumber
                    Case 6
                        Dim Masked As New MaskedTextBox
                        Masked.Parent = GBox
                        Masked.Mask = "0000000000000000.00"
                        Masked.PromptChar = "_"
                        Masked.Location = New System.Drawing.Point(66, 19)
                        Masked.Size = New System.Drawing.Size(167, 21)
                        GBox.Tag.Tag6 = Masked
                        combo.Tag = TypeValue.MaskedTextBoxForNumber
                    Case 10
                        Dim Masked As New MaskedTextBox
                        Masked.Parent = GBox
                        Masked.Mask = "000.00"
                        Masked.PromptChar = "_"
                        Masked.Location = New System.Drawing.Point(66, 19)
                        Masked.Size = New System.Drawing.Size(167, 21)
                        GBox.Tag.Tag6 = Masked
                        combo.Tag = TypeValue.MaskedTextBoxForNumber
                    Case 4
                        Dim TxtBox As New TextBox
                        TxtBox.Parent = GBox
                        ' Description strings get a scrolling multi-line box limited by
                        ' LenMultiLineForString, other strings a single line limited by LenString.
                        ' The two are recorded as different TypeValue kinds but are validated the
                        ' same way.
                        If ReadyClass.AsDescriptionForString Then
                            TxtBox.MaxLength = ReadyClass.LenMultiLineForString
                            TxtBox.ScrollBars = ScrollBars.Both
                            TxtBox.Multiline = True
                            combo.Tag = TypeValue.MultiLineTextBox
                        Else
                            TxtBox.MaxLength = ReadyClass.LenString
                            TxtBox.ScrollBars = ScrollBars.None
                            TxtBox.Multiline = False
                            combo.Tag = TypeValue.TextBox
                        End If
                        TxtBox.Location = New System.Drawing.Point(66, 19)
                        TxtBox.Size = New System.Drawing.Size(167, 21)
                        GBox.Tag.Tag6 = TxtBox
                    ' Code 0 and any unlisted code create no editor, so the row keeps NothingType,
                    ' which ValidationData accepts without checking a value.
                    Case 0

                    Case Else

                End Select
            End If
        
        End If
    End Sub
#End Region

#Region "BtnOk"
    ''' <summary>
    ''' Wired to BtnCancel. A Nothing Tag tells the caller the dialog was closed without a result.
    ''' </summary>
    Private Sub BtnOk_Click(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Tag = Nothing
        Me.Close()
    End Sub
#End Region






    ''' <summary>
    ''' Read at load and passed to FillComboValue so IsCombo columns can load their value lists.
    ''' </summary>
    Dim Connstr As String = ""
    ''' <summary>
    ''' Tag is cleared so that closing the window any other way also leaves Nothing. The connection
    ''' string is read before CreateEnvironment because the first row's automatic field selection
    ''' may already load a value list through FillComboValue.
    ''' </summary>
    Private Sub FrmSearchCreator_Load(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Tag = Nothing
        Connstr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        BtnWithOutSearch.Visible = GetSetShowBtnWithOutSearch

       
        ' The form opens with a single condition row.
        CreateEnvironment(1)
       
    End Sub


    Private Sub BtnNewCompare_Click(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs) Handles BtnNewCompare.Click
        ' Adds as many rows as the numeric box shows, after the current last row.
        CreateEnvironment(Convert.ToInt32(NuCreateQuery.Value))
    End Sub


    Private Sub BtnDeleteLastComapare_Click(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs) Handles BtnDeleteLastComapare.Click

        ' Removes up to that many rows from the end; the first row always stays.
        DeleteEnvironment(Convert.ToInt32(NuDeleteQuery.Value))
    End Sub

    ''' <summary>
    ''' The filter is stored in Tag and the form closed only when validation passes. Any exception
    ''' while building the filter is reported with Err.Number and Err.Description, and the form
    ''' stays open with Tag unchanged.
    ''' </summary>
    Private Sub BtnSearch_Click(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs) Handles BtnSearch.Click
        Try
            If ValidationData() Then
                Me.Tag = CreateSearch()
                Me.Close()
            End If
        Catch ex As Exception
            Call (New DialogDescription.Show).ErrorMsgBox(
                             Err.Number & " : " &
                             Err.Description, True,
                             Err.Number & " : " &
                             Err.Description)
        End Try
    End Sub

    Private Sub BtnWithOutSearch_Click(
           ByVal sender As System.Object,
           ByVal e As System.EventArgs) Handles BtnWithOutSearch.Click
        ' An empty string rather than Nothing, so the caller can tell this exit apart from cancel.
        Me.Tag = ""
        Me.Close()
    End Sub


#Region "Create"
    ''' <summary>
    ''' Joins each row's fragment in row order. Every row except the last ends with its conjunction,
    ''' so two rows give something like " ( Price &gt; 5 ) And ( Name  Like 'ab%' )", with the
    ''' double space coming from the Like branches.
    ''' </summary>
    Public Function CreateSearch() As String
        Dim RTurn As String = ""
        For i As Integer = 0 To ArrListGroup.Count - 1
            RTurn &= CreateSearchForOneGroup(CType(ArrListGroup.Item(i), GroupBox))
        Next
        Return RTurn
    End Function


    ''' <summary>
    ''' Builds " ( column operator value )" for one condition, plus " And" or " Or" when Tag7 is
    ''' set. Any exception is passed on, so BtnSearch_Click reports it and hands back no filter.
    ''' </summary>
    Public Function CreateSearchForOneGroup(
       ByVal DG As GroupBox) As String
        Try
            Dim SearchString As String = ""
            Dim SaveResult As New ResultBack.PublicResultBackProfessional
            Dim ReadyClass As ListItem = CType(DG.Tag, ListItem)
            Dim CmbField As ComboBox = CType(ReadyClass.Tag2, ComboBox)
            Dim CmbComboCompare As ComboBox = CType(ReadyClass.Tag4, ComboBox)
            ' The descriptor comes from the selected field item, so a field must be selected.
            ' ValidationData checks this first.
            Dim DataTypeofColumn As SaveItem.PublicDataTypeForColumn = CmbField.SelectedItem.Tag
            ' Its Tag is the operator token set by FillComboCompare, such as ">=" or "%_%".
            Dim PublisItem As ListItem = CType(CmbComboCompare.SelectedItem, ListItem)
            Dim FirstValue = ReadyClass.Tag6
            ' Non-IsCombo columns branch on DataType. IsCombo columns, handled in the Else branch,
            ' branch on IdType instead.
            If DataTypeofColumn.IsCombo = False Then
                Dim Objectvalue As Object
                ' A combo editor (used for DataType 2) supplies its selected item's Tag, for
                ' example 1 or 0 from the two items FillComboValue adds. Every other editor
                ' supplies its Text.
                If CmbField.Tag = TypeValue.ComboBox Then
                    Objectvalue = CType(FirstValue, ComboBox).SelectedItem.Tag
                Else
                    Objectvalue = FirstValue.text
                End If
                ' Numeric codes are written unquoted after CDec or CDbl, so text that does not
                ' convert throws here. Codes 1 and 5 are quoted, and code 1 is first passed
                ' through ClassDateTime.miladi.
                Select Case DataTypeofColumn.DataType
                    Case 2
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " " & CDec(Objectvalue) & " )"
                    Case 1
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & (New RequireClass.ClassDateTime).miladi(Trim(Objectvalue)) & "' )"
                    Case 5
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Trim(Objectvalue) & "' )"
                    Case 3
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " " & CDec(Objectvalue) & " )"
                    Case 6
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " " & CDbl(Objectvalue) & " )"
                    Case 10
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " " & CDbl(Objectvalue) & " )"
                    Case 4
                        ' Single quotes are doubled before the text is embedded, so it's becomes
                        ' it''s inside the quoted literal. Trimming happens after the doubling.
                        Objectvalue = Replace(CStr(Objectvalue), "'", "''")
                        Select PublisItem.Tag
                            Case "="
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Trim(Objectvalue) & "' )"
                            Case "<>"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Trim(Objectvalue) & "' )"
                            Case ">"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Trim(Objectvalue) & "' )"
                            Case ">="
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Trim(Objectvalue) & "' )"
                            Case "<"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Trim(Objectvalue) & "' )"
                            Case "<="
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Trim(Objectvalue) & "' )"
                            ' Pattern tokens map to Like: "_%" means starts with, "%_" ends with,
                            ' "%_%" contains, and a leading "!" gives Not Like. For example, ab
                            ' with "%_%" yields " ( Name  Like '%ab%' )".
                            Case "_%"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & " Like '" & Trim(Objectvalue) & "%' )"
                            Case "!_%"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & " Not Like '" & Trim(Objectvalue) & "%' )"
                            Case "%_"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & " Like '%" & Trim(Objectvalue) & "' )"
                            Case "!%_"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & " Not Like '%" & Trim(Objectvalue) & "' )"
                            Case "%_%"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & " Like '%" & Trim(Objectvalue) & "%' )"
                            Case "!%_%"
                                SearchString = " ( " & DataTypeofColumn.ColumnName & " " & " Not Like '%" & Trim(Objectvalue) & "%' )"

                        End Select
                    Case Else

                End Select
            Else
                ' IsCombo rows always hold a combo editor, so the value is its selected item's
                ' Tag. IdType codes 1, 5 and 4 are quoted with their quotes doubled; 2, 3, 6 and
                ' 10 are converted to numbers.
                Dim Objectvalue = CType(FirstValue, ComboBox).SelectedItem.tag
                Select Case DataTypeofColumn.IdType
                    Case 2
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " " & CDec(Objectvalue) & " )"
                    Case 1
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Replace(Objectvalue & "", "'", "''") & "' )"
                    Case 5
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Replace(Objectvalue & "", "'", "''") & "' )"
                    Case 3
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " " & CDec(Objectvalue) & " )"
                    Case 6
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " " & CDbl(Objectvalue) & " )"
                    Case 10
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " " & CDbl(Objectvalue) & " )"
                    Case 4
                        SearchString = " ( " & DataTypeofColumn.ColumnName & " " & PublisItem.Tag & " '" & Replace(Objectvalue & "", "'", "''") & "' )"
                    Case Else
                End Select
            End If

            ' Tag7 exists only on rows that have a following row, so the last fragment gets no
            ' trailing conjunction.
            Dim CmbComboConj As ComboBox = CType(ReadyClass.Tag7, ComboBox)
            If Not CmbComboConj Is Nothing Then
                SearchString &= " " & CmbComboConj.SelectedItem.Tag
            End If
            CreateSearchForOneGroup = SearchString

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Checks rows in order and stops at the first problem: it shows a message, focuses the
    ''' offending control and returns False. It reaches the final return only when every row passes.
    ''' </summary>
    Private Function ValidationData() As Boolean

        Dim THresultBack As Boolean = True

        For i As Integer = 0 To ArrListGroup.Count - 1
            Dim ReadyClass As GroupBox = CType(ArrListGroup.Item(i), GroupBox)
            Dim PublisClass As ListItem = CType(ReadyClass.Tag, ListItem)
            Dim CmbField As ComboBox = CType(PublisClass.Tag2, ComboBox)
            If CmbField.SelectedIndex = -1 Then
                Call (New DialogDescription.Show).ErrorMsgBox("",
                         False,
                         "لطفا فيلد مورد نظر خود را انتخاب نماييد.")
                CmbField.Focus()
                Return False
            End If
            Dim CmbComboCompare As ComboBox = CType(PublisClass.Tag4, ComboBox)
            If CmbComboCompare.SelectedIndex = -1 Then
                Call (New DialogDescription.Show).ErrorMsgBox("",
                       False,
                       "لطفا شرط جستجو را انتخاب نماييد.")
                CmbComboCompare.Focus()
                Return False
            End If

            ' Which editor gets checked is decided by the TypeValue recorded in the field combo's
            ' Tag by the field handler.
            Dim TipeValue As TypeValue = CmbField.Tag
            Dim DataTypeofColumn As SaveItem.PublicDataTypeForColumn = CmbField.SelectedItem.Tag
            Select Case TipeValue
                Case TypeValue.CheckBox

                Case TypeValue.ComboBox
                    Dim CmbCategory As ComboBox = CType(PublisClass.Tag6, ComboBox)
                    ' Accepts either a chosen item or typed text, since value combos for
                    ' non-IsCombo, non-boolean fields use DropDown style and allow free entry.
                    If CmbCategory.SelectedIndex = -1 And Trim(CmbCategory.Text) = "" Then
                        Call (New DialogDescription.Show).ErrorMsgBox("",
                           False,
                           "لطفا داده مورد نظر خود را وارد نماييد ")
                        CmbCategory.Focus()
                        Return False
                    End If
                Case TypeValue.MaskedTextBoxForDate
                    ' The date check runs only for non-IsCombo columns. The text must pass
                    ' ValidData and then, trimmed, fall between MinYearMD and MaxYearMD.
                    If Not DataTypeofColumn.IsCombo Then
                        Dim MaskedDate As MaskedTextBox = CType(PublisClass.Tag6, MaskedTextBox)
                        Dim MaskDateText As String = MaskedDate.Text
                        Dim DateValidation As RequireClass.ValidationData = New RequireClass.ValidationData()
                        If (DateValidation.ValidData(MaskDateText) = False) Then
                            Call (New DialogDescription.Show).ErrorMsgBox("",
                           False, "تاريخ وارد شده معتبر نمي باشد. محدوده تاريخ بايد بين " & DateValidation.MinYearMD & " تا " & DateValidation.MaxYearMD & " باشد.")
                            MaskedDate.Focus()
                            Return False
                        End If
                        If (Trim(MaskDateText) < DateValidation.MinYearMD) Or (Trim(MaskDateText) > DateValidation.MaxYearMD) Then
                            Call (New DialogDescription.Show).ErrorMsgBox("",
                       False, "تاريخ وارد شده معتبر نمي باشد. محدوده تاريخ بايد بين " & DateValidation.MinYearMD & " تا " & DateValidation.MaxYearMD & " باشد.")
                            MaskedDate.Focus()
                            Return False
                        End If
                    End If
                Case TypeValue.MaskedTextBoxForNumber
                    Dim MaskedNumber As MaskedTextBox = CType(PublisClass.Tag6, MaskedTextBox)
                    Dim ValueNumber As String = MaskedNumber.Text
                    If Trim(ValueNumber) = "" Or IsNumeric(ValueNumber) = False Then
                        ' Blank text also fails IsNumeric, so this inner test alone decides
                        ' whether the row is rejected.
                        If IsNumeric(ValueNumber) = False Then
                            MaskedNumber.Focus()
                            Call (New DialogDescription.Show).ErrorMsgBox("",
                    False,
                    "عدد وارد شده معتبر نمي باشد. " &
                        "لطفا اطلاعات وارد شده را مجددا بررسي نماييد.")
                            Return False
                        End If
                    End If
                Case TypeValue.MultiLineTextBox
                    Dim TxtBox As TextBox = CType(PublisClass.Tag6, TextBox)
                    If Trim(TxtBox.Text) = "" Then
                        Call (New DialogDescription.Show).ErrorMsgBox("",
                           False,
                           "لطفا داده مورد نظر خود را وارد نماييد ")
                        TxtBox.Focus()
                        Return False
                    End If
                Case TypeValue.TextBox
                    Dim TxtBox As TextBox = CType(PublisClass.Tag6, TextBox)
                    If Trim(TxtBox.Text) = "" Then
                        Call (New DialogDescription.Show).ErrorMsgBox("",
                           False,
                           "لطفا داده مورد نظر خود را وارد نماييد ")
                        TxtBox.Focus()
                        Return False
                    End If
                Case TypeValue.NothingType
                   
                Case Else
            End Select
            Dim CmbComboConj As ComboBox = CType(PublisClass.Tag7, ComboBox)
            If Not CmbComboConj Is Nothing Then
                ' Every row except the last must have a conjunction chosen. CreateEnvironment
                ' selects item 0 when it builds the combo.
                If CmbComboConj.SelectedIndex = -1 Then
                    Call (New DialogDescription.Show).ErrorMsgBox("",
                        False,
                        "")
                    CmbComboConj.Focus()
                    Return False
                End If
            End If
        Next
       
        Return THresultBack
    
    End Function
#End Region

#Region "DeleteEnvironment"
    ''' <summary>
    ''' Removes up to NumberDeleteGroup rows from the end but never the first. It returns True even
    ''' when nothing was removed, and False only after reporting an exception.
    ''' </summary>
    Public Function DeleteEnvironment(
   ByVal NumberDeleteGroup As Integer) As Boolean
        Try
            ' With a single row nothing is removed, and the delete controls are left as they are.
            If ArrListGroup.Count > 1 Then
                For i As Integer = 1 To NumberDeleteGroup
                    If ArrListGroup.Count > 1 Then
                        Dim GB As GroupBox = CType(ArrListGroup(ArrListGroup.Count - 1), GroupBox)
                        ' The previous row's conjunction combo is read before its Tag7 is cleared,
                        ' because that row becomes the last one and must not add a trailing
                        ' conjunction in CreateSearchForOneGroup.
                        Dim Cmb As ComboBox = CType(ArrListGroup(ArrListGroup.Count - 2).Tag.Tag7, ComboBox)
                        ArrListGroup(ArrListGroup.Count - 2).Tag.Tag7 = Nothing
                        ArrListGroup.Remove(GB)
                        GB.Dispose()
                        Cmb.Dispose()
                        ' Once one row is left, the delete controls are disabled;
                        ' CreateEnvironment enables them again when a second row exists.
                        If ArrListGroup.Count = 1 Then
                            NuDeleteQuery.Enabled = False
                            BtnDeleteLastComapare.Enabled = False
                        End If
                    Else
                        NuDeleteQuery.Enabled = False
                        BtnDeleteLastComapare.Enabled = False
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Call (New DialogDescription.Show).ErrorMsgBox(
                             Err.Number & " : " &
                             Err.Description, True, "بروز خطا در هنگام حذف شرايط محيط گزارش ساز.")
            Return False
        End Try

    End Function
#End Region

#Region "FillComboFields"
    ''' <summary>
    ''' Adds one ListItem per column header that carries a descriptor in its Tag. Selecting index 0
    ''' raises SelectedIndexChanged, which builds the row's comparison list and value editor, so a
    ''' row starts with a usable field whenever any column qualifies.
    ''' </summary>
    Private Sub FillComboField(
    ByVal cmb As ComboBox)
        Dim GC As Boolean = False
        ' ArrListColumn must already be set. If it is Nothing this throws, and CreateEnvironment
        ' reports the error.
        For i As Integer = 0 To ArrListColumn.Count - 1
            Dim Rtrun As New ListItem
            Dim ReadyClass As ColumnHeader = CType(ArrListColumn.Item(i), ColumnHeader)
            If Not ReadyClass.Tag Is Nothing Then
                Rtrun.Tag = ReadyClass.Tag
                Rtrun.Text = ReadyClass.Text
                cmb.Items.Add(Rtrun)
                GC = True
            End If
        Next
        If GC = True Then
            cmb.SelectedIndex = 0
        End If
    End Sub
#End Region

#Region "FillComboValue"
    ''' <summary>
    ''' Fills a value combo in one of three ways: IsCombo columns get a fixed list loaded by
    ''' FillClass.FillCombo using the connection string, boolean columns get two items tagged 1 and
    ''' 0, and other types get an empty editable list.
    ''' </summary>
    Private Sub FillComboValue(
      ByVal cmb As ComboBox, ByVal Sv As SaveItem.PublicDataTypeForColumn, ByVal Connstr As String)
        cmb.Items.Clear()

        If Sv.IsCombo Then
            cmb.DropDownStyle = ComboBoxStyle.DropDownList
            Dim FillClass As RequireClass.LoadClass.FillClass = New RequireClass.LoadClass.FillClass()
            FillClass.FillCombo(Sv, Connstr, cmb)
        Else
            Select Case Sv.DataType
                Case RequireClass.CssEnum.ShareCssEnum.DataType.boolean
                    Dim Rtrun1 As New ListItem
                    Dim Rtrun0 As New ListItem
                    Rtrun1.Text = "دارد"
                    ' The tags 1 and 0 are what CreateSearchForOneGroup writes as the value.
                    Rtrun1.Tag = 1
                    Rtrun0.Text = "ندارد"
                    Rtrun0.Tag = 0
                    cmb.Items.Add(Rtrun1)
                    cmb.Items.Add(Rtrun0)
                    cmb.SelectedIndex = 0
                    cmb.DropDownStyle = ComboBoxStyle.DropDownList
                Case Else
                    cmb.DropDownStyle = ComboBoxStyle.DropDown
            End Select
        End If
    End Sub
#End Region

#Region "FillComboCompare"
    ''' <summary>
    ''' Builds twelve operator items whose Tag tokens match the Case labels in
    ''' CreateSearchForOneGroup, then offers a subset by type. Boolean and IsCombo columns get equal
    ''' and not equal; date, dateTime and the decimal types get the six relational operators;
    ''' strings get all twelve; the nothing type gets none.
    ''' </summary>
    Private Sub FillComboCompare(
    ByVal cmb As ComboBox, ByVal Sv As SaveItem.PublicDataTypeForColumn)
        Dim PsTag As New ListItem
        Dim PsEqualTag As New ListItem
        Dim PsNotEquTag As New ListItem
        Dim PsBSTag As New ListItem
        Dim PsBETag As New ListItem
        Dim PsKSTag As New ListItem
        Dim PsKETag As New ListItem
        Dim PsStartTag As New ListItem
        Dim PsNotStartTag As New ListItem
        Dim PsEndTag As New ListItem
        Dim PsNotEtndTag As New ListItem
        Dim PsByDataTag As New ListItem

        PsTag.Text = "مساوي"
        PsTag.Tag = "="

        PsEqualTag.Text = "مساوي نباشد"
        PsEqualTag.Tag = "<>"

        PsNotEquTag.Text = "بزرگتر"
        PsNotEquTag.Tag = ">"

        PsBSTag.Text = "بزرگتر مساوي"
        PsBSTag.Tag = ">="

        PsBETag.Text = "كوچكتر"
        PsBETag.Tag = "<"

        PsKSTag.Text = "كوچكتر مساوي"
        PsKSTag.Tag = "<="

        PsKETag.Text = "شروع با"
        PsKETag.Tag = "_%"

        PsStartTag.Text = "شروع نشود با"
        PsStartTag.Tag = "!_%"

        PsNotStartTag.Text = "پايان با"
        PsNotStartTag.Tag = "%_"

        PsEndTag.Text = "پايان نيابد با"
        PsEndTag.Tag = "!%_"

        PsNotEtndTag.Text = "شامل ؟ باشد"
        PsNotEtndTag.Tag = "%_%"

        PsByDataTag.Text = "شامل ؟ نباشد"
        PsByDataTag.Tag = "!%_%"

        cmb.Items.Clear()
        If Not Sv.IsCombo Then
            Select Case Sv.DataType

                Case RequireClass.CssEnum.ShareCssEnum.DataType.boolean
                    cmb.Items.Add(PsTag)
                    cmb.Items.Add(PsEqualTag)
                Case RequireClass.CssEnum.ShareCssEnum.DataType.date
                    cmb.Items.Add(PsTag)
                    cmb.Items.Add(PsEqualTag)
                    cmb.Items.Add(PsNotEquTag)
                    cmb.Items.Add(PsBSTag)
                    cmb.Items.Add(PsBETag)
                    cmb.Items.Add(PsKSTag)
                Case RequireClass.CssEnum.ShareCssEnum.DataType.dateTime
                    cmb.Items.Add(PsTag)
                    cmb.Items.Add(PsEqualTag)
                    cmb.Items.Add(PsNotEquTag)
                    cmb.Items.Add(PsBSTag)
                    cmb.Items.Add(PsBETag)
                    cmb.Items.Add(PsKSTag)
                Case RequireClass.CssEnum.ShareCssEnum.DataType.decimalNumber
                    cmb.Items.Add(PsTag)
                    cmb.Items.Add(PsEqualTag)
                    cmb.Items.Add(PsNotEquTag)
                    cmb.Items.Add(PsBSTag)
                    cmb.Items.Add(PsBETag)
                    cmb.Items.Add(PsKSTag)
                Case RequireClass.CssEnum.ShareCssEnum.DataType.twoDecimalNumber
                    cmb.Items.Add(PsTag)
                    cmb.Items.Add(PsEqualTag)
                    cmb.Items.Add(PsNotEquTag)
                    cmb.Items.Add(PsBSTag)
                    cmb.Items.Add(PsBETag)
                    cmb.Items.Add(PsKSTag)
                Case RequireClass.CssEnum.ShareCssEnum.DataType.fourDecimalNumber
                    cmb.Items.Add(PsTag)
                    cmb.Items.Add(PsEqualTag)
                    cmb.Items.Add(PsNotEquTag)
                    cmb.Items.Add(PsBSTag)
                    cmb.Items.Add(PsBETag)
                    cmb.Items.Add(PsKSTag)
                Case RequireClass.CssEnum.ShareCssEnum.DataType.string
                    cmb.Items.Add(PsTag)
                    cmb.Items.Add(PsEqualTag)
                    cmb.Items.Add(PsNotEquTag)
                    cmb.Items.Add(PsBSTag)
                    cmb.Items.Add(PsBETag)
                    cmb.Items.Add(PsKSTag)
                    cmb.Items.Add(PsKETag)
                    cmb.Items.Add(PsStartTag)
                    cmb.Items.Add(PsNotStartTag)
                    cmb.Items.Add(PsEndTag)
                    cmb.Items.Add(PsNotEtndTag)
                    cmb.Items.Add(PsByDataTag)
                Case RequireClass.CssEnum.ShareCssEnum.DataType.nothing

            End Select
        Else
            cmb.Items.Add(PsTag)
            cmb.Items.Add(PsEqualTag)
        End If
        ' When no item was added, nothing is selected and ValidationData rejects the row.
        If cmb.Items.Count > 0 Then
            cmb.SelectedIndex = 0
        End If
    End Sub
#End Region

#Region "CreateEnvironment"
    ''' <summary>
    ''' Appends NumberCreateGroup rows below the current last row. Before each new row, the previous
    ''' last row gets an And/Or combo in Tag7, so there is always one fewer conjunction than rows. A
    ''' count of zero or less adds nothing.
    ''' </summary>
    Public Function CreateEnvironment(
    ByVal NumberCreateGroup As Integer) As Boolean
        Try
            Dim CreateLocationGB As GroupBox = Nothing
            If ArrListGroup.Count > 0 Then
                CreateLocationGB = CType(ArrListGroup(ArrListGroup.Count - 1), GroupBox)
            End If
            For i As Integer = 1 To NumberCreateGroup
                If Not CreateLocationGB Is Nothing Then
                    Dim CmbComboConj As New ComboBox
                    CreateLocationGB.Tag.Tag7 = CmbComboConj
                    CmbComboConj.Parent = CreateLocationGB
                    CmbComboConj.FormattingEnabled = True
                    CmbComboConj.DropDownStyle = ComboBoxStyle.DropDownList
                    ' Sits at the row's left edge, from x 6 to 60, clear of value editors that
                    ' start at x 66 or 163.
                    CmbComboConj.Location = New System.Drawing.Point(6, 19)
                    CmbComboConj.Size = New System.Drawing.Size(54, 21)
                    Dim PsAnd As New ListItem
                    Dim PsOr As New ListItem
                    PsAnd.Text = "و"
                    PsAnd.Tag = "And"
                    PsOr.Text = "يا"
                    PsOr.Tag = "Or"
                    CmbComboConj.Items.Add(PsAnd)
                    CmbComboConj.Items.Add(PsOr)
                    CreateLocationGB.Tag.Tag7 = CmbComboConj
                    ' The conjunction defaults to And, item 0.
                    CmbComboConj.SelectedIndex = 0
                End If

                Dim GB As New GroupBox

                ' Rows stack vertically: the first at y 10, and each next one 2 pixels below the
                ' bottom of the previous one. With a row height of 50 that gives y 10, 62, 114.
                If CreateLocationGB Is Nothing Then
                    CreateFirstEnveironment(GB, New System.Drawing.Point(10, 10))
                    CreateLocationGB = GB
                Else
                    CreateFirstEnveironment(GB, New System.Drawing.Point(10, CreateLocationGB.Location.Y + CreateLocationGB.Height + 2))
                    CreateLocationGB = GB
                End If
                ArrListGroup.Add(GB)
                ' The title ends with the list count after adding, so the third row is numbered 3.
                GB.Text = "شرط شماره " & ArrListGroup.Count
                If (ArrListGroup.Count > 1) Then
                    NuDeleteQuery.Enabled = True
                    BtnDeleteLastComapare.Enabled = True
                End If
            Next
            Return True
        Catch ex As Exception
            Call (New DialogDescription.Show).ErrorMsgBox(
                           Err.Number & " : " &
                           Err.Description, True, "بروز خطا در هنگام خلق شرايط محيط گزارش ساز.")
            Return False
        End Try
    End Function
#End Region

#Region "CreateFirstEnveironment"

    ''' <summary>
    ''' Builds one row's labels and combos at fixed positions, records them in a ListItem (Tag
    ''' label, Tag2 field combo, Tag3 label, Tag4 comparison combo, Tag5 label) stored as the
    ''' GroupBox's Tag, and adds the GroupBox to Panel1. Tag6 and Tag7 are filled later by the field
    ''' handler and by CreateEnvironment.
    ''' </summary>
    Private Sub CreateFirstEnveironment(ByRef GB As GroupBox, ByVal Location As Point)
        Dim NewGBox As New ListItem
        Dim LbField As New Label()
        LbField.Parent = GB
        LbField.AutoSize = True
        LbField.Location = New System.Drawing.Point(588, 20)
        LbField.Size = New System.Drawing.Size(40, 13)
        LbField.Text = "فيلد ها"
        NewGBox.Tag = LbField
        Dim NewCmbField As New ComboBox
        NewCmbField.Parent = GB
        NewCmbField.DropDownStyle = ComboBoxStyle.DropDownList
        NewCmbField.FormattingEnabled = True
        NewCmbField.Location = New System.Drawing.Point(442, 18)
        NewCmbField.Size = New System.Drawing.Size(142, 21)
        NewGBox.Tag2 = NewCmbField

        Dim lbl As New Label()
        lbl.Parent = GB
        lbl.AutoSize = True
        lbl.Location = New System.Drawing.Point(399, 20)
        lbl.Size = New System.Drawing.Size(37, 13)
        lbl.Text = "شرايط"
        NewGBox.Tag3 = lbl
        Dim CmbComboCompare As New ComboBox
        CmbComboCompare.Parent = GB
        CmbComboCompare.DropDownStyle = ComboBoxStyle.DropDownList
        CmbComboCompare.FormattingEnabled = True
        CmbComboCompare.Location = New System.Drawing.Point(277, 18)
        CmbComboCompare.Size = New System.Drawing.Size(116, 21)
        NewGBox.Tag4 = CmbComboCompare
        Dim LbValue As New Label()
        LbValue.Parent = GB
        LbValue.AutoSize = True
        LbValue.Location = New System.Drawing.Point(239, 20)
        LbValue.Size = New System.Drawing.Size(32, 13)
        LbValue.Text = "مقدار"
        NewGBox.Tag5 = LbValue
        ' GB.Tag must be set before the field combo is filled, because the handler reaches Tag4
        ' and Tag6 through it.
        GB.Tag = NewGBox

        AddHandler NewCmbField.SelectedIndexChanged, AddressOf CmbComboField_SelectedIndexChanged
        ' The width follows Panel1 at creation time, minus 30 pixels. The height of 50 drives the
        ' stacking in CreateEnvironment.
        GB.Size = New System.Drawing.Size(Panel1.Width - 30, 50)
        GB.Location = Location
        GB.ResumeLayout(False)
        GB.Text = ""
        Panel1.Controls.Add(GB)
        GB.Show()
        ' Filled last so that the selection change it triggers finds the row fully built and
        ' parented.
        FillComboField(NewCmbField)
    End Sub
#End Region

   
End Class
