''' <summary>
''' Declares the Information class with no members, fields or event handlers.
''' </summary>
Public Class Information

End Class
