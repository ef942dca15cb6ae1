' Exports the invoice book shown in PnLibro to a spreadsheet and submits it to the AEAT SII. Both
' actions choose their path by the Name of PnLibro.Controls.Item(0), which must be
' frmLibroFacturasEmitidas or frmLibroFacturasRecibidas. The export copies every ListView row of
' that listing into a typed DataTable named "registros" by fixed sub-item positions. It then hands
' the table, the date range, the activity text and the listing's totals to a modLibros routine
' while frmProgreso shows progress. The SII path asks for confirmation, stores the year and
' period, and runs bwSii: DoWork picks the XML file and submission module, ProgressChanged feeds
' frmProgreso, and RunWorkerCompleted reloads the book, closes frmProgreso and reports the
' outcome.
Imports System.ComponentModel

Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Name of formulario is read; the typed listing is taken again from
    ''' PnLibro.Controls.Item(0), so the caller must pass that same control. A name matching neither
    ''' case falls to Case Else, which does nothing and never shows frmProgreso.
    ''' </summary>
    Private Sub exportarExcelGestorSol(formulario As Control)
        Select Case formulario.Name.ToString
            Case "frmLibroFacturasEmitidas"
                ' The Name has just matched, and this typed reference is what gives access to
                ' lvListado, the date boxes and the total boxes used below.
                Dim control As frmLibroFacturasEmitidas = PnLibro.Controls.Item(0)
                frmProgreso.Show()
                ' The loop below reports progreso(i), which only reaches Count - 1, and
                ' frmProgreso is handed to the export routine afterwards, so the doubled maximum
                ' leaves room beyond the loop. With 10 rows the maximum is 22 and the loop reports
                ' 0 to 9.
                frmProgreso.pbProceso.Maximum = (control.lvListado.Items.Count + 1) * 2

                ' Column names and order form the layout handed to
                ' ExportarFacturasEmitidasExcelGestorsol. Amounts are Decimal, idcliente is Int32
                ' and the rest are strings.
                Dim tabla As New DataTable("registros")
                Dim numero As New DataColumn("numero")
                numero.DataType = Type.GetType("System.String")
                tabla.Columns.Add(numero)

                Dim fecha As New DataColumn("fecha")
                fecha.DataType = Type.GetType("System.String")
                tabla.Columns.Add(fecha)

                Dim cliente As New DataColumn("cliente")
                cliente.DataType = Type.GetType("System.String")
                tabla.Columns.Add(cliente)

                Dim cif As New DataColumn("cif")
                cif.DataType = Type.GetType("System.String")
                tabla.Columns.Add(cif)

                ' Unlike the received-invoice case, these amount columns have no DefaultValue, so
                ' the loop writes an explicit 0 whenever a cell is empty.
                Dim base As New DataColumn("base")
                base.DataType = Type.GetType("System.Decimal")
                tabla.Columns.Add(base)

                Dim tipoiva As New DataColumn("tipoiva")
                tipoiva.DataType = Type.GetType("System.Decimal")
                tabla.Columns.Add(tipoiva)

                Dim cuotaiva As New DataColumn("cuotaiva")
                cuotaiva.DataType = Type.GetType("System.Decimal")
                tabla.Columns.Add(cuotaiva)

                Dim tipore As New DataColumn("tipore")
                tipore.DataType = Type.GetType("System.Decimal")
                tabla.Columns.Add(tipore)

                Dim cuotare As New DataColumn("cuotare")
                cuotare.DataType = Type.GetType("System.Decimal")
                tabla.Columns.Add(cuotare)

                Dim tiporet As New DataColumn("tiporet")
                tiporet.DataType = Type.GetType("System.Decimal")
                tabla.Columns.Add(tiporet)

                Dim coutaret As New DataColumn("coutaret")
                coutaret.DataType = Type.GetType("System.Decimal")
                tabla.Columns.Add(coutaret)

                Dim total As New DataColumn("total")
                total.DataType = Type.GetType("System.Decimal")
                tabla.Columns.Add(total)

                Dim tipo As New DataColumn("tipo")
                tipo.DataType = Type.GetType("System.String")
                tabla.Columns.Add(tipo)

                Dim cp As New DataColumn("cp")
                cp.DataType = Type.GetType("System.String")
                tabla.Columns.Add(cp)

                Dim domicilio As New DataColumn("domicilio")
                domicilio.DataType = Type.GetType("System.String")
                tabla.Columns.Add(domicilio)

                Dim poblacion As New DataColumn("poblacion")
                poblacion.DataType = Type.GetType("System.String")
                tabla.Columns.Add(poblacion)

                Dim provincia As New DataColumn("provincia")
                provincia.DataType = Type.GetType("System.String")
                tabla.Columns.Add(provincia)

                Dim telefono As New DataColumn("telefono")
                telefono.DataType = Type.GetType("System.String")
                tabla.Columns.Add(telefono)

                Dim idcliente As New DataColumn("idcliente")
                ' The text from sub-item 25 is converted when it is assigned, so every row must
                ' carry a whole number there. An empty or non-numeric cell makes the assignment
                ' throw.
                idcliente.DataType = Type.GetType("System.Int32")
                tabla.Columns.Add(idcliente)

                Dim sucentaCliente As New DataColumn("sucentaCliente")
                sucentaCliente.DataType = Type.GetType("System.String")
                tabla.Columns.Add(sucentaCliente)

                Dim filaS As DataRow

                filaS = tabla.NewRow()

                With control.lvListado

                    ' Sub-item positions are fixed, and the listing must keep this column order: 1
                    ' is the date, 2 the number and 5 to 12 the amounts. 14 is the CIF, 15 the
                    ' customer, 18 to 23 the type and address fields, 25 the id and 26 the
                    ' sub-account. Positions 0, 3, 4, 13, 16, 17 and 24 are not copied.
                    For i = 0 To (.Items.Count - 1)
                        ' NewRow only builds a row with the table's schema; it becomes part of the
                        ' table at Rows.Add further down.
                        filaS = tabla.NewRow()
                        ' numero
                        filaS.Item("numero") = .Items(i).SubItems(2).Text

                        ' fecha
                        filaS.Item("fecha") = .Items(i).SubItems(1).Text

                        ' cliente
                        filaS.Item("cliente") = .Items(i).SubItems(15).Text

                        ' cif
                        filaS.Item("cif") = .Items(i).SubItems(14).Text

                        ' base
                        If .Items(i).SubItems(5).Text <> "" Then
                            ' Assigning text to a Decimal column makes the DataRow convert it.
                            ' Text that cannot be converted throws, which ends the export before
                            ' frmProgreso.Close is reached.
                            filaS.Item("base") = .Items(i).SubItems(5).Text
                        Else
                            ' An empty cell becomes 0, so every amount column always holds a
                            ' number.
                            filaS.Item("base") = 0
                        End If

                        ' tipo iva
                        If .Items(i).SubItems(6).Text <> "" Then
                            filaS.Item("tipoiva") = .Items(i).SubItems(6).Text
                        Else
                            filaS.Item("tipoiva") = 0
                        End If

                        ' cuota iva
                        If .Items(i).SubItems(7).Text <> "" Then
                            filaS.Item("cuotaiva") = .Items(i).SubItems(7).Text
                        Else
                            filaS.Item("cuotaiva") = 0
                        End If

                        ' tipo re
                        If .Items(i).SubItems(8).Text <> "" Then
                            filaS.Item("tipore") = .Items(i).SubItems(8).Text
                        Else
                            filaS.Item("tipore") = 0
                        End If

                        ' cuota re
                        If .Items(i).SubItems(9).Text <> "" Then
                            filaS.Item("cuotare") = .Items(i).SubItems(9).Text
                        Else
                            filaS.Item("cuotare") = 0
                        End If

                        ' tipo ret
                        If .Items(i).SubItems(10).Text <> "" Then
                            filaS.Item("tiporet") = .Items(i).SubItems(10).Text
                        Else
                            filaS.Item("tiporet") = 0
                        End If

                        ' cuota ret
                        If .Items(i).SubItems(11).Text <> "" Then
                            filaS.Item("coutaret") = .Items(i).SubItems(11).Text
                        Else
                            filaS.Item("coutaret") = 0
                        End If

                        ' total
                        If .Items(i).SubItems(12).Text <> "" Then
                            filaS.Item("total") = .Items(i).SubItems(12).Text
                        Else
                            filaS.Item("total") = 0
                        End If

                        ' tipo
                        filaS.Item("tipo") = .Items(i).SubItems(18).Text

                        ' cp
                        filaS.Item("cp") = .Items(i).SubItems(19).Text

                        ' domicilio
                        filaS.Item("domicilio") = .Items(i).SubItems(20).Text

                        ' poblacion
                        filaS.Item("poblacion") = .Items(i).SubItems(21).Text

                        ' provincia
                        filaS.Item("provincia") = .Items(i).SubItems(22).Text

                        ' telefono
                        filaS.Item("telefono") = .Items(i).SubItems(23).Text

                        ' idcliente
                        filaS.Item("idcliente") = .Items(i).SubItems(25).Text

                        ' sucentaCliente
                        filaS.Item("sucentaCliente") = .Items(i).SubItems(26).Text

                        ' añadimos
                        tabla.Rows.Add(filaS)
                        ' Progress is reported by zero-based index, so after the last row the bar
                        ' stands at Count - 1.
                        frmProgreso.progreso(i)
                    Next
                End With

                ' Each period bound is the date box text followed directly by the year label text,
                ' with no separator added. The five totals come from the listing's total boxes
                ' rather than being summed from tabla. CDbl parses them with the current culture,
                ' so an empty or non-numeric total throws before the export runs.
                modLibros.ExportarFacturasEmitidasExcelGestorsol(tabla, control.txtDesdeFecha.Text & control.lbDesdeEjercicio.Text, control.txtHastaFecha.Text & control.lbHastaEjercicio.Text, Me.txtActividad.Text, CDbl(control.txtTotalBases.Text), CDbl(control.txtTotalIvas.Text), CDbl(control.txtTotalRecargos.Text), CDbl(control.txtTotalretenciones.Text), CDbl(control.txtTotalTotales.Text), frmProgreso)

                ' Reached only when the export routine returns without an exception.
                frmProgreso.Close()

            ' Same flow for received invoices, with concepto read from sub-item 3, proveedor in
            ' place of cliente, and subcuenta read from sub-item 24.
            Case "frmLibroFacturasRecibidas"
                Dim control As frmLibroFacturasRecibidas = PnLibro.Controls.Item(0)
                frmProgreso.Show()
                frmProgreso.pbProceso.Maximum = (control.lvListado.Items.Count + 1) * 2

                Dim tabla As New DataTable("registros")
                Dim numero As New DataColumn("numero")
                numero.DataType = Type.GetType("System.String")
                tabla.Columns.Add(numero)

                Dim fecha As New DataColumn("fecha")
                fecha.DataType = Type.GetType("System.String")
                tabla.Columns.Add(fecha)

                Dim concepto As New DataColumn("concepto")
                concepto.DataType = Type.GetType("System.String")
                tabla.Columns.Add(concepto)

                Dim proveedor As New DataColumn("proveedor")
                proveedor.DataType = Type.GetType("System.String")
                tabla.Columns.Add(proveedor)

                Dim cif As New DataColumn("cif")
                cif.DataType = Type.GetType("System.String")
                tabla.Columns.Add(cif)

                Dim base As New DataColumn("base")
                base.DataType = Type.GetType("System.Decimal")
                base.DefaultValue = 0D
                tabla.Columns.Add(base)

                Dim tipoiva As New DataColumn("tipoiva")
                tipoiva.DataType = Type.GetType("System.Decimal")
                ' Default 0 stands in for the empty cells that the loop below skips, as it does for
                ' "base" and the other amount columns.
                tipoiva.DefaultValue = 0D
                tabla.Columns.Add(tipoiva)

                Dim cuotaiva As New DataColumn("cuotaiva")
                cuotaiva.DataType = Type.GetType("System.Decimal")
                cuotaiva.DefaultValue = 0D
                tabla.Columns.Add(cuotaiva)

                Dim tipore As New DataColumn("tipore")
                tipore.DataType = Type.GetType("System.Decimal")
                tipore.DefaultValue = 0D
                tabla.Columns.Add(tipore)

                Dim cuotare As New DataColumn("cuotare")
                cuotare.DataType = Type.GetType("System.Decimal")
                cuotare.DefaultValue = 0D
                tabla.Columns.Add(cuotare)

                Dim tiporet As New DataColumn("tiporet")
                tiporet.DataType = Type.GetType("System.Decimal")
                tiporet.DefaultValue = 0D
                tabla.Columns.Add(tiporet)

                Dim coutaret As New DataColumn("coutaret")
                coutaret.DataType = Type.GetType("System.Decimal")
                coutaret.DefaultValue = 0D
                tabla.Columns.Add(coutaret)

                Dim total As New DataColumn("total")
                total.DataType = Type.GetType("System.Decimal")
                total.DefaultValue = 0D
                tabla.Columns.Add(total)

                Dim tipo As New DataColumn("tipo")
                tipo.DataType = Type.GetType("System.String")
                tabla.Columns.Add(tipo)

                Dim cp As New DataColumn("cp")
                cp.DataType = Type.GetType("System.String")
                tabla.Columns.Add(cp)

                Dim domicilio As New DataColumn("domicilio")
                domicilio.DataType = Type.GetType("System.String")
                tabla.Columns.Add(domicilio)

                Dim poblacion As New DataColumn("poblacion")
                poblacion.DataType = Type.GetType("System.String")
                tabla.Columns.Add(poblacion)

                Dim provincia As New DataColumn("provincia")
                provincia.DataType = Type.GetType("System.String")
                tabla.Columns.Add(provincia)

                Dim telefono As New DataColumn("telefono")
                telefono.DataType = Type.GetType("System.String")
                tabla.Columns.Add(telefono)

                Dim subcuenta As New DataColumn("subcuenta")
                subcuenta.DataType = Type.GetType("System.String")
                tabla.Columns.Add(subcuenta)

                Dim idproveedor As New DataColumn("idproveedor")
                ' As in the emitted case, sub-item 25 is converted to Int32, so it must hold a
                ' whole number.
                idproveedor.DataType = Type.GetType("System.Int32")
                tabla.Columns.Add(idproveedor)

                Dim filaS As DataRow

                filaS = tabla.NewRow()

                With control.lvListado

                    ' Positions match the emitted case except for 3 (concepto) and 24 (subcuenta).
                    ' Sub-item 26 is not read here.
                    For i = 0 To (.Items.Count - 1)
                        filaS = tabla.NewRow()

                        ' numero
                        filaS.Item("numero") = .Items(i).SubItems(2).Text

                        ' fecha
                        filaS.Item("fecha") = .Items(i).SubItems(1).Text

                        ' concepto
                        filaS.Item("concepto") = .Items(i).SubItems(3).Text

                        ' proveedor
                        filaS.Item("proveedor") = .Items(i).SubItems(15).Text

                        ' cif
                        filaS.Item("cif") = .Items(i).SubItems(14).Text

                        ' base
                        If .Items(i).SubItems(5).Text <> "" Then
                            ' Non-empty text is converted to Decimal on assignment and throws if
                            ' it cannot be parsed.
                            filaS.Item("base") = .Items(i).SubItems(5).Text
                        End If

                        ' tipo iva
                        If .Items(i).SubItems(6).Text <> "" Then
                            filaS.Item("tipoiva") = .Items(i).SubItems(6).Text
                        End If

                        ' cuota iva
                        If .Items(i).SubItems(7).Text <> "" Then
                            filaS.Item("cuotaiva") = .Items(i).SubItems(7).Text
                        End If

                        ' tipo re
                        If .Items(i).SubItems(8).Text <> "" Then
                            filaS.Item("tipore") = .Items(i).SubItems(8).Text
                        End If

                        ' cuota re
                        If .Items(i).SubItems(9).Text <> "" Then
                            filaS.Item("cuotare") = .Items(i).SubItems(9).Text
                        End If

                        ' tipo ret
                        If .Items(i).SubItems(10).Text <> "" Then
                            filaS.Item("tiporet") = .Items(i).SubItems(10).Text
                        End If

                        ' cuota ret
                        If .Items(i).SubItems(11).Text <> "" Then
                            filaS.Item("coutaret") = .Items(i).SubItems(11).Text
                        End If

                        ' total
                        If .Items(i).SubItems(12).Text <> "" Then
                            filaS.Item("total") = .Items(i).SubItems(12).Text
                        End If

                        ' tipo
                        filaS.Item("tipo") = .Items(i).SubItems(18).Text

                        ' cp
                        filaS.Item("cp") = .Items(i).SubItems(19).Text

                        ' domicilio
                        filaS.Item("domicilio") = .Items(i).SubItems(20).Text

                        ' poblacion
                        filaS.Item("poblacion") = .Items(i).SubItems(21).Text

                        ' provincia
                        filaS.Item("provincia") = .Items(i).SubItems(22).Text

                        ' telefono
                        filaS.Item("telefono") = .Items(i).SubItems(23).Text

                        ' subcuenta
                        filaS.Item("subcuenta") = .Items(i).SubItems(24).Text

                        ' idproveedor
                        filaS.Item("idproveedor") = .Items(i).SubItems(25).Text

                        ' añadimos
                        tabla.Rows.Add(filaS)
                        frmProgreso.progreso(i)
                    Next
                End With

                ' Same arguments as the emitted export, but sent to the received-invoice routine
                ' in modLibros.
                modLibros.ExportarFacturasRecibidasExcelContaplus(tabla, control.txtDesdeFecha.Text & control.lbDesdeEjercicio.Text, control.txtHastaFecha.Text & control.lbHastaEjercicio.Text, Me.txtActividad.Text, CDbl(control.txtTotalBases.Text), CDbl(control.txtTotalIvas.Text), CDbl(control.txtTotalRecargos.Text), CDbl(control.txtTotalretenciones.Text), CDbl(control.txtTotalTotales.Text), frmProgreso)

                frmProgreso.Close()

            ' Any other listing exports nothing.
            Case Else

        End Select
    End Sub


    ''' <summary>
    ''' Asks for confirmation and then starts bwSii with everything the worker needs. The submission
    ''' and the wrap-up happen in the bwSii handlers below.
    ''' </summary>
    Private Sub btnHaciendaSii_Click(sender As Object, e As EventArgs) Handles btnAeatSii.Click
        Dim control As Control = PnLibro.Controls.Item(0)
        Dim mnsj As MsgBoxResult = MsgBox("¿Seguro que quiere declarar estas facturas en el SII?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")

        ' A YesNo box can only return Yes or No, so this branch runs on Yes.
        If mnsj <> MsgBoxResult.No Then

            Select Case control.Name.ToString
                Case "frmLibroFacturasEmitidas"

                    frmProgreso.Show()

                    Dim facturas As frmLibroFacturasEmitidas = PnLibro.Controls.Item(0)

                    ' The maximum is the row count. Values arrive later from the worker through
                    ' bwSii_ProgressChanged.
                    frmProgreso.pbProceso.Maximum = facturas.lvListado.Items.Count

                    ' ejercicio, sin '/' y periodo
                    Me.ejercicioSii = facturas.lbDesdeEjercicio.Text.Replace("/", "")
                    ' The year label loses every "/" and txtMes is turned into a period by
                    ' getPeriodo. Both values are kept in the form fields and also copied into the
                    ' arguments below.
                    Me.periodoSii = modComunes.getPeriodo(facturas.txtMes.Text)

                    ' The worker reads these keys back from e.Argument in bwSii_DoWork. The
                    ' "control" entry is the listing itself, which the submission module receives.
                    Dim argumentos As Dictionary(Of String, Object) = New Dictionary(Of String, Object) From {
                       {"formulario", control.Name.ToString},
                       {"rwEmpresa", modComunes.RWEMPRESA},
                       {"control", PnLibro.Controls.Item(0)},
                       {"ejercicio", Me.ejercicioSii},
                       {"periodo", Me.periodoSii}
                       }
                    ' BackgroundWorker rejects RunWorkerAsync while a run is still busy. A second
                    ' confirmed click before the first run ends therefore throws
                    ' InvalidOperationException.
                    bwSii.RunWorkerAsync(argumentos)
                ' Same steps for received invoices; only the listing type differs, and DoWork
                ' chooses the module by the "formulario" entry.
                Case "frmLibroFacturasRecibidas"
                    frmProgreso.Show()

                    Dim facturas As frmLibroFacturasRecibidas = PnLibro.Controls.Item(0)

                    frmProgreso.pbProceso.Maximum = facturas.lvListado.Items.Count

                    ' ejercicio, sin '/' y periodo
                    Me.ejercicioSii = facturas.lbDesdeEjercicio.Text.Replace("/", "")
                    Me.periodoSii = modComunes.getPeriodo(facturas.txtMes.Text)

                    Dim argumentos As Dictionary(Of String, Object) = New Dictionary(Of String, Object) From {
                       {"formulario", control.Name.ToString},
                       {"rwEmpresa", modComunes.RWEMPRESA},
                       {"control", PnLibro.Controls.Item(0)},
                       {"ejercicio", Me.ejercicioSii},
                       {"periodo", Me.periodoSii}
                       }
                    bwSii.RunWorkerAsync(argumentos)
                Case Else
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Runs on a background thread using only the dictionary built in btnHaciendaSii_Click. The
    ''' value the chosen module returns becomes e.Result. Any exception it throws is caught by the
    ''' BackgroundWorker and appears as e.Error in bwSii_RunWorkerCompleted.
    ''' </summary>
    Private Sub bwSii_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwSii.DoWork
        Dim argumentos As Dictionary(Of String, Object) = e.Argument
        Dim formulario As String = CStr(argumentos.Item("formulario"))
        ' Implicit conversions from Object, so each entry must hold the type stored by
        ' btnHaciendaSii_Click.
        Dim rwEmpresa As DataRow = argumentos.Item("rwEmpresa")
        Dim ejercicio As String = CStr(argumentos.Item("ejercicio"))
        Dim periodo As String = CStr(argumentos.Item("periodo"))

        ' ruta del archivo xml
        Dim archivo As String = modProcesos.CarpetaDatos()

        Select Case formulario
            Case "frmLibroFacturasEmitidas"

                Dim control As frmLibroFacturasEmitidas = argumentos.Item("control")

                ' The path is the data folder joined with a fixed name for each book type, so
                ' every emitted run targets the same path.
                archivo = archivo & "\emitidas_sii.xml"

                ' The worker itself is passed to the module, and whatever the module returns is
                ' shown as the message on completion.
                e.Result = modEmitidasAeatSii.facturasEmitidas(control, rwEmpresa, archivo, bwSii, ejercicio, periodo)
            Case "frmLibroFacturasRecibidas"

                Dim control As frmLibroFacturasRecibidas = argumentos.Item("control")

                archivo = archivo & "\recibidas_sii.xml"

                e.Result = modRecibidasAeatSii.facturasRecibidas(control, rwEmpresa, archivo, bwSii, ejercicio, periodo)
            ' Any other name leaves e.Result as Nothing, so the completion handler shows no
            ' message.
            Case Else

        End Select

    End Sub

    Private Sub bwSii_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwSii.ProgressChanged
        ' Raised on the thread that called RunWorkerAsync, here the UI thread, so frmProgreso can
        ' be updated directly. The value is whatever the module reported, and it is meant to fall
        ' within the maximum set in the click handler.
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork ends, whether it succeeded or threw.
    ''' </summary>
    Private Sub bwSii_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwSii.RunWorkerCompleted
        ' The book is reloaded for whichever listing is in PnLibro at this moment, using the year
        ' from udEjercicio. This happens on success and on failure, before any message is shown.
        Select Case PnLibro.Controls.Item(0).Name.ToString
            Case "frmLibroFacturasEmitidas"
                cargarLibro("Fact. Expedida", Convert.ToInt32(udEjercicio.Value), False)
            Case "frmLibroFacturasRecibidas"
                cargarLibro("Fact. Recibida", Convert.ToInt32(udEjercicio.Value), False)
            Case Else

        End Select

        ' Closed before the message box, so the progress window is gone while the user reads the
        ' result.
        frmProgreso.Close()

        ' e.Error is checked first because reading e.Result after a failed run throws. A result
        ' that is not Nothing is shown as text.
        If e.Error IsNot Nothing Then
            MsgBox("No se ha podido completar el envío al SII:" & vbCrLf & vbCrLf & e.Error.Message, MsgBoxStyle.Exclamation, "SII")
        ElseIf e.Result IsNot Nothing Then
            MsgBox(CStr(e.Result), MsgBoxStyle.Information, "SII")
        End If
    End Sub

End Class
