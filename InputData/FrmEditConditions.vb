' A dialog for editing one condition item whose date, progress and price fields are loaded from
' the item passed through GetSetProperties. The caller must set that item, and the row label in
' GetSetRadif, before the form loads. Accept validates the three fields, builds a new
' PublicConditionsSaveItem from the edited text and stores it in Me.Tag before closing. The caller
' reads the result from Tag. Cancel closes without touching Tag.
Imports WinCreatorComponent
Imports DialogDescription
Imports RequireClass

Public Class FrmEditConditions

    Private Str As String = ""
    Private StrId As Object
    Private FlagStatus As Boolean = False
    ''' <summary>
    ''' The item shown on load. If it is still Nothing when the form loads, reading its fields
    ''' throws, and LoadDateConditions reports the error.
    ''' </summary>
    Private MyRs As SaveItem.PublicConditionsSaveItem = Nothing
    Private Radif As String
    Private Lst As ListView

    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            ' The value is trimmed because it is placed directly after the window title text on
            ' load.
            Radif = Trim(value)
        End Set
    End Property
    Public Property GetSetProperties() As SaveItem.PublicConditionsSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As SaveItem.PublicConditionsSaveItem)
            MyRs = value
        End Set
    End Property
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If DataValidation() = True Then
            ' The date text is converted through ClassDateTime().miladi before it is stored.
            ' Me.Tag is set only on this path, so a Tag that was never set means the user
            ' cancelled or closed the form.
            Me.Tag = Me.AddDirectItem(CType(New ClassDateTime().miladi(Trim(txtDate.Text)), Date), Trim(txtIncrease.Text), Trim(UltraMskPrice.Text))
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Checks run in order: date present, date valid, price, then progress. The first failure shows
    ''' a message, focuses the field at fault and returns False. Later fields are not checked after
    ''' a failure.
    ''' </summary>
    Function DataValidation() As Boolean
        DataValidation = True
        ' "/  /" is the text of the date box when no digits have been typed, so it counts as an
        ' empty date.
        If Trim(txtDate.Text) = "/  /" Then
            Call DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را وارد كنيد.")
            txtDate.Focus()
            DataValidation = False
            Exit Function
        Else
            Dim Date_Renamed As New ValidationData()
            If Not Date_Renamed.ValidData(txtDate.Text) Then
                Call DialogDescription.Show.ErrorMsgBox("", False, "لطفا تاريخ پرداخت را به شكل صحيح وارد نماييد كنيد. محدوده تاريخ بين " & Date_Renamed.MinYearMD & " و " & Date_Renamed.MaxYearMD & " ميباشد.")
                txtDate.Focus()
                DataValidation = False
                Exit Function
            End If
        End If
        ' OrElse stops CDbl from running on text that is not numeric, such as "abc". The text "0"
        ' passes IsNumeric but is then rejected as zero.
        If Not IsNumeric(Me.UltraMskPrice.Text) OrElse CDbl(Me.UltraMskPrice.Text) = 0 Then
            Call DialogDescription.Show.ErrorMsgBox("", False, "لطفا  مبلغ را به طور صحيح انتخاب كنيد.")
            Me.UltraMskPrice.Focus()
            DataValidation = False
            Exit Function
        End If
        If Trim(Me.txtIncrease.Text) = "" Then
            Call DialogDescription.Show.ErrorMsgBox("", False, "لطفا پيشرفت كار را به طور كامل وارد كنيد.")
            Me.txtIncrease.Focus()
            Return False
        End If
    End Function

    Private Sub FrmNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "ويرايش اطلاعات شرايط پيش فروش مربوط به رديف " & Radif
        LoadDateConditions(Me.GetSetProperties)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' If building the item fails, Nothing is returned and becomes the form's Tag.
    ''' </summary>
    Public Function AddDirectItem(ByVal DateStep As DateTime, ByVal IncreaseStep As String, ByVal PriceStep As String) As SaveItem.PublicConditionsSaveItem
        Try

            Dim T As New SaveItem.PublicConditionsSaveItem
            With T
                .DateStep = DateStep
                .PriceStep = PriceStep
                .IncreaseStep = IncreaseStep
            End With
            Return T
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills the edit boxes from the item and reports success or failure through the Result flag.
    ''' The Finally block hands back ReturnData in both cases.
    ''' </summary>
    Public Function LoadDateConditions(ByVal LdI As SaveItem.PublicConditionsSaveItem) As ResultBack.PublicResultBack
        Dim ReturnData As New ResultBack.PublicResultBack
        Try
            With LdI
                Me.txtDate.Text = New ClassDateTime().GetshamsiHistory(.DateStep)
                Me.txtIncrease.Text = .IncreaseStep
                Me.UltraMskPrice.Text = .PriceStep
            End With
            ReturnData.Result = True
        Catch ex As Exception
            ReturnData.Result = False
            Call DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            LoadDateConditions = ReturnData
        End Try
    End Function

    Private Sub UltraMskPrice_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraMskPrice.KeyUp
        ' An emptied price box is reset to 0 so it is never blank, but validation still rejects 0.
        If UltraMskPrice.Text = "" Then UltraMskPrice.Text = 0
    End Sub

    Private Sub SelectedEvent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress, txtIncrease.KeyPress, UltraMskPrice.KeyPress
        ' ChrW(13) is the Enter key. It moves focus forward through tab stops, wrapping back to
        ' the first control after the last.
        If e.KeyChar = ChrW(13) Then
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub
End Class
