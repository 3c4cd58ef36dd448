' Stand-in for Xceed Software's Xceed.Grid.GridControl (the Xceed grid control), built on a WinForms
' DataGridView: it shows the rows and columns of the list bound through DataSource / DataMember.
Namespace Xceed.Grid

    Public Class GridControl
        Inherits DataGridView

        Public Sub New()
            AutoGenerateColumns = True
            AllowUserToAddRows = False
            BackgroundColor = SystemColors.Window
        End Sub

    End Class

End Namespace
