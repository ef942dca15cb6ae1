''' <summary>
''' For a chosen year and month, the form builds two tables from the payrolls that have been
''' calculated and saved, and shows them in two grids. The first lists contributions by account code
''' and concept, with total rows. The second gives the detail for each worker, with a final total
''' row. cargar fills tbConceptos and tbTrabajadores and binds them to the grids; it runs on Load
''' and on the Calcular button. formatear restyles each grid after every binding, and exportar
''' writes both tables to PDF, so it relies on cargar having filled them.
''' </summary>
Public Class frmResumenCotizacion
    Private tbConceptos As DataTable
    Private tbTrabajadores As DataTable

    Public Sub New()
        InitializeComponent()
        estiloAsesoria(Me)

        For m As Integer = 1 To 12
            cbMes.Items.Add(nombreMes(m))
        Next
        ' The default period is the month before today; AddMonths rolls the year back, so January
        ' selects December of the previous year.
        Dim prev = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(-1)
        udEjercicio.Value = prev.Year
        cbMes.SelectedIndex = prev.Month - 1

        ' DataBindingComplete fires after each DataSource assignment in cargar, so the formatting
        ' is reapplied on every recalculation.
        For Each g As DataGridView In {gConceptos, gTrabajadores}
            AddHandler g.DataBindingComplete, Sub(s, e) formatear(CType(s, DataGridView))
        Next
        AddHandler btnCalcular.Click, Sub() cargar()
        AddHandler btnPdf.Click, Sub() exportar()
        AddHandler MyBase.Load, Sub()
                                    ' The first split panel gets 55% of the form height at load
                                    ' time, before the first calculation.
                                    split.SplitterDistance = CInt(Me.Height * 0.55)
                                    cargar()
                                End Sub
    End Sub

    Private Sub formatear(g As DataGridView)
        For Each columna As DataGridViewColumn In g.Columns
            If columna.ValueType Is GetType(Decimal) Then
                columna.DefaultCellStyle.Format = "N2"
                columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            ' Headers come from the Caption that nuevaTabla set on each column, so every grid
            ' column must map to a column of the bound DataTable.
            columna.HeaderText = CType(g.DataSource, DataTable).Columns(columna.DataPropertyName).Caption
        Next
        ' The first column holds the concept or worker name and gets a larger share of the width
        ' than the others.
        If g.Columns.Count > 0 Then g.Columns(0).FillWeight = 260
        For Each fila As DataGridViewRow In g.Rows
            ' This matches "TOTAL CUOTAS", "TOTAL A INGRESAR" and the worker total row, but not
            ' the "A deducir" row.
            If fila.Cells(0).Value IsNot Nothing AndAlso fila.Cells(0).Value.ToString.StartsWith("TOTAL") Then
                fila.DefaultCellStyle.Font = New Font(g.Font, FontStyle.Bold)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each tuple gives the internal column name, its display Caption and its type; the Decimal
    ''' type is what makes formatear apply N2 and right alignment.
    ''' </summary>
    Private Function nuevaTabla(ParamArray columnas() As (nombre As String, titulo As String, tipo As Type)) As DataTable
        Dim tb As New DataTable
        For Each c In columnas
            tb.Columns.Add(c.nombre, c.tipo).Caption = c.titulo
        Next
        Return tb
    End Function

    Private Sub cargar()
        Dim ej As Integer = CInt(udEjercicio.Value)
        Dim mes As Integer = cbMes.SelectedIndex + 1
        ' All three queries share this filter. It starts with a space so it can follow either
        ' WHERE or AND directly.
        Dim cond As String = " n.periodoAnio=" & ej & " AND n.periodoMes=" & mes & " AND n.calculada=1"

        'cuotas por código de cuenta de cotización: los conceptos de cuota (origen 4 trabajador / 7 empresa)
        'con emparejamiento tarifa↔desempleo izquierda-derecha, como el informe
        tbConceptos = nuevaTabla(("concepto", "Concepto", GetType(String)), ("ccc", "C.C.C.", GetType(String)), ("base", "Base", GetType(Decimal)), ("tipo", "Tipo %", GetType(Decimal)), ("trabajador", "Cuota trabajador", GetType(Decimal)), ("empresa", "Cuota empresa", GetType(Decimal)), ("total", "Total", GetType(Decimal)))
        ' The query returns one row per account code, origin, concept code and rate, with base and
        ' amount summed; payrolls without a contract fall under an empty account code.
        Dim tbL As DataTable = consultar("SELECT IFNULL(k.ccc,'') AS ccc, nl.origen, nl.codigo, MAX(nl.descripcion) AS descripcion, nl.tipo, SUM(nl.base) AS base, SUM(nl.importe) AS importe FROM rrhh_nominas_lineas nl INNER JOIN rrhh_nominas n ON n.id=nl.idnomina LEFT JOIN rrhh_contratos k ON k.id=n.idcontrato WHERE nl.origen IN (4,7) AND" & cond & " GROUP BY IFNULL(k.ccc,''), nl.origen, nl.codigo, nl.tipo ORDER BY ccc, nl.codigo, nl.tipo", bdEmpresaServer)
        Dim grupos As New Dictionary(Of String, List(Of DataRow))
        ' orden keeps the keys in first-seen order, so the grouped output follows the query's
        ' account and code sort.
        Dim orden As New List(Of String)
        For Each fila As DataRow In tbL.Rows
            Dim clave As String = fila("ccc").ToString & "|" & fila("codigo").ToString
            If Not grupos.ContainsKey(clave) Then
                grupos(clave) = New List(Of DataRow)
                orden.Add(clave)
            End If
            grupos(clave).Add(fila)
        Next
        Dim tCuotas As Decimal = 0, tCuotas7 As Decimal = 0
        For Each clave As String In orden
            Dim rt = grupos(clave).Where(Function(x) CInt(x("origen")) = 4).ToList
            Dim re = grupos(clave).Where(Function(x) CInt(x("origen")) = 7).ToList
            ' A worker row and a company row merge into one line only when there is exactly one of
            ' each and their bases are equal. For example, base 1000 with rates 4.7 and 23.6 and
            ' amounts 47 and 236 gives one row with rate 28.3 and total 283. Any other case lists
            ' each row separately.
            If rt.Count = 1 AndAlso re.Count = 1 AndAlso CDec(rt(0)("base")) = CDec(re(0)("base")) Then
                Dim pt As Decimal = CDec(rt(0)("importe")), pe As Decimal = CDec(re(0)("importe"))
                tbConceptos.Rows.Add(rt(0)("descripcion"), rt(0)("ccc"), rt(0)("base"), CDec(rt(0)("tipo")) + CDec(re(0)("tipo")), pt, pe, pt + pe)
                tCuotas += pt : tCuotas7 += pe
            Else
                For Each fila In grupos(clave)
                    Dim importe As Decimal = CDec(fila("importe")), esTrabajador As Boolean = CInt(fila("origen")) = 4
                    tbConceptos.Rows.Add(fila("descripcion"), fila("ccc"), fila("base"), fila("tipo"), If(esTrabajador, importe, 0D), If(esTrabajador, 0D, importe), importe)
                    If esTrabajador Then tCuotas += importe Else tCuotas7 += importe
                Next
            End If
        Next
        Dim pd = consultar("SELECT SUM(n.pagoDelegadoIT) FROM rrhh_nominas n WHERE" & cond, bdEmpresaServer).Rows(0)(0)
        ' SUM yields NULL when no payroll matches, which is taken as no deduction.
        Dim deducir As Decimal = If(IsDBNull(pd), 0, CDec(pd))
        tbConceptos.Rows.Add("TOTAL CUOTAS", "", DBNull.Value, DBNull.Value, tCuotas, tCuotas7, tCuotas + tCuotas7)
        ' The deduction row appears only when the amount is nonzero. For example, 283 in
        ' contributions with 50 delegated gives -50 here and 233 as the total to pay.
        If deducir <> 0 Then tbConceptos.Rows.Add("A deducir: prestaciones IT en pago delegado", "", DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, -deducir)
        tbConceptos.Rows.Add("TOTAL A INGRESAR", "", DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, tCuotas + tCuotas7 - deducir)
        gConceptos.DataSource = tbConceptos

        'detalle por trabajador: su propia cuota del mes
        tbTrabajadores = nuevaTabla(("trabajador", "Trabajador", GetType(String)), ("naf", "Nº afiliación", GetType(String)), ("ccc", "C.C.C.", GetType(String)), ("dias", "Días", GetType(Integer)), ("baseCC", "Base CC", GetType(Decimal)), ("baseCP", "Base AT/desempleo", GetType(Decimal)), ("cuotaT", "Cuota trabajador", GetType(Decimal)), ("cuotaE", "Cuota empresa", GetType(Decimal)), ("pd", "Pago delegado IT", GetType(Decimal)))
        Dim tbN As DataTable = consultar("SELECT CONCAT(IFNULL(o.apellido1,''),' ',IFNULL(o.apellido2,''),', ',IFNULL(o.nombre,'')) AS trabajador, o.NSS, IFNULL(k.ccc,'') AS ccc, n.diasCotizados, n.baseCC, n.baseCP, n.cuotaTrabajador, n.cuotaEmpresa, n.pagoDelegadoIT FROM rrhh_nominas n INNER JOIN rrhh_obreros o ON o.id=n.idobrero LEFT JOIN rrhh_contratos k ON k.id=n.idcontrato WHERE" & cond & " ORDER BY ccc, trabajador", bdEmpresaServer)
        ' The indexes hold, in order, baseCC, baseCP, worker contribution, company contribution
        ' and delegated payment.
        Dim totales(4) As Decimal
        For Each fila As DataRow In tbN.Rows
            tbTrabajadores.Rows.Add(fila("trabajador"), fila("NSS"), fila("ccc"), fila("diasCotizados"), fila("baseCC"), fila("baseCP"), fila("cuotaTrabajador"), fila("cuotaEmpresa"), fila("pagoDelegadoIT"))
            totales(0) += CDec(fila("baseCC"))
            totales(1) += CDec(fila("baseCP"))
            totales(2) += CDec(fila("cuotaTrabajador"))
            totales(3) += CDec(fila("cuotaEmpresa"))
            totales(4) += CDec(fila("pagoDelegadoIT"))
        Next
        tbTrabajadores.Rows.Add($"TOTAL ({tbN.Rows.Count} trabajadores)", "", "", DBNull.Value, totales(0), totales(1), totales(2), totales(3), totales(4))
        gTrabajadores.DataSource = tbTrabajadores
        ' The warning comes after binding, so both grids are left showing only their zero total
        ' rows.
        If tbN.Rows.Count = 0 Then MsgBox($"No hay nóminas calculadas y guardadas de {nombreMes(mes)} de {ej}.", MsgBoxStyle.Information, "Aviso")
    End Sub

    Private Sub exportar()
        ' tbConceptos stays Nothing until cargar has run once.
        If tbConceptos Is Nothing Then Exit Sub
        ' The month is padded to two digits, so March gives "_03" in the suggested file name.
        Dim ruta As String = PedirRuta($"Cotizacion_{udEjercicio.Value}_{cbMes.SelectedIndex + 1:00}.pdf")
        If ruta Is Nothing Then Exit Sub
        Try
            Dim titulo As String = $"{NombreEmpresa(DatosEmpresa())} · Resumen de cotización de {cbMes.Text} de {udEjercicio.Value}"
            ResumenCotizacionPdf(ruta, titulo, tbConceptos)
            ' The detail file goes in the same folder as the chosen file, named with a
            ' "_trabajadores" suffix.
            Dim rutaDetalle As String = IO.Path.Combine(IO.Path.GetDirectoryName(ruta), IO.Path.GetFileNameWithoutExtension(ruta) & "_trabajadores.pdf")
            ResumenCotizacionPdf(rutaDetalle, titulo & " · Detalle por trabajador", tbTrabajadores)
            AbrirPdf(ruta)
            AbrirPdf(rutaDetalle)
        Catch ex As Exception
            MsgBox("No se ha podido generar el PDF: " & ex.Message, MsgBoxStyle.Exclamation, "Aviso")
        End Try
    End Sub

End Class
