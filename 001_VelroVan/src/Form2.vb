''' <summary>
''' Declares Form2 with an empty body, adding no members or handlers.
''' </summary>
Public Class Form2

End Class
