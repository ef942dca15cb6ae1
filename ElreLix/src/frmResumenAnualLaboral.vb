''' <summary>
''' Resumen anual de la nómina por trabajador y generación de los certificados
''' individuales de retenciones del IRPF.
'''
''' A partir de las nóminas calculadas del ejercicio se recogen las retenciones
''' practicadas, y desde aquí se emite el certificado individual en PDF, con los
''' rendimientos del trabajo y la retención de IRPF acumulados durante el
''' ejercicio, bien a uno o varios trabajadores seleccionados, bien a todos.
''' </summary>
Public Class frmResumenAnualLaboral

  Private tabla As DataTable

  Public Sub New()
    InitializeComponent()
    estiloAsesoria(Me)

    ' In January the previous year is preselected. This runs before the ValueChanged handler is
    ' attached, so it does not trigger a query; Load does the first one.
    udEjercicio.Value = If(Date.Today.Month = 1, Date.Today.Year - 1, Date.Today.Year)

    AddHandler rejilla.DataBindingComplete, Sub() formatear()
    AddHandler btnCalcular.Click, Sub() cargar()
    AddHandler btnCertificadosSeleccionados.Click, Sub() certificados(True)
    AddHandler btnCertificadosTodos.Click, Sub() certificados(False)
    ' Every change of year queries the database again and replaces the table.
    AddHandler udEjercicio.ValueChanged, Sub() cargar()
    AddHandler Load, Sub() cargar()
  End Sub

  ' Calcula el resumen anual a partir de las nóminas calculadas del ejercicio.
  Private Sub cargar()
    Dim ejer = CInt(udEjercicio.Value)
    ' Only payslips with calculada=1 are counted, so workers with no calculated payslip that year
    ' get no row. ejer is an Integer, so only a number is joined into the SQL. m145 counts that
    ' worker's withholding declaration rows for the year.
    tabla = consultar("SELECT o.id, CONCAT(IFNULL(o.apellido1,''),' ',IFNULL(o.apellido2,''),', ',IFNULL(o.nombre,'')) AS trabajador, " &
      "o.cif AS nif, " &
      "COUNT(n.id) AS nominas, SUM(n.totalDevengado) AS devengado, SUM(n.baseIRPF) AS baseIrpf, " &
      "SUM(n.tributacionIrpf) AS retenciones, SUM(n.cuotaTrabajador) AS ssTrabajador, " &
      "SUM(n.cuotaEmpresa) AS ssEmpresa, SUM(n.liquidoPercibir) AS liquido, " &
      "SUM(n.costeEmpresa) AS coste, " &
      "(SELECT COUNT(*) FROM rrhh_obreros_irpf i WHERE i.idobrero=o.id AND i.ejercicio=" & ejer & ") AS m145 " &
      "FROM rrhh_nominas n INNER JOIN rrhh_obreros o ON o.id=n.idobrero " &
      "WHERE n.calculada=1 AND n.periodoAnio=" & ejer & " " &
      "GROUP BY o.id ORDER BY trabajador", bdEmpresaServer)
    rejilla.DataSource = tabla
  End Sub

  ' Estiliza las columnas y destaca los importes y el cruce con el modelo 145.
  Private Sub formatear()
    If tabla Is Nothing Then Return
    Dim cabeceras As New Dictionary(Of String, String) From {
      {"trabajador", "Trabajador"}, {"nif", "NIF"},
      {"nominas", "Nóminas"}, {"devengado", "Devengado"},
      {"baseIrpf", "Base IRPF"}, {"retenciones", "Retenciones"},
      {"ssTrabajador", "SS trabajador"}, {"ssEmpresa", "SS empresa"},
      {"liquido", "Líquido"}, {"coste", "Coste empresa"},
      {"m145", "Modelo 145"}}
    For Each col As DataGridViewColumn In rejilla.Columns
      If cabeceras.ContainsKey(col.Name) Then col.HeaderText = cabeceras(col.Name)
      If col.ValueType Is GetType(Decimal) OrElse col.ValueType Is GetType(Double) Then
        col.DefaultCellStyle.Format = "N2"
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      End If
    Next
    ' The id column is hidden but must stay, because certificados reads it from the selected rows.
    rejilla.Columns("id").Visible = False
    rejilla.Columns("trabajador").FillWeight = 220
    For Each fila As DataGridViewRow In rejilla.Rows
      ' A count of 0 means no withholding declaration for the year, so it is shown in red.
      If CInt(fila.Cells("m145").Value) = 0 Then
        fila.Cells("m145").Style.ForeColor = Color.Firebrick
      End If
    Next
  End Sub

  ''' <summary>
  ''' Genera los certificados de retenciones en un único PDF, a los trabajadores
  ''' seleccionados o a todos los que tengan nóminas calculadas del ejercicio.
  ''' </summary>
  Private Sub certificados(soloSeleccionados As Boolean)
    If tabla Is Nothing OrElse tabla.Rows.Count = 0 Then
      MsgBox("No hay nóminas calculadas en el ejercicio.", vbInformation, "Aviso")
      Exit Sub
    End If
    Dim personas As New List(Of Integer)
    If soloSeleccionados Then
      For Each fila As DataGridViewRow In rejilla.SelectedRows
        personas.Add(CInt(fila.Cells("id").Value))
      Next
    Else
      For Each fila As DataRow In tabla.Rows
        personas.Add(CInt(fila("id")))
      Next
    End If
    ' With soloSeleccionados and no rows selected, the list is empty and nothing is generated.
    If personas.Count = 0 Then
      MsgBox("Seleccione algún trabajador.", vbInformation, "Aviso")
      Exit Sub
    End If
    Dim ruta As String = PedirRuta($"Certificados_retenciones_{udEjercicio.Value}.pdf")
    If ruta Is Nothing Then Exit Sub
    Try
      ' On any error the PDF is not opened and the message is shown instead.
      CertificadoRetencionesPdf(ruta, CInt(udEjercicio.Value), personas)
      AbrirPdf(ruta)
    Catch ex As Exception
      MsgBox("No se han podido generar los certificados: " & ex.Message, vbExclamation, "Aviso")
    End Try
  End Sub

End Class
