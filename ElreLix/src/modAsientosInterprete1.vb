' Reads invoice fields off a page image in the entry editor form and fills the form with the
' results. interpretarFactura gets a page analysis from modMotorOcr. interpretarFacturaDocumento
' then finds the subject row and, for each stored area (date, number, total, up to four tax
' lines), draws marker panels through mapearImagenInterprete and reads them with
' modInterpreteRapido, or with interpretarFagmentos when no analysis exists. Areas are
' 'x'-separated four-number strings, several joined by ';', turned into screen units to read and
' back to stored units to save. Hand-drawn markers go through NuevaInterpretacion,
' tamañoReferencia and establecerInterpretacion, and guardarInterpretado stores their areas.
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Module modAsientosInterprete1
    ''' <summary>
    ''' Form being interpreted, assigned by interpretarFactura. mapearImagenInterprete,
    ''' interpretarFagmentos, establecerInterpretacion and the subject search and centring code read
    ''' it, so they need interpretarFactura to have set it first.
    ''' </summary>
    Friend frmInterprete As frmEditarAsientoInterprete
    ''' <summary>
    ''' Both marker colours use alpha 75 of 255, so the page stays readable under the panels; the
    ''' blue one marks the panel clicked last.
    ''' </summary>
    Private colorMarcador As Color = Color.FromArgb(75, Color.Cyan)
    Private colorMarcadorSeleccionado As Color = Color.FromArgb(75, Color.Blue)
    ''' <summary>
    ''' Last marker panel created by mapearImagenInterprete or NuevaInterpretacion; tamañoReferencia
    ''' resizes this one.
    ''' </summary>
    Dim pnSelector As Panel
    ''' <summary>
    ''' Page analysis for the current run, or Nothing when modMotorOcr returned none. While it is
    ''' set, subject search and field reading go through modInterpreteRapido instead of reading the
    ''' marker panels.
    ''' </summary>
    Private _analisis As modMotorOcr.AnalisisPagina
    ''' <summary>
    ''' Handed to modInterpreteRapido.Alinear. A caller may set it before interpretarFactura, and it
    ''' is cleared only when the outermost run ends.
    ''' </summary>
    Friend omitirAlineacion As Boolean = False

    ''' <summary>
    ''' Nesting count of interpretarFactura calls, used to tell when the outermost call finishes.
    ''' </summary>
    Private _profundidad As Integer = 0

    ''' <summary>
    ''' Returns what interpretarFacturaDocumento returns, and makes the given form the module's
    ''' frmInterprete for every later call.
    ''' </summary>
    Friend Function interpretarFactura(frmEditarAsiento As frmEditarAsientoInterprete, tbSujetos As DataTable, autommatico As Boolean, atopado As Boolean, PBORIGEN_W As Double, PBORIGEN_H As Double) As Boolean
        frmInterprete = frmEditarAsiento
        ' The caller's analysis is kept here and restored in Finally, so a nested call leaves the
        ' outer run's analysis intact.
        Dim analisisAnterior = _analisis
        _profundidad += 1
        _analisis = Nothing
        Try
            modMotorOcr.Traza("Interpretar: inicio (" & frmEditarAsiento.txtTipoDocumento.Text &
                ", " & frmEditarAsiento.lbTipoPdf.Text & ")")
            ' A Nothing result is allowed; the run then falls back to reading the marker panels.
            _analisis = modMotorOcr.ObtenerAnalisis(frmEditarAsiento.pbInterprete.Image, True)
            modMotorOcr.Traza(If(_analisis Is Nothing,
                "Interpretar: sin análisis de página, método anterior", "Interpretar: análisis listo"))
            Dim resultado = interpretarFacturaDocumento(tbSujetos, autommatico, atopado, PBORIGEN_W, PBORIGEN_H)
            modMotorOcr.Traza("Interpretar: fin")
            Return resultado
        Catch ex As Exception
            ' The full exception text is traced and the exception rethrown unchanged, so the
            ' caller still sees it once the Finally block has restored state.
            modMotorOcr.Traza("Interpretar: error " & ex.ToString())
            Throw
        Finally
            _profundidad -= 1
            _analisis = analisisAnterior
            ' Only the outermost call resets the flag, so a nested run keeps the caller's choice.
            If _profundidad = 0 Then omitirAlineacion = False
        End Try
    End Function

    ''' <summary>
    ''' Returns False when the invoice can't be taken: no subject, a year outside the exercise in
    ''' automatic mode, or a duplicate entry. Otherwise it returns True once all fields have been
    ''' tried. Each step sets gbInterprete.Text first, because mapearImagenInterprete uses that
    ''' caption as the field name for reading and cleaning.
    ''' </summary>
    Private Function interpretarFacturaDocumento(tbSujetos As DataTable, autommatico As Boolean, atopado As Boolean, PBORIGEN_W As Double, PBORIGEN_H As Double) As Boolean
        Dim fila As Integer = 0
        ' Row of the pending-documents list that gets marked when a problem is found; an empty
        ' label means row 0.
        If frmInterprete.lbFila.Text <> "" Then fila = frmInterprete.lbFila.Text

        Dim pbInterprete As PictureBox = frmInterprete.pbInterprete
        ' This call can also align or shift the page, so it has to run before any field is read.
        Dim rwSubcuenta As DataRow = buscarRwSubcuenta(tbSujetos, atopado, pbInterprete, PBORIGEN_W, PBORIGEN_H)
        If IsNothing(rwSubcuenta) Then
            ' An issued invoice with no matched customer falls back to the subcuenta built from
            ' "430". If no such row exists, rwsSubcuenta(0) throws, and that becomes a message and
            ' a False result.
            If frmInterprete.txtTipoDocumento.Text = "Fact. Expedida" Then
                Dim cuenta As String = "codSubcuenta='" & formatoCuentaContable("430") & "'  "
                Dim rwsSubcuenta As DataRow() = tbSujetos.Select(cuenta)
                Try
                    rwSubcuenta = rwsSubcuenta(0)
                Catch ex As Exception
                    MsgBox("No existe la subcuenta: " & formatoCuentaContable("430"), vbInformation, "Aviso")
                    Return False
                End Try
            Else
                Return False
            End If
        End If
        frmInterprete.txtSubcuenta.Text = rwSubcuenta("codSubcuenta")
        frmInterprete.cargarSubcuenta()

        Dim cif As String = ""
        cif = rwSubcuenta("cif")
        Dim rwSujeto As DataRow = rwSubcuenta
        If IsNothing(rwSujeto) Then
            Return False
        End If
        frmInterprete.gbInterprete.Text = "Fecha"
        ' Defaults to today when the subject has no date area. That default is what the duplicate
        ' check later receives.
        Dim fecha As String = DateTime.Now.ToShortDateString
        'Fecha
        If Not IsDBNull(rwSujeto("fecha")) Then
            ' Removes the previous field's markers before this field's areas are drawn.
            pbInterprete.Controls.Clear()
            pbInterprete.Refresh()
            fecha = mapearImagenInterprete(rwSujeto("fecha"), "", 0, True, pbInterprete, False, PBORIGEN_W, PBORIGEN_H)
            fecha = depurarInterpretacion(fecha, "Fecha")

            ' The exercise label becomes a year after its first character is dropped. A date whose
            ' year differs is rejected in automatic mode by marking the list row yellow. In manual
            ' mode the user is warned and the date is still used.
            Dim ejercicio As Integer = frmInterprete.lbejercicio.Text.Remove(0, 1)
            If fecha <> "" Then
                Dim fechaEnXml As Integer = CDate(fecha).Year
                If ejercicio = fechaEnXml Then
                    frmInterprete.lbInterprete.Text = fecha
                    frmInterprete.txtFecha.Text = formatoDDMM(fecha, ejercicio)
                Else
                    If autommatico Then
                        With frmInterprete.lvInterprete.Items(fila)
                            .BackColor = Color.Yellow
                            .SubItems(3).Text = "La fecha de la factura no coincide con el ejercicio actual"
                        End With
                        Return False
                    Else
                        MsgBox("La fecha de la factura no coincide con el ejercicio actual", vbInformation, "Aviso")
                        frmInterprete.lbInterprete.Text = fecha
                        frmInterprete.txtFecha.Text = formatoDDMM(fecha, ejercicio)
                    End If
                End If
            End If
        End If
        'Numero
        frmInterprete.gbInterprete.Text = "Numero"
        Dim numero As String = ""
        If Not IsDBNull(rwSujeto("numero")) Then
            pbInterprete.Controls.Clear()
            pbInterprete.Refresh()
            numero = mapearImagenInterprete(rwSujeto("numero"), "", 0, True, pbInterprete, False, PBORIGEN_W, PBORIGEN_H)
            numero = depurarInterpretacion(numero, "Numero")
            If numero <> "" Then
                frmInterprete.lbInterprete.Text = numero
                frmInterprete.txtNumero.Text = numero
                Dim idAsiento As Integer
                If fecha <> "" Then
                    ' Looks for an entry with the same origin, subject and number in the twelve
                    ' months up to the read date. A non-zero id counts as a duplicate: it is
                    ' written into the list row and the existing entry is opened instead.
                    idAsiento = comprobarDuplicado(fecha, frmInterprete.txtTipoDocumento.Text, numero, frmInterprete.lbIdSujeto.Text)
                    If idAsiento Then
                        With frmInterprete.lvInterprete.Items(fila)
                            .BackColor = Color.Yellow
                            .SubItems(3).Text = "Ya existe un movimiento el " & fecha & " con el numero " & numero & " de " & rwSubcuenta("sujeto")
                            .SubItems(4).Text = idAsiento
                        End With
                        frmInterprete.abrirAsientoRegistrado(fila)
                        Return False
                    End If
                End If

            End If
        End If
        ' From here on the date is rebuilt from the form's day-month box plus the exercise label,
        ' so a value the user corrected there is what the RE lookup below receives.
        fecha = frmInterprete.txtFecha.Text & frmInterprete.lbejercicio.Text
        Dim total As String = ""


        ' The body ends with Exit While, so it runs exactly once whatever total holds.
        While total = ""
            frmInterprete.gbInterprete.Text = "Total"
            If Not IsDBNull(rwSujeto("total")) Then
                pbInterprete.Controls.Clear()
                pbInterprete.Refresh()
                total = mapearImagenInterprete(rwSujeto("total"), "", 0, True, pbInterprete, False, PBORIGEN_W, PBORIGEN_H)
                total = depurarInterpretacion(total, "Total")
                If total <> "" Then
                    frmInterprete.lbInterprete.Text = total
                    frmInterprete.txtTotal.Text = total
                    ' The total is applied to the form before the base lines are read.
                    frmInterprete.calcularPorTotal()
                End If

            End If
            ' Handles up to four tax lines. The loop stops at the first line with no stored base
            ' area or an empty base reading, and later lines keep what they had. Controls are
            ' found by name plus n, so the form needs txtBase1..4 and the matching IVA, RE,
            ' retention, operation and counter-account controls.
            For n As Integer = 1 To 4
                If IsDBNull(rwSujeto("base" & n)) Then Exit For
                frmInterprete.gbInterprete.Text = "base"
                Dim txtbase As TextBox = frmInterprete.Controls.Find("txtBase" & n, True).FirstOrDefault
                pbInterprete.Controls.Clear()
                pbInterprete.Refresh()
                Dim textoTipoOperacion As String = mapearImagenInterprete(rwSujeto("base" & n), "", 0, True, pbInterprete, False, PBORIGEN_W, PBORIGEN_H)
                textoTipoOperacion = depurarInterpretacion(textoTipoOperacion, "base")
                If textoTipoOperacion = "" Then Exit For
                frmInterprete.lbInterprete.Text = textoTipoOperacion
                txtbase.Text = textoTipoOperacion
                ' Lines after the first reuse the first line's counter-account.
                If n > 1 Then frmInterprete.Controls.Find("txtSubcuentaContrapartida" & n, True).FirstOrDefault.Text = frmInterprete.txtSubcuentaContrapartida1.Text
                frmInterprete.gbInterprete.Text = "iva"
                Dim txtiva As ComboBox = frmInterprete.Controls.Find("txtTipoIva" & n, True).FirstOrDefault
                pbInterprete.Controls.Clear()
                pbInterprete.Refresh()
                Dim txtre As TextBox
                If Not IsDBNull(rwSujeto("iva" & n)) Then
                    Dim iva As String = mapearImagenInterprete(rwSujeto("iva" & n), "", 0, True, pbInterprete, False, PBORIGEN_W, PBORIGEN_H)
                    iva = depurarInterpretacion(iva, "iva")
                    If iva <> "" Then
                        frmInterprete.lbInterprete.Text = iva
                        ' A numeric rate of zero clears the combo, a non-numeric reading leaves it
                        ' untouched and an empty reading clears it. With no IVA area stored, the
                        ' combo keeps its previous value.
                        If IsNumeric(frmInterprete.lbInterprete.Text) Then
                            If frmInterprete.lbInterprete.Text <> 0 Then
                                txtiva.Text = frmInterprete.lbInterprete.Text
                            Else
                                txtiva.Text = ""
                            End If
                        End If
                    Else
                        txtiva.Text = ""
                    End If
                    frmInterprete.pnEditor.Refresh()
                End If

                frmInterprete.gbInterprete.Text = "re"
                txtre = frmInterprete.Controls.Find("txtTipoRe" & n, True).FirstOrDefault
                pbInterprete.Controls.Clear()
                pbInterprete.Refresh()
                ' RE is never read from the image. When a date and an IVA rate exist and the
                ' subject has an RE area stored, recargoValor derives it from the rate, the date
                ' and the current box value. With no date or no rate the box is cleared.
                If fecha <> "" And txtiva.Text <> "" Then
                    If Not IsDBNull(rwSujeto("re" & n)) Then
                        txtre.Text = recargoValor(txtiva.Text, formatoFechaDb(fecha), txtre.Text)
                    End If
                Else
                    txtre.Text = ""
                End If
                Dim txtRetencion As ComboBox
                frmInterprete.gbInterprete.Text = "ret"
                txtRetencion = frmInterprete.Controls.Find("txtTiporet" & n, True).FirstOrDefault
                pbInterprete.Controls.Clear()
                pbInterprete.Refresh()
                ' Retention follows the IVA rules, except that a missing area also clears the box.
                If Not IsDBNull(rwSujeto("ret" & n)) Then
                    Dim retencion As String
                    retencion = mapearImagenInterprete(rwSujeto("ret" & n), "", 0, True, pbInterprete, False, PBORIGEN_W, PBORIGEN_H)
                    retencion = depurarInterpretacion(retencion, "ret")
                    If retencion <> "" Then
                        frmInterprete.lbInterprete.Text = retencion
                        If IsNumeric(frmInterprete.lbInterprete.Text) AndAlso frmInterprete.lbInterprete.Text <> 0 Then
                            txtRetencion.Text = frmInterprete.lbInterprete.Text
                        Else
                            txtRetencion.Text = ""
                        End If
                    Else
                        txtRetencion.Text = ""
                    End If
                    frmInterprete.pnEditor.Refresh()
                Else
                    txtRetencion.Text = ""
                End If
                Dim cuentaTipoOperacion As ComboBox
                cuentaTipoOperacion = frmInterprete.Controls.Find("txtTipoOperacion" & n, True).FirstOrDefault()
                ' The operation type is recomputed from the current type, the IVA rate and the
                ' document type before the line is calculated with all of its rates.
                cuentaTipoOperacion.Text = tipoOperacion(cuentaTipoOperacion.Text, txtiva.Text, frmInterprete.txtTipoDocumento.Text)
                frmInterprete.asignarModelos()
                frmInterprete.calcularLinea(cuentaTipoOperacion.Text, txtbase.Text, txtiva.Text, txtre.Text, txtRetencion.Text, n)
            Next
            Exit While
        End While
        Return True
    End Function

    ''' <summary>
    ''' Returns the id of the first matching entry, or 0. For a date D the window runs from D minus
    ''' 12 months to D, with both ends included by BETWEEN. Quotes in the origin and number are
    ''' doubled before they go into the SQL.
    ''' </summary>
    Private Function comprobarDuplicado(fecha As Date, tipoDocumento As String, numero As String, idsujeto As Integer) As Integer
        Dim idAsiento As Integer
        idAsiento = 0
        Dim f0 As String
        f0 = formatoFechaDb(fecha.AddMonths(-12))
        Dim f1 As String
        f1 = formatoFechaDb(fecha)
        Dim dtAsientos As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen='" _
                                & tipoDocumento.Replace("'", "''") & "' and idsujeto=" & idsujeto &
                                " and documento='" & numero.Replace("'", "''") & "' And fecha BETWEEN '" & f0 & "' AND '" & f1 & "'", bdEmpresaServer)
        If dtAsientos.Rows.Count > 0 Then idAsiento = dtAsientos.Rows(0)("id")
        Return idAsiento
    End Function

    ''' <summary>
    ''' Returns the matched subject row or Nothing. With a page analysis, a found flag simply takes
    ''' the first row, otherwise BuscarSujeto picks one. Alinear then replaces the module's analysis
    ''' with the one it returns, and later field reads use that.
    ''' </summary>
    Private Function buscarRwSubcuenta(tbSujetos As DataTable, atopado As Boolean, pbInterprete As PictureBox, PBORIGEN_W As Double, PBORIGEN_H As Double) As DataRow
        Dim encontrado As Boolean = atopado
        Dim rwSubcuenta As DataRow

        If _analisis IsNot Nothing Then
            If tbSujetos.Rows.Count = 0 Then Return Nothing
            rwSubcuenta = If(encontrado, tbSujetos.Rows(0), modInterpreteRapido.BuscarSujeto(_analisis, tbSujetos))
            Traza("Sujeto: " & If(IsNothing(rwSubcuenta), "no encontrado", Convert.ToString(rwSubcuenta("cif"))))
            If Not IsNothing(rwSubcuenta) Then
                _analisis = modInterpreteRapido.Alinear(frmInterprete, rwSubcuenta, _analisis, PBORIGEN_W, PBORIGEN_H, omitirAlineacion)
            End If
            Return rwSubcuenta
        End If

        ' Without an analysis, two full-width strips are read: the top third plus 20 units and the
        ' bottom fifth. With PBORIGEN_W 800 and PBORIGEN_H 900 they are '0x0x800x320' and
        ' '0x720x800x180', joined by ';'.
        Dim alto As Double = FormatNumber(frmInterprete.PBORIGEN_H / 3 + 20)
        Dim ancho As Double = frmInterprete.PBORIGEN_W
        Dim coordenadas As String = "0x0x" & ancho & "x" & alto
        alto = FormatNumber(frmInterprete.PBORIGEN_H / 5)
        ancho = frmInterprete.PBORIGEN_W
        Dim coordenadasN1 As String = "0x" & frmInterprete.PBORIGEN_H - alto & "x" & ancho & "x" & alto
        Dim textoTipoOperacion As String = mapearImagenInterprete(coordenadas & ";" & coordenadasN1, "", 0, True, pbInterprete, False, PBORIGEN_W, PBORIGEN_H).Trim
        Dim puntoReferencia As String = ""
        ' The reading may carry '#' separators. The second segment is kept as the reference point
        ' for centarImagen, and the first and third are joined back as text.
        Dim partes As String() = textoTipoOperacion.Split("#")
        If partes.Length > 1 Then
            textoTipoOperacion = partes(0)
            puntoReferencia = partes(1)
            If partes.Length > 2 Then textoTipoOperacion += partes(2)
        End If
        ' Keeps only letters, digits and '#', upper-cased, so names match whatever the spacing and
        ' punctuation.
        textoTipoOperacion = Regex.Replace(textoTipoOperacion, "[^0-9a-zA-Z#]", "").ToUpper
        If tbSujetos.Rows.Count = 0 Then Return Nothing
        If encontrado Then
            rwSubcuenta = tbSujetos.Rows(0)
        Else  'Búsqueda de aciertos en sujetos
            ' Rows are tried in table order, and each row's keys in the order commercial name,
            ' legal name, CIF, phone, second phone, fax, email. The first key found as a substring
            ' of the page text wins.
            For ns As Integer = 0 To tbSujetos.Rows.Count - 1
                'Nombre comercial
                Dim N1 As String = Regex.Replace(tbSujetos.Rows(ns)("nombrecomercial").Trim, "[^0-9a-zA-Z]", "").ToUpper
                ' Empty keys are skipped because IndexOf an empty string returns 0, which would
                ' match every page.
                If N1 <> "" Then
                    If textoTipoOperacion.IndexOf(N1) > -1 Then
                        rwSubcuenta = tbSujetos.Rows(ns)
                        encontrado = True
                        Exit For
                    End If
                End If
                'Nombre Fiscal
                Dim N2 As String = Regex.Replace(tbSujetos.Rows(ns)("sujeto").Trim, "[^0-9a-zA-Z]", "").ToUpper
                If N2 <> "" Then
                    If textoTipoOperacion.IndexOf(N2) > -1 Then
                        rwSubcuenta = tbSujetos.Rows(ns)
                        encontrado = True
                        Exit For
                    End If
                End If
                'cif
                Dim N3 As String = Regex.Replace(tbSujetos.Rows(ns)("cif").Trim, "[^0-9a-zA-Z]", "").ToUpper
                If N3 <> "" Then
                    If textoTipoOperacion.IndexOf(N3) > -1 Then
                        rwSubcuenta = tbSujetos.Rows(ns)
                        encontrado = True
                        Exit For
                    End If
                End If
                'Nombre telefono
                Dim N4 As String = Regex.Replace(tbSujetos.Rows(ns)("telefono").Trim, "[^0-9a-zA-Z]", "").ToUpper
                If N4 <> "" Then
                    If textoTipoOperacion.IndexOf(N4) > -1 Then
                        rwSubcuenta = tbSujetos.Rows(ns)
                        encontrado = True
                        Exit For
                    End If
                End If
                'Telefono 2
                Dim N41 As String = Regex.Replace(tbSujetos.Rows(ns)("telefono2").Trim, "[^0-9a-zA-Z]", "").ToUpper
                If N41 <> "" Then
                    If textoTipoOperacion.IndexOf(N41) > -1 Then
                        rwSubcuenta = tbSujetos.Rows(ns)
                        encontrado = True
                        Exit For
                    End If
                End If
                'fax
                Dim N5 As String = Regex.Replace(tbSujetos.Rows(ns)("fax").Trim, "[^0-9a-zA-Z]", "").ToUpper
                If N5 <> "" Then
                    If textoTipoOperacion.IndexOf(N5) > -1 Then
                        rwSubcuenta = tbSujetos.Rows(ns)
                        encontrado = True
                        Exit For
                    End If
                End If
                'email
                Dim N6 As String = Regex.Replace(tbSujetos.Rows(ns)("email").Trim, "[^0-9a-zA-Z]", "").ToUpper
                If N6 <> "" Then
                    If textoTipoOperacion.IndexOf(N6) > -1 Then
                        rwSubcuenta = tbSujetos.Rows(ns)
                        encontrado = True
                        Exit For
                    End If
                End If
                If encontrado Then Exit For
            Next
        End If
        ' Only scanned PDFs are shifted to match the subject's saved reference point.
        If Not IsNothing(rwSubcuenta) AndAlso frmInterprete.lbTipoPdf.Text = "Escaneado" Then
            centarImagen(rwSubcuenta, puntoReferencia)
        End If
        Return rwSubcuenta
    End Function

    ''' <summary>
    ''' Does nothing without a reference point. Otherwise the point is four 'x'-separated numbers in
    ''' document pixels, converted to origin units, then to screen units, and back to stored units
    ''' for saving. If the subject already has a saved reference, the page is shifted by the gap; if
    ''' not, this point is saved as the reference.
    ''' </summary>
    Private Sub centarImagen(rwSubcuenta As DataRow, puntoReferencia As String)
        'Si el punto de referencia esta guardado
        If puntoReferencia <> "" Then
            Dim pbInterprete As PictureBox = frmInterprete.pbInterprete
            Dim coordenadasPR As String() = puntoReferencia.Split("x")
            Dim p1 As Double
            Dim p2 As Double
            Dim anchoDocumento As Double
            Dim altoDocumento As Double
            With pbInterprete.Image
                anchoDocumento = .Width
                ' p1 and p2 scale document pixels to origin units: an image width of 2000 with
                ' PBORIGEN_W 1000 gives p1 = 0.5.
                p1 = frmInterprete.PBORIGEN_W / anchoDocumento
                altoDocumento = .Height
                p2 = frmInterprete.PBORIGEN_H / altoDocumento
            End With
            Dim x As Double = p1 * coordenadasPR(0)
            Dim y As Double = p2 * coordenadasPR(1)
            Dim w As Double = p1 * coordenadasPR(2)
            Dim h As Double = p2 * coordenadasPR(3)
            Dim px1 As Double = calcularProporcionesInterpretar(pbInterprete, frmInterprete.PBORIGEN_W, x, "x")
            Dim py1 As Double = calcularProporcionesInterpretar(pbInterprete, frmInterprete.PBORIGEN_H, y, "y")
            Dim px2 As Double = calcularProporcionesInterpretar(pbInterprete, frmInterprete.PBORIGEN_W, w, "x")
            Dim py2 As Double = calcularProporcionesInterpretar(pbInterprete, frmInterprete.PBORIGEN_H, h, "y")
            Dim coordenadasGuardar As String = ""
            Dim cx1 As Double = calcularProporcionesGuardar(pbInterprete, frmInterprete.PBORIGEN_W, px1, "x")
            Dim cy1 As Double = calcularProporcionesGuardar(pbInterprete, frmInterprete.PBORIGEN_H, py1, "y")
            Dim cx2 As Double = calcularProporcionesGuardar(pbInterprete, frmInterprete.PBORIGEN_W, px2, "x")
            Dim cy2 As Double = calcularProporcionesGuardar(pbInterprete, frmInterprete.PBORIGEN_H, py2, "y")
            ' Same 'x'-separated form that guardarReferencia stores and that is later read back
            ' from 'referencia'.
            coordenadasGuardar = cx1 & "x" & cy1 & "x" & cx2 & "x" & cy2

            'Calcular coordenada de ejemplo
            If Not IsDBNull(rwSubcuenta("referencia")) AndAlso rwSubcuenta("referencia") <> "" Then
                Dim coordenadasRef As String
                coordenadasRef = rwSubcuenta("referencia")
                Dim coordeReferenciaX As Double
                coordeReferenciaX = calcularProporcionesInterpretar(pbInterprete, frmInterprete.PBORIGEN_W, coordenadasRef.Split("x")(0), "x")
                Dim coordeReferenciaY As Double
                coordeReferenciaY = calcularProporcionesInterpretar(pbInterprete, frmInterprete.PBORIGEN_H, coordenadasRef.Split("x")(1), "y")
                Dim bm As Bitmap = pbInterprete.Image
                ' The gap in screen pixels is scaled to bitmap pixels. A saved x of 110 against a
                ' read x of 100, with a box width of 500 and a bitmap width of 2000, gives
                ' 10/500*2000 = 40, then 41 after the extra pixel away from zero. Gaps of 200 or
                ' more across, or 50 or more down, count as no shift.
                Dim desX As Double = coordeReferenciaX - px1
                desX = desX / pbInterprete.Width * bm.Width
                If Math.Abs(desX) < 200 Then
                    Select Case desX
                        Case Is < 0
                            desX -= 1
                        Case Is > 0
                            desX += 1
                    End Select
                Else
                    desX = 0
                End If
                Dim desY As Double = coordeReferenciaY - py1
                desY = desY / pbInterprete.Height * bm.Height
                If Math.Abs(desY) < 50 Then
                    Select Case desY
                        Case Is < 0
                            desY -= 1
                        Case Is > 0
                            desY += 1
                    End Select
                Else
                    desY = 0
                End If

                Try
                    ' Crear nueva imagen con el tamaño original
                    Dim originalBitmap As New Bitmap(bm.Width, bm.Height)
                    Using g As Graphics = Graphics.FromImage(originalBitmap)
                        g.Clear(Color.White) ' Fondo blanco o el color necesario
                        g.DrawImage(bm, New Rectangle(desX, desY, bm.Width, bm.Height))
                    End Using
                    pbInterprete.Image = originalBitmap
                    bm.Dispose()
                    pbInterprete.Refresh()
                    frmInterprete.btnCentrarDocumento.Visible = True
                Catch ex As Exception
                End Try
            Else
                'Guardar el punto de referencia
                guardarReferencia(rwSubcuenta, coordenadasGuardar)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the reference point by subject kind. 'gasto' goes to the common database: a row keyed
    ''' by CIF is inserted when the row has no id, otherwise that id is updated. 'ingreso' updates
    ''' every row of the company table. Any other kind stores nothing.
    ''' </summary>
    Friend Sub guardarReferencia(rwSubcuenta As DataRow, coordenadasGuardar As String)
        Select Case CStr(rwSubcuenta("tipo"))
            Case "gasto"
                If IsDBNull(rwSubcuenta("id")) Then
                    execSql("INSERT INTO cont_facturas_ocr (cif, referencia) VALUES ('" & Convert.ToString(rwSubcuenta("cif")).Replace("'", "''") & "', '" & coordenadasGuardar & "')", bdComunServer)
                Else
                    execSql("UPDATE cont_facturas_ocr SET referencia='" & coordenadasGuardar & "' WHERE id=" & rwSubcuenta("id") & "", bdComunServer)
                End If
            Case "ingreso"
                execSql("UPDATE cont_facturas_ocr SET referencia='" & coordenadasGuardar & "'", bdEmpresaServer)
        End Select
    End Sub
    ''' <summary>Transforma coordenadas en el formato de archivo al formato de pantalla y extrae la interpretación
    ''' </summary>
    ''' <returns>Texto interpretado</returns>
    Friend Function mapearImagenInterprete(coordenadas As String, coordenadasComplementarias As String, desplazamientoY As Integer, limpiarControles As Boolean,
                               pbInterprete As PictureBox, revision As Boolean, PBORIGEN_W As Double, PBORIGEN_H As Double) As String
        If coordenadas = "" Then Return ""
        Dim interpretacion As String = ""
        ' Each ';'-separated area holds left, top, width and height in stored units, which are
        ' converted to screen units for one marker panel.
        Dim coordenadasC As String() = coordenadas.ToString.Split(";")
        For i As Integer = 0 To coordenadasC.Length - 1
            Dim coordenadasN As String() = coordenadasC(i).Split("x")
            pnSelector = New Panel
            ' Each panel is named after its index in the picture box at the moment it is created.
            pnSelector.Name = pbInterprete.Controls.Count
            Dim p1 As Double = calcularProporcionesInterpretar(pbInterprete, PBORIGEN_W, coordenadasN(0), "x")
            Dim p2 As Double = calcularProporcionesInterpretar(pbInterprete, PBORIGEN_H, coordenadasN(1), "y")
            pnSelector.Location = New Point(p1, p2)
            p1 = calcularProporcionesInterpretar(pbInterprete, PBORIGEN_W, coordenadasN(2), "x")
            p2 = calcularProporcionesInterpretar(pbInterprete, PBORIGEN_H, coordenadasN(3), "y")
            pnSelector.Size = New Size(p1, p2)
            pnSelector.BackColor = colorMarcador
            ' A click on a marker selects it through clickSeleccionarMarecador.
            AddHandler pnSelector.Click, AddressOf clickSeleccionarMarecador
            pbInterprete.Controls.Add(pnSelector)
        Next
        ' With revision True, the markers are only drawn and kept, and the result is empty.
        ' Otherwise the analysis reader is tried first, using the gbInterprete caption as the
        ' field name, and reading the drawn panels is the fallback. limpiarControles then disposes
        ' the panels.
        If Not revision Then
            Traza("Campo " & frmInterprete.gbInterprete.Text & ": " & coordenadas)
            If _analisis IsNot Nothing Then
                interpretacion = modInterpreteRapido.LeerCampo(_analisis, coordenadas, frmInterprete.gbInterprete.Text, PBORIGEN_W, PBORIGEN_H)
                If interpretacion <> "" Then interpretacion = depurarInterpretacion(interpretacion, frmInterprete.gbInterprete.Text)
            End If
            If interpretacion = "" Then interpretacion = interpretarFagmentos()
            If limpiarControles Then limpiarMarcadores(pbInterprete)
            pbInterprete.Refresh()
        End If
        Return interpretacion
    End Function
    ''' <summary>
    ''' Disposing a control removes it from its parent's collection, so the count drops on each pass
    ''' and the loop ends.
    ''' </summary>
    Private Sub limpiarMarcadores(pb As PictureBox)
        While pb.Controls.Count > 0
            pb.Controls(0).Dispose()
        End While
    End Sub
    ''' <summary>
    ''' Treats every control in the picture box as a Panel, cleans each reading with the current
    ''' field caption and joins the non-empty ones with ';'. With no declared return type, it
    ''' returns Object.
    ''' </summary>
    Friend Function interpretarFagmentos()
        Dim interpretacion As String = ""
        For Each c As Panel In frmInterprete.pbInterprete.Controls
            Dim interpretacionFragmento As String = interpretarFragmento(frmInterprete.pbInterprete, c)
            interpretacionFragmento = depurarInterpretacion(interpretacionFragmento, frmInterprete.gbInterprete.Text)

            If interpretacionFragmento <> "" Then
                If interpretacion <> "" Then interpretacion += ";"
                interpretacion += interpretacionFragmento
            End If
        Next
        Return interpretacion
    End Function

    ''' <summary>
    ''' Goes through the form's default instance rather than frmInterprete. It repaints every marker
    ''' in the base colour, then marks and stores the clicked one.
    ''' </summary>
    Private Sub clickSeleccionarMarecador(sender As Object, e As EventArgs)
        Dim g1 As Panel = sender
        For Each ctrl As Control In frmEditarAsientoInterprete.pbInterprete.Controls
            ctrl.BackColor = colorMarcador
        Next
        frmEditarAsientoInterprete.pnMarcadorSeleccionado = g1
        frmEditarAsientoInterprete.pnMarcadorSeleccionado.BackColor = colorMarcadorSeleccionado
        frmEditarAsientoInterprete.pbInterprete.Focus()
    End Sub
    ''' <summary>
    ''' Starts a hand-drawn marker at the given point with no size, which tamañoReferencia sets
    ''' later. The picture box is cleared first, so the new panel is always named "0".
    ''' </summary>
    Friend Sub NuevaInterpretacion(frmInterprete As frmEditarAsientoInterprete, x As Integer, y As Integer)
        frmInterprete.pbInterprete.Controls.Clear()
        pnSelector = New Panel
        pnSelector.Name = frmInterprete.pbInterprete.Controls.Count
        pnSelector.Location = New Point(x, y)
        pnSelector.BackColor = colorMarcador
        AddHandler pnSelector.Click, AddressOf clickSeleccionarMarecador
        frmInterprete.pbInterprete.Controls.Add(pnSelector)
    End Sub
    ''' <summary>
    ''' Stretches the current marker to the given point. Exceptions, such as pnSelector still being
    ''' Nothing, are swallowed and the size stays as it was.
    ''' </summary>
    Friend Sub tamañoReferencia(x As Integer, y As Integer)
        Try
            pnSelector.Size = New Size(x - pnSelector.Left, y - pnSelector.Top)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads all current markers, cleans the joined text once more and shows it;
    ''' guardarInterpretacionOcr then stores both the value and the areas.
    ''' </summary>
    Friend Sub establecerInterpretacion()
        Dim interpretacion As String
        interpretacion = interpretarFagmentos()
        interpretacion = depurarInterpretacion(interpretacion, frmInterprete.gbInterprete.Text)
        frmInterprete.lbInterprete.Text = interpretacion
        guardarInterpretacionOcr(interpretacion, frmInterprete)
    End Sub
    Friend Sub guardarInterpretacionOcr(interpretacion As String, frmInterprete As frmEditarAsientoInterprete)
        Dim pbInterprete As PictureBox = frmInterprete.pbInterprete
        Dim idSubcuenta As Integer = 0
        If frmInterprete.lbIdSubcuenta.Text <> "" Then idSubcuenta = frmInterprete.lbIdSubcuenta.Text
        ' Nothing is stored unless at least one marker exists and lbIdSubcuenta holds a non-zero
        ' id. The caption must be exactly 'Fecha', 'Numero', 'Base1'..'Base4',
        ' 'TipoIva1'..'TipoIva4', 'TipoRe1'..'TipoRe4', 'TipoRet1'..'TipoRet4' or 'Total'; any
        ' other caption does nothing.
        If pbInterprete.Controls.Count > 0 And idSubcuenta <> 0 Then
            Select Case frmInterprete.gbInterprete.Text
                Case "Fecha"
                    frmInterprete.lbInterprete.Text = interpretacion
                    ' The year comes from the exercise label with its slashes removed.
                    frmInterprete.txtFecha.Text = formatoDDMM(interpretacion, frmInterprete.lbejercicio.Text.Replace("/", ""))
                    guardarInterpretado(frmInterprete, idSubcuenta, "fecha")
                Case "Numero"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtNumero.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "numero")
                Case "Base1"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtBase1.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "base1")
                    ' A new base recalculates that line with its current operation type and rates.
                    frmInterprete.calcularLinea(frmInterprete.txtTipoOperacion1.Text, frmInterprete.txtBase1.Text, frmInterprete.txtTipoIva1.Text, frmInterprete.txtTipoRe1.Text, frmInterprete.txtTipoRet1.Text, 1)
                Case "Base2"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtBase2.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "base2")
                    frmInterprete.calcularLinea(frmInterprete.txtTipoOperacion2.Text, frmInterprete.txtBase2.Text, frmInterprete.txtTipoIva2.Text, frmInterprete.txtTipoRe2.Text, frmInterprete.txtTipoRet2.Text, 2)
                Case "Base3"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtBase3.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "base3")
                    frmInterprete.calcularLinea(frmInterprete.txtTipoOperacion3.Text, frmInterprete.txtBase3.Text, frmInterprete.txtTipoIva3.Text, frmInterprete.txtTipoRe3.Text, frmInterprete.txtTipoRet3.Text, 3)
                Case "Base4"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtBase4.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "base4")
                    frmInterprete.calcularLinea(frmInterprete.txtTipoOperacion4.Text, frmInterprete.txtBase4.Text, frmInterprete.txtTipoIva4.Text, frmInterprete.txtTipoRe4.Text, frmInterprete.txtTipoRet4.Text, 4)
                Case "TipoIva1"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoIva1.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "iva1")
                Case "TipoIva2"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoIva2.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "iva2")
                Case "TipoIva3"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoIva3.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "iva3")
                Case "TipoIva4"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoIva4.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "iva4")
                Case "TipoRe1"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoRe1.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "re1")

                Case "TipoRe2"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoRe2.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "re2")

                Case "TipoRe3"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoRe3.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "re3")

                Case "TipoRe4"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoRe4.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "re4")
                Case "TipoRet1"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoRet1.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "ret1")

                Case "TipoRet2"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoRet2.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "ret2")

                Case "TipoRet3"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoRet3.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "ret3")

                Case "TipoRet4"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTipoRet4.Text = interpretacion
                    guardarInterpretado(frmInterprete, idSubcuenta, "ret4")
                Case "Total"
                    frmInterprete.lbInterprete.Text = interpretacion
                    frmInterprete.txtTotal.Text = interpretacion
                    ' The form is recalculated from the total before the total's areas are saved.
                    frmInterprete.calcularPorTotal()
                    guardarInterpretado(frmInterprete, idSubcuenta, "total")
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Stores the current markers' areas in the column named by campo, which only ever comes from
    ''' the literals in guardarInterpretacionOcr. The CIF lookup joins the subcuenta to its supplier
    ''' or client. If the lookup fails, nothing is saved.
    ''' </summary>
    Private Sub guardarInterpretado(frmInterprete As frmEditarAsientoInterprete, idSubcuenta As Integer, campo As String)
        Dim cif As String
        Try
            Select Case frmInterprete.txtTipoDocumento.Text
                Case "Fact. Recibida"
                    cif = consultar("SELECT gast_proveedores.cif FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE cont_subcuentas.id=" & idSubcuenta & "", bdEmpresaServer).Rows(0)(0)
                Case "Fact. Expedida"
                    cif = consultar("SELECT ing_clientes.cif FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id WHERE cont_subcuentas.id=" & idSubcuenta & "", bdEmpresaServer).Rows(0)(0)
            End Select
        Catch ex As Exception
            Exit Sub
        End Try
        Dim cadenaFinal As String = ""
        For Each c As Control In frmInterprete.pbInterprete.Controls
            If cadenaFinal <> "" Then cadenaFinal += ";"
            ' Each panel's bounds go from screen to stored units, giving four 'x'-separated
            ' numbers joined by ';', the format mapearImagenInterprete reads.
            Dim p1 As Double = calcularProporcionesGuardar(frmInterprete.pbInterprete, frmInterprete.PBORIGEN_W, c.Left, "x")
            Dim p2 As Double = calcularProporcionesGuardar(frmInterprete.pbInterprete, frmInterprete.PBORIGEN_H, c.Top, "y")
            Dim p3 As Double = calcularProporcionesGuardar(frmInterprete.pbInterprete, frmInterprete.PBORIGEN_W, c.Width, "x")
            Dim p4 As Double = calcularProporcionesGuardar(frmInterprete.pbInterprete, frmInterprete.PBORIGEN_H, c.Height, "y")
            cadenaFinal &= p1 & "x" & p2 & "x" & p3 & "x" & p4
        Next
        Select Case frmInterprete.txtTipoDocumento.Text
            Case "Fact. Recibida"
                ' Received invoices keep one row per supplier CIF in the common database, created
                ' the first time that CIF is used.
                Dim cifSql As String = cif.Replace("'", "''")
                If consultar("SELECT * FROM cont_facturas_ocr WHERE cif='" & cifSql & "'", bdComunServer).Rows.Count = 0 Then
                    execSql("INSERT INTO cont_facturas_ocr (cif) VALUES('" & cifSql & "')", bdComunServer)
                End If
                execSql("UPDATE cont_facturas_ocr SET " & campo & "='" & cadenaFinal & "' WHERE  cif='" & cifSql & "'", bdComunServer)
            Case "Fact. Expedida"
                ' Issued invoices share one layout in the company database: the first save inserts
                ' a row and later saves update every row.
                If consultar("SELECT * FROM cont_facturas_ocr", bdEmpresaServer).Rows.Count = 0 Then
                    execSql("INSERT INTO cont_facturas_ocr (" & campo & ") VALUES ('" & cadenaFinal & "')", bdEmpresaServer)
                Else
                    execSql("UPDATE cont_facturas_ocr SET " & campo & "='" & cadenaFinal & "'", bdEmpresaServer)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Normalises an OCR reading by field caption. Empty text or an empty caption is returned
    ''' trimmed, and 'Subcuenta' is only trimmed.
    ''' </summary>
    Friend Function depurarInterpretacion(interpretacion As String, campo As String) As String
        interpretacion = interpretacion.Trim
        If interpretacion = "" Or campo = "" Then Return interpretacion
        Select Case campo
            Case "Subcuenta"

            Case "Fecha"
                ' Month names become numbers and S becomes 5 before every non-digit is dropped;
                ' the remaining digits are formatted with the current year as the default.
                interpretacion = ReemplazarMesesPorNumeros(interpretacion)
                interpretacion = interpretacion.Replace("S", "5")
                interpretacion = Regex.Replace(interpretacion, "[^0-9]", "")
                If interpretacion <> "" Then
                    interpretacion = formatoCortoFecha(interpretacion, Date.Now.Year)
                End If
            Case "Numero"
                ' Drops at most one non-alphanumeric character at each end, removes spaces,
                ' upper-cases and turns O into 0, so '#A-12 O.' gives 'A-120'. A reading that
                ' empties makes Substring throw; that is swallowed and the text stays as it was at
                ' that point.
                Try
                    Dim expr As Regex = New Regex("[a-zA-Z0-9]")
                    If Not expr.IsMatch(interpretacion.Substring(0, 1)) Then
                        interpretacion = interpretacion.Remove(0, 1)
                    End If
                    If Not expr.IsMatch(interpretacion.Substring(interpretacion.Length - 1, 1)) Then
                        interpretacion = interpretacion.Remove(interpretacion.Length - 1, 1)
                    End If
                    interpretacion = interpretacion.Replace(" ", "").ToUpper
                    interpretacion = interpretacion.Replace("O", "0")
                Catch ex As Exception
                End Try
            Case Else
                ' Numeric fields get up to 11 passes, stopping once the text is numeric or empty.
                ' Each pass keeps digits, '.', ',' and '-', then drops one non-digit at the start
                ' unless it is '-', and one at the end. 'Total: 1.234,50 EUR' becomes '1.234,50',
                ' then '1234,50', because a dot next to a comma is taken as a thousands mark.
                Dim c As Integer = 0
                While c <= 10
                    interpretacion = Regex.Replace(interpretacion, "[^0-9.,-]", "")
                    If interpretacion = "" Then Exit While
                    'Remover caracter del inicio hasta que el primero sea numerico
                    Dim expr As Regex = New Regex("[0-9]")
                    If Not expr.IsMatch(interpretacion.Substring(0, 1)) AndAlso interpretacion.Substring(0, 1) <> "-" Then
                        interpretacion = interpretacion.Remove(0, 1)
                    End If
                    If interpretacion = "" Then Exit While
                    'Remover caracter del final hasta que el primero sea numerico
                    If Not expr.IsMatch(interpretacion.Substring(interpretacion.Length - 1, 1)) Then
                        interpretacion = interpretacion.Remove(interpretacion.Length - 1, 1)
                    End If
                    'si hay punto y coma, remover los puntos
                    If interpretacion.Contains(".") And interpretacion.Contains(",") Then interpretacion = interpretacion.Replace(".", "")

                    'remover segunda coma
                    Dim countComas2 = (From c1 As Char In interpretacion Where c1 = "," Select c1).Count
                    If countComas2 > 1 Then
                        Dim cc = 0
                        For n As Integer = 0 To Len(interpretacion) - 1
                            Try
                                If interpretacion(n) = "," Then
                                    interpretacion = interpretacion.Remove(n, 1)
                                    cc += 1
                                    If countComas2 - 1 = cc Then Exit For
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    End If
                    ' A single dot with no comma is read as the decimal mark and becomes a comma,
                    ' so '12.5' turns into '12,5'.
                    If interpretacion.Split(".").Length - 1 = 1 Then
                        If interpretacion.Split(",").Length - 1 = 0 Then
                            interpretacion = interpretacion.Replace(".", ",")
                        Else
                            interpretacion = interpretacion.Replace(".", "")
                        End If
                    End If
                    ' IsNumeric and FormatNumber follow the current culture, and a numeric result
                    ' ends the loop at the check below.
                    If IsNumeric(interpretacion) Then interpretacion = FormatNumber(interpretacion)
                    If interpretacion = "" Then Exit While
                    c += 1
                    If IsNumeric(interpretacion) Then Exit While
                End While
        End Select
        Return interpretacion.Trim
    End Function

End Module
