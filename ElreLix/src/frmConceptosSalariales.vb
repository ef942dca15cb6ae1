''' <summary>
''' Shows the rrhh_conceptos table of the company server database in a GrillaTabla sorted by codigo,
''' with Spanish column headings, a wider description column and a three-choice list for horaExtra.
''' The grid is filled when the form loads, and closing the form offers to save pending edits.
''' </summary>
Public Class frmConceptosSalariales
    Public Sub New()
        InitializeComponent()
        modAsesoriaUI.estiloAsesoria(Me)
        With grilla
            .Titulo = "Conceptos"
            .Tabla = "rrhh_conceptos"
            .BaseDatos = modConexionServer.bdEmpresaServer
            .Orden = "codigo"
            .Titulos("codigo") = "Código"
            .Titulos("descripcion") = "Descripción"
            .Titulos("cotizaCC") = "Cotiza CC"
            .Titulos("cotizaAT") = "Cotiza AT/desempleo"
            .Titulos("tributaIRPF") = "Tributa IRPF"
            .Titulos("especie") = "En especie"
            .Titulos("prorrateaDias") = "Por días trabajados"
            .Titulos("pagaExtra") = "Paga extra"
            .Titulos("horaExtra") = "Hora extra"
            .Titulos("cuentaContable") = "Cuenta"
            .Anchos("descripcion") = 260
            .Desplegable("horaExtra", 0, "No", 1, "Normal", 2, "Fuerza mayor")
        End With
        ' This is registered after the Load handler that estiloAsesoria adds, so the grid styling
        ' pass runs before Cargar.
        AddHandler Me.Load, Sub()
                                grilla.Cargar()
                            End Sub
        AddHandler Me.FormClosing, AddressOf alCerrar
    End Sub

    Private Sub alCerrar(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' Answering No still lets the form close and the edits are dropped, because the close is
        ' never cancelled.
        If grilla.HayCambios Then
            If MsgBox("Hay cambios sin guardar. ¿Guardarlos?", MsgBoxStyle.Question + vbYesNo, "Aviso") = vbYes Then
                grilla.Guardar()
            End If
        End If
    End Sub

End Class
