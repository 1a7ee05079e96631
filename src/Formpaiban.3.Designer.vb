Partial Class Formpaiban
    Inherits System.Windows.Forms.Form

End Class
