' Reads a purchase invoice image by OCR and fills the purchase editing form with the supplier, the
' date and the number. interpretar is the entry point: it locks the interpreter controls, clears
' the form and hands over to interpretardocumento. That method finds the supplier by reading the
' top and bottom bands of the page and matching the text against the rows of cargarSujetos. It
' then reads the date and number areas whose coordinates are stored in the matched row, through
' mapearImagen and depurar. The picture box given to interpretar is kept in pbDocumento, which
' mapearImagen and the fragment reader use, so interpretar must run first.
Imports System.Collections.Concurrent
Imports System.Text.RegularExpressions

Module modInterpreteCompraNeo
    ''' <summary>
    ''' Set on every call to interpretar and read by mapearImagen; it stays Nothing until
    ''' interpretar has run once.
    ''' </summary>
    Private pbDocumento As PictureBox

    ''' <summary>
    ''' Returns one row per supplier subaccount starting with 400 or 410, left-joined to the OCR
    ''' template rows that share its CIF, so suppliers without a template still appear with null
    ''' template columns. Rows carrying the company's own CIF are left out, so that CIF printed on
    ''' an invoice cannot select a supplier.
    ''' </summary>
    Friend Function cargarSujetos() As DataTable
        Dim consulta = "SELECT" _
                      + " gast_proveedores.id," _
                      + " gast_proveedores.nombrecomercial," _
                  + " CONCAT(gast_proveedores.nombre,' ',gast_proveedores.apellido1,' ', gast_proveedores.apellido2) AS sujeto," _
                  + "  gast_proveedores.cif," _
                  + " gast_proveedores.telefono," _
                  + " gast_proveedores.telefono2," _
                  + " gast_proveedores.fax," _
                  + " gast_proveedores.email," _
                  + " cont_subcuentas.subcuenta AS codSubcuenta," _
                  + " cont_facturas_ocr.id," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.referencia," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.fecha," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.numero," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base1," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base2," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base3," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base4," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva1," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva2," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva3," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva4," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re1," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re2," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re3," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re4," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret1," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret2," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret3," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret4," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.total," _
                  + " " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.comas," _
                  + " 'gasto' tipo" _
                  + " FROM gast_proveedores" _
                  + " JOIN cont_subcuentas" _
                  + " ON gast_proveedores.id=cont_subcuentas.idorigen" _
                  + " LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr" _
                  + " ON gast_proveedores.cif=" & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.cif" _
                  + " WHERE gast_proveedores.cif<>'" & RWEMPRESA("cif") & "'" _
                  + " AND (SUBSTRING(cont_subcuentas.subcuenta, 1, 3)='400' OR SUBSTRING(cont_subcuentas.subcuenta, 1, 3)='410')"
        ' Most frequently used subaccounts come first in the table; the parallel search below does
        ' not keep this order when choosing among several matches.
        consulta &= " ORDER BY cont_subcuentas.frecuencia DESC"
        Return consultar(consulta, bdEmpresaServer)
    End Function

    ''' <summary>
    ''' fila is the index of the inbox item in lvBuzon that gets marked if a duplicate is found. The
    ''' Finally block re-enables the interpreter controls even when reading throws. limpiar(False)
    ''' keeps the loaded image and lbId.
    ''' </summary>
    Friend Sub interpretar(tbSujetos As DataTable, pBORIGEN_H As Double, pBORIGEN_W As Double, pbInterprete As PictureBox, fila As Integer)
        pbDocumento = pbInterprete
        frmEditarCompraProductos.pnControlesInterprete.Enabled = False
        Try
            limpiar(False)
            interpretardocumento(tbSujetos, pBORIGEN_H, pBORIGEN_W, fila)
        Finally
            frmEditarCompraProductos.pnControlesInterprete.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Stops after clearing the form when no supplier matches. Otherwise it writes the supplier to
    ''' the form, then the date, then the number, because the duplicate check needs both the date
    ''' and the number.
    ''' </summary>
    Private Sub interpretardocumento(tbSujetos As DataTable, PBORIGEN_H As Double, PBORIGEN_W As Double, fila As Integer)
        Dim cadena As String

        Dim rwProveedor = buscarRwProveedor(tbSujetos, PBORIGEN_H, PBORIGEN_W)
        If rwProveedor Is Nothing Then
            limpiar(False)
            Return
        End If
        Dim idProveedor = CInt(rwProveedor("id"))
        With frmEditarCompraProductos
            .rwSujetoEncontrado = rwProveedor
            .lbIdProveedor.Text = idProveedor
            .txtCif.Text = rwProveedor("cif")
            .txtNombre.Text = rwProveedor("sujeto")
        End With

        ' Interpretar fecha
        Dim fecha As String = If(IsDBNull(rwProveedor("fecha")), DateTime.Now.ToShortDateString(), depurar(mapearImagen(rwProveedor("fecha"), "", 0, True, PBORIGEN_H, PBORIGEN_W), "Fecha"))
        ' fecha is today's date when the supplier row has no date coordinates; otherwise it is the
        ' OCR text of those coordinates, cleaned as "Fecha". An empty value means nothing was
        ' read, and the date box stays as limpiar left it.
        If Not String.IsNullOrEmpty(fecha) Then
            ' The first character of lbejercicio is dropped and the rest is parsed as the fiscal
            ' year. A date from another year is refused with a notice and the date box is emptied.
            Dim ejercicio As Integer = Integer.Parse(frmEditarCompraProductos.lbejercicio.Text.Remove(0, 1))
            If ejercicio = CDate(fecha).Year Then
                Dim fechaNormalizada = formatoDDMM(fecha, ejercicio)
                frmEditarCompraProductos.txtFecha.Text = fechaNormalizada
            Else
                MsgBox("La fecha de la factura no coincide con el ejercicio actual", vbInformation, "Aviso")
                frmEditarCompraProductos.txtFecha.Text = ""
            End If
        End If

        ' Interpretar número
        cadena = If(IsDBNull(rwProveedor("numero")), "", depurar(mapearImagen(rwProveedor("numero"), "", 0, True, PBORIGEN_H, PBORIGEN_W), "Numero"))
        ' The number is only written when the cleaned OCR text is not empty, and it is only
        ' checked for duplicates when a date was also obtained.
        If Not String.IsNullOrEmpty(cadena) Then
            frmEditarCompraProductos.txtNumero.Text = cadena
            If Not String.IsNullOrEmpty(fecha) Then
                ' comprobarDuplicado returns 0 or an existing id, so any nonzero id counts as True
                ' here. The inbox row is painted yellow, column 3 gets the message and column 4
                ' gets the id of the existing purchase.
                Dim idDuplicada = comprobarDuplicado(CDate(fecha), cadena, idProveedor)
                If idDuplicada Then
                    Dim mnResultado = $"Ya existe una compra en la {fecha} con el número {cadena} de {rwProveedor("sujeto")}"
                    With frmEditarCompraProductos.lvBuzon.Items(fila)
                        .BackColor = Color.Yellow
                        .SubItems(3).Text = mnResultado
                        .SubItems(4).Text = idDuplicada.ToString()
                    End With
                    MsgBox(mnResultado, vbInformation, "Aviso")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks in gast_compras for the same supplier and number within the twelve months up to and
    ''' including the invoice date. For example, an invoice dated 15 March matches purchases from 15
    ''' March of the previous year through that day. Single quotes in the number are doubled for the
    ''' SQL literal. Returns the first id found, or 0.
    ''' </summary>
    Private Function comprobarDuplicado(fecha As Date, numero As String, idProveedor As Integer) As Integer
        Dim fechaInicio = formatoFechaDb(fecha.AddMonths(-12))
        Dim fechaFin = formatoFechaDb(fecha)
        Dim tbDuplicado = consultar($"SELECT id FROM gast_compras WHERE idproveedor = {idProveedor} AND numero = '{numero.Replace("'", "''")}' AND fecha BETWEEN '{fechaInicio}' AND '{fechaFin}'", bdEmpresaServer)
        Return If(tbDuplicado.Rows.Count > 0, Convert.ToInt32(tbDuplicado.Rows(0)("id")), 0)
    End Function

    ''' <summary>
    ''' Reads two bands of the page in source-image units. For a page 1200 high and 900 wide, the
    ''' first band is 0x0x900x420 (a third of the height plus 20) and the second is 0x960x900x240
    ''' (the bottom fifth). mapearImagen scales both bands and joins the text they yield.
    ''' </summary>
    Private Function buscarRwProveedor(tbSujetos As DataTable, pBORIGEN_H As Double, pBORIGEN_W As Double) As DataRow
        If tbSujetos Is Nothing OrElse tbSujetos.Rows.Count = 0 Then
            Return Nothing
        End If

        ' Fields compared against the page text; columns missing from the table or holding DBNull
        ' are skipped.
        Dim camposClaveProveedor = New String() {"nombrecomercial", "sujeto", "cif", "telefono", "telefono2", "fax", "email"}

        Dim yD As Double = FormatNumber(pBORIGEN_H / 3 + 20)
        Dim wA = pBORIGEN_W
        Dim coordenadas1 = $"0x0x{wA}x{yD}"

        yD = FormatNumber(pBORIGEN_H / 5)
        Dim yA = pBORIGEN_H - yD
        Dim wD = pBORIGEN_W

        Dim coordenadas2 = $"0x{yA}x{wD}x{yD}"
        Dim coordenadas3 = $"{coordenadas1};{coordenadas2}"

        Dim textoOrigen = mapearImagen(coordenadas3, "", 0, True, pBORIGEN_H, pBORIGEN_W)
        If String.IsNullOrEmpty(textoOrigen) Then
            Return Nothing
        End If
        ' Both the page text and the supplier fields are reduced to uppercase letters and digits,
        ' so spacing, punctuation and case do not prevent a match. For example, "Ab 12-3" becomes
        ' "AB123".
        textoOrigen = Regex.Replace(textoOrigen.Trim(), "[^0-9a-zA-Z]", "").ToUpper()

        ' Objeto de bloqueo del bucle paralelo para Parallel.For
        Dim lockObj As New Object
        Dim encontro As Boolean = False
        Dim sujetoOrigen As DataRow = Nothing

        ' Rows are tested in parallel. The lock ensures only one row is stored, and state.Stop
        ' prevents new iterations from starting. When several rows match, the one kept depends on
        ' thread timing rather than on table order.
        Parallel.For(0, tbSujetos.Rows.Count, Sub(i, state)
                                                  Dim camposSujeto As New List(Of String)
                                                  ' Recorrer todos los campos buscando coincidencia
                                                  For Each campo In camposClaveProveedor
                                                      If tbSujetos.Rows(i).Table.Columns.Contains(campo) AndAlso Not IsDBNull(tbSujetos.Rows(i)(campo)) Then
                                                          camposSujeto.Add(Regex.Replace(tbSujetos.Rows(i)(campo).ToString().Trim(), "[^0-9a-zA-Z]", "").ToUpper())
                                                      End If
                                                  Next
                                                  ' Empty normalized values are skipped because an
                                                  ' empty string is contained in any text and would
                                                  ' match every page.
                                                  If camposSujeto.Any(Function(valor) Not String.IsNullOrEmpty(valor) AndAlso textoOrigen.Contains(valor)) Then
                                                      SyncLock lockObj
                                                          If Not encontro Then
                                                              sujetoOrigen = tbSujetos.Rows(i)
                                                              encontro = True
                                                              state.Stop()
                                                          End If
                                                      End SyncLock
                                                  End If
                                              End Sub)
        Return sujetoOrigen
    End Function

    ''' <summary>
    ''' coordenadas holds sections separated by ";", and each section holds four numbers separated
    ''' by "x": x, y, width and height in source-image units. Each section needs all four numbers.
    ''' Each value is scaled to pbDocumento, every region is read in parallel, empty results are
    ''' dropped and the rest are joined with ";". The ConcurrentBag does not keep section order, so
    ''' with several regions the joined text may be in any order.
    ''' </summary>
    Friend Function mapearImagen(coordenadas As String, coordenadasComplementarias As String, desplazamientoY As Integer, limpiarControles As Boolean, PBORIGEN_H As Decimal, PBORIGEN_W As Decimal) As String
        If String.IsNullOrEmpty(coordenadas) Then
            Return ""
        End If

        ' Dividir la cadena de coordenadas en secciones separadas por ";"
        Dim secciones = coordenadas.Split(";")

        ' Crear una lista para almacenar las áreas de interés
        Dim areasInteres As New List(Of Rectangle)

        For Each seccion In secciones
            Dim coords = seccion.Split("x")

            Dim x As Double = calcularProporcionesInterpretar(pbDocumento, PBORIGEN_W, coords(0), "x")
            Dim y As Double = calcularProporcionesInterpretar(pbDocumento, PBORIGEN_H, coords(1), "y")
            Dim width As Double = calcularProporcionesInterpretar(pbDocumento, PBORIGEN_W, coords(2), "x")
            Dim height As Double = calcularProporcionesInterpretar(pbDocumento, PBORIGEN_H, coords(3), "y")

            ' Añadir el área de interés a la lista
            areasInteres.Add(New Rectangle(x, y, width, height))
        Next

        ' Interpretación concurrente de todas las áreas de interés
        Dim resultados = New ConcurrentBag(Of String)()
        Parallel.ForEach(areasInteres, Sub(region)
                                           Dim resultadoOCR = interpretarFragmentoNeo(pbDocumento, region)
                                           ' The picture box's Text is passed as the field name.
                                           ' When it is empty, depurar only trims the text.
                                           resultadoOCR = depurar(resultadoOCR, pbDocumento.Text)
                                           If Not String.IsNullOrEmpty(resultadoOCR) Then
                                               resultados.Add(resultadoOCR)
                                           End If
                                       End Sub)

        ' Combinar los resultados
        Dim resultadoCombinado = String.Join(";", resultados)

        ' Limpiar los controles después del procesamiento
        If limpiarControles Then
            pbDocumento.Controls.Clear()
        End If

        ' Refrescar el PictureBox para asegurar que no se dibujen cuadros residuales
        pbDocumento.Refresh()

        Return resultadoCombinado
    End Function

    ''' <summary>
    ''' Returns an empty string when there is no image or the region has zero width or height. After
    ''' OCR, characters other than letters, digits and , . # @ / - are turned into spaces rather
    ''' than removed, so word gaps survive for the later matching and cleaning.
    ''' </summary>
    Private Function interpretarFragmentoNeo(pbPdf As PictureBox, region As Rectangle) As String
        Dim resultadoOCR As String = ""
        If pbPdf.Image IsNot Nothing AndAlso region.Width > 0 AndAlso region.Height > 0 Then
            Dim recorte As Bitmap
            ' The regions are read in parallel and the image cannot be used by two threads at once.
            SyncLock pbPdf
                recorte = recortarImagen(pbPdf.Image, pbPdf.Width, pbPdf.Height, region.X, region.Y, region.Width, region.Height)
            End SyncLock
            resultadoOCR = ocrNeo(recorte, False, "FACTURA")
            resultadoOCR = Regex.Replace(resultadoOCR, "[^0-9A-Za-z,.#@/-]", " ")
        End If
        Return resultadoOCR
    End Function

    ''' <summary>
    ''' Cleans OCR text according to the field. "Fecha" maps month names to numbers, reads S as 5,
    ''' keeps only digits and formats them as a date. "Numero" drops at most one leading and one
    ''' trailing non-alphanumeric character, then removes spaces and uppercases, so "-A 12/" becomes
    ''' "A12". Any other non-empty field is treated as an amount. Empty text or an empty field name
    ''' only gets trimmed.
    ''' </summary>
    Private Function depurar(interpretacion As String, campo As String) As String
        interpretacion = interpretacion.Trim()
        If String.IsNullOrEmpty(interpretacion) OrElse String.IsNullOrEmpty(campo) Then
            Return interpretacion
        End If

        Select Case campo
            Case "Fecha"
                interpretacion = ReemplazarMesesPorNumeros(interpretacion).Replace("S", "5").Trim()
                interpretacion = Regex.Replace(interpretacion, "[^0-9]", "")
                If Not String.IsNullOrEmpty(interpretacion) Then interpretacion = formatoCortoFecha(interpretacion, Date.Now.Year)

            Case "Numero"
                ' 1. Quitar caracteres que empiecen o terminen el código, siempre que no sean A-Z, a-z o 0-9
                Dim patronAlfanumerico As New Regex("[a-zA-Z0-9]")
                If interpretacion.Length > 0 Then
                    ' Eliminar el primer carácter si no es alfanumérico
                    If Not patronAlfanumerico.IsMatch(interpretacion(0)) Then
                        interpretacion = interpretacion.Substring(1)
                    End If
                    ' Eliminar el último carácter si no es alfanumérico
                    If interpretacion.Length > 0 AndAlso Not patronAlfanumerico.IsMatch(interpretacion.Last) Then
                        interpretacion = interpretacion.Substring(0, interpretacion.Length - 1)
                    End If
                End If
                interpretacion = interpretacion.Replace(" ", "").ToUpper()

            Case Else
                ' Intentar reducir la cadena numérica hasta que sea numérica
                For i As Integer = 0 To 10
                    If IsNumeric(interpretacion) Then Exit For

                    ' Paso 0: Quitar caracteres no numéricos 
                    interpretacion = Regex.Replace(interpretacion, "[^0-9.,-]", "").Trim()
                    If String.IsNullOrEmpty(interpretacion) Then Exit For

                    ' Paso 1: Elimina caracteres finales e iniciales no numéricos
                    If Not Char.IsDigit(interpretacion.First) AndAlso interpretacion.First <> "-" Then interpretacion = interpretacion.Substring(1)
                    If String.IsNullOrEmpty(interpretacion) Then Exit For
                    If Not Char.IsDigit(interpretacion.Last) Then interpretacion = interpretacion.Substring(0, interpretacion.Length - 1)

                    ' Si hay puntos y comas, quitar los puntos
                    If interpretacion.Contains(".") AndAlso interpretacion.Contains(",") Then interpretacion = interpretacion.Replace(".", "")

                    ' Paso 2: Contar la cantidad de "." y "," en la cadena
                    ' Si hay solo un punto y no hay ",", cambiar a "," (de cara a cobol)
                    ' Si hay mas de un "," dejar solo el último
                    Dim countComas As Integer = interpretacion.Count(Function(c) c = ",")
                    ' Keeps only the last comma. For "1,234,56", the comma at index 1 is removed
                    ' and the loop stops, leaving "1234,56".
                    If countComas > 1 Then
                        Dim comaCount As Integer = 0
                        Dim totalcoma As Integer = interpretacion.Length - 1
                        For j As Integer = 0 To totalcoma
                            If interpretacion(j) = "," Then
                                interpretacion = interpretacion.Remove(j, 1)
                                comaCount += 1
                                If comaCount >= countComas - 1 Then Exit For
                            End If
                        Next
                    End If
                    Dim countPuntos As Integer = interpretacion.Count(Function(c) c = ".")
                    ' A single dot with no comma is taken as the decimal mark and becomes a comma,
                    ' so "12.5" becomes "12,5". Several dots are taken as thousands separators and
                    ' removed, so "1.234.567" becomes "1234567".
                    If countPuntos = 1 Then
                        If interpretacion.Count(Function(c) c = ",") = 0 Then
                            interpretacion = interpretacion.Replace(".", ",")
                        End If
                    End If
                    If countPuntos > 1 Then
                        interpretacion = interpretacion.Replace(".", "")
                    End If

                    ' Paso 3: Formatear a decimal solo números positivos
                    If IsNumeric(interpretacion) Then interpretacion = FormatNumber(interpretacion, 2)
                Next
        End Select
        Return interpretacion.Trim()
    End Function

    ''' <summary>
    ''' id True also clears lbId and the loaded image. calcularTotal runs after lvListado is
    ''' emptied, so the totals are recomputed from an empty list.
    ''' </summary>
    Friend Sub limpiar(id As Boolean)
        With frmEditarCompraProductos
            If id Then
                .lbId.Text = ""
                .pbInterprete.Image = Nothing
            End If
            .lbFoco.Text = ""
            .lbInterprete.Text = ""
            .lbIdProveedor.Text = ""
            .txtCif.Text = ""
            .txtNombre.Text = ""
            .txtFecha.Text = ""
            .txtNumero.Text = ""
            .lvListado.Items.Clear()
            .calcularTotal()
            .lbFoco.Text = ""
            .lbInterprete.Text = ""
        End With
    End Sub

End Module
