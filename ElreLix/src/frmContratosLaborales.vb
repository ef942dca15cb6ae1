''' <summary>
''' Contratos de trabajo: maestro-detalle. Arriba los contratos (duración, jornada, grupo de cotización,
''' clave, fechas y las casillas de comunicaciones a la Seguridad Social). Abajo de izquierda a derecha,
''' conceptos fijos mensuales y pagas extraordinarias. Además permite rellenarlos de la tabla salarial del
''' convenio colectivo y aplicar la tarifa AT/EP.
''' </summary>
Public Class frmContratosLaborales

    ''' <summary>
    ''' Holds the worker id passed to the constructor; zero means no worker was given.
    ''' </summary>
    Private ReadOnly idObreroFiltro As Integer

    ''' <summary>
    ''' Sets up three grids on the same company database: the contracts master and two detail grids,
    ''' concepts and extra pays. When idObrero is above zero, the contracts grid gets idobrero as a
    ''' fixed value. That is the same mechanism contratoCambiado uses to tie each detail row to its
    ''' contract.
    ''' </summary>
    Public Sub New(Optional idObrero As Integer = 0)
        InitializeComponent()
        modAsesoriaUI.estiloAsesoria(Me)
        idObreroFiltro = idObrero

        With gContratos
            .Titulo = "Contratos"
            .Tabla = "rrhh_contratos"
            .BaseDatos = modConexionServer.bdEmpresaServer
            .Orden = "fechaAlta DESC"
            If idObrero > 0 Then .ValoresFijos("idobrero") = idObrero
            .Desplegable("idobrero", modAsesoriaUI.tablaObreros(), "id", "nombreCompleto", Nothing)
            .Desplegable("duracion", 1, "Indefinido", 2, "Temporal")
            .Desplegable("tipoSalario", 1, "Mensual", 2, "Diario")
            modAsesoriaUI.desplegableGrupos(gContratos, "grupoCotizacion")
            ' Both dropdowns read the common database. If the convenio query throws, the category
            ' dropdown is never configured either. Any failure is swallowed, so the form still
            ' opens, only without those lists.
            Try
                .Desplegable("idconvenio",
                             modConexionServer.consultar("SELECT id, nombre FROM rrhh_convenios ORDER BY nombre", modConexionServer.bdComunServer),
                             "id", "nombre", "(sin convenio)")
                .Desplegable("idcategoria",
                             modConexionServer.consultar("SELECT c.id, CONCAT(c.categoria,' (',v.nombre,')') AS texto FROM rrhh_convenio_categorias c INNER JOIN rrhh_convenios v ON v.id=c.idconvenio ORDER BY v.nombre, c.categoria", modConexionServer.bdComunServer),
                             "id", "texto", "(sin categoría)")
            Catch ex As Exception
            End Try
            .Titulos("idobrero") = "Trabajador"
            .Titulos("ccc") = "CCC"
            .Titulos("fechaAlta") = "Alta"
            .Titulos("fechaBaja") = "Baja"
            .Titulos("causaBaja") = "Causa baja"
            .Titulos("claveContrato") = "Clave contrato"
            .Titulos("duracion") = "Duración"
            .Titulos("coeficienteParcialidad") = "Coef. parcialidad"
            .Titulos("horasSemana") = "Horas/semana"
            .Titulos("grupoCotizacion") = "Grupo cotización"
            .Titulos("idconvenio") = "Convenio"
            .Titulos("idcategoria") = "Categoría"
            .Titulos("cno") = "CNO"
            .Titulos("codigoAT") = "Código AT (CNAE/ocup.)"
            .Titulos("tipoAtIT") = "AT IT %"
            .Titulos("tipoAtIMS") = "AT IMS %"
            .Titulos("tipoSalario") = "Salario"
            .Titulos("pagasProrrateadas") = "Pagas prorrateadas"
            .Titulos("diasVacaciones") = "Vacaciones (días/año)"
            .Titulos("altaSS") = "Alta SS hecha"
            .Titulos("comunicadoSepe") = "Contrat@ hecho"
            .Titulos("bajaSS") = "Baja SS hecha"
            .Titulos("certificadoEmpresa") = "Certific@2 hecho"
            .Titulos("observaciones") = "Observaciones"
            .Anchos("idobrero") = 220
        End With
        ' Every change of the current contract goes through contratoCambiado, which is what keeps
        ' the two detail grids in step with the master.
        AddHandler gContratos.FilaCambiada, AddressOf contratoCambiado

        With gConceptos
            .Titulo = "Conceptos fijos mensuales (importe al mes; si el salario es diario, importe por día)"
            .Tabla = "rrhh_contrato_conceptos"
            .BaseDatos = modConexionServer.bdEmpresaServer
            .Desplegable("idconcepto",
                         modConexionServer.consultar("SELECT id, CONCAT(codigo,' ',descripcion) AS texto FROM rrhh_conceptos WHERE papelera=0 ORDER BY codigo", modConexionServer.bdEmpresaServer),
                         "id", "texto", Nothing)
            .Titulos("idconcepto") = "Concepto"
            .Titulos("importe") = "Importe"
            .Anchos("idconcepto") = 300
        End With

        With gPagas
            .Titulo = "Pagas extraordinarias"
            .Tabla = "rrhh_contrato_pagas"
            .BaseDatos = modConexionServer.bdEmpresaServer
            Dim meses As New List(Of Object)
            For m = 1 To 12
                meses.Add(m) : meses.Add(modAsesoriaUI.nombreMes(m))
            Next
            .Desplegable("mesPago", meses.ToArray)
            .Titulos("descripcion") = "Descripción"
            .Titulos("importe") = "Importe"
            ' Prorrateables: el mes en que empieza a generarse la paga y si es semestral o anual.
            .Desplegable("mesInicioDevengo", meses.ToArray)
            .Desplegable("mesesDevengo", 6, "Semestral (6 meses)", 12, "Anual (12 meses)")
            .Titulos("mesPago") = "Mes de pago"
            .Titulos("mesInicioDevengo") = "Devengo desde"
            .Titulos("mesesDevengo") = "Periodo de devengo"
            .Anchos("descripcion") = 200
        End With

        AddHandler btnModelo145.Click, Sub() abrir145()
        AddHandler btnRellenarConvenio.Click, Sub() rellenarDesdeConvenio()
        AddHandler btnTarifaAT.Click, Sub() aplicarTarifaAT()
        AddHandler btnCalcularIrpf.Click, Sub() calcularIrpf()
        ' The splitters get half the form height and 55% of its width. Only then are the contracts
        ' loaded, so nothing is read from the database before the form is shown.
        AddHandler Me.Load, Sub()
                                splitPrincipal.SplitterDistance = CInt(Me.Height * 0.5)
                                splitAbajo.SplitterDistance = CInt(Me.Width * 0.55)
                                gContratos.Cargar()
                            End Sub
        AddHandler Me.FormClosing, AddressOf alCerrar
    End Sub

    ''' <summary>
    ''' The incoming row is not used; the contract id comes from IdActual. An unsaved contract has
    ''' id 0, which disables both detail grids so no detail can be added without a parent. Both
    ''' grids are reloaded with the new id as their fixed idcontrato.
    ''' </summary>
    Private Sub contratoCambiado(fila As System.Data.DataRow)
        ' Conceptos y pagas añaden siempre el contrato como valor fijo; al cambiar el foco en el maestro se
        ' recargan con los del nuevo contrato.
        Dim idc = gContratos.IdActual
        For Each det In New GrillaTabla() {gConceptos, gPagas}
            det.ValoresFijos("idcontrato") = idc
            det.Enabled = idc > 0
            det.Cargar()
        Next
    End Sub

    ''' <summary>
    ''' Pending edits in the master are saved first, so the returned row and IdActual match what is
    ''' stored. It returns Nothing, after telling the user, when there is no current row or the
    ''' contract has not been saved yet. All four button actions start here.
    ''' </summary>
    Private Function contratoSeleccionado() As System.Data.DataRow
        If gContratos.HayCambios() Then gContratos.Guardar()
        Dim fila = gContratos.FilaActual
        If fila Is Nothing OrElse gContratos.IdActual = 0 Then
            MsgBox("Seleccione un contrato guardado.", MsgBoxStyle.Information, "Aviso")
            Return Nothing
        End If
        Return fila
    End Function

    Private Sub abrir145()
        Dim fila = contratoSeleccionado()
        If fila Is Nothing Then Exit Sub
        ' Opens the worker's form for that contract's worker and for the fiscal year selected in
        ' the main form.
        Using ficha As New frmModelo145(CInt(fila("idobrero")), CInt(frmPrincipal.udEjercicio.Value))
            ficha.ShowDialog(Me)
        End Using
    End Sub

    Private Sub rellenarDesdeConvenio()
        Dim fila = contratoSeleccionado()
        If fila Is Nothing Then Exit Sub
        ' A null category counts as 0 and stops the process with a message.
        Dim idcat As Integer = If(IsDBNull(fila("idcategoria")), 0, CInt(fila("idcategoria")))
        If idcat = 0 Then MsgBox("El contrato no tiene categoría de convenio.", MsgBoxStyle.Information, "Aviso") : Exit Sub
        Dim anio = CInt(frmPrincipal.udEjercicio.Value)
        ' Only the rows for this category and the selected fiscal year are used; with none,
        ' nothing is deleted.
        Dim tablas = modConexionServer.consultar("SELECT * FROM rrhh_convenio_tablas WHERE idcategoria=" & idcat & " AND ejercicio=" & anio, modConexionServer.bdComunServer)
        If tablas.Rows.Count = 0 Then MsgBox("El convenio no tiene tablas salariales de " & anio & " para esta categoría.", MsgBoxStyle.Information, "Aviso") : Exit Sub
        If MsgBox("Se sustituirán los conceptos fijos y las pagas del contrato por los importes del convenio. ¿Continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") <> MsgBoxResult.Yes Then Exit Sub
        Dim idc = gContratos.IdActual
        ' paga is True when the salary type is 2 (daily). It decides how recurring amounts are
        ' converted below.
        Dim paga = CInt(fila("tipoSalario")) = 2    'diario
        Dim sinConcepto As New List(Of String)
        ' Existing concepts and pays of the contract are removed before inserting, so the convenio
        ' data replaces them rather than adding to them. This only happens after the user
        ' confirmed.
        modConexionServer.execSql("DELETE FROM rrhh_contrato_conceptos WHERE idcontrato=" & idc, modConexionServer.bdEmpresaServer)
        modConexionServer.execSql("DELETE FROM rrhh_contrato_pagas WHERE idcontrato=" & idc, modConexionServer.bdEmpresaServer)
        For Each fT As DataRow In tablas.Rows
            ' A cada concepto del convenio le buscamos el concepto de la empresa del mismo código;
            ' si no existe se queda fuera y se avisa. Las pagas van a las pagas del contrato con su mes
            ' de pago; el resto, a los conceptos fijos.
            Dim fC = modConexionServer.consultar("SELECT * FROM rrhh_conceptos WHERE codigo='" & fT("codigoConcepto").ToString.Replace("'", "''") & "' AND papelera=0", modConexionServer.bdEmpresaServer)
            ' Matching is by concept code against non-deleted company concepts. A convenio line
            ' with no match is skipped and its name is collected for the final message.
            If fC.Rows.Count = 0 Then sinConcepto.Add(fT("concepto").ToString) : Continue For
            Dim importe As Decimal = CDec(fT("importe"))
            Dim periodicidad = fT("periodicidad").ToString.ToUpper
            ' Concepts flagged as extra pay go to the pays table with the convenio amount
            ' unchanged, whatever its periodicity. The pay month is 7 for code "010" and 12 for
            ' every other code.
            If CBool(fC.Rows(0)("pagaExtra")) Then
                Dim mesPaga As Integer = If(fT("codigoConcepto").ToString = "010", 7, 12)
                modConexionServer.execSql("INSERT INTO rrhh_contrato_pagas (idcontrato, descripcion, importe, mesPago) VALUES (" & idc & ", '" & fT("concepto").ToString.Replace("'", "''") & "', " & GrillaTabla.SqlValor(importe) & ", " & mesPaga & ")", modConexionServer.bdEmpresaServer)
            Else
                ' Converts the convenio amount to the contract's salary type. For example, ANUAL
                ' 18000 gives 1500.00 on a monthly salary and 49.32 (18000/365) on a daily one.
                ' DIARIO 50 on a monthly salary gives 1500.00, and MENSUAL 1500 on a daily salary
                ' gives 50.00. Any other periodicity is stored as it comes.
                If periodicidad = "ANUAL" Then importe = Math.Round(importe / If(paga, 365D, 12D), 2)
                If periodicidad = "DIARIO" AndAlso Not paga Then importe = Math.Round(importe * 30, 2)
                If periodicidad = "MENSUAL" AndAlso paga Then importe = Math.Round(importe / 30, 2)
                modConexionServer.execSql("INSERT INTO rrhh_contrato_conceptos (idcontrato, idconcepto, importe) VALUES (" & idc & ", " & fC.Rows(0)("id") & ", " & GrillaTabla.SqlValor(importe) & ")", modConexionServer.bdEmpresaServer)
            End If
        Next
        ' Reloads both detail grids so the inserted rows appear.
        contratoCambiado(fila)
        If sinConcepto.Count > 0 Then
            MsgBox("No hay concepto de empresa con el código del convenio para: " & String.Join(", ", sinConcepto), MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    Private Sub aplicarTarifaAT()
        Dim fila = contratoSeleccionado()
        If fila Is Nothing Then Exit Sub
        ' A null code turns into an empty string here and gets the same message as a blank one.
        Dim cod = fila("codigoAT").ToString.Trim
        If cod = "" Then MsgBox("Indique el código AT (CNAE o letra de ocupación del cuadro II).", MsgBoxStyle.Information, "Aviso") : Exit Sub
        ' Takes the row with the highest ejercicio for that code, regardless of the fiscal year
        ' selected in the main form.
        Dim tarifa = modConexionServer.consultar("SELECT * FROM rrhh_tarifa_at WHERE codigo='" & cod.Replace("'", "''") & "' ORDER BY ejercicio DESC LIMIT 1", modConexionServer.bdComunServer)
        If tarifa.Rows.Count = 0 Then
            MsgBox("El código " & cod & " no está en la tarifa AT/EP. Cárguelo en Parámetros laborales.", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' Writes both rates straight to the database for the current contract, then reloads the
        ' grid to show them. This is only possible because contratoSeleccionado has already saved
        ' any pending edits.
        modConexionServer.execSql("UPDATE rrhh_contratos SET tipoAtIT=" & GrillaTabla.SqlValor(tarifa.Rows(0)("tipoIT")) & ", tipoAtIMS=" & GrillaTabla.SqlValor(tarifa.Rows(0)("tipoIMS")) & " WHERE id=" & gContratos.IdActual, modConexionServer.bdEmpresaServer)
        gContratos.Cargar()
    End Sub

    Private Sub calcularIrpf()
        Dim fila = contratoSeleccionado()
        If fila Is Nothing Then Exit Sub
        Try
            ' Any exception from the calculation, or from the conversions of the row values, is
            ' shown as a warning instead of leaving the form.
            Dim resultado = RepositorioNominas.CalcularTipoIrpf(CInt(fila("idobrero")), gContratos.IdActual, CInt(frmPrincipal.udEjercicio.Value))
            Dim texto = String.Format("Tipo de retención: {0:N2} %", resultado.TipoRetencion) & vbCrLf & vbCrLf &
                        String.Format("Rendimiento neto: {0:N2}", resultado.RendimientoNeto) & vbCrLf &
                        String.Format("Base de retención: {0:N2}", resultado.BaseRetencion) & vbCrLf &
                        String.Format("Mínimo personal y familiar: {0:N2}", resultado.MinimoPersonalFamiliar) & vbCrLf &
                        String.Format("Cuota anual: {0:N2}", resultado.Cuota) & vbCrLf &
                        String.Format("Retención anual prevista: {0:N2}", resultado.ImporteAnual)
            ' Notes from the calculation, if there are any, are appended below the figures, one
            ' per line.
            If resultado.Notas.Count > 0 Then texto &= vbCrLf & vbCrLf & String.Join(vbCrLf, resultado.Notas)
            MsgBox(texto, MsgBoxStyle.Information, "IRPF")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Aviso")
        End Try
    End Sub

    ''' <summary>
    ''' Asks about each grid that has changes, in order: contracts, concepts, pays. Closing is never
    ''' cancelled, so answering No leaves those changes unsaved.
    ''' </summary>
    Private Sub alCerrar(sender As Object, e As FormClosingEventArgs)
        For Each g In New GrillaTabla() {gContratos, gConceptos, gPagas}
            If g.HayCambios() AndAlso MsgBox("Hay cambios sin guardar en «" & g.Titulo & "». ¿Guardarlos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then g.Guardar()
        Next
    End Sub
End Class
