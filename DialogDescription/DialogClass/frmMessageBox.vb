Namespace DialogClass
    ''' <summary>
    ''' The right-to-left box behind DialogDescription.Show: the message, the error detail when
    ''' asked for, and OK, or Yes / No (/ Cancel) for a question. The answer is the form's
    ''' DialogResult: OK for OK or yes, No for no, Cancel for cancel or closing the box.
    ''' </summary>
    Partial Public Class frmMessageBox

        Public Enum BoxKind
            Info
            [Error]
            Question
        End Enum

        Public Sub New()
            InitializeComponent()
            BtnOk.DialogResult = DialogResult.OK
            BtnNo.DialogResult = DialogResult.No
            BtnCancel.DialogResult = DialogResult.Cancel
        End Sub

        ''' <summary>Fills the box before it is shown.</summary>
        Public Sub SetMessage(ByVal Kind As BoxKind, ByVal Message As String, ByVal Detail As String,
                              ByVal ShowDetail As Boolean, ByVal ShowCancel As Boolean)
            lblMessage.Text = If(Message, "")
            Select Case Kind
                Case BoxKind.Info
                    Text = Resources.CaptionInfo
                    PicIcon.Image = Resources.IconInfo
                Case BoxKind.Error
                    Text = Resources.CaptionError
                    PicIcon.Image = Resources.IconError
                Case Else
                    Text = Resources.CaptionQuestion
                    PicIcon.Image = Resources.IconQuestion
            End Select

            If Kind = BoxKind.Question Then
                BtnOk.Text = Resources.TextYes
                BtnNo.Text = Resources.TextNo
                BtnNo.Visible = True
                BtnCancel.Visible = ShowCancel
            Else
                BtnOk.Text = Resources.TextOk
                BtnNo.Visible = False
                BtnCancel.Visible = False
            End If
            BtnCancel.Text = Resources.TextCancel
            AcceptButton = BtnOk
            CancelButton = If(BtnCancel.Visible, BtnCancel, If(BtnNo.Visible, CType(BtnNo, IButtonControl), BtnOk))

            ' When the message is empty (callers pass "" with only the detail) the detail takes its place.
            Dim HasDetail As Boolean = ShowDetail AndAlso Not String.IsNullOrEmpty(Trim(If(Detail, "")))
            If lblMessage.Text = "" AndAlso Not String.IsNullOrEmpty(Detail) AndAlso Not HasDetail Then
                lblMessage.Text = Detail
            End If
            txtDetail.Visible = HasDetail
            txtDetail.Text = If(HasDetail, Resources.CaptionDetail & vbCrLf & Detail, "")
            FitToText(HasDetail)
        End Sub

        Private Sub FitToText(ByVal HasDetail As Boolean)
            Dim Needed As Size = TextRenderer.MeasureText(lblMessage.Text, lblMessage.Font,
                                                          New Size(lblMessage.Width, Integer.MaxValue),
                                                          TextFormatFlags.WordBreak)
            lblMessage.Height = Math.Max(48, Math.Min(Needed.Height + 8, 400))
            txtDetail.Top = lblMessage.Bottom + 6
            Dim BodyHeight As Integer = If(HasDetail, txtDetail.Bottom, lblMessage.Bottom) + 8
            ClientSize = New Size(ClientSize.Width, BodyHeight + PnlButtons.Height)
        End Sub

        Private Sub frmMessageBox_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            BtnOk.Focus()
        End Sub
    End Class
End Namespace
