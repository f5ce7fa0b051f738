Partial Class options
    Inherits System.Windows.Forms.Form

End Class
