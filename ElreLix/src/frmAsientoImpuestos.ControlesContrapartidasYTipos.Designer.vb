Partial Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtBase1 As TextBox
    Friend WithEvents txtConceptoCuentaContrapartida1 As TextBox
    Friend WithEvents txtConceptoCuentaContrapartida2 As TextBox
    Friend WithEvents txtConceptoCuentaContrapartida3 As TextBox
    Friend WithEvents txtConceptoCuentaContrapartida4 As TextBox
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents btnBuscarContrapartida1 As Button
    Friend WithEvents btnBuscarContrapartida2 As Button
    Friend WithEvents btnBuscarContrapartida3 As Button
    Friend WithEvents btnBuscarContrapartida4 As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtSubcuentaContrapartida1 As TextBox
    Friend WithEvents txtSubcuentaContrapartida2 As TextBox
    Friend WithEvents txtSubcuentaContrapartida3 As TextBox
    Friend WithEvents txtSubcuentaContrapartida4 As TextBox
    Friend WithEvents lbIdSubcuentaContrapartida1 As Label
    Friend WithEvents lbIdSubcuentaContrapartida2 As Label
    Friend WithEvents lbIdSubcuentaContrapartida3 As Label
    Friend WithEvents lbIdSubcuentaContrapartida4 As Label
    Friend WithEvents txtTipoIva1 As ComboBox
    Friend WithEvents gbCalculo As GroupBox
    Friend WithEvents txtTipoIva4 As ComboBox
    Friend WithEvents txtTipoIva3 As ComboBox
    Friend WithEvents txtTipoIva2 As ComboBox
    Friend WithEvents txtTipoRet1 As ComboBox
    Friend WithEvents txtTipoRet4 As ComboBox
    Friend WithEvents txtTipoRet3 As ComboBox
    Friend WithEvents txtTipoRet2 As ComboBox
    Friend WithEvents txtTipoOperacion1 As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtTipoOperacion3 As ComboBox
    Friend WithEvents txtTipoOperacion2 As ComboBox
    Friend WithEvents txtTipoOperacion4 As ComboBox

    Friend WithEvents lbIdBienInversion4 As Label
    Friend WithEvents lbIdBienInversion3 As Label
    Friend WithEvents lbIdBienInversion2 As Label
End Class
