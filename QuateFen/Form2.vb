''' <summary>
''' Declares a public class whose body defines no fields, properties or methods.
''' </summary>
Public Class Form2

End Class
