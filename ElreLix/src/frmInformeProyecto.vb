''' <summary>
''' Loads one executed project's header, a per-task comparison of study cost against executed cost,
''' and an income-versus-expense balance into labels and list views. It then hands those same loaded
''' objects and total labels to PDF export or printing. cargarDatos must run first, once lbId holds
''' the project id: it fills rwProyecto, then calls cargarTareas and cargarBalance, which fill
''' tbTareas and tbBalance. Both button handlers read those fields and labels, so they rely on that
''' order.
''' </summary>
Public Class frmInformeProyecto

    ''' <summary>
    ''' Kept as fields so the PDF and print handlers reuse exactly the data shown on screen.
    ''' </summary>
    Private rwProyecto As DataRow
    Private tbBalance, tbTareas As DataTable

    Friend Sub cargarDatos()

        ' lbId.Text is converted implicitly, so a non-numeric id throws here, and Rows(0) throws
        ' when no project matches.
        Dim idActividad As Integer = lbId.Text
        rwProyecto = consultar("SELECT ep.id, actividades.id idactividad, CONCAT('(',actividades.epigrafe,') ',actividades.descripcion) actividad, ep.fecha, ep.numero, ep.nombre, CONCAT(cl.cif,' - ', cl.nombrecomercial) cliente, ep.idFactura
FROM pyt_ejecucion_proyectos ep JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades actividades ON ep.idactividad=actividades.id JOIN ing_clientes cl ON ep.idCliente=cl.id WHERE ep.id=" & idActividad & "", bdEmpresaServer).Rows(0)

        lbActividad.Text = rwProyecto("actividad")
        lbFecha.Text = rwProyecto("fecha")
        lbNumero.Text = rwProyecto("numero")
        lbNombre.Text = rwProyecto("nombre")
        lbCliente.Text = rwProyecto("cliente")

        ' The project's invoice id picks the single INGRESOS row in the balance query.
        Dim idFactura As Integer = rwProyecto("idFactura")

        cargarTareas()
        cargarBalance(idFactura)

    End Sub


    ''' <summary>
    ''' Income is added as a positive invoice base and every cost is negated, so the per-concept
    ''' sums already carry their sign. External and indirect costs use their own tipo as the
    ''' concept, giving one row per type. The ORDER BY puts INGRESOS first, then the other concepts
    ''' alphabetically.
    ''' </summary>
    Private Sub cargarBalance(idFactura As Integer)

        Dim idProyecto As Integer = lbId.Text
        tbBalance = consultar("SELECT 
    concepto, 
    SUM(importe) AS total_importe
FROM (
    -- INGRESOS
    SELECT 'INGRESOS' AS concepto, ing_facturas.base AS importe
    FROM ing_facturas
    WHERE ing_facturas.id = " & idFactura & "
    UNION ALL
    -- LABORAL
    SELECT 'LABORAL' AS concepto, -pyt_ejecucion_proyectos_tareas_manoObra.total AS importe
    FROM pyt_ejecucion_proyectos_tareas
    JOIN pyt_ejecucion_proyectos_tareas_manoObra 
      ON pyt_ejecucion_proyectos_tareas.id = pyt_ejecucion_proyectos_tareas_manoObra.idproyectoejecucionTarea
    WHERE idproyectoejecucion = " & idProyecto & "
    UNION ALL
    -- EXTERNOS
    SELECT pyt_ejecucion_proyectos_tareas_externos.tipo AS concepto, 
           -pyt_ejecucion_proyectos_tareas_externos.total AS importe
    FROM pyt_ejecucion_proyectos_tareas
    JOIN pyt_ejecucion_proyectos_tareas_externos 
      ON pyt_ejecucion_proyectos_tareas.id = pyt_ejecucion_proyectos_tareas_externos.idproyectoejecucionTarea
    WHERE pyt_ejecucion_proyectos_tareas.idproyectoejecucion = " & idProyecto & "
    UNION ALL
    -- COMPRAS
    SELECT 'COMPRAS' AS concepto, 
           -pyt_ejecucion_proyectos_tareas_Materiales.total AS importe
    FROM pyt_ejecucion_proyectos_tareas
    JOIN pyt_ejecucion_proyectos_tareas_Materiales 
      ON pyt_ejecucion_proyectos_tareas.id = pyt_ejecucion_proyectos_tareas_Materiales.idproyectoejecucionTarea
    WHERE pyt_ejecucion_proyectos_tareas.idproyectoejecucion = " & idProyecto & "
    UNION ALL
    -- INDIRECTOS
    SELECT pyt_ejecucion_proyectos_GastosIndirectos.tipo AS concepto, 
           -pyt_ejecucion_proyectos_GastosIndirectos.total AS importe
    FROM pyt_ejecucion_proyectos_GastosIndirectos
    WHERE pyt_ejecucion_proyectos_GastosIndirectos.idproyectoejecucion = " & idProyecto & "
) AS resumen
GROUP BY concepto
ORDER BY 
    CASE WHEN concepto = 'INGRESOS' THEN 0 ELSE 1 END,  -- INGRESOS primero
    concepto", bdEmpresaServer)


        ' Example: INGRESOS 1000, LABORAL -400 and COMPRAS -250 sum to a net figure of 350.
        Dim totalRendimiento As Decimal = 0
        For i As Integer = 0 To tbBalance.Rows.Count - 1

            Dim importe As Decimal = tbBalance.Rows(i)("total_importe")

            ' Items(i) assumes lvBalance was empty before this loop, so that row i of the table
            ' matches item i of the list.
            lvBalance.Items.Add("")
            lvBalance.Items(i).SubItems.Add(tbBalance.Rows(i)("concepto"))
            lvBalance.Items(i).SubItems.Add(FormatNumber(importe))

            ' A concept totalling exactly zero is shown in green, like income.
            If importe >= 0 Then
                lvBalance.Items(i).ForeColor = Color.DarkGreen
            Else
                lvBalance.Items(i).ForeColor = Color.Red
            End If

            totalRendimiento = totalRendimiento + importe

        Next

        lbRendimiento.Text = FormatNumber(totalRendimiento)

    End Sub


    ''' <summary>
    ''' Executed tasks are grouped by name with their earliest start, and study tasks are reached
    ''' through the project's budget and matched by the same name. Because the executed side is an
    ''' inner join, only task names that were executed appear. A task with no study match gets a
    ''' null costeEstudio.
    ''' </summary>
    Private Sub cargarTareas()

        tbTareas = consultar("SELECT 
    COALESCE(pt.nombre, et.nombre) AS nombre_tarea,
    SUM(pt.coste) AS costeEstudio,
    SUM(et.coste) AS costeEjecucion
FROM pyt_ejecucion_proyectos p
JOIN (SELECT idproyectoejecucion, nombre, MIN(inicio) AS inicio, SUM(costeManoObra + costeExternos + costeMateriales) AS coste FROM pyt_ejecucion_proyectos_tareas GROUP BY idproyectoejecucion, nombre) et 
    ON et.idproyectoejecucion = p.id
LEFT JOIN ing_presupuestos pr 
    ON p.idPresupuesto = pr.id
LEFT JOIN pyt_proyectos py 
    ON pr.id = py.idPresupuesto
LEFT JOIN (SELECT idProyecto, nombre, SUM(costeManoObra + costeExternos + costeMateriales) AS coste FROM pyt_proyectos_tareas GROUP BY idProyecto, nombre) pt 
    ON pt.idProyecto = py.id
    AND pt.nombre = et.nombre  
WHERE p.id = " & CInt(lbId.Text) & "
GROUP BY COALESCE(pt.nombre, et.nombre)
ORDER BY et.inicio", bdEmpresaServer)

        ' Decimal locals start at 0, so the running totals need no explicit initial value.
        Dim totalEstudio, totalEjecucion, totalDesfase As Decimal

        For i As Integer = 0 To tbTareas.Rows.Count - 1
            Dim costeEstudio As Decimal = 0
            ' A null study or execution cost counts as 0 rather than failing the conversion.
            If Not IsDBNull(tbTareas.Rows(i)("costeEstudio")) Then costeEstudio = tbTareas.Rows(i)("costeEstudio")
            Dim costeEjecucion As Decimal = 0
            If Not IsDBNull(tbTareas.Rows(i)("costeEjecucion")) Then costeEjecucion = tbTareas.Rows(i)("costeEjecucion")

            ' Example: a study cost of 500 against an execution cost of 620 gives -120, which is
            ' shown in red as an overrun.
            Dim desfase As Decimal = costeEstudio - costeEjecucion
            lvComparativa.Items.Add("")
            lvComparativa.Items(i).SubItems.Add(tbTareas.Rows(i)("nombre_tarea"))
            lvComparativa.Items(i).SubItems.Add(FormatNumber(costeEstudio))
            lvComparativa.Items(i).SubItems.Add(FormatNumber(costeEjecucion))
            lvComparativa.Items(i).SubItems.Add(FormatNumber(desfase))

            If desfase >= 0 Then
                lvComparativa.Items(i).ForeColor = Color.DarkGreen
            Else
                lvComparativa.Items(i).ForeColor = Color.Red
            End If


            totalEstudio = totalEstudio + costeEstudio
            totalEjecucion = totalEjecucion + costeEjecucion
            totalDesfase = totalDesfase + desfase
        Next
        ' These label texts, already formatted, are the totals the export and print routines
        ' receive.
        lbTotalEstudio.Text = FormatNumber(totalEstudio)
        lbTotalEjecucion.Text = FormatNumber(totalEjecucion)
        lbTotalDesfase.Text = FormatNumber(totalDesfase)

    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        With sfdPdf
            ' An empty filter means the dialog offers no file-type restriction.
            .Filter = ""
            .Title = "Informe"

            ' The suggested file name is built from the project name shown on screen.
            .FileName = "Proyecto " & lbNombre.Text & ".pdf"

            ' Cancelling the dialog or clearing the name skips the export.
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                imformeProyectoPdf(rwProyecto, tbBalance, tbTareas, lbTotalEstudio.Text, lbTotalEjecucion.Text, lbTotalDesfase.Text, lbRendimiento.Text, .FileName)
            End If
        End With
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        ' Printing receives the same arguments as the PDF export, except for the file path.
        imformeProyectoImprimir(rwProyecto, tbBalance, tbTareas, lbTotalEstudio.Text, lbTotalEjecucion.Text, lbTotalDesfase.Text, lbRendimiento.Text)

    End Sub


    Private Sub frmInformeProyecto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The form is disposed on closing, so the instance cannot be shown again after it closes.
        Me.Dispose()

    End Sub

End Class
