''' <summary>
''' Procesos de incapacidad temporal de cada trabajador.
''' Guarda la contingencia (común o profesional), la base reguladora manual y los flags de
''' complemento del convenio.
''' </summary>
Public Class frmProcesosIT

    Public Sub New()
        InitializeComponent()
        ' Styling runs after InitializeComponent because the designer's controls must exist before
        ' they can be styled.
        modAsesoriaUI.estiloAsesoria(Me)

        With grilla
            .Titulo = "Procesos de IT"
            .Tabla = "rrhh_it_procesos"
            .BaseDatos = bdEmpresaServer
            ' Baja más reciente primero.
            .Orden = "fechaBaja DESC"

            ' Each dropdown pairs a stored column with a lookup table, giving the key field and
            ' the field shown, so the worker column holds an id but displays nombreCompleto.
            .Desplegable("idobrero", modAsesoriaUI.tablaObreros(), "id", "nombreCompleto")
            .Desplegable("idcontrato", modAsesoriaUI.tablaContratos(), "id", "texto")
            ' Contingencia is stored as the code 1 or 2, each paired with its label.
            .Desplegable("contingencia",
                         1, "Común (enfermedad / accidente no laboral)",
                         2, "Profesional (accidente de trabajo / EP)")

            .Titulos("idobrero") = "Trabajador"
            .Titulos("idcontrato") = "Contrato"
            .Titulos("fechaBaja") = "Fecha baja"
            .Titulos("fechaAlta") = "Fecha alta"
            .Titulos("contingencia") = "Contingencia"
            .Titulos("baseReguladoraDiaria") = "Base reguladora diaria (0 = automática)"
            .Titulos("porcentajeComplemento") = "Complemento convenio hasta %"
            .Titulos("complementaPrimerosDias") = "Complementa días 1-3"
            .Titulos("observaciones") = "Observaciones"

            .Anchos("idobrero") = 220
            .Anchos("idcontrato") = 260
            .Anchos("contingencia") = 250
        End With

        ' Rows load only on Load, after the constructor has finished setting table, order,
        ' dropdowns and titles.
        AddHandler Me.Load, Sub()
                                grilla.Cargar()
                            End Sub

        AddHandler Me.FormClosing, Sub(s As Object, e As System.Windows.Forms.FormClosingEventArgs)
                                       ' The prompt appears only when HayCambios reports edits;
                                       ' answering No leaves them unsaved, and the form closes
                                       ' either way because e.Cancel is never set.
                                       If grilla.HayCambios() AndAlso MsgBox("Hay cambios sin guardar. ¿Guardarlos?", vbQuestion + vbYesNo, "Aviso") = vbYes Then grilla.Guardar()
                                   End Sub
    End Sub

End Class
