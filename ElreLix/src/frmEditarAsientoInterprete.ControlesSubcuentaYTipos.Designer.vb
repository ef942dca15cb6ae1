Partial Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbDestino As System.Windows.Forms.Label
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents gbSubcuenta As System.Windows.Forms.GroupBox
    Friend WithEvents lbTiempoBusqueda As System.Windows.Forms.Label
    Friend WithEvents lbsujerenciaSubcuenta As System.Windows.Forms.Label
    Friend WithEvents btnBuscarSubcuenta As System.Windows.Forms.Button
    Friend WithEvents lbConceptoCuenta As System.Windows.Forms.Label
    Friend WithEvents lbIdSubcuenta As System.Windows.Forms.Label
    Friend WithEvents txtConceptoSubcuenta As System.Windows.Forms.TextBox
    Friend WithEvents lbConcepto As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSubcuenta As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gbCalculo As System.Windows.Forms.GroupBox
    Friend WithEvents txtTipoRet4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoRet3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoRet2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoRet1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoIva4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoIva3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoIva2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoOperacion4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoOperacion3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoOperacion2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoOperacion1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoIva1 As System.Windows.Forms.ComboBox
    Friend WithEvents lbIdSubcuentaContrapartida4 As System.Windows.Forms.Label
    Friend WithEvents lbIdSubcuentaContrapartida3 As System.Windows.Forms.Label
    Friend WithEvents lbIdSubcuentaContrapartida2 As System.Windows.Forms.Label
    Friend WithEvents lbIdBienInversion4 As System.Windows.Forms.Label
    Friend WithEvents lbIdBienInversion3 As System.Windows.Forms.Label
    Friend WithEvents lbIdBienInversion2 As System.Windows.Forms.Label
    Friend WithEvents lbIdBienInversion1 As System.Windows.Forms.Label
    Friend WithEvents lbIdSubcuentaContrapartida1 As System.Windows.Forms.Label
    Friend WithEvents txtSubcuentaContrapartida4 As System.Windows.Forms.TextBox
End Class
