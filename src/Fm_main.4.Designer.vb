Partial Class Fm_main
    Inherits System.Windows.Forms.Form

End Class
