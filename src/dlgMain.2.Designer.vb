Partial Class dlgMain
    Inherits System.Windows.Forms.Form

End Class
