Imports RequireClass.SaveItem

''' <summary>
''' Asks for the report's header lines before a grid is printed (MyGridPrintDocument,
''' MyGridPrintDocument_Grid): the title (txtDynamic) and the user's label (TxtStatic, editable
''' only when StaticTextIsEnable). On closing, Tag always holds a PublicReportHeaderProperticeSaveItem:
''' the edited lines after تاييد, the lines it was given otherwise.
''' </summary>
Public Class FrmStrHeader

    Private mStaticTextIsEnable As Boolean
    Public Property StaticTextIsEnable() As Boolean
        Get
            Return mStaticTextIsEnable
        End Get
        Set(ByVal value As Boolean)
            mStaticTextIsEnable = value
        End Set
    End Property

    Private mGetSetStrReportHeaderPropertice As PublicReportHeaderProperticeSaveItem = Nothing
    Public Property GetSetStrReportHeaderPropertice() As PublicReportHeaderProperticeSaveItem
        Get
            Return mGetSetStrReportHeaderPropertice
        End Get
        Set(ByVal value As PublicReportHeaderProperticeSaveItem)
            mGetSetStrReportHeaderPropertice = value
        End Set
    End Property

    Private Sub FrmStrHeader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Tag = Nothing
        If GetSetStrReportHeaderPropertice IsNot Nothing Then
            txtDynamic.Text = GetSetStrReportHeaderPropertice.txtDynamic
            TxtStatic.Text = GetSetStrReportHeaderPropertice.TxtStatic
        End If
        TxtStatic.Enabled = StaticTextIsEnable
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Me.Tag = New PublicReportHeaderProperticeSaveItem(txtDynamic.Text, TxtStatic.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub FrmStrHeader_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The print documents read the header from Tag on every page, so it is never left empty.
        If Me.Tag Is Nothing Then
            If GetSetStrReportHeaderPropertice IsNot Nothing Then
                Me.Tag = New PublicReportHeaderProperticeSaveItem(GetSetStrReportHeaderPropertice.txtDynamic, GetSetStrReportHeaderPropertice.TxtStatic)
            Else
                Me.Tag = New PublicReportHeaderProperticeSaveItem("", "")
            End If
        End If
    End Sub

End Class
