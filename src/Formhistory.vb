''' <summary>
''' Declares Formhistory with an empty body, adding no fields, methods or handlers.
''' </summary>
Public Class Formhistory

End Class
