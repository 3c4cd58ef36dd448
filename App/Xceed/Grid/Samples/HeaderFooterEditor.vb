Namespace Xceed.Grid.Samples

	''' <summary>
	''' Edits the header and footer lines that PrintPreviewForm adds to its document's printable
	''' elements. A line left empty is Nothing and prints nothing.
	''' </summary>
	Partial Public Class HeaderFooterEditor
		Inherits System.Windows.Forms.Form

		Public Sub New()
			InitializeComponent()
		End Sub

		Public ReadOnly Property Header() As PrintableTextBox
			Get
				Return CreateTextBox(txtHeader.Text, True)
			End Get
		End Property

		Public ReadOnly Property Footer() As PrintableTextBox
			Get
				Return CreateTextBox(txtFooter.Text, False)
			End Get
		End Property

		Private Function CreateTextBox(ByVal Text As String, ByVal AtTop As Boolean) As PrintableTextBox
			If Trim(Text) = "" Then Return Nothing
			Dim Box As New PrintableTextBox
			Box.Text = Text
			Box.AtTop = AtTop
			Return Box
		End Function

	End Class

End Namespace
