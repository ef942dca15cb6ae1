Partial Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtTipoRe2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCuotaRet3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBase4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCuotaRe3 As System.Windows.Forms.TextBox
    Friend WithEvents txtCuotaIva3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents pnEditor As System.Windows.Forms.Panel
    Friend WithEvents lvInterprete As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsInterprete As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EliminarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmBusquedaConceptoSubcuenta As System.Windows.Forms.Timer
    Friend WithEvents btnEditarSujeto As Button
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents lbIdSujeto As Label
    Friend WithEvents lbCifSujeto As Label
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents VerAsientoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmsModelosAfectados As ContextMenuStrip
    Friend WithEvents tsmBorrar As ToolStripMenuItem
    Friend WithEvents tsm347 As ToolStripMenuItem
    Friend WithEvents btnAñadirDocumento As Button
    Friend WithEvents ofdBuscar As OpenFileDialog
    Friend WithEvents cmsInterpretar As ContextMenuStrip
    Friend WithEvents CentrarEInterpretarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lbIdDuplicada As Label
    Friend WithEvents lbInterprete As Label
    Friend WithEvents pbInterprete As PictureBox
    Friend WithEvents pnControlesInterprete As Panel
    Friend WithEvents btnInterpretar As Button
    Friend WithEvents btnGravar As Button
    Friend WithEvents btnEliminarDocumento As Button
End Class
