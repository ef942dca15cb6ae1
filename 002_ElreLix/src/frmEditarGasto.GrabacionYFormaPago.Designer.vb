Partial Class frmEditarGasto
    Inherits System.Windows.Forms.Form

End Class
