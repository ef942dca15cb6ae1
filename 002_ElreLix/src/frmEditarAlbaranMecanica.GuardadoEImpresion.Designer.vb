Partial Class frmEditarAlbaranMecanica
    Inherits System.Windows.Forms.Form

End Class
