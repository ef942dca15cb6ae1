' Handles the vehicle list and the CIF lookup for the client editing form. cargarVehiculo either
' appends a row to lvVehiculos or rewrites an existing one, always in the same column order that
' the delete handler clears by index. buscarDato checks the CIF against ing_clientes on
' bdEmpresaServer and then fills the form from the datos table on bdComunServer. When datos has no
' row and TipoCif does not return "Persona fisica", it falls back to ConsultarEmpresaAsync.
' Pressing F4 in the postcode box opens frmCodigosPostales.
Imports ElreLix.modFunciones_comunes

Partial Public Class frmEditarCliente
    Inherits System.Windows.Forms.Form

#Region "Código generado por el Diseñador de Windows Forms "
#End Region

    ''' <summary>
    ''' Adds or updates one vehicle row: an empty filaRecibida means a new vehicle, and any other
    ''' value is taken as the index of the row to overwrite.
    ''' </summary>
    Friend Sub cargarVehiculo(ByVal filaRecibida As String, ByVal marca As String, ByVal modelo As String, ByVal matricula As String, ByVal bastidor As String, ByVal tipo As String, ByVal cilindrada As String, ByVal potencia As String, ByVal matriculacion As String, ByVal combustible As String, ByVal paisMatriculacion As String, ByVal color As String, ByVal kilometros As String, ByVal tipoMotor As String, ByVal fechaFabricacion As String, ByVal fechaCompra As String)
        Dim fila As Integer = 0

        ' New rows go at the end, so their index equals the current count; with 3 rows the new one
        ' gets index 3, and the 16 subitems are added in that order as columns 1 to 16.
        If filaRecibida = "" Then
            fila = lvVehiculos.Items.Count
            With lvVehiculos
                ' The item's own text (column 0) is 0 and is never touched by the update or delete
                ' code, so only columns 1 to 16 carry vehicle data.
                .Items.Add(0)
                .Items(fila).SubItems.Add(matricula)
                ' Column 2 joins brand and model for display, while columns 11 and 12 keep them
                ' separately so the row still holds each value on its own.
                .Items(fila).SubItems.Add(marca & " " & modelo)
                .Items(fila).SubItems.Add(color)
                .Items(fila).SubItems.Add(cilindrada)
                .Items(fila).SubItems.Add(potencia)
                .Items(fila).SubItems.Add(combustible)
                .Items(fila).SubItems.Add(bastidor)
                .Items(fila).SubItems.Add(tipo)
                .Items(fila).SubItems.Add(matriculacion)
                .Items(fila).SubItems.Add(paisMatriculacion)
                .Items(fila).SubItems.Add(marca)
                .Items(fila).SubItems.Add(modelo)
                .Items(fila).SubItems.Add(kilometros)
                .Items(fila).SubItems.Add(tipoMotor)
                .Items(fila).SubItems.Add(fechaFabricacion)
                .Items(fila).SubItems.Add(fechaCompra)
            End With
        Else
            '-------------- Si el vehículo ya existe lo modificamos
            fila = CInt(filaRecibida)
            ' filaRecibida must hold the numeric index of an existing row, otherwise CInt or the
            ' Items lookup throws. SubItems(0) is the item text, so indices 1 to 16 line up with
            ' the Add calls in the branch above.
            With lvVehiculos
                .Items(fila).SubItems(1).Text = matricula
                .Items(fila).SubItems(2).Text = marca & " " & modelo
                .Items(fila).SubItems(3).Text = color
                .Items(fila).SubItems(4).Text = cilindrada
                .Items(fila).SubItems(5).Text = potencia
                .Items(fila).SubItems(6).Text = combustible
                .Items(fila).SubItems(7).Text = bastidor
                .Items(fila).SubItems(8).Text = tipo
                .Items(fila).SubItems(9).Text = matriculacion
                .Items(fila).SubItems(10).Text = paisMatriculacion
                .Items(fila).SubItems(11).Text = marca
                .Items(fila).SubItems(12).Text = modelo
                .Items(fila).SubItems(13).Text = kilometros
                .Items(fila).SubItems(14).Text = tipoMotor
                .Items(fila).SubItems(15).Text = fechaFabricacion
                .Items(fila).SubItems(16).Text = fechaCompra
            End With
        End If
    End Sub


    Private Sub btnEliminarVehiculo_Click(sender As Object, e As System.EventArgs) Handles btnEliminarVehiculo.Click
        Dim fila As Integer

        ' With nothing selected there is no row to clear, and SelectedIndices(0) below would fail.
        If lvVehiculos.SelectedItems.Count = 0 Then Exit Sub

        If MsgBox("¿Seguro que desea eliminar el vehiculo seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.No Then
            Exit Sub
        Else
            ' Only the first selected row is cleared, even if several are selected.
            fila = lvVehiculos.SelectedIndices(0)

            ' The row is blanked rather than removed, so the indices of the other rows stay the
            ' same.
            With lvVehiculos
                .Items(fila).SubItems(1).Text = ""
                .Items(fila).SubItems(2).Text = ""
                .Items(fila).SubItems(3).Text = ""
                .Items(fila).SubItems(4).Text = ""
                .Items(fila).SubItems(5).Text = ""
                .Items(fila).SubItems(6).Text = ""
                .Items(fila).SubItems(7).Text = ""
                .Items(fila).SubItems(8).Text = ""
                .Items(fila).SubItems(9).Text = ""
                .Items(fila).SubItems(10).Text = ""
                .Items(fila).SubItems(11).Text = ""
                .Items(fila).SubItems(12).Text = ""
                .Items(fila).SubItems(13).Text = ""
                .Items(fila).SubItems(14).Text = ""
                .Items(fila).SubItems(15).Text = ""
                .Items(fila).SubItems(16).Text = ""
            End With
        End If
    End Sub


    Private Sub lvVehiculos_DoubleClick(sender As Object, e As System.EventArgs) Handles lvVehiculos.DoubleClick
        Call modificarVehiculo()
    End Sub


    Private Sub txtCp_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCp.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                ' lbDestino is set to "editarCliente" before the modal ShowDialog, so the value is
                ' already in place while frmCodigosPostales runs.
                With frmCodigosPostales
                    .lbDestino.Text = "editarCliente"
                    .ShowDialog()
                End With
        End Select
    End Sub


    Private Sub txtCif_TextChanged(sender As Object, e As System.EventArgs) Handles txtCif.TextChanged
        Exit Sub
    End Sub


    Private Async Sub buscarDato()
        '--------------------------------
        'Para buscar los datos de la empresa
        '--------------------------------
        If txtCif.Text = "" Then Exit Sub
        Dim result As DataTable
        Dim dr As DataRow

        ' Backslashes and single quotes in the CIF are doubled before the CIF is placed inside the
        ' quoted SQL literal.
        result = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer)

        ' The duplicate warning only applies while lbid is empty. If the user answers No, the CIF
        ' is cleared. If the user answers Yes, nothing else is loaded.
        If lbid.Text = "" AndAlso result.Rows.Count > 0 Then
            If MsgBox("Ya existe un cliente con este mismo CIF, ¿Desea continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CIF duplicado") = MsgBoxResult.No Then
                txtCif.Text = ""
                txtCif.Focus()
            End If
        Else
            result = consultar("SELECT * FROM datos WHERE cif='" & txtCif.Text.Replace("\", "\\").Replace("'", "''") & "'", bdComunServer)

            ' When datos has no row, a CIF that TipoCif reports as "Persona fisica" leaves the
            ' form as it is, and only other CIF types go on to the web lookup.
            If result.Rows.Count > 0 Then
                dr = result.Rows(0)

                Dim nombre = dr.Item("nombre").ToString.Trim
                ' Each pair of spaces in the name becomes one space, so the space split below
                ' yields fewer empty parts.
                nombre = nombre.Replace("  ", " ")

                Dim apellido1 = dr.Item("apellido1").ToString
                Dim apellido2 = dr.Item("apellido2").ToString

                ' A natural person stored with empty surnames has the surnames taken from the name
                ' field itself.
                If (TipoCif(txtCif.Text) = "Persona fisica") AndAlso apellido1 = "" AndAlso apellido2 = "" Then
                    Dim partes As String()

                    ' With a comma, "GARCIA LOPEZ, JUAN" gives nombre JUAN, apellido1 GARCIA and
                    ' apellido2 LOPEZ. Surname words after the second one are dropped.
                    If nombre.Contains(",") Then
                        partes = nombre.Split(","c)

                        If partes.Length > 1 Then nombre = partes(1).Trim
                        Dim apellidos = partes(0).Trim.Split(" "c)
                        If apellidos.Length > 0 Then apellido1 = apellidos(0)
                        If apellidos.Length > 1 Then apellido2 = apellidos(1)
                    Else
                        ' Without a comma, "JUAN GARCIA LOPEZ" gives nombre JUAN, apellido1 GARCIA
                        ' and apellido2 LOPEZ. Words after the third are dropped.
                        partes = nombre.Split(" "c)

                        If partes.Length > 0 Then nombre = partes(0)
                        If partes.Length > 1 Then apellido1 = partes(1)
                        If partes.Length > 2 Then apellido2 = partes(2)
                    End If
                End If

                '--------- Cargamos los datos ---------------
                txtNombre.Text = nombre
                txtApellido1.Text = apellido1
                txtApellido2.Text = apellido2

                txtVia.Text = dr.Item("via").ToString
                txtDireccion.Text = dr.Item("direccion").ToString
                txtNumero.Text = dr.Item("numero").ToString
                txtEsc.Text = dr.Item("escalera").ToString
                txtPiso.Text = dr.Item("piso").ToString
                txtPuerta.Text = dr.Item("puerta").ToString
                txtCp.Text = dr.Item("codigopostal").ToString
                ' Unlike the other fields, which receive "" when the column is DBNull, the
                ' municipality code keeps its previous text when the column is null.
                If Not IsDBNull(dr.Item("codigoMunicipio")) Then txtCodMunicipio.Text = dr.Item("codigoMunicipio").ToString
                txtMunicipio.Text = dr.Item("poblacion").ToString
                txtProvincia.Text = dr.Item("provincia").ToString
                txtPais.Text = dr.Item("pais").ToString

                ' The CIF box is overwritten with the stored value, so it then shows the value
                ' exactly as held in datos.
                txtCif.Text = dr.Item("cif").ToString
                txtTelefono.Text = dr.Item("telefono").ToString
                txtTelefono2.Text = dr.Item("telefono2").ToString
                txtFax.Text = dr.Item("fax").ToString
                txtEmail.Text = dr.Item("email").ToString
            ElseIf TipoCif(txtCif.Text) = "Persona fisica" Then
            Else
                '-------------- Si no va a la web a ver si tiene la empresa

                Try
                    ' The Finally block restores the cursor whether the awaited call succeeds or
                    ' throws. The Await lets the form keep processing messages while the request
                    ' runs.
                    Cursor = Cursors.WaitCursor

                    Dim met1 As Task(Of EmpresaApiResponse) = ConsultarEmpresaAsync(txtCif.Text.Trim())

                    Dim datos As EmpresaApiResponse

                    datos = Await met1

                    ' A Nothing response leaves every field unchanged. Otherwise, null properties
                    ' become "" so each box is overwritten.
                    If Not datos Is Nothing Then
                        txtNombre.Text = If(datos.nombre, "")
                        txtVia.Text = If(datos.via, "")
                        txtDireccion.Text = If(datos.direccion, "")
                        txtNumero.Text = If(datos.numero, "")
                        txtEsc.Text = If(datos.escalera, "")
                        txtPiso.Text = If(datos.piso, "")
                        txtPuerta.Text = If(datos.puerta, "")
                        txtCp.Text = If(datos.codigoPostal, "")
                        txtMunicipio.Text = If(datos.municipio, "")
                        txtProvincia.Text = If(datos.provincia, "")
                        ' The country is fixed to ESPAÑA, and the second phone, fax and email are
                        ' cleared, because the response does not fill them.
                        txtPais.Text = "ESPAÑA"
                        txtTelefono.Text = If(datos.telefono, "")
                        txtTelefono2.Text = ""
                        txtFax.Text = ""
                        txtEmail.Text = ""
                    End If
                Catch ex As Exception
                Finally
                    Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

End Class
