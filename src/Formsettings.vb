Public Class Formsettings
End Class
