Imports System.IO

Public Class frmEditarPresupuestoEx
    Private tbEmpresa As DataTable
    Friend Sub numeropresupuesto()
        'carga el numero a insertar del nuevo presupuesto en funcion de ejercicio

        Dim tbPresupuesto As DataTable
        Dim ssql As String

        ssql = "SELECT Max(ing_presupuestos.numero) AS MaxDenumero FROM  ing_presupuestos "
        ssql +=
            "WHERE (((ing_presupuestos.fecha) Between '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-01' And '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31'))"
        ssql += " AND idactividad=" & txtActividad.SelectedValue
        ssql += " And ing_presupuestos.papelera=false"
        tbPresupuesto = consultar(ssql, bdEmpresaServer)

        If IsDBNull(tbPresupuesto.Rows(0)("MaxDenumero")) Then
            txtNumero.Text = 1
        Else
            txtNumero.Text = tbPresupuesto.Rows(0)("MaxDenumero") + 1
        End If
    End Sub
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim tbActividades As DataTable

        tbActividades = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarCliente()
    End Sub

    Private Sub buscarCliente()
        With frmListadoClientes
            .lbDestino.Text = "editarpresupuestoEx"
            .ShowDialog()
        End With

        If lbIdClienteLocal.Text <> 0 Then cargarClienteLocal()
    End Sub

    Private Sub cargarClienteLocal()
        Dim tbCliente As DataRow
        Dim razonsocial As Object
        Dim ssql As String

        ssql =
            "SELECT ing_clientes.nombre, ing_clientes_locales.nombrecomercial FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" &
            lbIdClienteLocal.Text & ""
        tbCliente = consultar(ssql, bdEmpresaServer).Rows(0)
        razonsocial = tbCliente("nombre")
        If tbCliente("nombrecomercial") <> razonsocial Then razonsocial = razonsocial & " (" & tbCliente("nombrecomercial") & ")"

        txtNombreCliente.Text = razonsocial
    End Sub

    Private Sub txtNombreCliente_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtNombreCliente.KeyDown, txtObra.KeyDown
        If sender Is txtNombreCliente AndAlso Not e.Alt AndAlso (e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Space OrElse (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.Z) OrElse (e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.Divide) OrElse e.KeyCode >= Keys.OemSemicolon) Then lbIdClienteLocal.Text = 0 'si introduce cliente a mano supongo es un cliente sin fichar
        Select Case e.KeyCode
            Case Keys.F4 'F4 buscar cliente
                buscarCliente()
        End Select
    End Sub

    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        If txtNombreCliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", MsgBoxStyle.Information, "Aviso")
            txtNombreCliente.Focus()
            Exit Sub
        End If

        With frmEditarPartidasPresupuestoEx
            'configura el formulario de añadir partidas
            .calculoServicioMateriales(tbEmpresa.Rows(0)("calculoServiciosMateriales"))
            .lbFecha.Text = txtFecha.Text & lbejercicio.Text
            .cargarIvasRetenciones()
            .txtIva.Text = modEjecuciones.ivaValor("GENERAL", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
            .txtRet.Text = modEjecuciones.retencionValor("", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
            .txtCantidad.Text = 1
            'muestra el formulario
            .ShowDialog()
        End With
    End Sub
    Friend Sub mostarFila(strFila As String, referencia As String, concepto As String, detalle As String, cantidad As Double, precio As Double, subtotal As Double, dto As Double, total As Double, iva As Double, ret As Double, calculo As String)
        Dim item As Integer

        'si esta vacio es que es la primera fila
        If strFila = "" Then
            'añade nueva fila
            item = lvListado.Items.Count
            lvListado.Items.Add(referencia)
            lvListado.Items(item).SubItems.Add(concepto)
            lvListado.Items(item).SubItems.Add(detalle)
            If cantidad <> 0 Then
                lvListado.Items(item).SubItems.Add(FormatNumber(cantidad, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(item).SubItems.Add("")
            End If
            If precio <> 0 Then
                lvListado.Items(item).SubItems.Add(FormatNumber(precio, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(item).SubItems.Add("")
            End If
            If subtotal <> 0 Then
                lvListado.Items(item).SubItems.Add(FormatNumber(subtotal, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(item).SubItems.Add("")
            End If
            If dto <> 0 Then
                lvListado.Items(item).SubItems.Add(FormatNumber(dto, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(item).SubItems.Add("")
            End If
            If total <> 0 Then
                lvListado.Items(item).SubItems.Add(FormatNumber(total, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(item).SubItems.Add("")
            End If
            If iva <> 0 Then
                lvListado.Items(item).SubItems.Add(FormatNumber(iva, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(item).SubItems.Add("")
            End If
            If ret <> 0 Then
                lvListado.Items(item).SubItems.Add(FormatNumber(ret, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(item).SubItems.Add("")
            End If
            lvListado.Items(item).SubItems.Add(calculo)
        Else
            'se esta modificando el item
            item = CInt(strFila)
            lvListado.Items(item).Text = referencia
            lvListado.Items(item).SubItems(1).Text = concepto
            lvListado.Items(item).SubItems(2).Text = detalle
            If cantidad <> 0 Then
                lvListado.Items(item).SubItems(3).Text = FormatNumber(cantidad, , TriState.UseDefault, TriState.UseDefault,
                                                                      TriState.UseDefault)
            Else
                lvListado.Items(item).SubItems(3).Text = ""
            End If
            If precio <> 0 Then
                lvListado.Items(item).SubItems(4).Text = FormatNumber(precio, , TriState.UseDefault, TriState.UseDefault,
                                                                      TriState.UseDefault)
            Else
                lvListado.Items(item).SubItems(4).Text = ""
            End If
            If subtotal <> 0 Then
                lvListado.Items(item).SubItems(5).Text = FormatNumber(subtotal, , TriState.UseDefault, TriState.UseDefault,
                                                                      TriState.UseDefault)
            Else
                lvListado.Items(item).SubItems(5).Text = ""
            End If
            If dto <> 0 Then
                lvListado.Items(item).SubItems(6).Text = FormatNumber(dto, , TriState.UseDefault, TriState.UseDefault,
                                                                      TriState.UseDefault)
            Else
                lvListado.Items(item).SubItems(6).Text = ""
            End If
            If total <> 0 Then
                lvListado.Items(item).SubItems(7).Text = FormatNumber(total, , TriState.UseDefault, TriState.UseDefault,
                                                                      TriState.UseDefault)
            Else
                lvListado.Items(item).SubItems(7).Text = ""
            End If
            If iva <> 0 Then
                lvListado.Items(item).SubItems(8).Text = FormatNumber(iva, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            Else
                lvListado.Items(item).SubItems(8).Text = ""
            End If
            If ret <> 0 Then
                lvListado.Items(item).SubItems(9).Text = FormatNumber(ret, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            Else
                lvListado.Items(item).SubItems(9).Text = ""
            End If
            lvListado.Items(item).SubItems(10).Text = calculo
        End If

        'calcula una coleccion de datos para preparar el resumen
        calcularTotal()
    End Sub
    Private Sub calcularTotal()
        Dim total As Double
        Dim iva As Double
        Dim reciva As Double
        Dim retencion As Double
        Dim item As Integer
        Dim recargo As Boolean
        Dim bloqueado As Boolean
        Dim totbase As Double
        Dim totreciva As Double
        Dim totretencion As Double
        Dim cuotabase As Double
        Dim cuotaiva As Double
        Dim cuotaretencion As Double
        Dim totiva As Double
        Dim tottotal As Double

        'recargo de equivalencia
        recargo = chRecargo.Checked

        lvTotales.Items.Clear()
        'recorre las partidas una a una y obtiene las bases imponibles
        For i As Integer = 0 To lvListado.Items.Count - 1
            'comprime todas las partidas con una misma base
            If lvListado.Items(i).SubItems(7).Text <> "" Then
                total = CDbl(lvListado.Items(i).SubItems(7).Text)
            Else
                total = 0
            End If
            If lvListado.Items(i).SubItems(8).Text <> "" Then
                iva = CDbl(lvListado.Items(i).SubItems(8).Text)
            Else
                iva = 0
            End If
            If recargo = True Then
                reciva = CDbl(modEjecuciones.recargoValor(iva, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), 0))
            Else
                reciva = 0
            End If
            If lvListado.Items(i).SubItems(9).Text <> "" Then
                retencion = CDbl(lvListado.Items(i).SubItems(9).Text)
            Else
                retencion = 0
            End If
            bloqueado = False
            For j As Integer = 0 To lvTotales.Items.Count - 1
                If lvTotales.Items(j).SubItems(1).Text <> "" Then
                    totbase = CDbl(lvTotales.Items(j).SubItems(1).Text)
                Else
                    totbase = 0
                End If
                If lvTotales.Items(j).SubItems(2).Text <> "" Then
                    totiva = CDbl(lvTotales.Items(j).SubItems(2).Text)
                Else
                    totiva = 0
                End If
                If lvTotales.Items(j).SubItems(4).Text <> "" Then
                    totreciva = CDbl(lvTotales.Items(j).SubItems(4).Text)
                Else
                    totreciva = 0
                End If
                If lvTotales.Items(j).SubItems(6).Text <> "" Then
                    totretencion = CDbl(lvTotales.Items(j).SubItems(6).Text)
                Else
                    totretencion = 0
                End If

                If iva = totiva And reciva = totreciva And retencion = totretencion Then
                    'incremetar las bases e importes
                    totbase = totbase + total
                    cuotabase = ((totbase * totiva) / 100)
                    cuotaiva = ((totbase * totreciva) / 100)
                    cuotaretencion = (((totbase * totretencion) / 100) * -1)
                    If totbase <> 0 Then
                        lvTotales.Items(j).SubItems(1).Text = FormatNumber(totbase, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    Else
                        lvTotales.Items(j).SubItems(1).Text = ""
                    End If
                    If cuotabase <> 0 Then
                        lvTotales.Items(j).SubItems(3).Text = FormatNumber(cuotabase, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    Else
                        lvTotales.Items(j).SubItems(3).Text = ""
                    End If
                    If cuotaiva <> 0 Then
                        lvTotales.Items(j).SubItems(5).Text = FormatNumber(cuotaiva, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    Else
                        lvTotales.Items(j).SubItems(5).Text = ""
                    End If
                    If cuotaretencion <> 0 Then
                        lvTotales.Items(j).SubItems(7).Text = FormatNumber(cuotaretencion, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    Else
                        lvTotales.Items(j).SubItems(7).Text = ""
                    End If
                    lvTotales.Items(j).SubItems(8).Text = FormatNumber(totbase + cuotabase + cuotaiva + cuotaretencion, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

                    bloqueado = True
                    Exit For
                End If
            Next
            If bloqueado = False Then
                'calcula las cuotas
                cuotabase = ((total * iva) / 100)
                cuotaiva = ((total * reciva) / 100)
                cuotaretencion = (((total * retencion) / 100) * -1)
                'crea una nueva partida
                item = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If total <> 0 Then lvTotales.Items(item).SubItems.Add(FormatNumber(total, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) Else lvTotales.Items(item).SubItems.Add("")
                If iva <> 0 Then lvTotales.Items(item).SubItems.Add(FormatNumber(iva, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) Else lvTotales.Items(item).SubItems.Add("")
                If cuotabase <> 0 Then lvTotales.Items(item).SubItems.Add(FormatNumber(cuotabase, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) Else lvTotales.Items(item).SubItems.Add("")
                If reciva <> 0 Then lvTotales.Items(item).SubItems.Add(FormatNumber(reciva, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) Else lvTotales.Items(item).SubItems.Add("")
                If cuotaiva <> 0 Then lvTotales.Items(item).SubItems.Add(FormatNumber(cuotaiva, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) Else lvTotales.Items(item).SubItems.Add("")
                If retencion <> 0 Then lvTotales.Items(item).SubItems.Add(FormatNumber(retencion, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) Else lvTotales.Items(item).SubItems.Add("")
                If cuotaretencion <> 0 Then lvTotales.Items(item).SubItems.Add(FormatNumber(cuotaretencion, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) Else lvTotales.Items(item).SubItems.Add("")

                lvTotales.Items(item).SubItems.Add(FormatNumber(total + cuotabase + cuotaiva + cuotaretencion, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            End If
        Next
        For j As Integer = 0 To lvTotales.Items.Count - 1
            tottotal = tottotal + lvTotales.Items(j).SubItems(8).Text
        Next
        txtTotal.Text = FormatNumber(tottotal, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
    End Sub
    Friend Sub cargarpresupuesto()
        Dim rw As DataRow
        Dim tbPartidas As DataTable
        Dim ref As String
        Dim concepto As String
        Dim detalle As String
        Dim cantidad As Double
        Dim precio As Double
        Dim subtotal As Double
        Dim dto As Double
        Dim total As Double
        Dim iva As Double
        Dim ret As Double
        Dim calculo As String

        rw = consultar("SELECT * FROM  ing_presupuestos  WHERE Id=" & Me.lbid.Text & "", bdEmpresaServer).Rows(0)
        'carga los datos del presupuesto
        txtFecha.Text = Format(CDate(rw("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(rw("fecha")), "yyyy")
        txtNumero.Text = rw("numero")
        If Not IsDBNull(rw("serie")) Then txtSerie.Text = CStr(rw("serie"))
        lbIdClienteLocal.Text = rw("idclientelocal")
        txtNombreCliente.Text = rw("cliente")
        txtFormaPago.Text = rw("formapago")
        txtPlazos.Value = CDec(rw("numpagos"))
        txtPlazo1.Text = CStr(rw("pago1"))
        txtPlazo2.Text = CStr(rw("pago2"))
        txtPlazo3.Text = CStr(rw("pago3"))
        txtPlazo4.Text = CStr(rw("pago4"))
        If Not IsDBNull(rw("obra")) Then txtObra.Text = rw("obra")
        If rw("recargo") <> 0 Then chRecargo.Checked = True
        chAceptado.Checked = CBool(rw("aceptado"))
        'carga las partidas del mismo
        tbPartidas =
            consultar("SELECT * FROM ing_presupuestospartidas WHERE idpresupuesto=" & Me.lbid.Text &
                      " ORDER BY orden, id", bdEmpresaServer)
        lvListado.Items.Clear()
        For i As Integer = 0 To tbPartidas.Rows.Count - 1
            ref = CStr(tbPartidas.Rows(i)("referencia"))
            concepto = CStr(tbPartidas.Rows(i)("concepto"))
            detalle = ""
            If Not IsDBNull(tbPartidas.Rows(i)("detalle")) Then detalle = CStr(tbPartidas.Rows(i)("detalle"))
            cantidad = 0 : precio = 0 : subtotal = 0 : dto = 0 : total = 0 : iva = 0 : ret = 0
            If Not IsDBNull(tbPartidas.Rows(i)("cantidad")) Then cantidad = CDbl(tbPartidas.Rows(i)("cantidad"))
            If Not IsDBNull(tbPartidas.Rows(i)("precio")) Then precio = CDbl(tbPartidas.Rows(i)("precio"))
            If Not IsDBNull(tbPartidas.Rows(i)("subtotal")) Then subtotal = CDbl(tbPartidas.Rows(i)("subtotal"))
            If Not IsDBNull(tbPartidas.Rows(i)("dto")) Then dto = CDbl(tbPartidas.Rows(i)("dto"))
            If Not IsDBNull(tbPartidas.Rows(i)("total")) Then total = CDbl(tbPartidas.Rows(i)("total"))
            If Not IsDBNull(tbPartidas.Rows(i)("iva")) Then iva = CDbl(tbPartidas.Rows(i)("iva"))
            If Not IsDBNull(tbPartidas.Rows(i)("retencion")) Then ret = CDbl(tbPartidas.Rows(i)("retencion"))
            calculo = ""
            If Not IsDBNull(tbPartidas.Rows(i)("calculos")) Then calculo = CStr(tbPartidas.Rows(i)("calculos"))

            Call mostarFila("", ref, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, ret, calculo)
            'calcula el presupuesto
        Next

        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible
        Catch ex As Exception

        End Try

    End Sub
    Private Sub chRecargo_CheckedChanged(sender As Object, e As EventArgs) Handles chRecargo.CheckedChanged
        Call calcularTotal()
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    Private Sub modificarPartida()
        Dim linea As Integer
        Dim calculo As String

        If lvListado.SelectedIndices.Count = 0 Then Exit Sub

        With frmEditarPartidasPresupuestoEx
            'configura el formulario de añadir partidas
            .calculoServicioMateriales(tbEmpresa.Rows(0)("calculoServiciosMateriales"))
            .lbFecha.Text = txtFecha.Text & lbejercicio.Text
            .cargarIvasRetenciones
            'carga los valores desde la partida para su modificacion
            linea = lvListado.SelectedIndices.Item(0)
            .lbFila.Text = linea
            .txtReferencia.Text = lvListado.Items(linea).Text
            .txtConcepto.Text = lvListado.Items(linea).SubItems(1).Text
            .txtDetalle.Text = lvListado.Items(linea).SubItems(2).Text
            calculo = lvListado.Items(linea).SubItems(10).Text 'Extrae el calculo que se ha realizado para añadir la partida
            If calculo <> "" Then .cargarCalculo(calculo)
            .txtCantidad.Text = lvListado.Items(linea).SubItems(3).Text
            .txtPrecio.Text = lvListado.Items(linea).SubItems(4).Text
            .txtDto.Text = lvListado.Items(linea).SubItems(6).Text
            .txtIva.Text = lvListado.Items(linea).SubItems(8).Text
            .txtRet.Text = lvListado.Items(linea).SubItems(9).Text
            .calcularPartida
            .ShowDialog
        End With
    End Sub
    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()
    End Sub

    Private Sub eliminarPartida()
        Dim linea As Integer

        If lvListado.SelectedIndices.Count = 0 Then Exit Sub
        'pide confirmacion
        If MsgBox("¿Esta seguro que quiere borrar la partida seleccionada?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then

            linea = lvListado.SelectedIndices.Item(0)
            lvListado.Items.RemoveAt(linea)
            lvListado.Refresh()
            Call calcularTotal()

        End If
    End Sub
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        'gestiona los eventos del teclado
        If lvListado.Items.Count = 0 Then Exit Sub

        Select Case e.KeyData
            Case Keys.Delete 'elimina la partida
                'elimina la partida seleccionada
                eliminarPartida()
            Case Keys.Control + Keys.Up 'mueve la partida hacia arriba
                MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
            Case Keys.Control + Keys.Down 'mueve la partida hacia abajo
                MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
        End Select
    End Sub
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        Dim posicion As ListViewItem
        If lvListado.SelectedItems.Count = 0 Then Return
        posicion = lvListado.SelectedItems(0)
        If Not validacion.Invoke(posicion.Index) Then
            Dim nuevaposicion As Integer = operacion.Invoke(posicion.Index)
            lvListado.Items.RemoveAt(posicion.Index)
            lvListado.Items.Insert(nuevaposicion, posicion)
            lvListado.Focus()
            lvListado.Items(nuevaposicion).Selected = True
        End If
    End Sub
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    Private Sub gb3_Enter(sender As Object, e As EventArgs) Handles gb3.Enter

    End Sub

    Private Sub frmEditarPresupuestoEx_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ssql As String

        ssql = "SELECT * FROM empresas WHERE id= " & IDEMPRESAACTIVA & ""
        tbEmpresa = consultar(ssql, bdComunServer)

        If tbEmpresa.Rows.Count > 0 Then
            If Not IsDBNull(tbEmpresa.Rows(0)("escificacionpresupuesto")) Then txtEspecificaciones.Text = tbEmpresa.Rows(0)("escificacionpresupuesto")
        End If
    End Sub

    Private Sub frmEditarPresupuestoEx_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If chBloqueo.Checked = False Then Call gravar()

        'elimina todos los objetos del formulario
        Me.Dispose()
    End Sub

    Private Function textoSql(valor As String) As String
        'duplica barras y comillas para incluir el texto en la sentencia
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    Private Sub gravar()
        If lvListado.Items.Count = 0 Then Exit Sub

        Dim fecha As String
        Dim numero As String
        Dim idcliente As Integer
        Dim cliente As String
        Dim obra As String
        Dim formapago As String
        Dim numerospagos As Integer
        Dim pago1 As String
        Dim pago2 As String
        Dim pago3 As String
        Dim pago4 As String
        Dim base As Double
        Dim cuotaiva As Double
        Dim cuotarecargo As Double
        Dim cuotaretencion As Double
        Dim total As Double

        Dim cantidad As Double
        Dim precio As Double
        Dim subtotal As Double
        Dim dto As Double
        Dim ref As String
        Dim concepto As String
        Dim detalle As String
        Dim iva As Double
        Dim ret As Double
        Dim cuotaret As Double
        Dim calculos As String
        Dim ssql As String

        'propiedades de la factura
        fecha = formatoFechaDb(CDate(txtFecha.Text & _
                                     lbejercicio.Text))
        numero = txtNumero.Text
        idcliente = CInt(lbIdClienteLocal.Text)
        cliente = txtNombreCliente.Text
        obra = txtObra.Text
        formapago = txtFormaPago.Text
        numerospagos = CInt(txtPlazos.Value)
        pago1 = txtPlazo1.Text
        pago2 = txtPlazo2.Text
        pago3 = txtPlazo3.Text
        pago4 = txtPlazo4.Text

        'obtiene los datos de la lista de totales
        For i As Integer = 0 To lvTotales.Items.Count - 1
            'calcula base cuotaiva cuotaret total
            If lvTotales.Items(i).SubItems(1).Text <> "" Then base = base + CDbl(lvTotales.Items(i).SubItems(1).Text)
            If lvTotales.Items(i).SubItems(3).Text <> "" Then cuotaiva = cuotaiva + CDbl(lvTotales.Items(i).SubItems(3).Text)
            If lvTotales.Items(i).SubItems(5).Text <> "" Then cuotarecargo = cuotarecargo + CDbl(lvTotales.Items(i).SubItems(5).Text)
            If lvTotales.Items(i).SubItems(7).Text <> "" Then cuotaretencion = cuotaretencion + CDbl(lvTotales.Items(i).SubItems(7).Text)
        Next

        If txtTotal.Text <> "" Then
            total = CDbl(txtTotal.Text)
        End If

        'insertaria la cabecera del presupuesto
        If lbid.Text = "" Then
            ssql = "INSERT INTO ing_presupuestos(fecha, numero, serie, idclientelocal, cliente, obra, base, iva, recargo, retencion, total, formapago, numpagos, pago1, pago2, pago3, pago4, idactividad, sincronizado)" & _
                    "VALUES ('" & fecha & "', '" & textoSql(numero) & "', '" & textoSql(txtSerie.Text) & "',  " & idcliente & ", '" & textoSql(cliente) & "', '" & textoSql(obra) & "', '" & formatoDecimalDb(base) & "', '" & formatoDecimalDb(cuotaiva) & "','" & formatoDecimalDb(cuotarecargo) & "', '" & formatoDecimalDb(cuotaretencion) & "', '" & formatoDecimalDb(total) & "', '" & textoSql(formapago) & "', " & numerospagos & ", '" & textoSql(pago1) & "', '" & textoSql(pago2) & "', '" & textoSql(pago3) & "', '" & textoSql(pago4) & "', " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "')"
            execSql(ssql, bdEmpresaServer)
            lbid.Text = consultar("SELECT Max(ing_presupuestos.id) AS Maxid FROM ing_presupuestos", bdEmpresaServer).Rows(0)("Maxid")
        Else
            'modifica la cabecera del presupuieto
            ssql = "UPDATE ing_presupuestos " & _
                "SET fecha='" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', numero= '" & textoSql(txtNumero.Text) & "', serie='" & textoSql(txtSerie.Text) & "', idclientelocal='" & lbIdClienteLocal.Text & "', cliente= '" & textoSql(txtNombreCliente.Text) & "', obra='" & textoSql(obra) & "', base= '" & formatoDecimalDb(base) & "', iva= '" & formatoDecimalDb(cuotaiva) & "', recargo= '" & formatoDecimalDb(cuotarecargo) & "', retencion= '" & formatoDecimalDb(cuotaretencion) & "', total= '" & formatoDecimalDb(total) & "', formapago='" & textoSql(txtFormaPago.Text) & "', numpagos=" & txtPlazos.Value & ", pago1= '" & textoSql(txtPlazo1.Text) & "', pago2= '" & textoSql(txtPlazo2.Text) & "', pago3= '" & textoSql(txtPlazo3.Text) & "', pago4= '" & textoSql(txtPlazo4.Text) & "', idactividad=" & txtActividad.SelectedValue & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & ""
            execSql(ssql, bdEmpresaServer)
        End If

        'borra las partidas anteriores del presupuesto
        execSql("DELETE FROM ing_presupuestospartidas WHERE idpresupuesto=" & lbid.Text & " ", bdEmpresaServer)
        'inserta las nuevas partidas
        For i As Integer = 0 To lvListado.Items.Count - 1
            'calcula los valores de la partida
            ref = lvListado.Items(i).Text
            concepto = lvListado.Items(i).SubItems(1).Text
            detalle = lvListado.Items(i).SubItems(2).Text
            If lvListado.Items(i).SubItems(3).Text <> "" Then cantidad = CDbl(lvListado.Items(i).SubItems(3).Text) Else cantidad = 0
            If lvListado.Items(i).SubItems(4).Text <> "" Then precio = CDbl(lvListado.Items(i).SubItems(4).Text) Else precio = 0
            If lvListado.Items(i).SubItems(5).Text <> "" Then subtotal = CDbl(lvListado.Items(i).SubItems(5).Text) Else subtotal = 0
            If lvListado.Items(i).SubItems(6).Text <> "" Then dto = CDbl(lvListado.Items(i).SubItems(6).Text) Else dto = 0
            If lvListado.Items(i).SubItems(7).Text <> "" Then total = CDbl(lvListado.Items(i).SubItems(7).Text) Else total = 0
            If lvListado.Items(i).SubItems(8).Text <> "" Then iva = CDbl(lvListado.Items(i).SubItems(8).Text) Else iva = 0
            cuotaiva = (total * iva) / 100
            If lvListado.Items(i).SubItems(9).Text <> "" Then ret = CDbl(lvListado.Items(i).SubItems(9).Text) Else ret = 0
            cuotaret = ((total * ret) / 100) * -1
            calculos = lvListado.Items(i).SubItems(10).Text

            'inserta la partida del proyecto
            ssql = "INSERT INTO ing_presupuestospartidas (orden, idpresupuesto, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion, calculos) VALUES (" & CStr(i) & ", " & Me.lbid.Text & ", '" & textoSql(ref) & "', '" & textoSql(concepto) & "', '" & textoSql(detalle) & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(cuotaiva) & "', '" & formatoDecimalDb(ret) & "', '" & formatoDecimalDb(cuotaret) & "', '" & textoSql(calculos) & "')"
            execSql(ssql, bdEmpresaServer)
        Next i

        'actualiza la especificacion de presupuesto
        execSql("UPDATE empresas SET escificacionpresupuesto='" & textoSql(txtEspecificaciones.Text) & "' WHERE  id=" & IDEMPRESAACTIVA & "", bdComunServer)

    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        If chBloqueo.Checked = True Then
            gb1.Enabled = False
            gb2.Enabled = False
            gb3.Enabled = False
            gb4.Enabled = False
        Else
            gb1.Enabled = True
            gb2.Enabled = True
            gb3.Enabled = True
            gb4.Enabled = True
            chBloqueo.Visible = False
        End If
    End Sub

    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        If txtEspecificaciones.ReadOnly = True Then
            'cambia las caracteristicas del textbox
            With txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = SystemColors.Window
                .ReadOnly = False
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5
        Else
            'cambia las caracteristicas del txtextbox
            With txtEspecificaciones
                .Text = tbEmpresa.Rows(0)("escificacionpresupuesto").ToString()
                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .ReadOnly = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If
    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        'inicializa los plazos de pago
        pnPlazos.Visible = False

        Select Case txtFormaPago.Text
            Case "EFECTIVO"
                'inicializa los datos

                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""
            Case "DOMICILIACION"
                'inicializa los datos

                txtPlazos.Value = 0
                pnPlazos.Visible = True
            Case "TRANSFERENCIA"
                'inicializa los datos
                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""
            Case "PAGARE"
                'inicializa los datos

                txtPlazos.Value = 0
                pnPlazos.Visible = True
            Case "CHEQUE"
                'inicializa los datos
                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""
        End Select
    End Sub

    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        'inicializa los datos
        txtPlazo1.Visible = False
        txtPlazo2.Visible = False
        txtPlazo3.Visible = False
        txtPlazo4.Visible = False
        txtPlazo1.Text = ""
        txtPlazo2.Text = ""
        txtPlazo3.Text = ""
        txtPlazo4.Text = ""

        Select Case txtPlazos.Value
            Case 1
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
            Case 2
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
            Case 3
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
            Case 4
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
                txtPlazo4.Visible = True
                txtPlazo4.Text = "120"
        End Select
    End Sub

    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        If chBloqueo.Checked = False Then Call gravar()
        'imprime el presupuesto
        presupuestoExt(lbid.Text, 1)
    End Sub
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim destino As String
        Dim opcion As String = "Guardar"

        If chBloqueo.Checked = False Then Call gravar()

        If Not IsDBNull(RWCONTROL("opcionespdf")) Then opcion = RWCONTROL("opcionespdf")
        destino = ""

        If opcion = "Guardar" Then
            With sfdPdf
                .Filter = ""
                .Title = "Impresion de presupuesto en PDF"
                .FileName = "Presupuesto Num. " & txtNumero.Text & " de " & txtNombreCliente.Text & ".pdf"
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then destino = sfdPdf.FileName
            End With
        End If

        Call presupuestoExPdf(lbid.Text, destino, opcion)
    End Sub

    Private Sub btnEnviarEmail_Click(sender As Object, e As EventArgs) Handles btnEnviarEmail.Click
        Dim tbCliente As DataRow
        Dim ruta As String
        Dim expresionregular As String
        Dim nombrefichero As String
        Dim cuerpo As String

        If chBloqueo.Checked = False Then Call gravar()

        'comprueba que se ha generado el presupuesto
        If lbid.Text = "" Then Exit Sub
        'comprueba que exista la dirección de email informada en la empresa
Empresa:
        If tbEmpresa.Rows(0)("email") = "" Or tbEmpresa.Rows(0)("emailservidor") = "" Or tbEmpresa.Rows(0)("emailclave") = "" Then
            If MsgBox("La empresa " & tbEmpresa.Rows(0)("nombre") & " configurado correctamente email, ¿Desea configurarlo ahora?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                With frmEditarEmpresa
                    .cargarVias()
                    .cargarPaises()
                    .lbid.Text = tbEmpresa.Rows(0)("id")
                    .cargardatos()
                    .Text = "Modificar Empresa"
                    .ShowDialog()
                End With
                ' obtiene los datos actualizados de la empresa
                tbEmpresa = consultar("SELECT * FROM  empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer)
                GoTo Empresa
            Else
                Exit Sub
            End If
        End If
        'borra todos los documentos almacenados en la ruta temporal
        ruta = CarpetaDatos() & "\tmp"
        Try
            My.Computer.FileSystem.DeleteDirectory(ruta, FileIO.DeleteDirectoryOption.DeleteAllContents)
        Catch ex As Exception

        End Try
        If Not Directory.Exists(ruta) Then
            MkDir(ruta)
        End If
        nombrefichero = ""
        expresionregular = 0
        tbCliente = consultar("SELECT ing_clientes.* FROM ing_presupuestos JOIN ing_clientes_locales ON ing_presupuestos.idclientelocal=ing_clientes_locales.id JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_presupuestos.id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        'comprueba que exista la dirección de email informada en cliente
        Do While tbCliente("email") = ""
            If MsgBox("El cliente " & tbCliente("nombre") & " no tiene el email informado, ¿Desea informarlo ahora?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                With frmEditarCliente
                    .cargarVias()
                    .cargarPaises()
                    .lbid.Text = tbCliente("id")
                    .cargarcliente()
                    .ShowDialog()
                End With
                tbCliente =
                    consultar(
                        "SELECT ing_clientes.* FROM ing_presupuestos JOIN ing_clientes_locales ON ing_presupuestos.idclientelocal=ing_clientes_locales.id JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_presupuestos.id=" & lbid.Text & "",
                        bdEmpresaServer).Rows(0)
            Else
                Exit Do
            End If
        Loop
        'muestra el formulario de progreso
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 100
        'genera el documento
        If tbCliente("email") <> "" Then
            nombrefichero = "\Presup. " & txtNumero.Text & " " & txtNombreCliente.Text & ".pdf"
            frmProgreso.progreso(10)
            Threading.Thread.Sleep(100)
            presupuestoExPdf(lbid.Text, ruta & nombrefichero, "Guardar")
            frmProgreso.progreso(60)
            Threading.Thread.Sleep(100)
            cuerpo = "Adjunto se le remite el presupuesto numero " & txtNumero.Text & " de la empresa " & tbEmpresa.Rows(0)("nombre")
            frmProgreso.progreso(70)
            Threading.Thread.Sleep(100)

            'envia el documento adjunto
            Call enviar(tbEmpresa.Rows(0)("email"),
                        "Presupuesto numero " & txtNumero.Text & " de " & tbEmpresa.Rows(0)("nombre"),
                        tbCliente("email"), cuerpo,
                        ruta & nombrefichero, tbEmpresa.Rows(0)("emailservidor"),
                        tbEmpresa.Rows(0)("emailservidorImap"), tbEmpresa.Rows(0)("emailclave"),
                        tbEmpresa.Rows(0)("emailSsl"))
            frmProgreso.progreso(98)
            Threading.Thread.Sleep(100)
        End If

        frmProgreso.progreso(100)
        Threading.Thread.Sleep(100)
        frmProgreso.Close()
    End Sub
    Private Sub chPresupuestado_Click(sender As Object, e As EventArgs) Handles chAceptado.Click
        If lbid.Text = "" AndAlso chBloqueo.Checked = False Then Call gravar()
        If lbid.Text = "" Then Exit Sub
        execSql("UPDATE ing_presupuestos SET aceptado=" & chAceptado.Checked & " WHERE id=" & lbid.Text & "", bdEmpresaServer)
    End Sub

    Private Sub chPresupuestado_CheckedChanged(sender As Object, e As EventArgs) Handles chAceptado.CheckedChanged
        If chAceptado.Checked = True Then
            chAceptado.Text = "Aceptado"
            chAceptado.ForeColor = Color.Yellow
            btnEjecutarProyecto.Visible = True
        Else
            chAceptado.Text = "Pte de Aceptar"
            chAceptado.ForeColor = Color.White
            btnEjecutarProyecto.Visible = False
        End If
    End Sub

    Private Sub btnEjecutarProyecto_Click(sender As Object, e As EventArgs) Handles btnEjecutarProyecto.Click
        Dim tbCliente As DataRow

        Call gravar()
        With frmPresupuestoEjecucionProyecto
            .cargarActividades(txtActividad.SelectedValue)
            If lbIdClienteLocal.Text <> 0 Then
                tbCliente = consultar("SELECT ing_clientes.* FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" & Me.lbIdClienteLocal.Text & "", bdEmpresaServer).Rows(0)

                .lbIdPresupuesto.Text = lbid.Text
                .lbIdCliente.Text = tbCliente("id")
                .txtCifCliente.Text = tbCliente("cif")
                .txtNombreCliente.Text = tbCliente("nombrecomercial")
            End If
            .ShowDialog()
        End With
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
