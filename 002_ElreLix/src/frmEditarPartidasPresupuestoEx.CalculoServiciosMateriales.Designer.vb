Partial Class frmEditarPartidasPresupuestoEx
    Inherits System.Windows.Forms.Form

End Class
