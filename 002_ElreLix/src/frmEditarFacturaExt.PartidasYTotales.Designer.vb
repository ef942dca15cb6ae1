Partial Class frmEditarFacturaExt
    Inherits System.Windows.Forms.Form

End Class
