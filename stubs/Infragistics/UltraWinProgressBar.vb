' Stands in for the Infragistics controls of namespace Infragistics.Win.UltraWinProgressBar
' (UltraProgressBar), which can't be had here. It is the WinForms ProgressBar, 0 to 100.
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinProgressBar

    Public Class UltraProgressBar
        Inherits ProgressBar
    End Class

End Namespace
