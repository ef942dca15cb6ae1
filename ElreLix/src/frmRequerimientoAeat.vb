''' <summary>
''' Formulario para gestionar los requerimientos de la AEAT.
''' </summary>
Public Class frmRequerimientoAeat
    ''' <summary>
    ''' fila con los datos de la empresa
    ''' </summary>
    Private rwEmpresa As DataRow
    ''' <summary>
    ''' errores producidos en el requerimiento
    ''' </summary>
    Friend erroresRequerimiento As New List(Of String)

    ''' <summary>
    ''' Lets the user pick the output folder, starting the browser at the application's own folder;
    ''' the chosen folder is what btnAceptar later passes to the worker.
    ''' </summary>
    Private Sub btnBuscarRuta_Click(sender As Object, e As EventArgs) Handles btnBuscarRuta.Click

        'Declaro las variables
        Dim objFolder As New FolderBrowserDialog

        'Selecciono la ruta, si se selecciona se carga en el formulario 
        objFolder.SelectedPath = Application.StartupPath
        ' On Cancel the text box keeps whatever path it already had.
        If objFolder.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtRuta.Text = objFolder.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Checks that an output path was entered, opens the progress window and starts the background
    ''' generation; the rest of the work happens in the worker events below.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        'si no ha puesto la ruta
        If txtRuta.Text = "" Then
            MsgBox("Ponga la ruta", MsgBoxStyle.Information, "Aviso")
            ' Returning here means no worker starts and the progress window is not shown.
            Exit Sub
        End If

        rwEmpresa = rwEmpresa
        If bgwRequerimiento.IsBusy Then Exit Sub
        frmProgreso.Show()
        ' The bar is sized for five steps; this form itself reports only step 1, once the queries
        ' have finished.
        frmProgreso.pbProceso.Maximum = 5
        ' The path goes in as the worker argument. A press while the worker is still busy is
        ' ignored above.
        bgwRequerimiento.RunWorkerAsync(txtRuta.Text)

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. It loads up to three ledger tables for the chosen year, each only
    ''' if its check box is ticked. It then hands them, with the support flags, company row, year
    ''' and folder, to modRequerimientoAeat.generar. An exception thrown here ends up in e.Error in
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub bgwRequerimiento_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwRequerimiento.DoWork

        ' The folder arrives as the worker argument, while the check boxes and the year selector
        ' are read directly from the form's controls.
        Dim ruta As String = CStr(e.Argument)
        ' A book left unchecked stays Nothing and is passed to generar as Nothing.
        Dim librosFacturasEmitidas As DataTable = Nothing
        Dim librosFacturasRecibidas As DataTable = Nothing
        Dim librosBienesInversion As DataTable = Nothing
        Dim numRegistros As Integer = 0

        'Si he chequeado en el libro de emitidas saco los registro de emitidas
        If chLibroEmitidas.Checked = True Then

            ' Issued invoices are entries with origin 'Fact. Expedida' dated within the year; for
            ' example, 2023 gives BETWEEN '2023-01-01' AND '2023-12-31', with both days included.
            ' Only lines with basecalculo true are taken. Sorting by date, then document, then VAT
            ' descending keeps each invoice's lines together with the highest rate first. Clients
            ' and fiscal operation types are left-joined, so an entry without them still appears.
            librosFacturasEmitidas = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) sujeto, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.subcuenta, cont_subcuentas.concepto, actividades.epigrafe, operaciones_fiscales.tipo tipoOperacion, cont_asientos.pdf, cont_asientos.idorigen FROM cont_asientos LEFT JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN ing_clientes ON cont_asientos.idsujeto=ing_clientes.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades actividades ON cont_asientos.idactividad=actividades.id LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.operaciones_fiscales ON cont_apuntes.idtipooperacion=operaciones_fiscales.id WHERE cont_asientos.fecha BETWEEN '" & udEjercicio.Value.ToString & "-01-01' AND '" & udEjercicio.Value.ToString & "-12-31' And cont_asientos.origen='Fact. Expedida' AND cont_apuntes.basecalculo=true ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)
            numRegistros += librosFacturasEmitidas.Rows.Count

        End If

        'Si he chequeado en el libro de Recibidas saco los registro de Recibidas
        If chLibroRecibidas.Checked = True Then

            librosFacturasRecibidas = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, gast_proveedores.cif, CONCAT(gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) sujeto, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto, cont_asientos.PDF, cont_asientos.revisar, (SELECT idcontejo FROM cont_apuntes WHERE idasiento=cont_asientos.id AND linea=0) idcontejo, cont_cuentas.codigo, gast_proveedores.codigopostal, gast_proveedores.via, gast_proveedores.direccion, gast_proveedores.numero numeroDomicilio, gast_proveedores.escalera, gast_proveedores.piso, gast_proveedores.puerta, gast_proveedores.poblacion, gast_proveedores.provincia, gast_proveedores.telefono, (40000000)  subcuentaProveedor, actividades.epigrafe FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento LEFT JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id JOIN cont_cuentas ON cont_subcuentas.idcuenta=cont_cuentas.id JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades actividades ON cont_asientos.idactividad=actividades.id WHERE cont_asientos.fecha BETWEEN '" & udEjercicio.Value.ToString & "-01-01' AND '" & udEjercicio.Value.ToString & "-12-31' And cont_asientos.origen='Fact. Recibida'  AND cont_apuntes.basecalculo=true ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)


        End If

        'Si he chequeado en el libro de Bienes de inversion saco los registro 
        If chLibroBienesInversion.Checked = True Then

            ' Investment goods are lines posted to subaccounts starting with '2', excluding
            ' opening entries, with no basecalculo filter. Inner joins to cont_inmobilizado and
            ' gast_proveedores mean a line appears only when it is linked to an asset record and
            ' its entry is linked to a supplier.
            librosBienesInversion = consultar("SELECT cont_asientos.id, cont_asientos.fecha, cont_asientos.documento, cont_apuntes.concepto descripcion, cont_apuntes.importe, cont_apuntes.iva, cont_apuntes.re, cont_apuntes.ret, cont_apuntes.modelos, cont_subcuentas.concepto, actividades.epigrafe, cont_subcuentas.subcuenta, cont_inmobilizado.descripcion bien, cont_inmobilizado.porcentaje, gast_proveedores.cif, CONCAT(gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) sujeto, cont_asientos.pdf FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades actividades ON cont_asientos.idactividad=actividades.id JOIN cont_inmobilizado ON cont_apuntes.idinmobilizado=cont_inmobilizado.id JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id WHERE cont_asientos.fecha BETWEEN '" & udEjercicio.Value.ToString & "-01-01' AND '" & udEjercicio.Value.ToString & "-12-31' AND (cont_subcuentas.subcuenta LIKE '2%') AND cont_asientos.origen<>'Apertura' ORDER BY cont_asientos.fecha ASC, cont_asientos.documento ASC, cont_apuntes.iva DESC", bdEmpresaServer)


        End If

        'monto la tabla
        bgwRequerimiento.ReportProgress(1)

        'genero el requerimiento
        modRequerimientoAeat.generar(bgwRequerimiento, librosFacturasEmitidas, chSoporteEmitidas.Checked, librosFacturasRecibidas, chSoporteRecibidas.Checked, librosBienesInversion, chSoporteBienesInversion.Checked, rwEmpresa, CInt(udEjercicio.Value), ruta, erroresRequerimiento)


    End Sub

    ''' <summary>
    ''' Raised on the UI thread for each ReportProgress call, so the progress window can be updated
    ''' from here.
    ''' </summary>
    Private Sub bgwRequerimiento_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwRequerimiento.ProgressChanged

        frmProgreso.progreso(e.ProgressPercentage)

    End Sub

    Private Sub bgwRequerimiento_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwRequerimiento.RunWorkerCompleted
        ' Runs on the UI thread whether the work finished or threw. The progress window is closed
        ' first, and the form is disposed at the end in both cases, so each generation needs a new
        ' instance of this form.
        frmProgreso.Close()
        If e.Error IsNot Nothing Then
            ' e.Error holds any exception that escaped DoWork, including one raised inside
            ' generar.
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")
        End If
        'Cierro la ventana
        Me.Dispose()
    End Sub
End Class
