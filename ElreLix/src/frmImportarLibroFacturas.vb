''' <summary>
''' Maps spreadsheet column letters to invoice-book fields, previews the values found in one chosen
''' row of an Excel worksheet, and stores that mapping per document type in the
''' cont_importar_facturas table. A cell address is always built by appending the row number to a
''' column letter, so column "D" with row 7 reads cell D7 of xlWorkSheet, which must be assigned
''' before any preview runs. cargarConfiguracion loads saved column letters, any change to txtFila
''' re-previews every mapped field through rellenarColumnas, and each column box's KeyUp re-reads
''' only its own cell. Accepting writes the mapping back and then passes the file path and document
''' type from frmImportarExcel on to frmEditarAsiento.
''' </summary>
Public Class frmImportarLibroFacturas
    ''' <summary>
    ''' Worksheet that every preview reads from; it is indexed with A1-style address strings such as
    ''' "C12" built from a column box and the row box.
    ''' </summary>
    Friend xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet

    ''' <summary>
    ''' Reads every mapped cell of the row in txtFila and fills the matching preview boxes, skipping
    ''' fields whose column box is empty and leaving their previous preview text in place.
    ''' </summary>
    Friend Sub rellenarColumnas()
        ' An empty path means no workbook is chosen, and the method then changes nothing at all.
        If frmImportarExcel.txtRuta.Text = "" Then
        Else

            If txtFila.Text = "" Then
                ' limpiar clears only the date preview, so the other preview boxes keep whatever
                ' they last showed.
                limpiar()

                Exit Sub
            End If

            ' The KeyPress filter on txtFila lets only digits through when typing, so "12" becomes
            ' 12 and addresses like "B12" are read.
            Dim XX As Integer = CInt(txtFila.Text)

            If txtColFecha.Text <> "" Then
                ' An empty cell's Value is Nothing, and calling ToString on it would throw, so the
                ' date is read only when the cell holds something.
                If Not IsNothing(xlWorkSheet(txtColFecha.Text & CStr(XX)).Value) Then
                    Dim fechaImportada As String = xlWorkSheet(txtColFecha.Text & CStr(XX)).Value.ToString
                    ' The exercise year from frmImportarExcel is passed along with the cell text,
                    ' and whatever formatoCortoFecha returns is shown unchanged.
                    txtFecha.Text = formatoCortoFecha(fechaImportada, frmImportarExcel.udEjercicio.Value)
                End If
            End If
            ' The invoice number is read whether or not a date column is set.
            If txtColNumFactura.Text <> "" Then
                ' The cell value is assigned as it comes, with no trimming or formatting, unlike
                ' the KeyUp handler for this column, which trims it.
                txtNumFactura.Text = xlWorkSheet(txtColNumFactura.Text & CStr(XX)).Value
            End If

            If txtColBase.Text <> "" Then
                ' Each amount is wrapped in its own Try. If FormatNumber fails on a cell, that box
                ' is cleared and the remaining fields are still read.
                Try
                    ' FormatNumber renders the value with the regional number format, so 1234.5
                    ' shows with grouping and two decimals; a text cell that is not numeric makes
                    ' it throw, which lands in the Catch.
                    txtBase.Text = FormatNumber(xlWorkSheet(txtColBase.Text & CStr(XX)).Value)
                Catch ex As Exception
                    txtBase.Text = ""
                End Try
            End If
            If txtColIva.Text <> "" Then
                Try
                    txtIva.Text = FormatNumber(xlWorkSheet(txtColIva.Text & CStr(XX)).Value)
                Catch ex As Exception
                    txtIva.Text = ""
                End Try
            End If
            If txtColCuotaIva.Text <> "" Then
                Try
                    txtCuotaIva.Text = FormatNumber(xlWorkSheet(txtColCuotaIva.Text & CStr(XX)).Value)
                Catch ex As Exception
                    txtCuotaIva.Text = ""
                End Try
            End If
            If txtColRe.Text <> "" Then
                Try
                    txtRe.Text = FormatNumber(xlWorkSheet(txtColRe.Text & CStr(XX)).Value)
                Catch ex As Exception
                    txtRe.Text = ""
                End Try
            End If
            If txtColCuotaRe.Text <> "" Then
                Try
                    txtCuotaRe.Text = FormatNumber(xlWorkSheet(txtColCuotaRe.Text & CStr(XX)).Value)
                Catch ex As Exception
                    txtCuotaRe.Text = ""
                End Try
            End If
            If txtColRet.Text <> "" Then
                Try
                    txtRet.Text = FormatNumber(xlWorkSheet(txtColRet.Text & CStr(XX)).Value)
                Catch ex As Exception
                    txtRet.Text = ""
                End Try
            End If
            If txtColCuotaRet.Text <> "" Then
                Try
                    txtCuotaRet.Text = FormatNumber(xlWorkSheet(txtColCuotaRet.Text & CStr(XX)).Value)
                Catch ex As Exception
                    txtCuotaRet.Text = ""
                End Try
            End If
            If txtColTotal.Text <> "" Then
                Try
                    txtTotal.Text = FormatNumber(xlWorkSheet(txtColTotal.Text & CStr(XX)).Value)
                Catch ex As Exception
                    txtTotal.Text = ""
                End Try
            End If

            ' The identity and address fields below are copied raw and are not wrapped in Try, so
            ' an exception on any of them leaves the method at that point with the later fields
            ' unread.
            If txtColCif.Text <> "" Then
                txtCif.Text = xlWorkSheet(txtColCif.Text & CStr(XX)).Value
            End If
            If txtColNombre.Text <> "" Then
                txtNombre.Text = xlWorkSheet(txtColNombre.Text & CStr(XX)).Value
            End If
            If txtColApellido1.Text <> "" Then
                txtApellido1.Text = xlWorkSheet(txtColApellido1.Text & CStr(XX)).Value
            End If
            If txtColApellido2.Text <> "" Then
                txtApellido2.Text = xlWorkSheet(txtColApellido2.Text & CStr(XX)).Value
            End If
            If txtColVia.Text <> "" Then
                txtVia.Text = xlWorkSheet(txtColVia.Text & CStr(XX)).Value
            End If
            If txtColDireccion.Text <> "" Then
                txtDireccion.Text = xlWorkSheet(txtColDireccion.Text & CStr(XX)).Value
            End If
            If txtColNumero.Text <> "" Then
                txtNumero.Text = xlWorkSheet(txtColNumero.Text & CStr(XX)).Value
            End If
            If txtColEscalera.Text <> "" Then
                txtEscalera.Text = xlWorkSheet(txtColEscalera.Text & CStr(XX)).Value
            End If
            If txtColPiso.Text <> "" Then
                txtPiso.Text = xlWorkSheet(txtColPiso.Text & CStr(XX)).Value
            End If
            If txtColPuerta.Text <> "" Then
                txtPuerta.Text = xlWorkSheet(txtColPuerta.Text & CStr(XX)).Value
            End If
            If txtColCodigoPostal.Text <> "" Then
                txtCodigoPostal.Text = xlWorkSheet(txtColCodigoPostal.Text & CStr(XX)).Value
            End If
            ' Province and country are filled only inside this block, so with no population column
            ' mapped they are not previewed by this method at all.
            If txtColPoblacion.Text <> "" Then
                ' A population found in the sheet means province and country are also taken from
                ' their own mapped columns.
                If xlWorkSheet(txtColPoblacion.Text & CStr(XX)).Value <> "" Then
                    txtPoblacion.Text = xlWorkSheet(txtColPoblacion.Text & CStr(XX)).Value
                    If txtColProvincia.Text <> "" Then
                        txtProvincia.Text = xlWorkSheet(txtColProvincia.Text & CStr(XX)).Value
                    End If
                    If txtColPais.Text <> "" Then
                        txtPais.Text = xlWorkSheet(txtColPais.Text & CStr(XX)).Value
                    End If
                Else
                    ' With no population in the cell, the town and province are looked up from the
                    ' postal code shown in txtCodigoPostal, which was filled a few steps above in
                    ' this same call; the postal-code step has to stay ahead of this block.
                    txtPoblacion.Text = Municipio(txtCodigoPostal.Text)
                    txtProvincia.Text = Provincia(txtCodigoPostal.Text)
                    ' The country is set to a fixed text whenever the location is derived from the
                    ' postal code instead of the sheet.
                    txtPais.Text = "ESPAÑA"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the saved column letters and start row for one document type into the column boxes;
    ''' when no row exists for that type, the boxes keep their current contents.
    ''' </summary>
    Friend Sub cargarConfiguracion(ByVal tipoDocumento As String)
        ' The document type is escaped by textoSql before going into the query, and only the first
        ' matching row is used.
        Dim dtConfig As DataTable = consultar("SELECT * FROM cont_importar_facturas WHERE tipodocumento='" & textoSql(tipoDocumento) & "'", bdEmpresaServer)
        If dtConfig.Rows.Count > 0 Then
            If Not IsDBNull(dtConfig.Rows(0).Item("fila")) Then
                ' Setting txtFila raises txtFila_TextChanged, which previews the row at once,
                ' before the column boxes below are loaded, so that first preview uses whatever
                ' column letters the boxes held at that moment.
                txtFila.Text = dtConfig.Rows(0).Item("fila")
            End If

            ' These columns are assigned without a DBNull check, so each is expected to hold text;
            ' guardarConfiguracion writes a quoted string into every one of them.
            txtColFecha.Text = dtConfig.Rows(0).Item("fecha")
            txtColNumFactura.Text = dtConfig.Rows(0).Item("numerofactura")
            txtColBase.Text = dtConfig.Rows(0).Item("base")
            txtColIva.Text = dtConfig.Rows(0).Item("iva")
            txtColCuotaIva.Text = dtConfig.Rows(0).Item("cuotaiva")
            txtColRe.Text = dtConfig.Rows(0).Item("recargo")
            txtColCuotaRe.Text = dtConfig.Rows(0).Item("cuotarecargo")
            txtColRet.Text = dtConfig.Rows(0).Item("retencion")
            txtColCuotaRet.Text = dtConfig.Rows(0).Item("cuotaretencion")
            txtColTotal.Text = dtConfig.Rows(0).Item("total")
            txtColNombre.Text = dtConfig.Rows(0).Item("nombre")
            txtColApellido1.Text = dtConfig.Rows(0).Item("apellido1")
            txtColApellido2.Text = dtConfig.Rows(0).Item("apellido2")
            txtColVia.Text = dtConfig.Rows(0).Item("via")
            txtColDireccion.Text = dtConfig.Rows(0).Item("direccion")
            txtColNumero.Text = dtConfig.Rows(0).Item("numero")
            txtColEscalera.Text = dtConfig.Rows(0).Item("escalera")
            txtColPiso.Text = dtConfig.Rows(0).Item("piso")
            txtColPuerta.Text = dtConfig.Rows(0).Item("puerta")
            txtColCodigoPostal.Text = dtConfig.Rows(0).Item("codigopostal")
            txtColPoblacion.Text = dtConfig.Rows(0).Item("poblacion")
            txtColProvincia.Text = dtConfig.Rows(0).Item("Provincia")
            txtColPais.Text = dtConfig.Rows(0).Item("Pais")
            txtColCif.Text = dtConfig.Rows(0).Item("cif")
        End If
    End Sub

    ''' <summary>
    ''' Doubles backslashes, then single quotes, so the value can sit inside a quoted SQL literal:
    ''' O'Hara\x becomes O''Hara\\x.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        Return Replace(Replace(valor, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Clears the date preview only, used when no row number is given.
    ''' </summary>
    Private Sub limpiar()
        txtFecha.Text = ""
    End Sub

    ''' <summary>
    ''' Keeps only digits and backspace: InStr returns 0 for any other key, and setting KeyChar to
    ''' Chr(0) swallows it, so "a" is dropped while "7" (position 8) and backspace (position 11)
    ''' pass.
    ''' </summary>
    Private Sub txtFila_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFila.KeyPress
        Select Case InStr(1, "0123456789" & Chr(8), e.KeyChar)
            Case 0
                e.KeyChar = Chr(0)
        End Select
    End Sub

    Private Sub txtColFecha_LostFocus(sender As Object, e As EventArgs) Handles txtColFecha.LostFocus

    End Sub

    ''' <summary>
    ''' The mapping is saved before the import starts, so it is stored even when iniciarImportacion
    ''' then stops for a missing path.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        guardarConfiguracion()
        iniciarImportacion()
    End Sub

    ''' <summary>
    ''' Checks that a file path was given, then hands the document type and path to frmEditarAsiento
    ''' and closes frmImportarExcel.
    ''' </summary>
    Private Sub iniciarImportacion()
        If frmImportarExcel.txtRuta.Text = "" Then
            MsgBox("Debe informar la ruta del archivo de excel", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ' Both values are copied from frmImportarExcel before it is disposed below, since its
        ' controls are no longer usable afterwards.
        frmEditarAsiento.txtTipoDocumento.Text = frmImportarExcel.txtTipoDocumento.Text

        frmEditarAsiento.rutaImportacion = frmImportarExcel.txtRuta.Text
        ' This form itself is not closed here; only frmImportarExcel is disposed.
        frmImportarExcel.Dispose()

    End Sub

    ''' <summary>
    ''' Saves the current column letters and start row for the document type chosen in
    ''' frmImportarExcel, updating its row when one exists and inserting a new one otherwise.
    ''' </summary>
    Private Sub guardarConfiguracion()
        ' Each of these locals is assigned only when its box has text, so an empty box leaves the
        ' variable at Nothing instead of an empty string.
        Dim fecha As String
        If txtColFecha.Text <> "" Then
            fecha = txtColFecha.Text
        End If

        Dim numfactura As String
        If txtColNumFactura.Text <> "" Then
            numfactura = txtColNumFactura.Text
        End If

        Dim base As String
        If txtColBase.Text <> "" Then
            base = txtColBase.Text
        End If

        Dim iva As String
        If txtColIva.Text <> "" Then
            iva = txtColIva.Text
        End If

        Dim cuotaIva As String
        If txtColCuotaIva.Text <> "" Then
            cuotaIva = txtColCuotaIva.Text
        End If

        Dim re As String
        If txtColRe.Text <> "" Then
            re = txtColRe.Text
        End If

        Dim cuotaRe As String
        If txtColCuotaRe.Text <> "" Then
            cuotaRe = txtColCuotaRe.Text
        End If

        Dim ret As String
        If txtColRet.Text <> "" Then
            ret = txtColRet.Text
        End If

        Dim cuotaRet As String
        If txtColCuotaRet.Text <> "" Then
            cuotaRet = txtColCuotaRet.Text
        End If

        Dim total As String
        If txtColTotal.Text <> "" Then
            total = txtColTotal.Text
        End If

        Dim nombre As String
        If txtColNombre.Text <> "" Then
            nombre = txtColNombre.Text
        End If

        Dim apellido1 As String
        If txtColApellido1.Text <> "" Then
            apellido1 = txtColApellido1.Text
        End If

        Dim apellido2 As String
        If txtColApellido2.Text <> "" Then
            apellido2 = txtColApellido2.Text
        End If

        Dim via As String
        If txtColVia.Text <> "" Then
            via = txtColVia.Text
        End If

        Dim direccion As String
        If txtColDireccion.Text <> "" Then
            direccion = txtColDireccion.Text
        End If

        Dim numero As String
        If txtColNumero.Text <> "" Then
            numero = txtColNumero.Text
        End If

        Dim escalera As String
        If txtColEscalera.Text <> "" Then
            escalera = txtColEscalera.Text
        End If

        Dim piso As String
        If txtColPiso.Text <> "" Then
            piso = txtColPiso.Text
        End If

        Dim puerta As String
        If txtColPuerta.Text <> "" Then
            puerta = txtColPuerta.Text
        End If

        Dim codigopostal As String
        If txtColCodigoPostal.Text <> "" Then
            codigopostal = txtColCodigoPostal.Text
        End If

        Dim poblacion As String
        If txtColPoblacion.Text <> "" Then
            poblacion = txtColPoblacion.Text
        End If

        Dim provinciaCol As String
        If txtColProvincia.Text <> "" Then
            provinciaCol = txtColProvincia.Text
        End If

        Dim pais As String
        If txtColPais.Text <> "" Then
            pais = txtColPais.Text
        End If

        Dim cif As String
        If txtColCif.Text <> "" Then
            cif = txtColCif.Text
        End If

        ' The lookup key is the same document-type text that cargarConfiguracion filters on, which
        ' keeps one saved mapping per type.
        Dim dtConfig As DataTable = consultar("SELECT * FROM cont_importar_facturas WHERE tipodocumento='" & textoSql(frmImportarExcel.txtTipoDocumento.Text) & "'", bdEmpresaServer)
        If dtConfig.Rows.Count > 0 Then
            ' The existing row is rewritten by its id with every column, telefono and telefono2
            ' are always written empty, and Exit Sub prevents the insert below from also running.
            execSql("UPDATE cont_importar_facturas SET tipodocumento='" & textoSql(frmImportarExcel.txtTipoDocumento.Text) & "', fila='" & textoSql(txtFila.Text) & "', fecha= '" & textoSql(fecha) & "',numerofactura='" & textoSql(numfactura) & "', nombre='" & textoSql(nombre) & "', apellido1='" & textoSql(apellido1) & "', apellido2='" & textoSql(apellido2) & "', via='" & textoSql(via) & "', direccion='" & textoSql(direccion) & "', numero= '" & textoSql(numero) & "', escalera='" & textoSql(escalera) & "', piso='" & textoSql(piso) & "', puerta='" & textoSql(puerta) & "', codigopostal='" & textoSql(codigopostal) & "', poblacion='" & textoSql(poblacion) & "', provincia='" & textoSql(provinciaCol) & "', pais='" & textoSql(pais) & "', cif= '" & textoSql(cif) & "', telefono='" & "', telefono2='" & "', base='" & textoSql(base) & "', iva='" & textoSql(iva) & "', cuotaiva='" & textoSql(cuotaIva) & "', recargo='" & textoSql(re) & "', cuotarecargo='" & textoSql(cuotaRe) & "', retencion='" & textoSql(ret) & "', cuotaretencion= '" & textoSql(cuotaRet) & "', total='" & textoSql(total) & "' WHERE id=" & dtConfig.Rows(0).Item("id") & "", bdEmpresaServer)
            Exit Sub
        End If
        ' The column list and the value list follow the same order, including numero before
        ' direccion, so any column added must be placed at the same position in both.
        execSql("INSERT INTO cont_importar_facturas (tipodocumento, fila, fecha, numerofactura, base, iva, cuotaiva, recargo, cuotarecargo, retencion, cuotaretencion, total, nombre, apellido1, apellido2, via, numero, direccion, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, cif) VALUES ('" & textoSql(frmImportarExcel.txtTipoDocumento.Text) & "', '" & textoSql(txtFila.Text) & "', '" & textoSql(fecha) & "', '" & textoSql(numfactura) & "',  '" & textoSql(base) & "', '" & textoSql(iva) & "', '" & textoSql(cuotaIva) & "', '" & textoSql(re) & "', '" & textoSql(cuotaRe) & "', '" & textoSql(ret) & "', '" & textoSql(cuotaRet) & "', '" & textoSql(total) & "', '" & textoSql(nombre) & "', '" & textoSql(apellido1) & "', '" & textoSql(apellido2) & "', '" & textoSql(via) & "', '" & textoSql(numero) & "', '" & textoSql(direccion) & "','" & textoSql(escalera) & "', '" & textoSql(piso) & "', '" & textoSql(puerta) & "', '" & textoSql(codigopostal) & "', '" & textoSql(poblacion) & "', '" & textoSql(provinciaCol) & "', '" & textoSql(pais) & "', '" & "', '" & "', '" & textoSql(cif) & "')", bdEmpresaServer)

    End Sub


    ''' <summary>
    ''' Any edit to the row number, including each typed digit, re-reads the whole row; clearing the
    ''' box clears only the date preview.
    ''' </summary>
    Private Sub txtFila_TextChanged(sender As Object, e As EventArgs) Handles txtFila.TextChanged
        If txtFila.Text <> "" Then
            rellenarColumnas()
        Else
            limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Re-reads just the date cell when a column letter, a path and a row are all present;
    ''' otherwise the date preview is cleared.
    ''' </summary>
    Private Sub txtColFecha_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColFecha.KeyUp
        If txtColFecha.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            If Not IsNothing(xlWorkSheet(txtColFecha.Text & txtFila.Text).Value) Then
                Dim fechaImportada As String = xlWorkSheet(txtColFecha.Text & txtFila.Text).Value.ToString
                txtFecha.Text = formatoCortoFecha(fechaImportada, frmImportarExcel.udEjercicio.Value)
                ' When formatoCortoFecha returns an empty string for the cell, the column letter
                ' itself is erased, so that column is not kept in the mapping that
                ' guardarConfiguracion saves.
                If txtFecha.Text = "" Then
                    txtColFecha.Text = ""
                End If
            End If
        Else
            txtFecha.Text = ""
        End If

    End Sub
    Private Sub txtColNumFactura_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColNumFactura.KeyUp
        If txtColNumFactura.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            ' Convert.ToString turns an empty cell's Nothing into an empty string, so Trim can be
            ' called without a null check.
            txtNumFactura.Text = Convert.ToString(xlWorkSheet(txtColNumFactura.Text & txtFila.Text).Value).Trim
        Else
            txtNumFactura.Text = ""
        End If
    End Sub


    Private Sub txtColBase_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColBase.KeyUp
        If txtColBase.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            ' The raw cell value is shown here without FormatNumber, so 1234.5 appears as typed,
            ' while rellenarColumnas shows the same cell formatted.
            txtBase.Text = xlWorkSheet(txtColBase.Text & txtFila.Text).Value
        Else
            txtBase.Text = ""
        End If
    End Sub

    Private Sub txtColIva_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColIva.KeyUp
        If txtColIva.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtIva.Text = xlWorkSheet(txtColIva.Text & txtFila.Text).Value
        Else
            txtIva.Text = ""
        End If
    End Sub


    Private Sub txtColCuotaIva_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColCuotaIva.KeyUp
        If txtColCuotaIva.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtCuotaIva.Text = xlWorkSheet(txtColCuotaIva.Text & txtFila.Text).Value
        Else
            txtCuotaIva.Text = ""
        End If
    End Sub

    Private Sub txtColRe_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColRe.KeyUp
        If txtColRe.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtRe.Text = xlWorkSheet(txtColRe.Text & txtFila.Text).Value
        Else
            txtRe.Text = ""
        End If
    End Sub

    Private Sub txtColCuotaRe_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColCuotaRe.KeyUp
        If txtColCuotaRe.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtCuotaRe.Text = xlWorkSheet(txtColCuotaRe.Text & txtFila.Text).Value
        Else
            txtCuotaRe.Text = ""
        End If
    End Sub


    Private Sub txtColRet_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColRet.KeyUp
        If txtColRet.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtRet.Text = xlWorkSheet(txtColRet.Text & txtFila.Text).Value
        Else
            txtRet.Text = ""
        End If
    End Sub

    Private Sub txtColCuotaRet_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColCuotaRet.KeyUp
        If txtColCuotaRet.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtCuotaRet.Text = xlWorkSheet(txtColCuotaRet.Text & txtFila.Text).Value
        Else
            txtCuotaRet.Text = ""
        End If
    End Sub

    Private Sub txtColTotal_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColTotal.KeyUp
        If txtColTotal.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtTotal.Text = xlWorkSheet(txtColTotal.Text & txtFila.Text).Value
        Else
            txtTotal.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Like the amount handlers above, the text handlers from here on copy the cell exactly as
    ''' read, one field per keystroke.
    ''' </summary>
    Private Sub txtColCif_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColCif.KeyUp
        If txtColCif.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtCif.Text = xlWorkSheet(txtColCif.Text & txtFila.Text).Value
        Else
            txtCif.Text = ""
        End If
    End Sub

    Private Sub txtColNombre_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColNombre.KeyUp
        If txtColNombre.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtNombre.Text = xlWorkSheet(txtColNombre.Text & txtFila.Text).Value
        Else
            txtNombre.Text = ""
        End If
    End Sub

    Private Sub txtColApellido1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColApellido1.KeyUp
        If txtColApellido1.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtApellido1.Text = xlWorkSheet(txtColApellido1.Text & txtFila.Text).Value
        Else
            txtApellido1.Text = ""
        End If
    End Sub


    Private Sub txtColApellido2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColApellido2.KeyUp
        If txtColApellido2.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtApellido2.Text = xlWorkSheet(txtColApellido2.Text & txtFila.Text).Value
        Else
            txtApellido2.Text = ""
        End If
    End Sub

    Private Sub txtColVia_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColVia.KeyUp
        If txtColVia.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtVia.Text = xlWorkSheet(txtColVia.Text & txtFila.Text).Value
        Else
            txtVia.Text = ""
        End If
    End Sub

    Private Sub txtColDireccion_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColDireccion.KeyUp
        If txtColDireccion.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtDireccion.Text = xlWorkSheet(txtColDireccion.Text & txtFila.Text).Value
        Else
            txtDireccion.Text = ""
        End If
    End Sub

    Private Sub txtColNumero_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColNumero.KeyUp
        If txtColNumero.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtNumero.Text = xlWorkSheet(txtColNumero.Text & txtFila.Text).Value
        Else
            txtNumero.Text = ""
        End If
    End Sub

    Private Sub txtColEscalera_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColEscalera.KeyUp
        If txtColEscalera.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtEscalera.Text = xlWorkSheet(txtColEscalera.Text & txtFila.Text).Value
        Else
            txtEscalera.Text = ""
        End If
    End Sub

    Private Sub txtColPiso_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColPiso.KeyUp
        If txtColPiso.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtPiso.Text = xlWorkSheet(txtColPiso.Text & txtFila.Text).Value
        Else
            txtPiso.Text = ""
        End If
    End Sub

    Private Sub txtColPuerta_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColPuerta.KeyUp
        If txtColPuerta.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtPuerta.Text = xlWorkSheet(txtColPuerta.Text & txtFila.Text).Value
        Else
            txtPuerta.Text = ""
        End If
    End Sub

    Private Sub txtColCodigoPostal_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColCodigoPostal.KeyUp
        If txtColCodigoPostal.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtCodigoPostal.Text = xlWorkSheet(txtColCodigoPostal.Text & txtFila.Text).Value
        Else
            txtCodigoPostal.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Unlike rellenarColumnas, this handler shows only the population cell, with no postal-code
    ''' fallback, and leaves province and country untouched.
    ''' </summary>
    Private Sub txtColPoblacion_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColPoblacion.KeyUp
        If txtColPoblacion.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtPoblacion.Text = xlWorkSheet(txtColPoblacion.Text & txtFila.Text).Value
        Else
            txtPoblacion.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The province preview is refreshed on its own here, whether or not a population column is
    ''' mapped.
    ''' </summary>
    Private Sub txtColProvincia_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColProvincia.KeyUp
        If txtColProvincia.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtProvincia.Text = xlWorkSheet(txtColProvincia.Text & txtFila.Text).Value
        Else
            txtProvincia.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The country is read from its mapped cell only, with none of the fixed text rellenarColumnas
    ''' uses when it derives the location from the postal code.
    ''' </summary>
    Private Sub txtColPais_KeyUp(sender As Object, e As KeyEventArgs) Handles txtColPais.KeyUp
        If txtColPais.Text <> "" And frmImportarExcel.txtRuta.Text <> "" And txtFila.Text <> "" Then
            txtPais.Text = xlWorkSheet(txtColPais.Text & txtFila.Text).Value
        Else
            txtPais.Text = ""
        End If
    End Sub

    Private Sub txtColFecha_TextChanged(sender As Object, e As EventArgs) Handles txtColFecha.TextChanged

    End Sub

    Private Sub txtColVia_TextChanged(sender As Object, e As EventArgs) Handles txtColVia.TextChanged

    End Sub

    Private Sub txtColNumFactura_TextChanged(sender As Object, e As EventArgs) Handles txtColNumFactura.TextChanged

    End Sub
End Class
