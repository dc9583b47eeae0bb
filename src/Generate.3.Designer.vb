Partial Class Generate
    Inherits System.Windows.Forms.Form

End Class
