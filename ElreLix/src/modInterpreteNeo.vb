' Reads invoices from the company mailbox and fills the entry form frmInterpreteAsientoNeo from
' them by OCR. cargarBuzon lists the mailbox files, cargarImagen shows the chosen one, and
' cargarSujetos loads the candidate suppliers or clients together with the stored coordinate
' templates for their invoices. interpretar then stores the picture box in the shared field
' pbDocumento, which every later OCR step reads. interpretarDocumento first identifies the subject
' by finding its name, CIF, phone or email in the top and bottom of the page. It then reads the
' matched row's date, number and total regions in parallel through mapearImagen, cleans each with
' depurar and writes it to the form, stopping early when comprobarDuplicado finds the same number
' already entered.
Imports System.Collections.Concurrent
Imports System.Text.RegularExpressions

Module modInterpreteNeo
    Private pnSelector As Panel
    Private pbDocumento As PictureBox
    ''' <summary>
    ''' Translucent fill (alpha 75 of 255) for the marker panels inside pbDocumento.
    ''' clickSeleccionarMarecador resets every marker to this colour before painting the clicked one
    ''' with colorMarcadorSeleccionado.
    ''' </summary>
    Private colorMarcador As Color = Color.FromArgb(75, Color.Cyan)
    Private colorMarcadorSeleccionado As Color = Color.FromArgb(75, Color.Blue)

    ''' <summary>
    ''' Returns one row per subject, with the OCR template columns (fecha, numero, total and others)
    ''' holding the coordinate strings that mapearImagen reads. The company's own CIF is excluded so
    ''' it can never be matched as the other party. Rows come ordered by subcuenta frequency, most
    ''' used first.
    ''' </summary>
    Friend Function cargarSujetos(tipoDocumento As String) As DataTable
        Dim dtSujetos As DataTable = Nothing

        Select Case tipoDocumento
            ' Received invoices use suppliers whose subcuenta starts with 400 or 410. Their
            ' template is looked up by CIF in the shared USUARIOSERVIDOR_god_comun database, so a
            ' supplier with no template still appears, with null template columns.
            Case "Fact. Recibida"
                dtSujetos = consultar("SELECT gast_proveedores.nombrecomercial, CONCAT(gast_proveedores.nombre,' ',gast_proveedores.apellido1,' ', gast_proveedores.apellido2) AS sujeto, " &
                                      " gast_proveedores.cif, gast_proveedores.telefono, gast_proveedores.telefono2, gast_proveedores.fax, gast_proveedores.email, " &
                                      "cont_subcuentas.subcuenta AS codSubcuenta, cont_facturas_ocr.id, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.referencia, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.fecha, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.numero, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base2, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base4, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva2, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva4, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re2, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re4, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret2, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret4, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.total, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.comas, 'gasto' tipo " &
                                      "FROM gast_proveedores JOIN cont_subcuentas ON gast_proveedores.id=cont_subcuentas.idorigen LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr ON gast_proveedores.cif=" & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.cif WHERE gast_proveedores.cif<>'" & escaparSql(RWEMPRESA("cif")) & "' AND " &
                                      "(SUBSTRING(cont_subcuentas.subcuenta, 1, 3)='400' OR SUBSTRING(cont_subcuentas.subcuenta, 1, 3)='410') ORDER BY cont_subcuentas.frecuencia DESC", bdEmpresaServer)

            ' Issued invoices use clients whose subcuenta starts with 430 or 440. Because the join
            ' condition is 1=1, each client is repeated once for every cont_facturas_ocr row, or
            ' appears once with null template columns when that table is empty.
            Case "Fact. Expedida"
                dtSujetos = consultar("SELECT ing_clientes.nombrecomercial, CONCAT(ing_clientes.nombre, ' ', ing_clientes.apellido1, ' ', ing_clientes.apellido2) AS sujeto, " &
                                      "ing_clientes.cif, ing_clientes.telefono, ing_clientes.telefono2, ing_clientes.fax, ing_clientes.email, " &
                                      "cont_subcuentas.subcuenta AS codSubcuenta, ocr.* " &
                                      "FROM ing_clientes " &
                                      "JOIN cont_subcuentas ON ing_clientes.id = cont_subcuentas.idorigen " &
                                      "LEFT JOIN (SELECT * FROM cont_facturas_ocr) AS ocr ON 1=1 " &
                                      "WHERE ing_clientes.cif <> '" & escaparSql(RWEMPRESA("cif")) & "' AND ( " &
                                      "SUBSTRING(cont_subcuentas.subcuenta, 1, 3) = '430' OR " &
                                      "SUBSTRING(cont_subcuentas.subcuenta, 1, 3) = '440') " &
                                      "ORDER BY cont_subcuentas.frecuencia DESC", bdEmpresaServer)

        End Select

        ' Any other document type returns Nothing, and buscarRwSubcuenta then finds no subject.
        Return dtSujetos
    End Function
    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a quoted SQL literal, so
    ''' a'b becomes a''b. Nothing becomes an empty string.
    ''' </summary>
    Private Function escaparSql(valor As Object) As String
        Return If(valor Is Nothing, "", valor.ToString).Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Each listed file becomes a row whose item text is empty, with subitem 1 holding the last
    ''' write date and subitem 2 the file name. Subitems 3 and 4 start empty; interpretarDocumento
    ''' later writes the duplicate message and duplicate id into them.
    ''' </summary>
    Friend Sub cargarBuzon(tipoDocumento As String, lvInterprete As ListView)
        ' The first permission that is True wins. Locally the mailbox folder is read as
        ' contenidoBuzon reads it.
        Select Case True
            Case PERMISO_CONEXION_LOCAL
                Dim dir As String = My.Application.Info.DirectoryPath
                ' The files root defaults to the application folder and is replaced only by a
                ' non-null, non-empty almacenamiento_archivos.
                If Not IsDBNull(RWCONTROL!almacenamiento_archivos) Then
                    If RWCONTROL!almacenamiento_archivos <> "" Then
                        dir = RWCONTROL!almacenamiento_archivos
                    End If
                End If
                Dim dirEntidadDestino As String = dir & "\archivo" & "\emp_" & IDEMPRESAACTIVA & "\buzon"
                Dim psPrefijo As String = "Gastos"
                If tipoDocumento = "Fact. Expedida" Then psPrefijo = "Ingresos"

                If IO.Directory.Exists(dirEntidadDestino) Then
                    ' contador addresses the rows this loop adds, so the rows only line up when
                    ' lvInterprete starts empty.
                    Dim contador As Int32 = 0
                    For Each archivo As String In IO.Directory.GetFiles(dirEntidadDestino, psPrefijo & "*")
                        Dim fichero As New IO.FileInfo(archivo)
                        ' As on the server, only "Gastos_..." or "Ingresos_..." names are listed.
                        If fichero.Name.Split("_")(0) = psPrefijo Then
                            lvInterprete.Items.Add("")
                            lvInterprete.Items(contador).SubItems.Add(fichero.LastWriteTime.ToShortDateString)
                            lvInterprete.Items(contador).SubItems.Add(fichero.Name)
                            lvInterprete.Items(contador).SubItems.Add("")
                            lvInterprete.Items(contador).SubItems.Add("")
                            contador += 1
                        End If
                    Next
                End If

            Case PERMISO_CONEXION_REMOTA
                Dim psServidor As String = RWCONTROL("servidor")
                Dim psUsuario As String = RWCONTROL("usuarioservidor")
                Dim ps_rc As String = "httpdocs/archivo/emp_" & IDEMPRESAACTIVA & "/buzon"
                ' The server account asesoria is reached under the name asesoria_org; every other
                ' user is passed unchanged.
                If psUsuario = "asesoria" Then psUsuario = "asesoria_org"
                Dim psContrasena As String = RWCONTROL("contrasenaservidor")
                Dim psPrefijo As String = "Gastos"
                If tipoDocumento = "Fact. Expedida" Then psPrefijo = "Ingresos"

                ' Connects over SFTP on port 22 and lists the relative path ps_rc. Any failure is
                ' shown in a message box, leaving whatever rows were already added; the Using
                ' block disposes the client even when Disconnect is skipped.
                Using sftp As New Renci.SshNet.SftpClient(psServidor, 22, psUsuario, psContrasena)
                Try
                    sftp.Connect()
                    Dim contador As Int32 = 0
                    For Each file As Renci.SshNet.Sftp.SftpFile In sftp.ListDirectory(ps_rc)
                        If Not (file.Name = "." Or file.Name = "..") Then
                            If file.Name.Split("_")(0) = psPrefijo Then
                                lvInterprete.Items.Add("")
                                lvInterprete.Items(contador).SubItems.Add(file.LastWriteTime.ToShortDateString)
                                lvInterprete.Items(contador).SubItems.Add(file.Name)
                                lvInterprete.Items(contador).SubItems.Add("")
                                lvInterprete.Items(contador).SubItems.Add("")
                                contador += 1
                            End If
                        End If
                    Next
                    sftp.Disconnect()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                End Using
        End Select
    End Sub
    ''' <summary>
    ''' Lays out the form relative to a base size of 1479 by 704. Only the extra height drives
    ''' gbInterprete, and the other controls follow from its size.
    ''' </summary>
    Friend Sub redimensionar()
        Dim intAncho As Int32 = frmInterpreteAsientoNeo.Width - 1479
        Dim intAlto As Int32 = frmInterpreteAsientoNeo.Height - 704

        Dim dbAltoInicial As Double = 462
        Dim dbAnchoInicial As Double = 647

        With frmInterpreteAsientoNeo
            ' gbInterprete keeps a 462:647 width-to-height ratio (the variable names are swapped
            ' relative to their use). A form 804 high gives a height of 747 and a width of 747 /
            ' 647 × 462 ≈ 533.
            .gbInterprete.Height = dbAnchoInicial + intAlto

            .gbInterprete.Width = .gbInterprete.Height / dbAnchoInicial * dbAltoInicial

            ' The controls panel is kept 6 pixels inside the right edge of gbInterprete, and
            ' lbInterprete stretches to 6 pixels short of that panel.
            .pnControlesInterprete.Left = .gbInterprete.Width - (.pnControlesInterprete.Width + 6)

            .lbInterprete.Width = .pnControlesInterprete.Left - (.lbInterprete.Left + 6)

            .pbInterprete.Width = .gbInterprete.Width - 12
            .pbInterprete.Height = .gbInterprete.Height - (.pnInterprete.Top + 3)

            ' Pins the page panel to the bottom-right corner of the document picture.
            .pnPaginas.Left = .pbInterprete.Left + .pbInterprete.Width - .pnPaginas.Width
            .pnPaginas.Top = .pbInterprete.Top + .pbInterprete.Height - .pnPaginas.Height

            ' Makes the bottom of lvBuzon line up with the bottom of gbInterprete (Top + Height
            ' equal on both).
            .lvBuzon.Height = .gbInterprete.Height - .lvBuzon.Top + .gbInterprete.Top
            .btnAñadirDocumento.Top = .lvBuzon.Top + 2
        End With
    End Sub
    Friend Sub cargarRwActividad(ByRef rwActividad As DataRow, ByVal idActividad As Integer)
        ' Takes the first row with no check, so an id with no matching activity throws here.
        rwActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad, bdComunServer).Rows(0)
    End Sub
    ''' <summary>
    ''' Does nothing when fila is past the end of the list. The file name comes from subitem 2,
    ''' which cargarBuzon filled.
    ''' </summary>
    Friend Sub cargarImagen(fila As Int32, lvInterprete As ListView, txtActividad As ComboBox, ByRef rwActividad As DataRow)
        If fila < lvInterprete.Items.Count Then
            Dim archivo = lvInterprete.Items(fila).SubItems(2).Text
            ' Intentar recuperar el idactividad del nombre según el formato del scanner Neo

            Dim partes = archivo.Split("_")
            ' Names with at least three underscore-separated parts give the activity id from the
            ' third part without its extension, so Gastos_x_12.pdf gives 12. A non-numeric part or
            ' an unknown activity is ignored, and the previous selection stays.
            If partes.Length > 2 Then
                Try
                    Dim actividad = CInt(IO.Path.GetFileNameWithoutExtension(partes(2)))
                    txtActividad.SelectedValue = actividad
                    cargarRwActividad(rwActividad, actividad)
                Catch ex As Exception

                End Try
            End If

            ' Cargar imagen
            With frmInterpreteAsientoNeo
                ' Removes any marker panels left from the previous document before the new page is
                ' drawn.
                .pbInterprete.Controls.Clear()
                .pbInterprete.Image = pdf_imagen("buzon", archivo, False, 0, .Name)
                .pbInterprete.Refresh()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Must run before any OCR, because mapearImagen and interpretarFragmentoNeo read the picture
    ''' through pbDocumento set here. The controls panel is disabled for the duration and re-enabled
    ''' in Finally, even when interpretation throws.
    ''' </summary>
    Friend Sub interpretar(tbSujetos As DataTable, PBORIGEN_H As Decimal, PBORIGEN_W As Decimal, pbInterprete As PictureBox, fila As Int32)
        pbDocumento = pbInterprete
        frmInterpreteAsientoNeo.pnControlesInterprete.Enabled = False
        Try
            ' False keeps lbId and the loaded image, which the OCR still needs.
            limpiar(False)

            interpretarDocumento(tbSujetos, PBORIGEN_H, PBORIGEN_W, fila)
        Finally
            frmInterpreteAsientoNeo.pnControlesInterprete.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Empties the form's interpretation fields. Passing True also clears lbId and the document
    ''' image.
    ''' </summary>
    Private Sub limpiar(id As Boolean)
        With frmInterpreteAsientoNeo
            If id Then
                .lbId.Text = ""
                .pbInterprete.Image = Nothing
            End If

            .gbInterprete.Text = ""

            .lbInterprete.Text = ""
            .lbIdSubcuenta.Text = ""
            .lbIdSujeto.Text = ""
            .lbCifSujeto.Text = ""

            .txtSubcuenta.Text = ""
            .txtConceptoSubcuenta.Text = ""

            .txtNumero.Text = ""

            .lvDesgloseAsiento.Items.Clear()

            .txtTotal.Text = ""
            .txtModelosTotal.Text = ""

            .btnCentrarDocumento.Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Without a matched subject the form is cleared and nothing else is read. Otherwise the
    ''' subject's subcuenta is loaded first, so the form's subject labels are filled before the
    ''' duplicate check reads lbIdSujeto.
    ''' </summary>
    Private Sub interpretarDocumento(tbSujetos As DataTable, PBORIGEN_H As Decimal, PBORIGEN_W As Decimal, fila As Int32)
        Dim rwSubcuenta As DataRow = buscarRwSubcuenta(tbSujetos, PBORIGEN_H, PBORIGEN_W)
        If rwSubcuenta Is Nothing Then
            limpiar(False)
            Exit Sub
        End If

        frmInterpreteAsientoNeo.txtSubcuenta.Text = rwSubcuenta("codSubcuenta").ToString
        frmInterpreteAsientoNeo.cargarSubcuenta()


        ' A subject with no date template gets today's date; otherwise the template region is
        ' OCR'd and normalised by depurar as a date.
        Dim strFecha As String = If(IsDBNull(rwSubcuenta("fecha")), DateTime.Now.ToShortDateString, depurar(mapearImagen(rwSubcuenta("fecha"), "", 0, True, PBORIGEN_H, PBORIGEN_W), "Fecha"))
        If Not String.IsNullOrEmpty(strFecha) Then
            ' The fiscal year is the text of lbejercicio with its first character dropped. A date
            ' from any other year is rejected with a notice and the date box is left empty, though
            ' strFecha is still used below for the duplicate check.
            Dim intEjercicio As Int32 = Int32.Parse(frmInterpreteAsientoNeo.lbejercicio.Text.Remove(0, 1))
            If intEjercicio = CDate(strFecha).Year Then
                frmInterpreteAsientoNeo.txtFecha.Text = modFunciones_comunes.formatoDDMM(strFecha, intEjercicio)
            Else
                MsgBox("La fecha de la factura no coincide con el ejercicio actual", MsgBoxStyle.Information, "Aviso")
                frmInterpreteAsientoNeo.txtFecha.Text = ""
            End If

        End If

        Dim strNumero As String = If(IsDBNull(rwSubcuenta("numero")), "", depurar(mapearImagen(rwSubcuenta("numero"), "", 0, True, PBORIGEN_H, PBORIGEN_W), "Numero"))
        If Not String.IsNullOrEmpty(strNumero) Then
            frmInterpreteAsientoNeo.txtNumero.Text = strNumero

            If Not String.IsNullOrEmpty(strFecha) Then
                ' A duplicate needs both a date and a number. On a hit the mailbox row turns
                ' yellow and records the message and the existing entry's id, the registered entry
                ' is opened, and the total is never read.
                Dim intIdDuplicado As Int32 = comprobarDuplicado(CDate(strFecha), frmInterpreteAsientoNeo.txtTipoDocumento.Text, strNumero, frmInterpreteAsientoNeo.lbIdSujeto.Text)
                If intIdDuplicado <> 0 Then
                    With frmInterpreteAsientoNeo.lvBuzon.Items(fila)
                        .BackColor = Color.Yellow
                        .SubItems(3).Text = $"Ya existe un movimiento el {strFecha} con el número {strNumero} de {rwSubcuenta("sujeto")}"
                        .SubItems(4).Text = intIdDuplicado.ToString ' Guardar el id del duplicado
                    End With
                    frmInterpreteAsientoNeo.abrirAsientoRegistrado(fila)
                    Exit Sub
                End If
            End If
        End If

        ' The total is read only when the subject has a total template, and the breakdown is
        ' computed from it by calcularPorTotal.
        If Not IsDBNull(rwSubcuenta("total")) Then
            Dim strTotal As String = depurar(mapearImagen(rwSubcuenta("total"), "", 0, True, PBORIGEN_H, PBORIGEN_W), "Total")
            If Not String.IsNullOrEmpty(strTotal) Then
                frmInterpreteAsientoNeo.txtTotal.Text = strTotal
                frmInterpreteAsientoNeo.calcularPorTotal()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks for an entry of the same origin, subject and document number dated from twelve months
    ''' before the invoice up to the invoice date, both ends included. An invoice dated 15/03 checks
    ''' from 15/03 of the previous year.
    ''' </summary>
    Private Function comprobarDuplicado(ByVal fecha As Date, ByVal tipoDocumento As String, ByVal numero As String, ByVal idsujeto As Integer) As Int32
        Dim fechaInicio As String = formatoFechaDb(fecha.AddMonths(-12))
        Dim fechaFin As String = formatoFechaDb(fecha)

        Dim dtAsientoDuplicado As DataTable = consultar($"SELECT id FROM cont_asientos WHERE origen = '{escaparSql(tipoDocumento)}' AND idsujeto = {idsujeto} AND documento = '{escaparSql(numero)}' AND fecha BETWEEN '{fechaInicio}' AND '{fechaFin}'", bdEmpresaServer)
        If dtAsientoDuplicado.Rows.Count > 0 Then
            ' Si se encuentra un duplicado, obtener el id
            Return Convert.ToInt32(dtAsientoDuplicado.Rows(0)("id"))
        End If
        ' 0 means no duplicate was found, so the caller treats any non-zero id as a hit.
        Return 0
    End Function
    ''' <summary>
    ''' OCRs two bands of the page: the top third plus 20 pixels, and the bottom fifth. With a
    ''' 900-high, 600-wide origin this builds "0x0x600x320;0x720x600x180".
    ''' </summary>
    Private Function buscarRwSubcuenta(tbSujetos As DataTable, PBORIGEN_H As Decimal, PBORIGEN_W As Decimal) As DataRow
        If tbSujetos Is Nothing OrElse tbSujetos.Rows.Count = 0 Then Return Nothing

        ' Definir las coordenadas para buscar, incluyendo las verticales
        Dim dbTamañoFragmentoVertical As Double = CDbl(FormatNumber(PBORIGEN_H / 3 + 20))
        Dim dbAnchoOrigen As Double = CDbl(PBORIGEN_W)
        Dim coordenadasOriginal As String = $"0x0x{dbAnchoOrigen}x{dbTamañoFragmentoVertical}" ' Coordenadas originales en Y

        dbTamañoFragmentoVertical = CDbl(FormatNumber(PBORIGEN_H / 5))
        Dim coordenadasInferior As String = $"0x{CDbl(PBORIGEN_H) - dbTamañoFragmentoVertical}x{dbAnchoOrigen}x{dbTamañoFragmentoVertical}" ' Coordenadas de la parte inferior

        Dim coordenadasComplementarias As String = $"{coordenadasOriginal};{coordenadasInferior}"
        Dim rwEntrada As DataRow = Nothing
        Dim textoInterpretado = mapearImagen(coordenadasComplementarias, "", 0, True, PBORIGEN_H, PBORIGEN_W)

        ' Both the OCR text and each subject field are reduced to uppercase letters and digits
        ' before comparison, so "12-34 ab" becomes "1234AB".
        If String.IsNullOrEmpty(textoInterpretado) Then Return Nothing

        ' Limpiar el valor obtenido antes de la comparación
        textoInterpretado = Regex.Replace(textoInterpretado.Trim(), "[^0-9a-zA-Z]", "").ToUpper

        ' A subject matches when any non-empty normalised field appears anywhere inside the
        ' normalised page text.
        Dim camposComparar As String() = New String() {"nombrecomercial", "sujeto", "cif", "telefono", "telefono2", "fax", "email"}
        Dim foundLock As New Object()
        Dim isFound As Boolean = False
        ' Rows are tested in parallel, so the row kept is whichever match takes the lock first. It
        ' is not necessarily the earliest, most frequent row of the table.
        Parallel.For(0, tbSujetos.Rows.Count, Sub(i, state)
                                                  Dim coinciden As New List(Of String)
                                                  For Each columna In camposComparar
                                                      If tbSujetos.Rows(i).Table.Columns.Contains(columna) Then
                                                          If Not IsDBNull(tbSujetos.Rows(i)(columna)) Then
                                                              coinciden.Add(Regex.Replace(tbSujetos.Rows(i)(columna).ToString.Trim(), "[^0-9a-zA-Z]", "").ToUpper())
                                                          End If
                                                      End If
                                                  Next
                                                  If coinciden.Any(Function(valor) Not String.IsNullOrEmpty(valor) AndAlso textoInterpretado.Contains(valor)) Then
                                                      ' isFound stops a later match that was already
                                                      ' running from overwriting the first one after Stop
                                                      ' has been called.
                                                      SyncLock foundLock
                                                          If Not isFound Then
                                                              rwEntrada = tbSujetos.Rows(i)
                                                              isFound = True
                                                              state.Stop() ' Detiene el bucle si se encuentra una coincidencia
                                                          End If
                                                      End SyncLock
                                                  End If
                                              End Sub)

        Return rwEntrada
    End Function
    ''' <summary>
    ''' coordenadas holds one or more regions separated by ";", each as XxYxWxH in origin-image
    ''' pixels. Each value is converted through calcularProporcionesInterpretar against pbDocumento,
    ''' with the origin width for X and width and the origin height for Y and height. An empty
    ''' string returns "" without touching the picture.
    ''' </summary>
    Private Function mapearImagen(coordenadas As String, coordenadasComplementarias As String, desplazamientoY As Int32, limpiarControles As Boolean, PBORIGEN_H As Decimal, PBORIGEN_W As Decimal) As String
        If String.IsNullOrEmpty(coordenadas) Then Return ""
        Dim listaCoordenadas As String() = coordenadas.Split(";")
        Dim rectangulos As New List(Of Rectangle)

        For Each coordenada In listaCoordenadas
            Dim valores = coordenada.Split("x")
            Dim newX As Double = calcularProporcionesInterpretar(pbDocumento, PBORIGEN_W, valores(0), "x")
            Dim newY As Double = calcularProporcionesInterpretar(pbDocumento, PBORIGEN_H, valores(1), "y")
            Dim newWidth As Double = calcularProporcionesInterpretar(pbDocumento, PBORIGEN_W, valores(2), "x")
            Dim newHeight As Double = calcularProporcionesInterpretar(pbDocumento, PBORIGEN_H, valores(3), "y")

            rectangulos.Add(New Rectangle(newX, newY, newWidth, newHeight))
        Next

        ' Regions are OCR'd in parallel into a ConcurrentBag, so with several regions the order of
        ' the joined pieces is not fixed.
        Dim textos As New ConcurrentBag(Of String)

        Parallel.ForEach(rectangulos, Sub(region)
                                          Dim texto As String = interpretarFragmentoNeo(pbDocumento, region)
                                          ' The picture box's Text is passed as the field name.
                                          ' When it is empty, depurar only trims; any other value
                                          ' takes its numeric branch.
                                          texto = depurar(texto, pbDocumento.Text)

                                          If Not String.IsNullOrEmpty(texto) Then textos.Add(texto)
                                      End Sub)

        ' Empty results are skipped, so "" means that no region yielded text.
        Dim textoInterpretado As String = String.Join(";", textos)

        ' Callers here pass True, which removes the marker panels from the picture before it is
        ' redrawn.
        If limpiarControles = True Then pbDocumento.Controls.Clear()
        pbDocumento.Refresh()

        Return textoInterpretado
    End Function
    ''' <summary>
    ''' Returns "" when there is no image or when the region has no width or height. Otherwise it
    ''' OCRs the cropped area and turns every character outside letters, digits and , . # @ / - into
    ''' a space.
    ''' </summary>
    Private Function interpretarFragmentoNeo(pbPdf As PictureBox, region As Rectangle) As String
        Dim texto As String = ""

        ' Verificar si pbPdf.Image no es Nothing
        If pbPdf.Image IsNot Nothing AndAlso region.Width > 0 AndAlso region.Height > 0 Then
            ' Extraer texto del fragmento
            Dim recorte As Bitmap
            ' Las áreas se leen en paralelo y la imagen no admite dos hilos a la vez.
            SyncLock pbPdf
                recorte = modComunes.recortarImagen(pbPdf.Image, pbPdf.Width, pbPdf.Height,
                                                    region.X, region.Y, region.Width, region.Height)
            End SyncLock
            ' The crop is taken under the lock, but OCR runs outside it, so several regions can be
            ' recognised at the same time.
            texto = ocrNeo(recorte, False, "FACTURA")

            ' Procesar texto para considerar caracteres válidos
            texto = Regex.Replace(texto, "[^0-9A-Za-z,.#@/-]", " ", RegexOptions.None)
        End If

        Return texto
    End Function

    ''' <summary>
    ''' Normalises OCR text for one field. The text is always trimmed, and empty text or an empty
    ''' field name returns after that trim alone; "Subcuenta" gets nothing more.
    ''' </summary>
    Private Function depurar(interpretacion As String, campo As String) As String
        interpretacion = interpretacion.Trim
        If String.IsNullOrEmpty(interpretacion) OrElse String.IsNullOrEmpty(campo) Then Return interpretacion

        Select Case campo
            Case "Subcuenta"
            Case "Fecha"
                ' Month names become numbers and S is read as 5. Only digits are kept, and
                ' formatoCortoFecha builds the date using the current year.
                interpretacion = ReemplazarMesesPorNumeros(interpretacion).Replace("S", "5").Trim
                interpretacion = Regex.Replace(interpretacion, "[^0-9]", "")
                If String.IsNullOrEmpty(interpretacion) Then Exit Select
                interpretacion = formatoCortoFecha(interpretacion, Date.Now.Year)

            ' Drops at most one leading and one trailing non-alphanumeric character, then removes
            ' spaces and uppercases, so "-a 12/" becomes "A12".
            Case "Numero"
                Dim caracterRegex As New Regex("[a-zA-Z0-9]")
                If interpretacion.Length > 0 Then
                    If Not caracterRegex.IsMatch(interpretacion(0)) Then interpretacion = interpretacion.Substring(1)
                    If interpretacion.Length > 0 AndAlso Not caracterRegex.IsMatch(interpretacion.Last) Then interpretacion = interpretacion.Substring(0, interpretacion.Length - 1)
                End If
                interpretacion = interpretacion.Replace(" ", "").ToUpper

            ' Amounts. Up to eleven passes reshape the text until IsNumeric accepts it or nothing
            ' is left.
            Case Else
                Dim cuenta As Int32 = 0
                While Not IsNumeric(interpretacion) AndAlso cuenta <= 10
                    ' Only digits, dots, commas and minus signs survive. Each pass then strips one
                    ' leading character that is not a digit or minus and one trailing non-digit.
                    interpretacion = Regex.Replace(interpretacion, "[^0-9.,-]", "").Trim
                    If String.IsNullOrEmpty(interpretacion) Then Exit While

                    If Not Char.IsDigit(interpretacion.First) AndAlso interpretacion.First <> "-" Then interpretacion = interpretacion.Substring(1)
                    If String.IsNullOrEmpty(interpretacion) Then Exit While
                    If Not Char.IsDigit(interpretacion.Last) Then interpretacion = interpretacion.Substring(0, interpretacion.Length - 1)

                    ' When both separators appear, dots are taken as thousands separators, so
                    ' "1.234,50" becomes "1234,50".
                    If interpretacion.Contains(".") AndAlso interpretacion.Contains(",") Then
                        interpretacion = interpretacion.Replace(".", "")
                    End If

                    Dim countComas As Int32 = interpretacion.Count(Function(c) c = ",")
                    ' Keeps only the last comma as the decimal separator, so "1,234,56" becomes
                    ' "1234,56".
                    If countComas > 1 Then
                        Dim cuentaComas As Int32 = 0
                        For i As Int32 = 0 To interpretacion.Length - 1
                            If interpretacion(i) = "," Then
                                interpretacion = interpretacion.Remove(i, 1)
                                cuentaComas += 1
                                If cuentaComas >= countComas - 1 Then Exit For
                            End If
                        Next
                    End If

                    Dim countPuntos As Int32 = interpretacion.Count(Function(c) c = ".")
                    If countPuntos = 1 AndAlso interpretacion.Count(Function(c) c = ",") = 0 Then ' Si hay exactamente un punto y no hay comas, reemplaza el punto por coma
                        interpretacion = interpretacion.Replace(".", ",")
                    ElseIf countPuntos > 1 Then
                        interpretacion = interpretacion.Replace(".", "")
                    End If

                    ' Once numeric, the value is formatted with two decimals in the current
                    ' culture, and the loop test runs again on that result.
                    If IsNumeric(interpretacion) Then interpretacion = FormatNumber(interpretacion, 2)
                    cuenta += 1
                End While
        End Select

        Return interpretacion.Trim
    End Function
    ''' <summary>
    ''' Marker click handler. The sender must be a Panel. Every control in pbDocumento is repainted
    ''' with the normal colour, then the clicked panel is highlighted and stored in the form's
    ''' pnMarcadorSeleccionado.
    ''' </summary>
    Private Sub clickSeleccionarMarecador(sender As Object, e As EventArgs)
        Dim seleccionado As Panel = CType(sender, Panel)
        ' Restaurar el color de fondo de todos los paneles a su estado original
        For Each panel As Control In pbDocumento.Controls
            panel.BackColor = colorMarcador
        Next

        ' Cambiar el color de fondo del panel clicado
        With frmInterpreteAsientoNeo
            .pnMarcadorSeleccionado = seleccionado
            .pnMarcadorSeleccionado.BackColor = colorMarcadorSeleccionado
            ' Focus moves back to the document picture so it receives the next keyboard input.
            .pbInterprete.Focus()
        End With
    End Sub
End Module
