' Loads invoice documents listed in lvInterprete into the pbInterprete image, maps each entry
' field onto a region of that image, and moves focus from field to field as the user interprets
' the image. Clicking a list row calls cargarDocumento, and lbRevisarDocumento decides which path
' it takes. When it is "1" the saved entry and its stored PDF are loaded; otherwise the file is
' loaded from the company's mailbox through cargarImagen. The focus handlers write the current
' field name into gbInterprete.Text, and the mouse-up handler reads it back. Dropped files are
' uploaded to the mailbox, and deletion clears the list row and loads the next row.
Imports ElreLix.modConexionServer
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

#Region "PDF"


    Private Sub pbPdf_MouseUp(sender As Object, e As MouseEventArgs) Handles pbInterprete.MouseUp
        establecerInterpretacion()

        If gbInterprete.Text = "" Then
            gbInterprete.Text = "Subcuenta"
        End If
        Dim encontrado As String = modAsientosInterprete1.interpretarFagmentos()

        lbInterprete.Refresh()
        Select Case gbInterprete.Text
            Case "Fecha"
                ' The date moves on only when a date was actually filled, so a failed
                ' interpretation keeps the user on the date field.
                If txtFecha.Text <> "" Then txtNumero.Focus()

            Case "Numero"
                txtTotal.Focus()

            Case "Total"
                txtBase1.Focus()

            Case "Base1"
                txtTipoIva1.Focus()

            Case "TipoIva1"
                txtTipoRe1.Focus()

            Case "TipoRe1"
                ' Finishing the recargo field of a line recalculates that line from its operation
                ' type, base, IVA, RE and retention values; the last argument is the line number,
                ' 1 to 4.
                calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
                txtBase2.Focus()

            Case "Base2"
                txtTipoIva2.Focus()

            Case "TipoIva2"
                txtTipoRe2.Focus()

            Case "TipoRe2"
                calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
                txtBase3.Focus()

            Case "Base3"
                txtTipoIva3.Focus()

            Case "TipoIva3"
                txtTipoRe3.Focus()

            Case "TipoRe3"
                calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
                txtBase4.Focus()

            Case "Base4"
                txtTipoIva4.Focus()

            Case "TipoIva4"
                txtTipoRe4.Focus()

            Case "TipoRe4"
                calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
                btnGravar.Focus()

        End Select

        ' Clears the overlay text and any controls placed on the image, so the next field's
        ' mapping starts from a blank image.
        lbInterprete.Text = ""
        pbInterprete.Controls.Clear()
        pbInterprete.Refresh()

    End Sub


#End Region

