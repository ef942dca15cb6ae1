' Saves the invoice entry being edited against the rows of lvInterprete. gravar validates the
' total, base and date, and checks the line split from calcular against the total within 0.01. It
' then checks the tax-period lock, writes cont_asientos and its lines, moves the PDF and advances
' to the next row. Each row's SubItems(2) holds a pending file name and is cleared when that row
' is saved; finalizar and cerrar treat the work as done once every row's SubItems(2) is empty. An
' empty lbId means a new entry, lbFila holds the current row index, and an empty
' lbRevisarDocumento means the amounts were edited.
Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' automatico selects how a failure is reported. In automatic mode the row turns yellow with a
    ''' message in SubItems(3); in manual mode the missing field gets focus. Either way the save
    ''' stops before anything is written.
    ''' </summary>
    Private Sub gravar(automatico As Boolean)
        Dim ruta As String
        Dim hay_foto As Boolean
        Dim fila As Integer = lbFila.Text
        If txtTotal.Text = "" Then
            If automatico Then
                With lvInterprete.Items.Item(fila)
                    .BackColor = Color.Yellow
                    .SubItems(3).Text = "No se ha encontrado el total de la factura"
                End With
            Else
                txtTotal.Focus()
            End If
            Exit Sub
        End If
        If txtBase1.Text = "" Then
            If automatico Then
                With lvInterprete.Items.Item(fila)
                    .BackColor = Color.Yellow
                    .SubItems(3).Text = "No se ha encontrado la Base imponible de la factura"
                End With
            Else
                txtBase1.Focus()
            End If
            Exit Sub
        End If
        If txtFecha.Text = "" Then
            If automatico Then
                With lvInterprete.Items.Item(fila)
                    .BackColor = Color.Yellow
                    .SubItems(3).Text = "No se ha encontrado la Fecha de la factura"
                End With
            Else
                txtFecha.Focus()
            End If
            Exit Sub
        End If
        Dim descuadre As Double = 0
        Dim totales As String = calcular()
        ' A Nothing from calcular stops the save silently. An empty string skips the comparison
        ' and leaves descuadre at 0.
        If IsNothing(totales) Then Exit Sub
        If totales <> "" Then
            ' The difference is calcular's sum minus the typed total. For example, 121.00 against
            ' 121.01 gives -0.01, whose absolute value is not above the 0.01 tolerance, so the
            ' save goes on.
            descuadre = totales - txtTotal.Text
        End If
        If Math.Abs(descuadre) > "0.01" Then
            MsgBox("Existe un descuadre de " & FormatNumber(descuadre) & " y no se puede guardar el registro", MsgBoxStyle.Information + vbOKOnly, "Aviso")
            Exit Sub
        End If
        ' Runs before the date check, so an asset dialog can open even if the period check below
        ' then stops the save.
        comprobarBienInversion()
        ' The day/month in txtFecha is joined with lbejercicio to form the full date. lbejercicio
        ' carries a leading character that the code strips elsewhere with Remove(0, 1) or
        ' Replace("/", "").
        Dim fecha As String = modFunciones_comunes.formatoFechaDb(txtFecha.Text & lbejercicio.Text)
        If automatico Then
            If comprovarFechaImpuestosInterprete(fecha, fila) = False Then Exit Sub
        Else
            If comprovarFechaImpuestos(fecha) = False Then
                txtFecha.Focus()
                Exit Sub
            End If
        End If
        ' Only when the amounts were edited are the models and subaccount defaults refreshed.
        ' Adding descuadre to the typed total makes it equal calcular's figure, so 121.01 plus
        ' -0.01 becomes 121.00.
        If lbRevisarDocumento.Text = "" Then
            asignarModelos()
            actualizarSubCuenta(lbIdSubcuenta.Text, txtSubcuentaContrapartida1.Text, txtTipoOperacion1.SelectedValue, txtTipoIva1.Text, txtTipoRet1.Text, txtModelos1.Text, fecha, txtTipoRe1.Text)
            txtTotal.Text = txtTotal.Text + descuadre
        End If
        Dim nDocumento As String
        Dim carpeta As String
        If pbInterprete.Image Is Nothing Then
            hay_foto = False
        Else
            hay_foto = True
        End If
        If lbId.Text = "" Then
            ' The revisar column takes the value of automatico, so only automatic saves are
            ' flagged for review. pdf records whether an image is loaded.
            execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, documento, idactividad, pdf, revisar, orden, idusuario, registro) VALUES ('" & fecha & "', '" & textoSql(txtTipoDocumento.Text) & "', 0, " & lbIdSujeto.Text & ", '" & textoSql(txtNumero.Text) & "', " & txtActividad.SelectedValue & ", " & hay_foto & ", " & automatico & ", 1, " & RWUSUARIOACTIVO.Item("id") & ", '" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "') ", bdEmpresaServer)
            ' The new id is read back as the highest id for the active user. This runs straight
            ' after the insert so that guardarPartidasAsiento and Encolar receive it through lbId.
            lbId.Text = consultar("SELECT Max(Id) AS MaxDeId FROM cont_asientos WHERE idusuario=" & RWUSUARIOACTIVO.Item("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeId")
            guardarPartidasAsiento()
            Encolar(lbId.Text)
            ' carpeta is set only for the two invoice types. For any other type it stays Nothing
            ' when passed to renombraArchivosServidor.
            Select Case txtTipoDocumento.Text
                Case "Fact. Recibida"
                    carpeta = "/emp_" & IDEMPRESAACTIVA & "/" & lbejercicio.Text.Remove(0, 1) & "/gastos"
                Case "Fact. Expedida"
                    carpeta = "/emp_" & IDEMPRESAACTIVA & "/" & lbejercicio.Text.Remove(0, 1) & "/ingresos"
            End Select
            ' The source file name comes from SubItems(2) of the selected row, under the company's
            ' buzon folder. The target name is factura_ followed by the new id and .pdf.
            ruta = "emp_" & IDEMPRESAACTIVA & "/buzon/" & lvInterprete.SelectedItems(0).SubItems(2).Text
            nDocumento = "factura_" & lbId.Text & ".pdf"
            renombraArchivosServidor(ruta, carpeta, nDocumento)
            ' Emptying SubItems(2) marks this row as done for finalizar and cerrar.
            With lvInterprete.Items.Item(fila)
                .SubItems(1).Text = ""
                .SubItems(2).Text = ""
                .SubItems(3).Text = ""
                .SubItems(4).Text = ""
            End With
            limpiar(True)
            ' Only a manual save advances to the next row. The automatic path leaves row selection
            ' to its caller.
            If automatico = False Then
                For Each item As ListViewItem In lvInterprete.SelectedItems
                    item.Selected = False
                    Exit For
                Next
                ' If the saved row was the last, nothing is selected and the form stays empty
                ' until finalizar decides to close.
                fila = fila + 1
                If fila < lvInterprete.Items.Count Then
                    cargarSujetos()
                    lbFila.Text = fila
                    lbPagina.Text = 1
                    lvInterprete.SelectedItems.Clear()
                    lvInterprete.Items(fila).Selected = True
                    cargarImagen(fila)
                    If chAuto.Checked Then iniciarInterprete()
                End If
            End If
        Else
            ' Editing an existing entry. If the amounts were edited, the header is rewritten and
            ' revisar is cleared. quitarCotejos runs before the old cont_apuntes rows are deleted
            ' and rebuilt by guardarPartidasAsiento.
            Dim idAsiento As Integer = lbId.Text
            Dim nDocumentoServidor As String
            If lbRevisarDocumento.Text = "" Then
                execSql("UPDATE cont_asientos SET fecha='" & fecha & "', idsujeto=" & lbIdSujeto.Text & ", documento= '" & textoSql(txtNumero.Text) & "', idactividad=" & txtActividad.SelectedValue & ", pdf=" & hay_foto & ", revisar=0, orden=1, idusuario=" & RWUSUARIOACTIVO.Item("id") & ", registro= '" & modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "' WHERE id=" & idAsiento & "", bdEmpresaServer)
                quitarCotejos(idAsiento)
                execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idAsiento & "", bdEmpresaServer)
                guardarPartidasAsiento()
                Encolar(idAsiento)
            Else
                'el documento ha sido revisado
                execSql("UPDATE cont_asientos SET  revisar=0 WHERE id=" & idAsiento & "", bdEmpresaServer)
                ' For a reviewed entry with no edits, only the flags change. The entry is queued,
                ' and revisado is reset on the subaccounts of its line-0 entries.
                Encolar(idAsiento)
                execSql("UPDATE cont_subcuentas cs JOIN cont_apuntes ap ON ap.idsubcuenta = cs.id 
SET cs.revisado = 0
WHERE ap.idasiento =" & idAsiento & " AND ap.linea = 0", bdEmpresaServer)
                'Comprobar cambio de ejecicicio
                Dim ejercicioActual As Integer = lbejercicio.Text.Replace("/", "")
                ' ejercicioOrigen is compared with the current year once the slashes are stripped.
                ' When they differ, the PDF is passed to renombraArchivosServidor in the same
                ' argument order as the new-entry path: the ejercicioOrigen folder first, then the
                ' ejercicioActual folder.
                If ejercicioOrigen <> ejercicioActual Then
                    Dim carpetaOrigenServidor As String = ""
                    Dim carpetaDestinoServidor As String = ""
                    Select Case txtTipoDocumento.Text
                        Case "Fact. Recibida"
                            carpetaDestinoServidor = "/emp_" & IDEMPRESAACTIVA & "/" & ejercicioOrigen & "/gastos"
                            carpetaOrigenServidor = "/emp_" & IDEMPRESAACTIVA & "/" & ejercicioActual & "/gastos"
                        Case "Fact. Expedida"
                            carpetaDestinoServidor = "/emp_" & IDEMPRESAACTIVA & "/" & ejercicioOrigen & "/ingresos"
                            carpetaOrigenServidor = "/emp_" & IDEMPRESAACTIVA & "/" & ejercicioActual & "/ingresos"
                    End Select
                    nDocumentoServidor = "factura_" & lbId.Text & ".pdf"
                    renombraArchivosServidor(carpetaDestinoServidor, carpetaOrigenServidor, nDocumentoServidor)
                End If
            End If
            ' Unlike the new-entry path, SubItems(4) is left as it is here.
            With lvInterprete.Items.Item(fila)
                .SubItems(1).Text = ""
                .SubItems(2).Text = ""
                .SubItems(3).Text = ""
            End With
            limpiar(True)
            pbInterprete.Controls.Clear()
            For Each item As ListViewItem In lvInterprete.SelectedItems
                item.Selected = False
                Exit For
            Next
            fila = fila + 1
            ' In review mode the next row's Text is taken as the entry id. cargarAsientoRevision
            ' fills the form, and the PDF is loaded from the gastos or ingresos folder of the
            ' year.
            If fila < lvInterprete.Items.Count Then
                lvInterprete.SelectedItems.Clear()
                lvInterprete.Items(fila).Selected = True
                lbFila.Text = fila
                lbPagina.Text = 1
                lbId.Text = lvInterprete.Items(fila).Text
                cargarAsientoRevision(Me.lbId.Text, fila)
                nDocumento = "factura_" & lbId.Text & ".pdf"
                Select Case txtTipoDocumento.Text
                    Case "Fact. Recibida"
                        pbInterprete.Image = pdf_imagen(lbejercicio.Text.Replace("/", "") & "/gastos", nDocumento, False, 0, Me.Name)
                    Case "Fact. Expedida"
                        pbInterprete.Image = pdf_imagen(lbejercicio.Text.Replace("/", "") & "/ingresos", nDocumento, False, 0, Me.Name)
                End Select
                Me.Refresh()
            End If
        End If
        'comprobar
        If finalizar() Then cerrar()
        cargarSujetos()
    End Sub
    ''' <summary>
    ''' When no row has a pending file name, the dispatch notification matching the document type is
    ''' removed. The form is disposed even if rows remain pending.
    ''' </summary>
    Private Sub cerrar()
        Dim gastosCompletados As Boolean = True
        For a As Integer = 0 To lvInterprete.Items.Count - 1 Step 1
            If lvInterprete.Items(a).SubItems(2).Text <> "" Then
                gastosCompletados = False
                Exit For
            End If
        Next
        If gastosCompletados = True Then
            Select Case txtTipoDocumento.Text
                Case "Fact. Recibida"
                    eliminarNotificacionDespacho("Gastos cargados")
                Case "Fact. Expedida"
                    eliminarNotificacionDespacho("Ingresos cargados")
            End Select
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True when no row has text in SubItems(2), including when the list is empty.
    ''' </summary>
    Private Function finalizar() As Boolean
        Dim gastosCompletados As Boolean = True
        For a As Integer = 0 To lvInterprete.Items.Count - 1 Step 1
            If lvInterprete.Items(a).SubItems(2).Text <> "" Then
                gastosCompletados = False
                Exit For
            End If
        Next
        Return gastosCompletados
    End Function
    ''' <summary>
    ''' Checks only users whose permisoObligaciones is non-zero; for everyone else it returns True.
    ''' The month maps to a quarter, so May gives "2T". A filed modelo130 for that year and quarter
    ''' is checked before modelo303, and the first match marks the row and returns False.
    ''' </summary>
    Private Function comprovarFechaImpuestosInterprete(fecha As Date, fila As Integer) As Boolean
        Dim Devolver As Boolean = True
        If RWUSUARIOACTIVO.Item("permisoObligaciones") <> 0 Then
            Dim anyo As Integer = fecha.Year
            Dim mes As Integer = fecha.Month
            Dim periodoActual As String
            If mes >= 1 And mes <= 3 Then
                periodoActual = "1T"
            ElseIf mes >= 4 And mes <= 6 Then
                periodoActual = "2T"
            ElseIf mes >= 7 And mes <= 9 Then
                periodoActual = "3T"
            ElseIf mes >= 10 And mes <= 12 Then
                periodoActual = "4T"
            End If
            If consultar("SELECT * FROM modelo130 WHERE ejercicio=" & anyo & " AND periodo='" & periodoActual & "'", bdEmpresaServer).Rows.Count > 0 Then
                With lvInterprete.Items(fila)
                    .BackColor = Color.Yellow
                    .SubItems(3).Text = "La fecha " & fecha & " no es valida cuando el " & periodoActual & " del modelo 130 ya se ha presentado"
                End With
                Devolver = False
            ElseIf consultar("SELECT * FROM modelo303 WHERE ejercicio=" & anyo & " AND periodo='" & periodoActual & "'", bdEmpresaServer).Rows.Count > 0 Then
                With lvInterprete.Items(fila)
                    .BackColor = Color.Yellow
                    .SubItems(3).Text = "La fecha " & fecha & " no es valida cuando el " & periodoActual & " del modelo 303 ya se ha presentado"
                End With
                Devolver = False
            End If
        End If
        Return Devolver
    End Function
    ''' <summary>
    ''' Checks each of the four lines. A line whose counterpart account starts with "2" and has a
    ''' base opens the asset editor. The empty check comes first because Substring(0, 1) on empty
    ''' text throws.
    ''' </summary>
    Private Sub comprobarBienInversion()
        If txtSubcuentaContrapartida1.Text <> "" Then
            If txtSubcuentaContrapartida1.Text.Substring(0, 1) = "2" And txtBase1.Text <> "" Then
                crearInmovilizado(lbIdBienInversion1.Text, txtSubcuentaContrapartida1.Text, txtBase1.Text, 1)
            End If
        End If
        If txtSubcuentaContrapartida2.Text <> "" Then
            If txtSubcuentaContrapartida2.Text.Substring(0, 1) = "2" And txtBase2.Text <> "" Then
                crearInmovilizado(lbIdBienInversion2.Text, txtSubcuentaContrapartida2.Text, txtBase2.Text, 2)
            End If
        End If
        If txtSubcuentaContrapartida3.Text <> "" Then
            If txtSubcuentaContrapartida3.Text.Substring(0, 1) = "2" And txtBase3.Text <> "" Then
                crearInmovilizado(lbIdBienInversion3.Text, txtSubcuentaContrapartida3.Text, txtBase3.Text, 3)
            End If
        End If
        If txtSubcuentaContrapartida4.Text <> "" Then
            If txtSubcuentaContrapartida4.Text.Substring(0, 1) = "2" And txtBase4.Text <> "" Then
                crearInmovilizado(lbIdBienInversion4.Text, txtSubcuentaContrapartida4.Text, txtBase4.Text, 4)
            End If
        End If
    End Sub
    Private Sub crearInmovilizado(idBienInversion As Integer, SubCuenta As String, importe As Double, linea As Integer)
        If idBienInversion = 0 Then
            Dim res As Integer = MsgBox("Se ha detectado un bien de inversion, ¿Desea dar de alta el plan de amortización?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
            If res = MsgBoxResult.Yes Then
                Dim formEditarInmobilizado As New frmEditarInmobilizado
                With formEditarInmobilizado
                    .lbDestino.Text = "asientoInterpreteImpuestos" & linea
                    .txtSubcuenta.Text = SubCuenta
                    .cargarSubcuenta()
                    .txtImporte.Text = FormatNumber(importe)
                    .txtFecha.Text = txtFecha.Text & lbejercicio.Text
                    .txtNaturaleza.Text = "Inmovilizado material"
                    .txtPeriodicidad.Text = "ANUAL"
                    Me.AddOwnedForm(formEditarInmobilizado)
                    .ShowDialog()
                End With
            End If
        Else
            Dim formEditarInmobilizado As New frmEditarInmobilizado
            With formEditarInmobilizado
                .lbId.Text = idBienInversion
                .cargarInmobilizado()
                .txtSubcuenta.Text = SubCuenta
                .cargarSubcuenta()
                .txtImporte.Text = FormatNumber(importe)
                .txtFecha.Text = txtFecha.Text & lbejercicio.Text
                Me.AddOwnedForm(formEditarInmobilizado)
                .ShowDialog()
            End With
        End If
    End Sub
    Private Sub enviarDatos()
    End Sub
    ''' <summary>
    ''' Doubles backslashes and single quotes for the SQL text, so a'b becomes a''b. Nothing becomes
    ''' an empty string.
    ''' </summary>
    Private Shared Function textoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function
    Sub limpiar(id As Boolean)
        gbInterprete.Text = ""
        lbInterprete.Text = ""
        If id Then
            lbId.Text = ""
            pbInterprete.Image = Nothing
        End If
        txtNumero.Text = ""
        txtBase1.Text = ""
        txtSubcuentaContrapartida1.Text = ""
        txtTipoOperacion1.Text = ""
        txtTipoIva1.Text = ""
        txtCuotaIva1.Text = ""
        txtTipoRe1.Text = ""
        txtCuotaRe1.Text = ""
        txtTipoRet1.Text = ""
        txtCuotaRet1.Text = ""
        txtModelos1.Text = ""
        lbIdBienInversion1.Text = 0
        txtBase2.Text = ""
        txtSubcuentaContrapartida2.Text = ""
        txtTipoOperacion2.Text = ""
        txtTipoIva2.Text = ""
        txtCuotaIva2.Text = ""
        txtTipoRe2.Text = ""
        txtCuotaRe2.Text = ""
        txtTipoRet2.Text = ""
        txtCuotaRet2.Text = ""
        txtModelos2.Text = ""
        lbIdBienInversion2.Text = 0
        txtBase3.Text = ""
        txtSubcuentaContrapartida3.Text = ""
        txtTipoOperacion3.Text = ""
        txtTipoIva3.Text = ""
        txtCuotaIva3.Text = ""
        txtTipoRe3.Text = ""
        txtCuotaRe3.Text = ""
        txtTipoRet3.Text = ""
        txtCuotaRet3.Text = ""
        txtModelos3.Text = ""
        lbIdBienInversion3.Text = 0
        txtBase4.Text = ""
        txtSubcuentaContrapartida4.Text = ""
        txtTipoOperacion4.Text = ""
        txtTipoIva4.Text = ""
        txtCuotaIva4.Text = ""
        txtTipoRe4.Text = ""
        txtCuotaRe4.Text = ""
        txtTipoRet4.Text = ""
        txtCuotaRet4.Text = ""
        txtModelos4.Text = ""
        lbIdBienInversion4.Text = 0
        txtTotal.Text = ""
        txtModelosTotal.Text = ""
        btnCentrarDocumento.Visible = False
        If chAuto.Checked Then
            lbIdSubcuenta.Text = ""
            lbIdSujeto.Text = ""
            lbCifSujeto.Text = ""
            txtSubcuenta.Text = ""
            txtConceptoSubcuenta.Text = ""
        Else
            cargarSubcuenta()
            txtSubcuenta.Select()
        End If
    End Sub
End Class
