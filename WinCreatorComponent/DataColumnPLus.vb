''' <summary>
''' A DataColumn that carries a Tag, as list columns do: the report grid keeps each column's
''' PublicDataTypeForColumn in it and reads it back to choose the column's format.
''' </summary>
Public Class DataColumnPLus
    Inherits System.Data.DataColumn

    Private mTag As Object = Nothing

    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property

End Class
