' Loads one spreadsheet row into the tax-entry form. If the next one or two rows carry the same
' invoice number and tax ID, it loads them too, so one entry holds up to three tax lines. The
' xlWorkSheet sheet, the rwImportacion column map and the filaImportacion row cursor are shared
' state. The cursor must point at the row to read before the call, and the method moves it past
' every row it merges. For each row it finds or creates the counterparty and its subaccount, fills
' and calculates the lines, and checks for a duplicate document. It then either re-enters itself
' for the next row when the user declines a duplicate, or starts the bwImportacion background
' worker.
Imports Newtonsoft.Json.Linq
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Interactions

Partial Public Class frmAsientoImpuestos
    Inherits Form


    ''' <summary>
    ''' Each cell address is the column letter stored in rwImportacion for a field plus the row
    ''' number, so a column "C" and row 12 give "C12". For optional fields, an empty column letter
    ''' means the field is unmapped and the cell is never read.
    ''' </summary>
    Private Sub importarFilaExcel()

        Dim cuentaBase As Cuenta
        Dim operacion As String
        Dim dtSujeto As DataTable
        With xlWorkSheet
            ' A blank date cell marks the end of the data. The configuration button is hidden and
            ' the method returns before the worker is started, so the import stops at this row.
            If IsNothing(.Range(rwImportacion.Item("fecha") & filaImportacion).Value) Then
                btnConfigurarImportacion.Visible = False
                Exit Sub
            End If
            ' Sets the range of the progress bar shown on pnImportacion while the worker started
            ' at the end of this method runs.
            pbTiempoImportacion.Maximum = tiempoEsperaImportacion
            Dim cif As String = ""
            ' If the cif mapping can't be read, cif stays empty instead of the row being aborted.
            ' The line after the Try also turns an empty cell (Nothing) into "".
            Try
                cif = .Range(rwImportacion.Item("cif") & filaImportacion).Value
            Catch ex As Exception

            End Try
            If IsNothing(cif) Then cif = ""

            ' The document type picked in frmEditarAsiento sets three things: which third-party
            ' table is searched by tax ID, the base account (400 for received invoices, 430 for
            ' issued ones) and the operation label written into every tax line.
            Select Case frmEditarAsiento.txtTipoDocumento.Text
                Case "Fact. Recibida"
                    ' Apostrophes in the tax ID are doubled so the value stays a single SQL string
                    ' literal. The issued-invoice query below does the same.
                    dtSujeto = consultar("SELECT cont_subcuentas.* FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE origen='proveedor' And gast_proveedores.cif = '" & cif.Replace("'", "''") & "'", bdEmpresaServer)
                    cuentaBase = CuentaContable(formatoCuentaContable("400"))
                    operacion = "Interiores I.V.A. deducible"
                Case "Fact. Expedida"
                    dtSujeto = consultar("SELECT cont_subcuentas.* FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id WHERE origen='cliente' And ing_clientes.cif = '" & cif.Replace("'", "''") & "'", bdEmpresaServer)
                    cuentaBase = CuentaContable(formatoCuentaContable("430"))
                    operacion = "Interiores Sujetas a I.V.A."

            End Select

            Dim recargar As Boolean = False
            ' A row with a tax ID gets a subaccount of its own. A row without one is posted to the
            ' base account itself in the Else branch.
            If cif <> "" Then
                If Not IsNothing(dtSujeto) Then
                    If dtSujeto.Rows.Count > 0 Then
                        ' Only the first matching subaccount is used. The contrapartida is copied
                        ' only when it is not null; otherwise txtSubcuentaContrapartida1 keeps
                        ' whatever text it already had.
                        txtSubcuenta.Text = (dtSujeto.Rows(0).Item("subcuenta"))
                        If Not IsDBNull(dtSujeto.Rows(0).Item("contrapartida")) Then
                            txtSubcuentaContrapartida1.Text = (dtSujeto.Rows(0).Item("contrapartida"))
                        End If
                    Else
                        ' An unknown subject gets the next free subaccount under the base account:
                        ' MAX+1 over all subaccounts starting with that code. If the highest is
                        ' 4000007, the new one is 4000008. With no match, MAX is NULL, and the
                        ' fallback builds the first subaccount from the base code plus ".1"
                        ' through formatoCuentaContable.
                        Dim dr As DataRow = consultar("SELECT (MAX(subcuenta)+1) nuevaCuenta FROM cont_subcuentas WHERE subcuenta LIKE '" & cuentaBase.bdo & "%'", bdEmpresaServer).Rows(0)
                        If Not IsDBNull(dr.Item("nuevaCuenta")) Then
                            txtSubcuenta.Text = dr.Item("nuevaCuenta")
                        Else
                            txtSubcuenta.Text = formatoCuentaContable(cuentaBase.bdo & ".1")
                        End If
                    End If


                End If
                ' The subject record is saved only when both the name cell and the tax ID cell
                ' hold non-empty text. Otherwise the subaccount set above is used and lbIdSujeto
                ' keeps its previous value.
                If Not IsNothing(.Range(rwImportacion.Item("nombre") & filaImportacion).Value) AndAlso (.Range(rwImportacion.Item("nombre") & filaImportacion).Value.ToString <> "" And .Range(rwImportacion.Item("cif") & filaImportacion).Value.ToString <> "") Then
                    Dim concepto As String = .Range(rwImportacion.Item("nombre") & filaImportacion).Value.ToString
                    ' The concept is the name followed by each mapped, non-empty surname, joined
                    ' with spaces. For example, "Ana", "Ruiz" and an empty second surname give
                    ' "Ana Ruiz".
                    If rwImportacion.Item("apellido1") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("apellido1") & filaImportacion).Value) Then
                            concepto &= " " & .Range(rwImportacion.Item("apellido1") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("apellido2") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("apellido2") & filaImportacion).Value) Then
                            concepto &= " " & .Range(rwImportacion.Item("apellido2") & filaImportacion).Value.ToString
                        End If
                    End If
                    ' Any recargo value other than zero turns the equivalence surcharge on: "0"
                    ' leaves it off, "1" turns it on.
                    If rwImportacion.Item("recargo") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("recargo") & filaImportacion).Value) Then
                            If .Range(rwImportacion.Item("recargo") & filaImportacion).Value.ToString <> 0 Then
                                recargar = True
                            End If
                        End If
                    End If

                    ' Each address field stays Nothing when its column is unmapped or its cell is
                    ' empty, and is passed to guardarSujeto that way.
                    Dim nombre As String
                    Dim apellido1 As String
                    Dim apellido2 As String
                    Dim via As String
                    Dim direccion As String
                    Dim numero As String
                    Dim escalera As String
                    Dim piso As String
                    Dim puerta As String
                    Dim codigopostal As String
                    Dim poblacion As String
                    Dim provincia As String
                    Dim pais As String
                    Dim telefono As String
                    If rwImportacion.Item("nombre") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("nombre") & filaImportacion).Value) Then
                            nombre = .Range(rwImportacion.Item("nombre") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("apellido1") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("apellido1") & filaImportacion).Value) Then
                            apellido1 = .Range(rwImportacion.Item("apellido1") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("apellido2") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("apellido2") & filaImportacion).Value) Then
                            apellido2 = .Range(rwImportacion.Item("apellido2") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("via") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("via") & filaImportacion).Value) Then
                            via = .Range(rwImportacion.Item("via") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("direccion") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("direccion") & filaImportacion).Value) Then
                            direccion = .Range(rwImportacion.Item("direccion") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("numero") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("numero") & filaImportacion).Value) Then
                            numero = .Range(rwImportacion.Item("numero") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("escalera") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("escalera") & filaImportacion).Value) Then
                            escalera = .Range(rwImportacion.Item("escalera") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("piso") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("piso") & filaImportacion).Value) Then
                            piso = .Range(rwImportacion.Item("piso") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("puerta") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("puerta") & filaImportacion).Value) Then
                            puerta = .Range(rwImportacion.Item("puerta") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("codigopostal") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("codigopostal") & filaImportacion).Value) Then
                            codigopostal = .Range(rwImportacion.Item("codigopostal") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("poblacion") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("poblacion") & filaImportacion).Value) Then
                            poblacion = .Range(rwImportacion.Item("poblacion") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("Provincia") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("Provincia") & filaImportacion).Value) Then
                            provincia = .Range(rwImportacion.Item("Provincia") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("Pais") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("Pais") & filaImportacion).Value) Then
                            pais = .Range(rwImportacion.Item("Pais") & filaImportacion).Value.ToString
                        End If
                    End If
                    If rwImportacion.Item("telefono") <> "" Then
                        If Not IsNothing(.Range(rwImportacion.Item("telefono") & filaImportacion).Value) Then
                            telefono = .Range(rwImportacion.Item("telefono") & filaImportacion).Value.ToString
                        End If
                    End If

                    ' The id returned by guardarSujeto is kept in lbIdSujeto. The
                    ' duplicate-document query at the end of the method filters on it.
                    lbIdSujeto.Text = guardarSujeto(frmEditarAsiento.txtTipoDocumento.Text, concepto, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, cif, telefono, "", "", "", recargar, "", 0, "", "", "", "", "", False)
                    txtConceptoSubcuenta.Text = concepto

                End If

            Else
                ' With no tax ID, the formatted base account is loaded through cargarSubcuenta, so
                ' the entry posts to the generic account.
                txtSubcuenta.Text = formatoCuentaContable(cuentaBase.bdo)
                If txtSubcuenta.Text <> "" Then
                    cargarSubcuenta()
                End If
            End If

            ' The invoice number is trimmed, so it compares equal to the trimmed numbers read from
            ' the following rows.
            Dim documento As String = ""
            If rwImportacion.Item("numerofactura") <> "" Then
                If Not IsNothing(.Range(rwImportacion.Item("numerofactura") & filaImportacion).Value) Then
                    documento = .Range(rwImportacion.Item("numerofactura") & filaImportacion).Value.ToString.Trim
                End If
            End If
            ' The date is read using the exercise year with its slashes removed, then shown as day
            ' and month only. Later lines append lbejercicio.Text to txtFecha.Text to rebuild a
            ' full date for CDate.
            Dim fecha As Date = formatoCortoFecha(.Range(rwImportacion.Item("fecha") & filaImportacion).Value.ToString, lbejercicio.Text.Replace("/", ""))
            txtFecha.Text = Format(fecha, "dd/MM")
            txtNumero.Text = documento
            txtTipoOperacion1.Text = operacion
            ' The IVA rate below is replaced only when its cell has a value; otherwise txtTipoIva1
            ' keeps its previous text.
            txtBase1.Text = FormatNumber(.Range(rwImportacion.Item("base") & filaImportacion).Value.ToString)
            If Not IsNothing(.Range(rwImportacion.Item("iva") & filaImportacion).Value) Then
                txtTipoIva1.Text = FormatNumber(.Range(rwImportacion.Item("iva") & filaImportacion).Value.ToString)
            End If
            ' The surcharge rate is looked up from the IVA rate just set and the entry date in
            ' database format. Without a surcharge the field is cleared, so a value left from the
            ' previous row does not carry over.
            If recargar Then
                txtTipoRe1.Text = recargoValor(txtTipoIva1.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), "0")
            Else
                txtTipoRe1.Text = ""
            End If

            calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
            ' A following row with the same invoice number and the same tax ID is treated as a
            ' second rate of the same invoice. A row with the same number but a different tax ID
            ' starts a new entry.
            If rwImportacion.Item("numerofactura") <> "" AndAlso Not IsNothing(.Range(rwImportacion.Item("numerofactura") & filaImportacion + 1).Value) Then
                Dim cif2 As String = ""
                Try
                    If Not IsNothing(.Range(rwImportacion.Item("cif") & filaImportacion + 1).Value) Then
                        cif2 = .Range(rwImportacion.Item("cif") & filaImportacion + 1).Value.ToString
                    End If
                Catch ex As Exception
                End Try
                If documento = .Range(rwImportacion.Item("numerofactura") & filaImportacion + 1).Value.ToString.Trim And cif = cif2 Then
                    ' The cursor is advanced before the cells are read, so the base and IVA below
                    ' come from the merged row, and that row is not imported again as its own
                    ' entry.
                    filaImportacion += 1
                    ' The contrapartida for extra lines comes from cargarContrapartida, using the
                    ' subaccount and the activity, not from the subject's stored contrapartida.
                    txtSubcuentaContrapartida2.Text = cargarContrapartida(txtSubcuenta.Text, frmEditarAsiento.rwActividad)
                    txtTipoOperacion2.Text = operacion
                    If Not IsNothing(.Range(rwImportacion.Item("base") & filaImportacion).Value) Then
                        txtBase2.Text = FormatNumber(.Range(rwImportacion.Item("base") & filaImportacion).Value.ToString)
                    End If
                    If Not IsNothing(.Range(rwImportacion.Item("iva") & filaImportacion).Value) Then
                        txtTipoIva2.Text = FormatNumber(.Range(rwImportacion.Item("iva") & filaImportacion).Value.ToString)
                    End If
                    If recargar Then
                        txtTipoRe2.Text = recargoValor(txtTipoIva2.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), "0")
                    Else
                        txtTipoRe2.Text = ""
                    End If

                    calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)

                End If
            End If
            ' The same test is repeated against the row after the one just merged, so at most
            ' three rows go into one entry. A fourth row with the same number becomes an entry of
            ' its own.
            If rwImportacion.Item("numerofactura") <> "" AndAlso Not IsNothing(.Range(rwImportacion.Item("numerofactura") & filaImportacion + 1).Value) Then
                Dim cif3 As String = ""
                Try
                    If Not IsNothing(.Range(rwImportacion.Item("cif") & filaImportacion + 1).Value) Then
                        cif3 = .Range(rwImportacion.Item("cif") & filaImportacion + 1).Value.ToString
                    End If
                Catch ex As Exception
                End Try
                If documento = .Range(rwImportacion.Item("numerofactura") & filaImportacion + 1).Value.ToString.Trim And cif = cif3 Then
                    filaImportacion += 1
                    txtSubcuentaContrapartida3.Text = cargarContrapartida(txtSubcuenta.Text, frmEditarAsiento.rwActividad)
                    txtTipoOperacion3.Text = operacion
                    If Not IsNothing(.Range(rwImportacion.Item("base") & filaImportacion).Value) Then
                        txtBase3.Text = FormatNumber(.Range(rwImportacion.Item("base") & filaImportacion).Value.ToString)
                    End If
                    If Not IsNothing(.Range(rwImportacion.Item("iva") & filaImportacion).Value) Then
                        txtTipoIva3.Text = FormatNumber(.Range(rwImportacion.Item("iva") & filaImportacion).Value.ToString)
                    End If
                    If recargar Then
                        txtTipoRe3.Text = recargoValor(txtTipoIva3.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)), "0")
                    Else
                        txtTipoRe3.Text = ""
                    End If

                    calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)

                End If
            End If
            ' Runs only after all lines are filled, so it sees every merged rate.
            asignarModelos()

            ' The duplicate check runs only for a new entry (no lbidAsiento) that has a document
            ' number. It matches origin, subject and document across the previous and current
            ' calendar years of the entry date: an entry dated in 2024 is checked from 2023-01-01
            ' to 2024-12-31.
            If lbidAsiento.Text = "" AndAlso txtNumero.Text <> "" Then
                Dim y1 As Integer = CDate(txtFecha.Text & lbejercicio.Text).Year - 1
                Dim y2 As Integer = CDate(txtFecha.Text & lbejercicio.Text).Year
                Dim dtTodos As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen='" & frmEditarAsiento.txtTipoDocumento.Text & "' and idsujeto=" & lbIdSujeto.Text & " and documento='" & txtNumero.Text.Replace("'", "''") & "' And fecha BETWEEN '" & y1 & "-01-01' AND '" & y2 & "-12-31'", bdEmpresaServer)
                If dtTodos.Rows.Count > 0 Then
                    ' Only the date of the first matching entry is shown, even when several match.
                    Dim res As Integer = MsgBox("Ya existe un movimiento el " & dtTodos.Rows(0).Item("fecha") & " con el numero " & txtNumero.Text & " ¿Desea gravarlo igualmente?", vbInformation + vbYesNo, "Aviso")
                    ' Declining clears the form and subject fields, skips the row and recurses for
                    ' the next one. Exit Sub stops this call from also starting the worker. Each
                    ' declined duplicate in a row adds one more nested call.
                    If res = vbNo Then
                        limpiar()
                        lbIdSubcuenta.Text = ""
                        lbIdSujeto.Text = ""
                        txtSubcuenta.Text = ""
                        txtConceptoSubcuenta.Text = ""
                        txtFecha.Text = ""
                        filaImportacion += 1
                        importarFilaExcel()
                        Exit Sub
                    End If
                End If
            End If

        End With
        ' When the row is accepted, the wait panel is shown and the accept button is hidden while
        ' bwImportacion runs. RunWorkerAsync throws if the worker is still busy from an earlier
        ' run.
        pnImportacion.Visible = True
        btnAceptar.Visible = False
        bwImportacion.RunWorkerAsync()
    End Sub




End Class
