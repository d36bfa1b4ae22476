Partial Class FormReleveImage
    Inherits System.Windows.Forms.Form

End Class
