Partial Class Outputs
    Inherits System.Windows.Forms.Form

End Class