#Region "Form"


    Private Sub frmEditarAsientoInterprete_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cerrar()
    End Sub

    ''' <summary>
    ''' Every listed text field first gets the window background back, along with every TextBox in
    ''' pnEditor, gbSubcuenta and gbCalculo and every ComboBox in gbCalculo. Then, only when an
    ''' image is loaded, the focused box is highlighted and its field is mapped. The field name
    ''' comes from the control name, so txtBase2 gives "Base2", and txtConceptoSubcuenta is mapped
    ''' to "Subcuenta".
    ''' </summary>
    Private Sub txtSubcuenta_GotFocus(sender As Object, e As EventArgs) Handles txtConceptoSubcuenta.GotFocus, txtSubcuenta.GotFocus, txtTotal.GotFocus, txtBase1.GotFocus, txtTipoRe1.GotFocus, txtBase2.GotFocus, txtTipoRe4.GotFocus, txtModelos4.GotFocus, txtModelos2.GotFocus, txtModelos3.GotFocus, txtModelos1.GotFocus, txtBase3.GotFocus, txtTipoRe3.GotFocus, txtTipoRe2.GotFocus, txtBase4.GotFocus, txtNumero.GotFocus, txtFecha.GotFocus
        Dim tb As TextBox = CType(sender, TextBox)
        pbInterprete.Controls.Clear()
        lbInterprete.Text = ""
        Dim colorVentana As Color = System.Drawing.SystemColors.Window


        ' BackColor is set through a variable typed Object, which relies on late binding at
        ' runtime.
        For Each ctl As Object In pnEditor.Controls
            If TypeOf ctl Is TextBox Then
                ctl.BackColor = colorVentana
            End If
        Next
        For Each ctl As Object In gbSubcuenta.Controls
            If TypeOf ctl Is TextBox Then
                ctl.BackColor = colorVentana
            End If
        Next
        For Each ctl As Object In gbCalculo.Controls
            If TypeOf ctl Is TextBox Then
                ctl.BackColor = colorVentana
            End If
        Next
        For Each ctl As Object In gbCalculo.Controls
            ' Any exception raised while colouring a ComboBox is swallowed, so the reset carries
            ' on with the remaining controls.
            Try
                If TypeOf ctl Is ComboBox Then
                    ctl.BackColor = colorVentana
                End If
            Catch ex As Exception
            End Try
        Next


        If IsNothing(pbInterprete.Image) = False Then
            tb.SelectAll()
            tb.BackColor = Color.Aqua
            If tb.Name = "txtConceptoSubcuenta" Then
                gbInterprete.Text = "Subcuenta"
            Else
                gbInterprete.Text = tb.Name.Replace("txt", "")
            End If
            mapearImagenInterprete(gbInterprete.Text)

        End If
    End Sub

    ''' <summary>
    ''' Handles the tax-rate fields the same way, but casts the sender to ComboBox, so these
    ''' txt-prefixed controls must be ComboBoxes. For example, txtTipoIva1 gives the field name
    ''' "TipoIva1".
    ''' </summary>
    Private Sub txtTipo_GotFocus(sender As Object, e As EventArgs) Handles txtTipoRet4.GotFocus, txtTipoRet3.GotFocus, txtTipoRet2.GotFocus, txtTipoRet1.GotFocus, txtTipoIva4.GotFocus, txtTipoIva3.GotFocus, txtTipoIva2.GotFocus, txtTipoIva1.GotFocus
        pbInterprete.Controls.Clear()
        lbInterprete.Text = ""
        Dim colorVentana As Color = System.Drawing.SystemColors.Window


        For Each ctl As Object In pnEditor.Controls
            If TypeOf ctl Is TextBox Then
                ctl.BackColor = colorVentana
            End If
        Next
        For Each ctl As Object In gbSubcuenta.Controls
            If TypeOf ctl Is TextBox Then
                ctl.BackColor = colorVentana
            End If
        Next
        For Each ctl As Object In gbCalculo.Controls
            If TypeOf ctl Is TextBox Then
                ctl.BackColor = colorVentana
            End If
        Next
        For Each ctl As Object In gbCalculo.Controls
            If TypeOf ctl Is ComboBox Then
                ctl.BackColor = colorVentana
            End If
        Next

        If IsNothing(pbInterprete.Image) = False Then
            Dim tb As ComboBox = CType(sender, ComboBox)
            tb.BackColor = Color.Aqua
            gbInterprete.Text = tb.Name.Replace("txt", "")
            mapearImagenInterprete(gbInterprete.Text)
        End If


    End Sub

    ''' <summary>
    ''' Reads the stored region for a field from the first row of tbCoordenadas and passes it to the
    ''' module's mapper, which draws on pbInterprete; the text it returns is shown in lbInterprete.
    ''' It returns early when there is no field name, no coordinate table or no subaccount id, and
    ''' then lbInterprete is left untouched.
    ''' </summary>
    Private Sub mapearImagenInterprete(ByVal campo As String)
        If campo = "" Then Exit Sub
        If IsNothing(tbCoordenadas) = True Then Exit Sub
        If lbIdSubcuenta.Text = "" Then Exit Sub
        Dim cadena = ""
        If tbCoordenadas.Rows.Count > 0 Then
            ' The column name is the field name in lower case with "tipo" removed, so "TipoIva1"
            ' becomes "iva1" and "Base1" becomes "base1". A field with no matching column throws;
            ' the exception is swallowed and an empty text is shown.
            campo = campo.ToLower
            campo = campo.Replace("tipo", "")
            Try
                If IsDBNull(tbCoordenadas.Rows(0).Item(campo)) = False Then
                    cadena = modAsientosInterprete1.mapearImagenInterprete(tbCoordenadas.Rows(0).Item(campo), "", 0, False, pbInterprete, lbRevisarDocumento.Text = "1", PBORIGEN_W, PBORIGEN_H)
                End If
            Catch ex As Exception
            End Try
        End If

        lbInterprete.Text = cadena

    End Sub

    ''' <summary>
    ''' Loads the row at the first selected index.
    ''' </summary>
    Private Sub lvInterprete_Click(sender As Object, e As EventArgs) Handles lvInterprete.Click
        If lvInterprete.Items.Count > 0 Then
            Dim indices = lvInterprete.SelectedIndices
            Dim fila = CInt(indices(0))
            cargarDocumento(fila)
        End If
    End Sub

    ''' <summary>
    ''' Reports progress in four steps. It clears the form, then records the id from the row text,
    ''' the duplicate id from subitem 4, the row index and page 1.
    ''' </summary>
    Private Sub cargarDocumento(ByVal fila As Integer)
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 4
        limpiar(True)

        pbInterprete.Controls.Clear()
        frmProgreso.progreso(1)

        lbId.Text = lvInterprete.Items.Item(fila).Text

        lbIdDuplicada.Text = lvInterprete.Items.Item(fila).SubItems(4).Text
        lbFila.Text = fila
        lbPagina.Text = 1
        frmProgreso.progreso(2)
        ' In review mode the saved entry is loaded rather than the interpreted record, and its PDF
        ' comes from the year folder, "ingresos" or "gastos" by document type, under the name
        ' factura_<id>.pdf.
        If lbRevisarDocumento.Text = "1" Then
            'El revisar documento, hay uno preguntando si el documento interpretado para el asiento seleccionado es correcto
            'Se carga el asiento, no el registro interpretado
            cargarAsientoRevision(lbId.Text, fila)
            frmProgreso.progreso(3)
            Dim archivo = "factura_" & lbId.Text & ".pdf"
            Select Case txtTipoDocumento.Text
                Case "Fact. Expedida"
                    ' lbejercicio holds a slash followed by the year, as set in
                    ' cargarAsientoRevision, so removing the slash gives the year folder name.
                    pbInterprete.Image = pdf_imagen(lbejercicio.Text.Replace("/", "") & "/ingresos", archivo, False, 0, Me.Name)
                Case "Fact. Recibida"
                    pbInterprete.Image = pdf_imagen(lbejercicio.Text.Replace("/", "") & "/gastos", archivo, False, 0, Me.Name)
            End Select

            Me.Refresh()
            frmProgreso.progreso(4)
        Else


            ' The AI interpretation button is shown only when subitem 5 of the row is "x".
            Dim asiento = CBool(lvInterprete.Items(fila).SubItems(5).Text = "x")
            btnInterpretacionIa.Visible = asiento
            cargarImagen(lbFila.Text)


            frmProgreso.progreso(4)
        End If
        frmProgreso.Close()
    End Sub


    Private Sub lvInterprete_DragEnter(sender As Object, e As DragEventArgs) Handles lvInterprete.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    ''' <summary>
    ''' Uploads each dropped file to the company's "buzon" folder. Underscores, hyphens, spaces and
    ''' "#" are removed from the original name, a digits-only timestamp is put in front, and the
    ''' selected activity id is added before the extension. For example, "fac 1-a.pdf" with
    ''' timestamp T and activity 7 under Gastos becomes "Gastos_Tfac1a_7.pdf". Splitting that name
    ''' on "_" in cargarImagen gives "7.pdf" as the third part, which is how the activity id is
    ''' recovered.
    ''' </summary>
    Private Sub lvInterprete_DragDrop(sender As Object, e As DragEventArgs) Handles lvInterprete.DragDrop
        Dim archivos() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim totalAsientos = lvInterprete.Items.Count

        Dim fecha = "Gastos"
        If txtTipoDocumento.Text = "Fact. Expedida" Then fecha = "Ingresos"
        frmProgreso.Show()

        Dim numArchivos = archivos.Count
        frmProgreso.pbProceso.Maximum = numArchivos
        ' Removes "-", ":" and spaces from the formatted date so the timestamp holds only digits.
        Dim fechat = formatoFechaHoraDb(Date.Now).Replace("-", "").Replace(":", "").Replace(" ", "")

        Dim i = 0
        For i = 0 To numArchivos - 1
            Dim archivo_origen = archivos(i)
            Dim titulo = fechat & Path.GetFileName(archivo_origen).Replace("_", "").Replace("-", "")
            titulo = titulo.Replace(" ", "")
            titulo = titulo.Replace("#", "")

            Dim nombreArchivo As String = IO.Path.GetFileNameWithoutExtension(titulo)
            Dim ext = Path.GetExtension(titulo)
            titulo = nombreArchivo & "_" & txtActividad.SelectedValue & ext
            Dim nombre_publicar = fecha.Replace(" ", "") & "_" & titulo
            'publicamos el documento
            Dim publicar = publicarDocumentacion(archivo_origen, IDEMPRESAACTIVA, "buzon", nombre_publicar)
            ' Stops at the first upload that fails; files already uploaded stay in the mailbox,
            ' and the list is not reloaded.
            If publicar = False Then
                frmProgreso.Close()
                Exit Sub
            End If
            frmProgreso.progreso(i)
        Next
        ' Waits one second, then reloads the mailbox list and announces the new documents as
        ' Gastos or Ingresos.
        System.Threading.Thread.Sleep(1000)
        cargarBuzon()

        notificarDespacho(fecha & " cargados")
        frmProgreso.progreso(numArchivos)
        frmProgreso.Close()
    End Sub


#End Region

    ''' <summary>
    ''' Reloads a saved entry so it can be reviewed. If no row exists, it returns and the form stays
    ''' cleared. The activity is always set; the year, the operation types, the taxes in force on
    ''' the entry date, the ids and the entry itself are loaded only for the two invoice types,
    ''' which follow the same steps.
    ''' </summary>
    Private Sub cargarAsientoRevision(ByVal idAsiento As Integer, ByVal fila As Integer)

        Dim tbv = consultar("SELECT * FROM cont_asientos WHERE id=" & idAsiento & "", bdEmpresaServer)
        If tbv.Rows.Count = 0 Then
            'el asientoya no existe
            Exit Sub
        End If

        Dim rwv = tbv.Rows(0)

        'cargamos la actividad anterior pero sin mapear
        txtActividad.SelectedValue = rwv.Item("idactividad")
        cargarRwActividad(rwv.Item("idactividad"))
        Select Case txtTipoDocumento.Text
            Case "Fact. Recibida"
                ejercicioOrigen = CDate(rwv.Item("fecha")).Year
                ' Stores the year with a leading slash, the format that cargarDocumento and
                ' eliminarDocumentoInterprete remove again.
                lbejercicio.Text = "/" & ejercicioOrigen
                cargarTipos_operacion()
                cargarImpuestos(CDate(rwv.Item("fecha")), "")
                lbId.Text = idAsiento
                lbIdSujeto.Text = rwv.Item("idsujeto")
                cargarAsiento()

            Case "Fact. Expedida"
                ejercicioOrigen = CDate(rwv.Item("fecha")).Year
                lbejercicio.Text = "/" & ejercicioOrigen
                cargarTipos_operacion()
                cargarImpuestos(CDate(rwv.Item("fecha")), "")
                lbId.Text = idAsiento
                lbIdSujeto.Text = rwv.Item("idsujeto")
                cargarAsiento()

        End Select
    End Sub

    Private Sub EliminarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem.Click
        eliminarDocumentoInterprete()
    End Sub

    ''' <summary>
    ''' In review mode it deletes the saved entry after confirmation. Otherwise it either opens a
    ''' rejection dialog (licence 18) or deletes the selected mailbox file. In both modes, columns 1
    ''' to 3 of the row are blanked and the next row with a non-empty column 2 is loaded.
    ''' </summary>
    Private Sub eliminarDocumentoInterprete()

        If lbRevisarDocumento.Text = "1" Then

            Dim res = MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta")
            If res <> vbYes Then Exit Sub
            Dim idasiento = CInt(lbId.Text)
            Dim tbv = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & idasiento & "", bdEmpresaServer)


            ' For each movement of the entry that has a nonzero idcontejo, every movement sharing
            ' that value is reset to 0, so movements matched with this entry are released as well.
            For i = 0 To tbv.Rows.Count - 1
                Dim idcontejo = CInt(tbv.Rows(i).Item("idcontejo"))
                If idcontejo <> 0 Then
                    execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                End If
            Next

            execSql("DELETE FROM cont_asientos WHERE id=" & idasiento & "", bdEmpresaServer)

            Dim ejercicio = CInt(lbejercicio.Text.Replace("/", ""))
            ' The stored PDF is removed from the same year and ingresos/gastos path that
            ' cargarDocumento reads it from.
            eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/" & ejercicio & If(txtTipoDocumento.Text = "Fact. Expedida", "/ingresos", "/gastos") & "/factura_" & idasiento & ".pdf")
            'eliminamos la fila en la lista y cargamos el documento en la siguiente línea
            Dim fila = lvInterprete.SelectedIndices(0)
            With lvInterprete.Items(fila)
                .SubItems(1).Text = ""
                .SubItems(2).Text = ""
                .SubItems(3).Text = ""
            End With
            'buscamos el siguiente
            fila += 1
            For i = fila To lvInterprete.Items.Count - 1
                Dim asiento = lvInterprete.Items(i).SubItems(2).Text
                If asiento <> "" Then
                    lvInterprete.SelectedItems.Clear()
                    lvInterprete.Items(i).Selected = True
                    cargarDocumento(i)
                    Exit Sub
                End If
            Next

            Exit Sub


        End If

        If lvInterprete.SelectedItems.Count = 0 Then Exit Sub
        If IDLICENCIA = 18 Then
            Dim frmEliminar = frmEliminarDocumentoInterprete
            ' The destination is built from the document type, for example "Fact. Recibida" gives
            ' "rechazo_factrecibida".
            frmEliminar.lbDestino.Text = "rechazo_" & txtTipoDocumento.Text.ToString.Replace(".", "").Replace(" ", "").ToLower.Trim
            frmEliminar.lisItem = lvInterprete.SelectedItems(0)
            frmEliminar.cargarMotivos()
            frmEliminar.ShowDialog()
            Exit Sub
        End If

        Dim res2 = MsgBox("Seguro que desea eliminar este documento", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
        If res2 <> vbYes Then Exit Sub
        Dim indices = lvInterprete.SelectedIndices
        Dim fila2 = CInt(indices(0))
        eliminarArchivosServidor("emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.Items(fila2).SubItems(2).Text)
        With lvInterprete.Items(fila2)
            .SubItems(1).Text = ""
            .SubItems(2).Text = ""
            .SubItems(3).Text = ""
        End With
        limpiar(True)
        pbInterprete.Controls.Clear()
        pbInterprete.Image = Nothing

        ' Deselects only the first selected item.
        For Each item As ListViewItem In lvInterprete.SelectedItems
            item.Selected = False
            Exit For
        Next
        fila2 += 1
        ' Calls cargarImagen directly instead of cargarDocumento, so the form is not cleared again
        ' and lbId keeps its previous value.
        For i = fila2 To lvInterprete.Items.Count - 1
            Dim asiento = lvInterprete.Items(i).SubItems(2).Text
            If asiento <> "" Then
                lvInterprete.SelectedItems.Clear()
                lvInterprete.Items(i).Selected = True
                cargarImagen(i)
                Exit For
            End If
        Next

        txtSubcuenta.Focus()

    End Sub


    ''' <summary>
    ''' Does nothing for an index past the end of the list. The mailbox file name is taken from
    ''' column 2. When the name has more than two underscore-separated parts, the third part without
    ''' its extension is read as the activity id; a part that is not a number is ignored, and the
    ''' image still loads.
    ''' </summary>
    Friend Sub cargarImagen(fila As Integer)

        If fila < lvInterprete.Items.Count Then
            'Cargar el archivo además de en el servidor remoto, localmente para hacer la interpretación
            'y para poder mostrarlo
            lbFila.Text = fila
            Dim asiento = lvInterprete.Items(fila).SubItems(2).Text
            Dim v = asiento.Split("_")
            If v.Length > 2 Then
                Try
                    Dim id As Integer = CInt(IO.Path.GetFileNameWithoutExtension(v(2)))
                    txtActividad.SelectedValue = id
                    cargarRwActividad(id)
                Catch ex As Exception

                End Try
            End If
            pbInterprete.Image = pdf_imagen("buzon", asiento, False, 0, Me.Name)
            ' Registers this form in frmInterprete each time an image is loaded.
            frmInterprete = Me
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The Delete key runs the same deletion as the context menu item.
    ''' </summary>
    Private Sub lvInterprete_KeyDown(sender As Object, e As KeyEventArgs) Handles lvInterprete.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarDocumentoInterprete()
        End Select
    End Sub

End Class
