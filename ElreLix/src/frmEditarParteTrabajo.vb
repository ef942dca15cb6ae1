' Edits one work report: a header with date, number, series, client premises, machine, worker and
' service hours and price, plus a list of materials used. When lbid holds an id, cargarParte fills
' the form from ing_partestrabajo and ing_partestrabajoMateriales; otherwise the form starts empty
' and the first save inserts a row. Lookups by CIF or reference (cargarCliente, cargarMaquina,
' cargarObrero, materialReferencia) resolve typed codes into ids kept in hidden labels, and
' gravarParte reads those labels. The materials ListView is the working copy: its subitems 3, 4
' and 5 hold quantity, price and amount, and gravarParte replaces the stored rows from it.
' Closing, printing and PDF export each save first unless chBloqueo is checked.
Imports Spire.Pdf.Graphics
Imports Spire.Pdf
Imports Spire.Pdf.Widget
Imports Spire.Pdf.Fields

Public Class frmEditarParteTrabajo
    Inherits Form

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a single-quoted SQL
    ''' literal, e.g. O'Neil\ becomes O''Neil\\.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Proposes the next report number for the year and series shown on the form.
    ''' </summary>
    Friend Sub numeroparte()
        Try
            ' The year comes from the day/month box joined to the year label, e.g. "15/03" &
            ' "/2024" gives 2024, so the query covers 2024-01-01 to 2024-12-31. With no matching
            ' rows MAX is NULL, ToString gives "", Val gives 0, and the number becomes 1. Any
            ' exception, such as an unparseable date, is swallowed and leaves txtNumero unchanged.
            txtNumero.Text = Val(modConexionServer.consultar("SELECT MAX(numero) maxNumero FROM ing_partestrabajo WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-01' AND '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' AND serie='" & textoSql(txtSerie.Text) & "'", modConexionServer.bdEmpresaServer).Rows(0).Item("maxNumero").ToString()) + 1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the client list modally, tagged with a destination string, then resolves whatever CIF
    ''' txtCif holds once the dialog closes.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarparte"
            .ShowDialog()
        End With
        Call cargarCliente()
    End Sub

    ''' <summary>
    ''' Binds the activity combo and selects the given id. gravarParte later writes
    ''' txtActividad.SelectedValue as idactividad.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim dtActividad As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtActividad
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        ' Works only after ValueMember is set, because SelectedValue is matched against the id
        ' column.
        txtActividad.SelectedValue = actividad
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        Call cargarCliente()
    End Sub

    ''' <summary>
    ''' Resolves txtCif into a client. It stores the id in lbidcliente, rebinds the premises combo
    ''' and fills the name and address labels. An empty CIF does nothing.
    ''' </summary>
    Public Sub cargarCliente()
        Dim dt As DataTable

        If txtCif.Text <> "" Then
            dt = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE cif='" & textoSql(txtCif.Text) & "'", modConexionServer.bdEmpresaServer)

            If dt.Rows.Count <> 0 Then


                lbidcliente.Text = dt.Rows(0)("id")

                ' Rebinding replaces the premises list, so any previous premises selection is
                ' lost. gravarParte refuses to save while this combo has no SelectedValue.
                Dim dtLocales As DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & dt.Rows(0)("id") & "", modConexionServer.bdEmpresaServer)
                txtNombreComercial.DataSource = dtLocales
                txtNombreComercial.ValueMember = "id"
                txtNombreComercial.DisplayMember = "nombrecomercial"


                'Datos personales
                lbCliente.Text = (dt.Rows(0)("nombre") & " " & dt.Rows(0)("apellido1") & " " & dt.Rows(0)("apellido2")).ToString.Trim

                ' Both labels are cleared first, and then each non-empty part is appended with its
                ' own separator. For example, via "C/", direccion "Mayor", numero "5", piso "2"
                ' and puerta "B" give "C/ Mayor, 5 - 2B".
                lbdireccion.Text = ""
                lbPoblacion.Text = ""
                If dt.Rows(0)("via") <> "" Then
                    lbdireccion.Text = dt.Rows(0)("via")
                End If
                If dt.Rows(0)("direccion") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " " & dt.Rows(0)("direccion")
                End If
                If dt.Rows(0)("numero") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & ", " & dt.Rows(0)("numero")
                End If
                If dt.Rows(0)("escalera") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " Esc:" & dt.Rows(0)("escalera")
                End If
                If dt.Rows(0)("piso") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " - " & dt.Rows(0)("piso")
                End If
                If dt.Rows(0)("puerta") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & dt.Rows(0)("puerta")
                End If
                If dt.Rows(0)("codigopostal") <> "" Then
                    lbPoblacion.Text = dt.Rows(0)("codigopostal")
                End If
                If dt.Rows(0)("poblacion") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dt.Rows(0)("poblacion")
                End If
                If dt.Rows(0)("provincia") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " (" & dt.Rows(0)("provincia") & ")"
                End If
                ' The country is shown only when it is not ESPAÑA. The plain And evaluates both
                ' comparisons.
                If dt.Rows(0)("pais") <> "" And dt.Rows(0)("pais") <> "ESPAÑA" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dt.Rows(0)("pais")
                End If

                lbCif.Text = dt.Rows(0)("cif")
            Else
                ' After the client form closes, cargarCliente calls itself again. If the CIF is
                ' still not found, the same question is asked again.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                    End With
                    Call cargarCliente()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads an existing report from the id in lbid. Rows(0) throws if that id does not exist. The
    ''' header query joins through the premises to get the client CIF, and left-joins the product
    ''' table so that a report with no machine still loads.
    ''' </summary>
    Public Sub cargarParte()
        Dim dtCabecera As DataRow = modConexionServer.consultar("SELECT ing_partestrabajo.*, ing_clientes.cif, alm_productos.referencia referenciaMaquina FROM ing_partestrabajo JOIN ing_clientes_locales ON ing_partestrabajo.idclientelocal= ing_clientes_locales.id JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id LEFT JOIN alm_productos ON ing_partestrabajo.idmaquina=alm_productos.id WHERE ing_partestrabajo.id=" & lbid.Text & "", modConexionServer.bdEmpresaServer).Rows(0)

        ' The date is split into day/month in txtFecha and "/yyyy" in lbejercicio. Every later
        ' CDate joins the two again, e.g. "15/03" & "/2024".
        txtFecha.Text = Format(CDate(dtCabecera("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(dtCabecera("fecha")), "yyyy")
        txtNumero.Text = dtCabecera("numero")
        txtSerie.Text = dtCabecera("serie")
        txtCif.Text = dtCabecera("cif")

        ' Must run before the premises selection below, because cargarCliente is what binds the
        ' premises combo.
        Call cargarCliente()

        If Not IsDBNull(dtCabecera("idclientelocal")) Then
            txtNombreComercial.SelectedValue = dtCabecera("idclientelocal")
        End If

        'Maquina
        If Not IsDBNull(dtCabecera("referenciaMaquina")) Then
            ' Machine fields are loaded only when the joined product exists, which means idmaquina
            ' points to a product row.
            txtReferenciaMaquina.Text = dtCabecera("referenciaMaquina")

            ' cargarMaquina clears the age, warranty and checkbox fields when the reference is not
            ' found. For that reason those fields are set only after it runs.
            cargarMaquina()

            If Not IsDBNull(dtCabecera("antiguedad")) Then
                txtAntiguedadMaquina.Text = dtCabecera("antiguedad")
            End If
            If Not IsDBNull(dtCabecera("finGarantia")) Then
                txtFinGarantiaMaquina.Text = dtCabecera("finGarantia")
            End If

            chAutorizaReciclajeMaquina.Checked = dtCabecera("autorizoReciclaje")
            chSolicitudDevolucionMaquina.Checked = dtCabecera("solicitudDevolucion")
        End If

        'Obrero
        lbIdObrero.Text = dtCabecera("idobrero")
        ' cargarObrero overwrites txtPrecioServicio with the worker's default rate. The stored
        ' price below then replaces it. When the stored price is 0 the worker's rate stays in the
        ' box.
        cargarObrero()

        ' Setting hours and price below raises TextChanged, so calcularServicio recomputes the
        ' service total as they load.
        txtHoraInicio.Text = dtCabecera("inicioServicio")
        txtHoraFin.Text = dtCabecera("finServicio")

        If dtCabecera("horasservicio") <> 0 Then
            txtHorasServicio.Text = FormatNumber(dtCabecera("horasservicio"))
        End If
        If dtCabecera("precioservicio") <> 0 Then
            txtPrecioServicio.Text = FormatNumber(dtCabecera("precioservicio"))
        End If

        If Not IsDBNull(dtCabecera("observaciones")) Then
            txtObservaciones.Text = dtCabecera("observaciones")
        End If


        ' Each row becomes an item whose text is the row's id column, followed by reference,
        ' concept, quantity, price and the amount cantidad*precio. For example, 2.5 × 4 shows
        ' 10.00 in the amount column.
        Dim dtMateriales As DataTable = modConexionServer.consultar("SELECT ing_partestrabajoMateriales.*, alm_productos.referencia, alm_productos.concepto FROM ing_partestrabajoMateriales JOIN alm_productos ON ing_partestrabajoMateriales.idproducto=alm_productos.id WHERE idpartetrabajo=" & lbid.Text & "", modConexionServer.bdEmpresaServer)
        For i As Integer = 0 To dtMateriales.Rows.Count - 1
            ' Indexing the new item by i assumes the ListView is empty when cargarParte starts.
            lvListadoMaterial.Items.Add(dtMateriales.Rows(i)("id"))
            lvListadoMaterial.Items(i).SubItems.Add(dtMateriales.Rows(i)("referencia"))
            lvListadoMaterial.Items(i).SubItems.Add(dtMateriales.Rows(i)("concepto"))
            Dim cant As Double = dtMateriales.Rows(i)("cantidad")
            Dim precio As Double = dtMateriales.Rows(i)("precio")
            lvListadoMaterial.Items(i).SubItems.Add(FormatNumber(cant))
            lvListadoMaterial.Items(i).SubItems.Add(FormatNumber(precio))
            lvListadoMaterial.Items(i).SubItems.Add(FormatNumber(cant * precio))
        Next
        sumarMateriales()

    End Sub

    ''' <summary>
    ''' Saves the header and then the materials. If the worker, the client CIF or the premises
    ''' selection is missing, it shows a message and returns before writing anything.
    ''' </summary>
    Public Sub gravarParte()
        If lbIdObrero.Text = "" Then
            MsgBox("Debe seleccionar el obrero", vbInformation, "Aviso")
            Exit Sub
        End If

        If txtCif.Text = "" Then
            MsgBox("Debe seleccionar el cliente", vbInformation, "Aviso")
            Exit Sub
        End If

        If txtNombreComercial.SelectedValue Is Nothing Then
            MsgBox("Debe seleccionar el local", vbInformation, "Aviso")
            Exit Sub
        End If

        ' With no machine, idmaquina is written as 0. The two machine dates become either the SQL
        ' keyword NULL or a quoted date in database format.
        Dim idMaquina As Integer = 0
        If lbIdMaquina.Text <> "" Then
            idMaquina = lbIdMaquina.Text
        End If

        Dim antiguedad As String = "NULL"
        If txtAntiguedadMaquina.Text <> "" Then
            antiguedad = "'" & formatoFechaDb(CDate(txtAntiguedadMaquina.Text)) & "'"
        End If

        Dim finGarantia As String = "NULL"
        If txtFinGarantiaMaquina.Text <> "" Then
            finGarantia = "'" & formatoFechaDb(CDate(txtFinGarantiaMaquina.Text)) & "'"
        End If

        ' Empty hours or price are stored as 0. cargarParte treats 0 as "leave the box as it is".
        Dim horasservicio As Double = 0
        If txtHorasServicio.Text <> "" Then
            horasservicio = CDbl(txtHorasServicio.Text)
        End If

        Dim precioservicio As Double = 0
        If txtPrecioServicio.Text <> "" Then
            precioservicio = CDbl(txtPrecioServicio.Text)
        End If

        ' An empty lbid means the report has never been saved. The INSERT batch ends with SELECT
        ' LAST_INSERT_ID(), and that new id is put in lbid. Later saves then take the UPDATE
        ' branch, and the material rows below link to the new id.
        If lbid.Text = "" Then

            ' The checkbox values are concatenated as True/False words. The sincronizado column is
            ' stamped with the current date and time on both insert and update.
            lbid.Text = modConexionServer.consultar("INSERT INTO ing_partestrabajo(" & _
                              "fecha, " & _
                              "numero, " & _
                              "serie, " & _
                              "idobrero, " & _
                              "idclientelocal, " & _
                              "idmaquina, " & _
                              "antiguedad, " & _
                              "finGarantia, " & _
                              "autorizoReciclaje, " & _
                              "solicitudDevolucion, " & _
                              "observaciones, " & _
                              "inicioServicio, " & _
                              "finServicio, " & _
                              "horasservicio, " & _
                              "precioservicio, " & _
                              "idactividad, " & _
                              "sincronizado)" & _
                              "VALUES ('" & modFunciones_comunes.formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', '" & textoSql(txtNumero.Text) & "', '" & textoSql(txtSerie.Text) & "', " & lbIdObrero.Text & ", " & txtNombreComercial.SelectedValue & ", " & idMaquina & ", " & antiguedad & ", " & finGarantia & ", " & chAutorizaReciclajeMaquina.Checked & ", " & chSolicitudDevolucionMaquina.Checked & ", '" & textoSql(txtObservaciones.Text) & "', '" & textoSql(txtHoraInicio.Text) & "', '" & textoSql(txtHoraFin.Text) & "',  '" & modFunciones_comunes.formatoDecimalDb(horasservicio) & "', '" & modFunciones_comunes.formatoDecimalDb(precioservicio) & "', " & txtActividad.SelectedValue & ", '" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID()", modConexionServer.bdEmpresaServer).Rows(0)(0)

        Else
            modConexionServer.execSql("UPDATE ing_partestrabajo SET " & _
                              "fecha='" & modFunciones_comunes.formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', " & _
                              "numero= '" & textoSql(txtNumero.Text) & "', " & _
                              "serie='" & textoSql(txtSerie.Text) & "', " & _
                              " idobrero=" & lbIdObrero.Text & ", " & _
                              "idclientelocal= " & txtNombreComercial.SelectedValue & ", " & _
                              " idmaquina=" & idMaquina & ", " & _
                              "antiguedad=" & antiguedad & ", " & _
                              "finGarantia=" & finGarantia & ", " & _
                              "autorizoReciclaje=" & chAutorizaReciclajeMaquina.Checked & ", " & _
                              "solicitudDevolucion=" & chSolicitudDevolucionMaquina.Checked & ", " & _
                              " observaciones='" & textoSql(txtObservaciones.Text) & "', " & _
                              " inicioServicio='" & textoSql(txtHoraInicio.Text) & "', " & _
                              " finServicio='" & textoSql(txtHoraFin.Text) & "', " & _
                              "horasservicio='" & modFunciones_comunes.formatoDecimalDb(horasservicio) & "', " & _
                              "precioservicio='" & modFunciones_comunes.formatoDecimalDb(precioservicio) & "', " & _
                              "idactividad=" & txtActividad.SelectedValue & ", " & _
                              "sincronizado='" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "' " & _
                              "WHERE id=" & lbid.Text & "", modConexionServer.bdEmpresaServer)
        End If

        ' Materials are replaced as a whole: every stored row for this report is deleted, and each
        ' ListView item is inserted with orden set to its position. Only quantity and price are
        ' stored; the amount is recomputed when the report is loaded.
        modConexionServer.execSql("DELETE FROM ing_partestrabajoMateriales WHERE idpartetrabajo=" & lbid.Text & "", modConexionServer.bdEmpresaServer)
        For i As Integer = 0 To lvListadoMaterial.Items.Count - 1
            ' The item text is written as idproducto. gravarMaterial puts lbidMaterial, the
            ' product id, in this column.
            Dim idMaterial As Integer = lvListadoMaterial.Items(i).Text
            Dim cantidad As String = modFunciones_comunes.formatoDecimalDb(lvListadoMaterial.Items(i).SubItems(3).Text)
            Dim precio As String = modFunciones_comunes.formatoDecimalDb(lvListadoMaterial.Items(i).SubItems(4).Text)

            modConexionServer.execSql("INSERT INTO ing_partestrabajoMateriales (orden, idpartetrabajo, idproducto, cantidad, precio) VALUES (" & i & ", " & lbid.Text & ", " & idMaterial & ", '" & cantidad & "', '" & precio & "')", modConexionServer.bdEmpresaServer)
        Next


    End Sub

    ''' <summary>
    ''' Saves on close unless the report is locked. If gravarParte stops on a validation message,
    ''' the form still closes without saving. Dispose runs in every case.
    ''' </summary>
    Private Sub frmEditarFactura_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not chBloqueo.Checked Then
            Call gravarParte()
        End If
        Dispose()
    End Sub

    ''' <summary>
    ''' Locking disables every editing group and both tabs. Unlocking enables them again and hides
    ''' the checkbox, so the form cannot be locked again while it stays open.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                gb1.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
                gb7.Enabled = False
                tpServicios.Enabled = False
                tpMateriales.Enabled = False
            Case False
                gb1.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                gb7.Enabled = True
                tpServicios.Enabled = True
                tpMateriales.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Accepts day and month typed without a separator. If "1503" &amp; "/2024" is not a date, the
    ''' text becomes "15/03", which is then checked again. A text that is still invalid is cleared
    ''' after a message.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            If Not IsDate(txtFecha.Text & lbejercicio.Text) Then
                txtFecha.Text = Mid(txtFecha.Text, 1, 2) & "/" & Mid(txtFecha.Text, 3, 2)

                If Not IsDate(txtFecha.Text & lbejercicio.Text) Then
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtFecha.Text = ""
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saving first makes the printed report match the form, and for a new report it creates the id
    ''' in lbid that the print call needs.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click

        If Not chBloqueo.Checked Then
            Call gravarParte()
        End If

        modIngresos.imprimirParteTrabajo(lbid.Text, 1)

    End Sub

    ''' <summary>
    ''' Saves unless locked, then exports to PDF. The mode comes from the opcionespdf column of
    ''' modComunes.RWCONTROL and defaults to "Guardar" when that column is null.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        If Not chBloqueo.Checked Then
            Call gravarParte()
        End If

        Dim opcionespdf As String = "Guardar"
        If Not IsDBNull(modComunes.RWCONTROL.Item("opcionespdf")) Then
            opcionespdf = modComunes.RWCONTROL.Item("opcionespdf")
        End If

        Dim rutaPdf As String = ""
        ' The save dialog appears only in "Guardar" mode, and cancelling it aborts the export. In
        ' any other mode rutaPdf stays empty, so the path passed on is just ".pdf".
        If opcionespdf = "Guardar" Then
            With Me.sfdPdf
                .Filter = ""
                .Title = "Impresion de factura en PDF"
                .FileName = "Parte de trabajo Num. " & txtNumero.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    rutaPdf = Me.sfdPdf.FileName
                End If
            End With
        End If

        modIngresos.imprimirParteTrabajoPdf(lbid.Text, rutaPdf & ".pdf", opcionespdf)
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    Private Sub btnBuscaMaquina_Click(sender As Object, e As EventArgs) Handles btnBuscaMaquina.Click
        buscarMaquina()
    End Sub

    ''' <summary>
    ''' Opens the product list on its machinery tab, tagged with this form as destination, and then
    ''' resolves whatever reference txtReferenciaMaquina holds afterwards.
    ''' </summary>
    Private Sub buscarMaquina()
        With frmListaProductos
            .lbDestino.Text = "editarParteTrabajo"
            .tabActivos("tpMaquinaria")
            .cargarListado()
            .ShowDialog()
        End With
        cargarMaquina()
    End Sub

    ''' <summary>
    ''' Accepts only products with tipo='Maquina'. A match stores the id in lbIdMaquina and rewrites
    ''' the reference as stored. An empty or unmatched reference runs limpiarMaquina, which clears
    ''' every machine field.
    ''' </summary>
    Private Sub cargarMaquina()
        If txtReferenciaMaquina.Text <> "" Then
            Dim dt As DataTable = modConexionServer.consultar("SELECT * FROM alm_productos WHERE tipo='Maquina' AND referencia='" & textoSql(txtReferenciaMaquina.Text) & "'", modConexionServer.bdEmpresaServer)

            If dt.Rows.Count > 0 Then

                lbIdMaquina.Text = dt.Rows(0)("id")

                txtReferenciaMaquina.Text = dt.Rows(0)("referencia")
                txtDescripcionMaquina.Text = dt.Rows(0)("concepto")
                txtMarcaMaquina.Text = dt.Rows(0)("marca")
                txtModeloMaquina.Text = dt.Rows(0)("modelo")
                txtDetalleMaquina.Text = dt.Rows(0)("detalle")

            Else
                limpiarMaquina()
            End If
        Else
            limpiarMaquina()
        End If
    End Sub

    ''' <summary>
    ''' Also resets the age and warranty dates and both checkboxes, so gravarParte then writes
    ''' idmaquina 0 and NULL dates.
    ''' </summary>
    Private Sub limpiarMaquina()
        lbIdMaquina.Text = ""

        txtReferenciaMaquina.Text = ""
        txtDescripcionMaquina.Text = ""
        txtMarcaMaquina.Text = ""
        txtModeloMaquina.Text = ""
        txtDetalleMaquina.Text = ""

        txtAntiguedadMaquina.Text = ""
        txtFinGarantiaMaquina.Text = ""

        chAutorizaReciclajeMaquina.Checked = False
        chSolicitudDevolucionMaquina.Checked = False
    End Sub

    Private Sub txtAntiguedadMaquina_LostFocus(sender As Object, e As EventArgs) Handles txtAntiguedadMaquina.LostFocus
        ' Normalises a short date entry, passing the current year as the default year.
        txtAntiguedadMaquina.Text = modFunciones_comunes.formatoCortoFecha(txtAntiguedadMaquina.Text, Date.Now.Year)
    End Sub

    Private Sub txtFinGarantiaMaquina_LostFocus(sender As Object, e As EventArgs) Handles txtFinGarantiaMaquina.LostFocus
        txtFinGarantiaMaquina.Text = modFunciones_comunes.formatoCortoFecha(txtFinGarantiaMaquina.Text, Date.Now.Year)
    End Sub

    Private Sub btnBuscarObrero_Click(sender As Object, e As EventArgs) Handles btnBuscarObrero.Click
        buscarListaObrero()
    End Sub

    ''' <summary>
    ''' Opens the worker list modally, then reloads the worker from lbIdObrero and moves the cursor
    ''' to the hours box.
    ''' </summary>
    Public Sub buscarListaObrero()
        With frmListadoObreros
            .destino.Text = "editarParteTrabajo"
            .ShowDialog()
        End With
        cargarObrero()
        txtHorasServicio.Focus()
    End Sub

    ''' <summary>
    ''' Does nothing while lbIdObrero is empty. It fills CIF and name and resets the service price
    ''' to the worker's rate, which raises TextChanged and recomputes the service total.
    ''' </summary>
    Private Sub cargarObrero()
        If lbIdObrero.Text = "" Then Exit Sub
        Dim dt As DataTable = modConexionServer.consultar("SELECT * FROM rrhh_obreros WHERE id=" & lbIdObrero.Text & "", modConexionServer.bdEmpresaServer)
        If dt.Rows.Count > 0 Then
            txtCifObrero.Text = dt.Rows(0)("cif")
            txtNombreObrero.Text = (dt.Rows(0)("nombre") & " " & dt.Rows(0)("apellido1") & " " & dt.Rows(0)("apellido2")).ToString.Trim

            txtPrecioServicio.Text = FormatNumber(dt.Rows(0)("precioServicio"))
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed worker CIF after letraCif normalises it. A match sets lbIdObrero and loads
    ''' the worker. When the CIF is not found, the user may open the worker form, but the worker is
    ''' not looked up again afterwards, so lbIdObrero keeps its previous value.
    ''' </summary>
    Private Sub txtCifObrero_LostFocus(sender As Object, e As EventArgs) Handles txtCifObrero.LostFocus
        If txtCifObrero.Text <> "" Then

            txtCifObrero.Text = modFunciones_comunes.letraCif(txtCifObrero.Text)

            Dim dt As DataTable = modConexionServer.consultar("SELECT * FROM rrhh_obreros WHERE cif='" & textoSql(txtCifObrero.Text) & "'", modConexionServer.bdEmpresaServer)
            If dt.Rows.Count <> 0 Then
                lbIdObrero.Text = dt.Rows(0)("id")
                Call cargarObrero()
            Else
                If MsgBox("Obrero no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarObrero
                        .cargarVias()
                        .cargarPaises()
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCifObrero.Text
                        .ShowDialog()
                    End With
                End If
            End If
        End If
    End Sub

    Private Sub txtServicio_TextChanged(sender As Object, e As EventArgs) Handles txtHorasServicio.TextChanged, txtPrecioServicio.TextChanged
        calcularServicio()
    End Sub

    ''' <summary>
    ''' Treats an empty box as 0 and multiplies hours by price, e.g. 2.5 h × 30 gives 75.00. A zero
    ''' total leaves the total box blank instead of showing 0.
    ''' </summary>
    Private Sub calcularServicio()
        Dim horasservicio As Double
        If txtHorasServicio.Text <> "" Then
            horasservicio = CDbl(txtHorasServicio.Text)
        End If

        Dim precioservicio As Double
        If txtPrecioServicio.Text <> "" Then
            precioservicio = CDbl(txtPrecioServicio.Text)
        End If

        Dim total As Double = horasservicio * precioservicio
        If total <> 0 Then
            txtTotalServicio.Text = FormatNumber(total)
        Else
            txtTotalServicio.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Shared numeric filter for the service boxes. A typed "." is swallowed and a comma is sent in
    ''' its place, so "2.5" arrives as "2,5". Any character other than a digit, point, comma, minus
    ''' or backspace is replaced before it reaches the box.
    ''' </summary>
    Private Sub txtHorasServicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHorasServicio.KeyPress, txtPrecioServicio.KeyPress, txtHoraInicio.KeyPress, txtHoraFin.KeyPress

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8) & "", e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If

    End Sub

    ''' <summary>
    ''' Opens the material panel in add mode. limpiarMaterial empties lbFilaMaterial, which is what
    ''' makes gravarMaterial append a row. The list is disabled while the panel is open.
    ''' </summary>
    Private Sub btnAñadirMaterial_Click(sender As Object, e As EventArgs) Handles btnAñadirMaterial.Click
        pnEditarMaterial.Top = 0
        pnEditarMaterial.Visible = True
        lvListadoMaterial.Enabled = False
        limpiarMaterial()
        txtReferenciaMaterial.Focus()
    End Sub

    Private Sub limpiarMaterial()
        lbidMaterial.Text = ""
        txtReferenciaMaterial.Text = ""
        txtConceptoMaterial.Text = ""
        txtCantidadMaterial.Text = ""
        txtPrecioMaterial.Text = ""
        txtImporteMaterial.Text = ""
        lbFilaMaterial.Text = ""
        lbUnidad.Text = "Uds."
    End Sub

    Private Sub btnModificarMaterial_Click(sender As Object, e As EventArgs) Handles btnModificarMaterial.Click
        modificarMaterial()
    End Sub

    ''' <summary>
    ''' Opens the panel in edit mode for the first selected row and keeps its index in
    ''' lbFilaMaterial. materialReferencia refreshes the id, concept and catalogue price, and then
    ''' the row's own quantity and price are written back over them. If the reference is no longer
    ''' found, lbFilaMaterial is cleared, and the save refuses until a material is chosen.
    ''' </summary>
    Private Sub modificarMaterial()
        If lvListadoMaterial.SelectedIndices.Count = 0 Then Exit Sub
        pnEditarMaterial.Top = 0
        pnEditarMaterial.Visible = True
        lvListadoMaterial.Enabled = False

        lbFilaMaterial.Text = lvListadoMaterial.SelectedIndices(0)

        txtReferenciaMaterial.Text = lvListadoMaterial.SelectedItems(0).SubItems(1).Text
        materialReferencia(txtReferenciaMaterial.Text)
        txtCantidadMaterial.Text = lvListadoMaterial.SelectedItems(0).SubItems(3).Text
        txtPrecioMaterial.Text = lvListadoMaterial.SelectedItems(0).SubItems(4).Text
    End Sub

    Private Sub btnAceptarMaterial_Click(sender As Object, e As EventArgs) Handles btnAceptarMaterial.Click
        gravarMaterial()
    End Sub

    ''' <summary>
    ''' Requires a resolved material id, a quantity and a price. In add mode the panel stays open
    ''' and is cleared for the next entry. In edit mode the row at lbFilaMaterial is overwritten and
    ''' the panel closes. Both paths then recompute the materials total.
    ''' </summary>
    Private Sub gravarMaterial()
        If lbidMaterial.Text = "" Then
            MsgBox("Debe seleccionar un material", vbInformation, "Aviso")
            Exit Sub
        End If
        If txtCantidadMaterial.Text = "" Then
            MsgBox("Debe poner la cantidad", vbInformation, "Aviso")
            Exit Sub
        End If
        If txtPrecioMaterial.Text = "" Then
            MsgBox("Debe poner el precio", vbInformation, "Aviso")
            Exit Sub
        End If

        If lbFilaMaterial.Text = "" Then
            ' The item count before Add is the index the new item will take, e.g. 3 existing rows
            ' gives index 3.
            Dim ultimo As Integer = lvListadoMaterial.Items.Count
            With lvListadoMaterial
                .Items.Add(lbidMaterial.Text)
                .Items(ultimo).SubItems.Add(txtReferenciaMaterial.Text)
                .Items(ultimo).SubItems.Add(txtConceptoMaterial.Text)
                .Items(ultimo).SubItems.Add(txtCantidadMaterial.Text)
                ' Quantity is kept exactly as typed, while price and amount are reformatted.
                ' gravarParte reads columns 3 and 4 back, and sumarMateriales adds up column 5.
                .Items(ultimo).SubItems.Add(FormatNumber(txtPrecioMaterial.Text))
                .Items(ultimo).SubItems.Add(FormatNumber(txtImporteMaterial.Text))

                Call limpiarMaterial()
                txtReferenciaMaterial.Focus()
            End With
        Else
            Dim i As Integer = lbFilaMaterial.Text
            With lvListadoMaterial
                .Items(i).Text = lbidMaterial.Text
                .Items(i).SubItems(1).Text = txtReferenciaMaterial.Text
                .Items(i).SubItems(2).Text = txtConceptoMaterial.Text
                .Items(i).SubItems(3).Text = txtCantidadMaterial.Text
                .Items(i).SubItems(4).Text = FormatNumber(txtPrecioMaterial.Text)
                .Items(i).SubItems(5).Text = FormatNumber(txtImporteMaterial.Text)
                Call cancelarMaterial()
                .Enabled = True
            End With
        End If

        sumarMateriales()
    End Sub

    Private Sub btnCancelarMaterial_Click(sender As Object, e As EventArgs) Handles btnCancelarMaterial.Click
        cancelarMaterial()
    End Sub

    Public Sub cancelarMaterial()
        pnEditarMaterial.Visible = False
        limpiarMaterial()
        lvListadoMaterial.Enabled = True
    End Sub

    ''' <summary>
    ''' Sums the amount column through implicit string-to-number conversion, e.g. "10.00" + "5.50"
    ''' gives 15.50. An empty list gives a formatted zero.
    ''' </summary>
    Private Sub sumarMateriales()
        Dim total As Double
        For i As Integer = 0 To lvListadoMaterial.Items.Count - 1
            total = total + lvListadoMaterial.Items(i).SubItems(5).Text
        Next
        txtTotalMateriales.Text = FormatNumber(total)
    End Sub

    Private Sub btnBuscarMaterial_Click(sender As Object, e As EventArgs) Handles btnBuscarMaterial.Click
        buscaMaterial()
    End Sub

    ''' <summary>
    ''' Opens the product list on its materials tab, tagged with the material destination, and then
    ''' resolves the reference left in txtReferenciaMaterial.
    ''' </summary>
    Private Sub buscaMaterial()
        With frmListaProductos
            .tabActivos("tpMateriales")
            .lbDestino.Text = "editarMaterialParteTrabajo"
            .cargarListado()
            .ShowDialog()
        End With

        materialReferencia(txtReferenciaMaterial.Text)
    End Sub

    ''' <summary>
    ''' Looks up any product by reference, with no type filter, unlike cargarMaquina. On a match it
    ''' fills the id, concept and catalogue price, and sets quantity to 1 only when the box is
    ''' empty. Those assignments raise TextChanged, so the amount updates. On a miss every material
    ''' field except the reference is cleared.
    ''' </summary>
    Private Sub materialReferencia(referencia As String)
        Dim dt As DataTable = modConexionServer.consultar("SELECT * FROM alm_productos WHERE referencia='" & textoSql(referencia) & "'", modConexionServer.bdEmpresaServer)
        If dt.Rows.Count > 0 Then

            lbidMaterial.Text = dt.Rows(0)("id")

            txtReferenciaMaterial.Text = dt.Rows(0)("referencia")
            txtConceptoMaterial.Text = dt.Rows(0)("concepto")
            txtPrecioMaterial.Text = FormatNumber(dt.Rows(0)("precio"))

            If txtCantidadMaterial.Text = "" Then
                txtCantidadMaterial.Text = 1
            End If

            txtCantidadMaterial.Focus()
        Else
            lbidMaterial.Text = ""
            txtConceptoMaterial.Text = ""
            txtCantidadMaterial.Text = ""
            txtPrecioMaterial.Text = ""
            txtImporteMaterial.Text = ""
            lbFilaMaterial.Text = ""
        End If
    End Sub

    Private Sub txtCantidadMaterial_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadMaterial.TextChanged, txtPrecioMaterial.TextChanged
        calcularMaterial()
    End Sub

    ''' <summary>
    ''' Empty boxes count as 0, e.g. 3 × 12.50 gives 37.50. Unlike calcularServicio, a zero result
    ''' is shown as a formatted zero, not a blank.
    ''' </summary>
    Private Sub calcularMaterial()
        Dim cantidad As Double
        If txtCantidadMaterial.Text <> "" Then
            cantidad = CDbl(txtCantidadMaterial.Text)
        Else
            cantidad = 0
        End If
        Dim precio As Double
        If txtPrecioMaterial.Text <> "" Then
            precio = CDbl(txtPrecioMaterial.Text)
        Else
            precio = 0
        End If

        Dim importeTotal As Double = cantidad * precio

        txtImporteMaterial.Text = FormatNumber(importeTotal)
    End Sub

    Private Sub txtReferenciaMaterial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaMaterial.KeyDown
        Select Case e.KeyCode
            ' F4 in the reference box opens the product search.
            Case Keys.F4
                buscaMaterial()
            Case Else

        End Select
    End Sub

    Private Sub lvListadoMaterial_DoubleClick(sender As Object, e As EventArgs) Handles lvListadoMaterial.DoubleClick
        modificarMaterial()
    End Sub

    ''' <summary>
    ''' Enter in quantity or price saves the material. Other keys go through the same numeric filter
    ''' as the service boxes.
    ''' </summary>
    Private Sub txtMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadMaterial.KeyPress, txtPrecioMaterial.KeyPress
        If e.KeyChar = ChrW(13) Then
            Call gravarMaterial()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8) & "", e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub btnEliminarMaterial_Click(sender As Object, e As EventArgs) Handles btnEliminarMaterial.Click
        eliminarMaterial()
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then removes only the first selected row before recomputing the
    ''' total. The stored rows change only on the next gravarParte.
    ''' </summary>
    Private Sub eliminarMaterial()
        If lvListadoMaterial.SelectedIndices.Count <> 0 Then
            If MsgBox("¿Esta seguro que quiere borrar el material seleccionado?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                Dim i As Integer = lvListadoMaterial.SelectedIndices(0)
                lvListadoMaterial.Items.RemoveAt(i)
                lvListadoMaterial.Refresh()
                Call sumarMateriales()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the quantity box. Any other key resets the tick counter to 0 and starts the
    ''' timer, so the lookup waits until typing pauses.
    ''' </summary>
    Private Sub txtReferenciaMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferenciaMaterial.KeyPress
        If e.KeyChar = ChrW(13) Then
            txtCantidadMaterial.Focus()
            e.Handled = True
        Else
            lbTiempoBusquedaMaterial.Text = 0
            tmBusqueda.Start()
        End If
    End Sub

    ''' <summary>
    ''' When the counter reaches 3 ticks, the timer stops and the typed reference is looked up.
    ''' Every keystroke before that point restarts the count from 0.
    ''' </summary>
    Private Sub lbTiempoBusquedaMaterial_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaMaterial.TextChanged
        If CDbl(lbTiempoBusquedaMaterial.Text) = 3 Then
            tmBusqueda.Stop()
            materialReferencia(txtReferenciaMaterial.Text)
        End If
    End Sub

    ''' <summary>
    ''' Ticks are counted only while the tab at index 1 is selected. On tab 0 the counter stays
    ''' where it is, so no lookup fires.
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        Select Case tcPartida.SelectedIndex
            Case 0

            Case 1
                lbTiempoBusquedaMaterial.Text = CDbl(lbTiempoBusquedaMaterial.Text) + 1
        End Select

    End Sub

    ''' <summary>
    ''' Both time boxes are normalised on leaving, and then the hours are recomputed.
    ''' </summary>
    Private Sub txtHoraInicio_LostFocus(sender As Object, e As EventArgs) Handles txtHoraInicio.LostFocus
        txtHoraInicio.Text = modFunciones_comunes.formatoCortoHora(txtHoraInicio.Text)

        calcularHoras()
    End Sub

    Private Sub txtHoraFin_LostFocus(sender As Object, e As EventArgs) Handles txtHoraFin.LostFocus
        txtHoraFin.Text = modFunciones_comunes.formatoCortoHora(txtHoraFin.Text)

        calcularHoras()
    End Sub

    ''' <summary>
    ''' Needs both times. It takes the difference in minutes and divides by 60, e.g. 08:30 to 10:15
    ''' is 105 minutes, giving 1.75. An end time earlier than the start gives negative hours.
    ''' Writing txtHorasServicio then recomputes the service total.
    ''' </summary>
    Private Sub calcularHoras()

        If txtHoraInicio.Text <> "" AndAlso txtHoraFin.Text <> "" Then
            Dim horaInicio As Date = CDate(txtHoraInicio.Text)
            Dim horaFin As Date = CDate(txtHoraFin.Text)

            Dim horas As Double = DateDiff(DateInterval.Minute, horaInicio, horaFin) / 60

            txtHorasServicio.Text = FormatNumber(horas)

        End If
    End Sub

End Class
