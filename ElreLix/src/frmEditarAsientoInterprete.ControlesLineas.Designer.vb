Partial Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtSubcuentaContrapartida3 As TextBox
    Friend WithEvents txtSubcuentaContrapartida2 As TextBox
    Friend WithEvents txtSubcuentaContrapartida1 As TextBox
    Friend WithEvents btnBuscarContrapartida4 As Button
    Friend WithEvents btnBuscarContrapartida3 As Button
    Friend WithEvents btnBuscarContrapartida2 As Button
    Friend WithEvents btnBuscarContrapartida1 As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents txtConceptoCuentaContrapartida4 As TextBox
    Friend WithEvents txtConceptoCuentaContrapartida3 As TextBox
    Friend WithEvents txtConceptoCuentaContrapartida2 As TextBox
    Friend WithEvents txtConceptoCuentaContrapartida1 As TextBox
    Friend WithEvents txtBase1 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTipoRe1 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtBase2 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtCuotaIva1 As TextBox
    Friend WithEvents txtCuotaRe1 As TextBox
    Friend WithEvents txtTipoRe4 As TextBox
    Friend WithEvents txtModelos4 As TextBox
    Friend WithEvents txtModelos2 As TextBox
    Friend WithEvents txtModelos3 As TextBox
    Friend WithEvents txtModelosTotal As TextBox
    Friend WithEvents txtModelos1 As TextBox
    Friend WithEvents txtCuotaRet1 As TextBox
    Friend WithEvents txtBase3 As TextBox
    Friend WithEvents txtCuotaRet4 As TextBox
    Friend WithEvents txtCuotaIva2 As TextBox
    Friend WithEvents txtCuotaRe4 As TextBox
    Friend WithEvents txtCuotaRe2 As TextBox
    Friend WithEvents txtCuotaIva4 As TextBox
    Friend WithEvents txtCuotaRet2 As TextBox
    Friend WithEvents txtTipoRe3 As TextBox
End Class
