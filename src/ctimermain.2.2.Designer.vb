Partial Class ctimermain
    Inherits System.Windows.Forms.Form

End Class
