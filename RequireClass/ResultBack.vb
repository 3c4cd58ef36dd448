' What a loading, saving or checking routine hands back to its caller.
Namespace ResultBack

    ''' <summary>Outcome of a save or delete: Result tells whether it was done, Description why not.</summary>
    Public Class PublicResultBack
        Public Property Result As Boolean
        Public Property Description As String = ""
    End Class

    ''' <summary>
    ''' Outcome of a load: Result is True when something was found, ResultError is True when the
    ''' work failed (a database error, for instance). Obj carries the loaded item; Obj_Other and
    ''' Obj_Other2 carry what else the routine returns (a message, a list of captions ...).
    ''' </summary>
    Public Class PublicResultBackProfessional
        Public Property Result As Boolean
        Public Property ResultError As Boolean
        Public Property Obj As Object
        Public Property Obj_Other As Object
        Public Property Obj_Other2 As Object
    End Class

    ''' <summary>Outcome of a check that can fail without an item to carry.</summary>
    Public Class PublicErrorResultBack
        Public Property Result As Boolean
        Public Property ResultError As Boolean
    End Class

End Namespace
