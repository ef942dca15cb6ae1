Partial Class frmEditarProformaExt
    Inherits System.Windows.Forms.Form

End Class
