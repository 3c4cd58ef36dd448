Imports System.ComponentModel

''' <summary>
''' The form that the deal entry forms (FrmAddEditSabteForooshMelk, FrmAddEditSabteChangeMelk) are
''' built on: a Form that knows which operation of the program it records. IdOperation is the
''' operation's Id that the form's save sends as @IdOperation (0, the default, is the sale of a
''' property; the exchange form's designer sets 1).
''' </summary>
Public Class FrmWithOperation
    Inherits System.Windows.Forms.Form

    Private mIdOperation As Decimal = 0D

    <DefaultValue(GetType(Decimal), "0")> _
    Public Property IdOperation() As Decimal
        Get
            Return mIdOperation
        End Get
        Set(ByVal value As Decimal)
            mIdOperation = value
        End Set
    End Property

End Class
