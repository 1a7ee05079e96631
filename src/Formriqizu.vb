Public Class Formriqizu
    Inherits System.Windows.Forms.Form
End Class
