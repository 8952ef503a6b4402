Partial Class frmH0302MT
    Inherits System.Windows.Forms.Form

End Class
