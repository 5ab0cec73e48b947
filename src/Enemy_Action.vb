''' <summary>
''' Declares a type with no members, fields or behavior of its own.
''' </summary>
Public Class Enemy_Action
End Class
