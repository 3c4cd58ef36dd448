''' <summary>
''' The shared helpers that the forms also call without naming their class (with only
''' Imports RequireClass): the list colours and column widths of DesignClass and OtherClass's help.
''' </summary>
Public Module PublicSharedCode

    Public ReadOnly Property DefaultBackColorForListViewItem As Color
        Get
            Return DesignClass.DefaultBackColorForListViewItem
        End Get
    End Property

    Public ReadOnly Property DefaultForeColorForListViewItem As Color
        Get
            Return DesignClass.DefaultForeColorForListViewItem
        End Get
    End Property

    Public Sub SaveWidthOFColumn(ByVal Lst As ListView, ByVal FormName As String)
        DesignClass.SaveWidthOFColumn(Lst, FormName)
    End Sub

    Public Sub LoadWidthOFColumn(ByVal Lst As ListView, ByVal FormName As String)
        DesignClass.LoadWidthOFColumn(Lst, FormName)
    End Sub

    Public Sub CallHelp(ByVal sender As Object, ByVal Frm As Control, ByVal Topic As String)
        OtherClass.CallHelp(sender, Frm, Topic)
    End Sub

End Module
