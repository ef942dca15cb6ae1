' Loads, recalculates and saves the lines (partidas) of one delivery note, and keeps the totals
' stored on the note in step with them. Every query is built from the note id in lbidAlbaran.
' cargarListaPartidas reads the stored lines into lvListado. It then groups them by VAT and
' withholding rate into lvTotales, writes base, VAT, surcharge, withholding and total back to
' ing_albaranes, and finally calls cargarCobros. The line editor's text boxes recalculate through
' calcularPartida on every text change, and Enter in them calls gravarPartida. gravarAlbaran
' inserts the note header when lbidAlbaran is empty and updates it otherwise, so it must run
' before any line query for a new note.
Partial Public Class frmEditarAlbaran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binds the activity list to the rows returned by cargarActividades(False), then selects the
    ''' given activity id.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim dt = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' SelectedValue is set last, after ValueMember is set to "id", so the value is matched
        ' against the id column.
        txtActividad.SelectedValue = actividad
    End Sub
    ''' <summary>
    ''' Rebuilds both list views from the database and rewrites the note's stored totals. Any total
    ''' typed on screen but not yet stored is ignored.
    ''' </summary>
    Public Sub cargarListaPartidas()
        'Cargo las partidas
        Dim dt As DataTable
        ' Lines come back in orden, then id, so the list shows them in their saved order.
        dt = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & lbidAlbaran.Text & " ORDER BY orden, id", bdEmpresaServer)

        ' The list is cleared because the loop reaches each new item by the same index r as its
        ' DataTable row.
        lvListado.Items.Clear()
        Dim r As Integer
        For r = 0 To dt.Rows.Count - 1
            With dt.Rows(r)
                lvListado.Items.Add(.Item("id"))
            End With
            'ahora rellenamos el resto de columnas
            With dt.Rows(r)
                lvListado.Items(r).SubItems.Add(.Item("concepto"))
            End With

            ' Numeric columns are compared directly with 0, so they must hold numbers. A zero
            ' value is shown as a blank cell.
            If dt.Rows(r).Item("cantidad") <> 0 Then
                lvListado.Items(r).SubItems.Add(FormatNumber(dt.Rows(r).Item("cantidad")))
            Else
                lvListado.Items(r).SubItems.Add("")
            End If
            If dt.Rows(r).Item("precio") <> 0 Then
                lvListado.Items(r).SubItems.Add(FormatNumber(dt.Rows(r).Item("precio")))
            Else
                lvListado.Items(r).SubItems.Add("")
            End If
            If dt.Rows(r).Item("subtotal") <> 0 Then
                lvListado.Items(r).SubItems.Add(FormatNumber(dt.Rows(r).Item("subtotal")))
            Else
                lvListado.Items(r).SubItems.Add("")
            End If
            If dt.Rows(r).Item("dto") <> 0 Then
                lvListado.Items(r).SubItems.Add(FormatNumber(dt.Rows(r).Item("dto")))
            Else
                lvListado.Items(r).SubItems.Add("")
            End If
            If dt.Rows(r).Item("total") <> 0 Then
                lvListado.Items(r).SubItems.Add(FormatNumber(dt.Rows(r).Item("total")))
            Else
                lvListado.Items(r).SubItems.Add("")
            End If
            If dt.Rows(r).Item("iva") <> 0 Then
                lvListado.Items(r).SubItems.Add(FormatNumber(dt.Rows(r).Item("iva")))
            Else
                lvListado.Items(r).SubItems.Add("")
            End If
            If dt.Rows(r).Item("retencion") <> 0 Then
                lvListado.Items(r).SubItems.Add(FormatNumber(dt.Rows(r).Item("retencion")))
            Else
                lvListado.Items(r).SubItems.Add("")
            End If
        Next

        ' With no lines the index is -1 and EnsureVisible throws, which is ignored here.
        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception

        End Try

        'Cargamos los totales
        Dim totales As DataTable
        Dim sumadototalbase As Double
        Dim iva As Double
        Dim cuotaiva As Double
        Dim recargo As Double
        Dim cuotarecargo As Double
        Dim retencion As Double
        Dim cuotaretencion As Double
        ' Produces one row per distinct VAT and withholding pair of this note, with the highest
        ' VAT first. For example, lines of 100 at 21% and 50 at 10% give two rows, with 21% first.
        totales = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idalbaran FROM ing_albaranespartidas  GROUP BY iva, retencion, idalbaran HAVING idalbaran=" & lbidAlbaran.Text & " ORDER BY iva DESC", bdEmpresaServer)

        lvTotales.Items.Clear()
        Dim sumatotal As Double = 0
        Dim sumaRecargo As Double = 0
        For r = 0 To totales.Rows.Count - 1
            'creamos el totaldelalbaran

            If totales.Rows(r).Item("SumaDetotal") <> 0 Then
                ' FormatNumber returns text rounded to the regional number of decimals, and
                ' assigning it back to a Double keeps that rounding. For example, 12.345 becomes
                ' 12.35.
                sumadototalbase = FormatNumber(totales.Rows(r).Item("SumaDetotal"))
            Else
                sumadototalbase = 0
            End If
            If totales.Rows(r).Item("iva") <> 0 Then
                iva = totales.Rows(r).Item("iva")
            Else
                iva = 0
            End If
            If totales.Rows(r).Item("SumaDecuotaiva") <> 0 Then
                cuotaiva = FormatNumber(totales.Rows(r).Item("SumaDecuotaiva"))
            Else
                cuotaiva = 0
            End If
            ' recargo and cuotarecargo keep their default of 0 when the box is unchecked, because
            ' nothing else assigns them.
            If chRecargo.Checked = True Then
                ' The surcharge rate is looked up from the group's VAT rate and the note's date,
                ' which is rebuilt from txtFecha and lbejercicio.
                recargo = recargoValor(iva, formatoFechaDb(txtFecha.Text & lbejercicio.Text), 0)
            End If
            If chRecargo.Checked = True Then
                ' The surcharge amount is taken from the rounded group base. For example, a base
                ' of 150 at 5.2% gives 7.80.
                cuotarecargo = FormatNumber(CDbl(sumadototalbase) * CDbl(recargo) / 100)
            End If
            If totales.Rows(r).Item("retencion") <> 0 Then
                retencion = totales.Rows(r).Item("retencion")
            Else
                retencion = 0
            End If
            If totales.Rows(r).Item("SumaDecuotaretencion") <> 0 Then
                cuotaretencion = FormatNumber(totales.Rows(r).Item("SumaDecuotaretencion"))
            Else
                cuotaretencion = 0
            End If

            ' The first column holds only the row index r.
            lvTotales.Items.Add(r)
            If sumadototalbase <> 0 Then
                lvTotales.Items(r).SubItems.Add(FormatNumber(sumadototalbase))
            Else
                lvTotales.Items(r).SubItems.Add("")
            End If
            If iva <> 0 Then
                lvTotales.Items(r).SubItems.Add(iva)
            Else
                lvTotales.Items(r).SubItems.Add("")
            End If
            If cuotaiva <> 0 Then
                lvTotales.Items(r).SubItems.Add(FormatNumber(cuotaiva))
            Else
                lvTotales.Items(r).SubItems.Add("")
            End If
            If recargo <> 0 Then
                lvTotales.Items(r).SubItems.Add(FormatNumber(recargo))
            Else
                lvTotales.Items(r).SubItems.Add("")
            End If
            If cuotarecargo <> 0 Then
                lvTotales.Items(r).SubItems.Add(FormatNumber(cuotarecargo))
            Else
                lvTotales.Items(r).SubItems.Add("")
            End If
            If retencion <> 0 Then
                lvTotales.Items(r).SubItems.Add(retencion)
            Else
                lvTotales.Items(r).SubItems.Add("")
            End If
            If cuotaretencion <> 0 Then
                lvTotales.Items(r).SubItems.Add(FormatNumber(cuotaretencion))
            Else
                lvTotales.Items(r).SubItems.Add("")
            End If
            ' The row total is the plain sum of base, VAT, surcharge and withholding amounts, so
            ' withholding lowers it only when its stored amount is negative.
            If (sumadototalbase + cuotaiva + cuotarecargo + cuotaretencion) <> 0 Then
                lvTotales.Items(r).SubItems.Add(FormatNumber(sumadototalbase + cuotaiva + cuotarecargo + cuotaretencion))
            Else
                lvTotales.Items(r).SubItems.Add("")
            End If
            ' The surcharge is not a column of ing_albaranespartidas, so it is accumulated here
            ' and used in the update below.
            sumaRecargo += cuotarecargo
            sumatotal += sumadototalbase + cuotaiva + cuotarecargo + cuotaretencion
        Next
        txtTotalAlbaran.Text = FormatNumber(sumatotal)


        'actualizamos la base, iva y total del albaran
        Dim dtw As DataTable
        ' Sums the whole note in a single row. A note with no lines returns no rows.
        dtw = consultar("SELECT idalbaran, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_albaranespartidas GROUP BY idalbaran HAVING idalbaran=" & lbidAlbaran.Text & "", bdEmpresaServer)
        Try
            If dtw.Rows.Count = 0 Then
                ' With no lines, every stored amount is set to zero.
                execSql("UPDATE ing_albaranes SET base='" & formatoDecimalDb(CStr(0)) & "', iva='" & formatoDecimalDb(CStr(0)) & "', recargo='" & formatoDecimalDb(CStr(0)) & "', retencion='" & formatoDecimalDb(CStr(0)) & "', total='" & formatoDecimalDb(CStr(0)) & "' WHERE id=" & lbidAlbaran.Text & "", bdEmpresaServer)
            Else
                ' Base, VAT and withholding come from the table sums, but the surcharge comes from
                ' sumaRecargo computed above, so it depends on chRecargo and the date.
                execSql("UPDATE ing_albaranes SET base='" & formatoDecimalDb(CStr(dtw.Rows(0).Item("SumaDetotal"))) & "', iva='" & formatoDecimalDb(CStr(dtw.Rows(0).Item("SumaDecuotaiva"))) & "', recargo='" & formatoDecimalDb(CStr(sumaRecargo)) & "', retencion='" & formatoDecimalDb(CStr(dtw.Rows(0).Item("SumaDecuotaretencion"))) & "', total='" & formatoDecimalDb(CStr(dtw.Rows(0).Item("SumaDetotal") + dtw.Rows(0).Item("SumaDecuotaiva") + sumaRecargo + dtw.Rows(0).Item("SumaDecuotaretencion"))) & "' WHERE id=" & lbidAlbaran.Text & "", bdEmpresaServer)
            End If
        Catch ex As Exception
            ' A failed update is only reported. The lists already show the new values.
            MsgBox(ex.Message)
        End Try

        ' Runs after ing_albaranes holds the new total.
        cargarCobros()

    End Sub
    ''' <summary>
    ''' Empties every field of the line editor, including the hidden line and product ids.
    ''' </summary>
    Public Sub limpiarPartida()
        lbidpartida.Text = ""
        lbIdProducto.Text = ""
        txtReferenciaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtSubTotalPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""
        txtIvaPartida.Text = ""
        txtRetPartida.Text = ""
        lbTipoRetencionPartida.Text = ""
    End Sub
    ''' <summary>
    ''' Enter saves the line, '.' is turned into ','. Any character outside digits, '.', ',', '-'
    ''' and backspace is suppressed, and that includes the Enter character itself.
    ''' </summary>
    Private Sub txtIvaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIvaPartida.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
        End If

        'Pasando . a ,
        If (e.KeyChar = ".") Then
            'coloca la coma en vez de punto
            e.Handled = True
            ' Handled drops the '.', and SendKeys posts a ',' that comes back through this handler
            ' and passes the filter.
            SendKeys.Send(",")
        End If
        'Sólo admitimos los caracteres 0-9 y la coma decimal
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            'si no no pasar el caracter tecleado
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' The VAT type label is looked up from the chosen rate and the note's date.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaPartida.SelectedIndexChanged
        lbtipoIvaPartida.Text = ivaTipo(txtIvaPartida.Text, formatoFechaDb(txtFecha.Text & lbejercicio.Text))
    End Sub
    Private Sub txtCantidadPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadPartida.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            ' Handled stops the Enter key from being processed any further after the line is
            ' saved.
            e.Handled = True
        End If

        'Pasando . a ,
        If (e.KeyChar = ".") Then
            'coloca la coma en vez de punto
            e.Handled = True
            SendKeys.Send(",")
        End If
        'Sólo admitimos los caracteres 0-9 y la coma decimal
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            'si no no pasar el caracter tecleado
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub txtCantidadPartida_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadPartida.TextChanged
        calcularPartida()
    End Sub
    ''' <summary>
    ''' Subtotal is quantity × price, and total is the subtotal less the discount percentage. For
    ''' example, 3 × 10 with a 15 discount gives 30.00 and 25.50. Blank fields count as 0.
    ''' </summary>
    Public Sub calcularPartida()
        'Cálculo de la partida
        'Introducimos las variables
        Dim canti As Double
        Dim preci As Double
        Dim dt As Double
        Dim subtot As Double
        Dim totdesu As Double
        Try
            If txtCantidadPartida.Text <> "" Then
                canti = CDbl(txtCantidadPartida.Text)
            End If
            If txtPrecioPartida.Text <> "" Then
                preci = CDbl(txtPrecioPartida.Text)
            End If
            If txtDtoPartida.Text <> "" Then
                dt = CDbl(txtDtoPartida.Text)
            End If
        Catch ex As Exception
            ' Text that CDbl cannot parse, such as a lone "-" typed on its way to a number, leaves
            ' both result fields as they were.
            Exit Sub
        End Try
        'hacemos los cálculos
        subtot = canti * preci
        totdesu = subtot - subtot * dt / 100

        'Completamos los datos
        If subtot <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(subtot)
        Else
            txtSubTotalPartida.Text = ""
        End If

        If totdesu <> 0 Then
            txtTotalPartida.Text = FormatNumber(totdesu)
        Else
            txtTotalPartida.Text = ""
        End If
    End Sub
    Private Sub txtPrecioPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioPartida.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            e.Handled = True
        End If

        ' '+' replaces the price with the value of cambiarPrecioSinIva for the current price, VAT
        ' and withholding, with blank fields counting as 0.
        If e.KeyChar = "+" Then
            e.Handled = True
            Dim pre As Double = 0
            If txtPrecioPartida.Text <> "" Then
                pre = CDbl(txtPrecioPartida.Text)
            End If
            Dim iva As Double = 0
            If txtIvaPartida.Text <> "" Then
                iva = CDbl(txtIvaPartida.Text)
            End If
            Dim ret As Double = 0
            If txtRetPartida.Text <> "" Then
                ret = CDbl(txtRetPartida.Text)
            End If

            ' Setting Text fires TextChanged, which recalculates subtotal and total.
            txtPrecioPartida.Text = FormatNumber(cambiarPrecioSinIva(pre, iva, ret))
        End If

        'Pasando . a ,
        If (e.KeyChar = ".") Then
            'coloca la coma en vez de punto
            e.Handled = True
            SendKeys.Send(",")
        End If
        'Sólo admitimos los caracteres 0-9 y la coma decimal
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            'si no no pasar el caracter tecleado
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub txtPrecioPartida_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioPartida.TextChanged
        calcularPartida()
    End Sub
    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtoPartida.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            e.Handled = True
        End If

        'Pasando . a ,
        If (e.KeyChar = ".") Then
            'coloca la coma en vez de punto
            e.Handled = True
            SendKeys.Send(",")
        End If
        'Sólo admitimos los caracteres 0-9 y la coma decimal
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            'si no no pasar el caracter tecleado
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub txtDtoPartida_TextChanged(sender As Object, e As EventArgs) Handles txtDtoPartida.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes for use inside a single-quoted SQL literal. For
    ''' example, It's becomes It''s.
    ''' </summary>
    Private Shared Function escaparTextoSql(texto As String) As String
        Return Replace(Replace(texto, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Saves the note header. Estado follows chFacturado, and situacion and fechacobro follow the
    ''' payments list.
    ''' </summary>
    Public Sub gravarAlbaran()
        Dim estado As String = "PTE DE FACTURAR"
        If chFacturado.Checked = True Then
            estado = "FACTURADO"
        End If
        Dim situacion As String = "Pte de cobro"
        Dim fechacobro As String = " null "
        ' The note counts as paid only when it has at least one payment and nothing is pending.
        ' AndAlso keeps txtImportePendiente from being parsed when there are no payments.
        If lvCobros.Items.Count > 0 AndAlso CDbl(txtImportePendiente.Text) = 0 Then
            situacion = "Cobrado"
            ' The payment date is taken from column 2 of the last row in lvCobros. Otherwise
            ' fechacobro stays as the unquoted SQL null.
            fechacobro = "'" & formatoFechaDb(lvCobros.Items(lvCobros.Items.Count - 1).SubItems(2).Text) & "'"
        End If

        If lbidAlbaran.Text = "" Then
            ' The insert and LAST_INSERT_ID run in the same command, so the id returned is the one
            ' just created. It is stored in lbidAlbaran for every later query.
            lbidAlbaran.Text = consultar("INSERT INTO ing_albaranes(fecha, numero, serie, obra, idcliente, idclientelocal, cif, cliente, estado, situacion, fechacobro, idactividad,  sincronizado)VALUES ('" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', '" & escaparTextoSql(txtNumero.Text) & "', '" & escaparTextoSql(txtSerie.Text) & "', '" & escaparTextoSql(txtObra.Text) & "', " & lbidcliente.Text & ", " & CInt(txtNombreComercial.SelectedValue) & ", '" & escaparTextoSql(txtCif.Text) & "', '" & escaparTextoSql(txtNombreComercial.Text) & "', '" & estado & "', '" & situacion & "', " & fechacobro & ", " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0).Item("MaxDeId")

        Else
            ' An existing note keeps its id, and every header field is overwritten with the values
            ' on screen.
            execSql("UPDATE ing_albaranes SET fecha='" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', numero= '" & escaparTextoSql(txtNumero.Text) & "', serie= '" & escaparTextoSql(txtSerie.Text) & "', obra='" & escaparTextoSql(txtObra.Text) & "', idcliente='" & lbidcliente.Text & "', idclientelocal=" & CInt(txtNombreComercial.SelectedValue) & ", cif= '" & escaparTextoSql(txtCif.Text) & "', cliente= '" & escaparTextoSql(txtNombreComercial.Text) & "', estado='" & estado & "', situacion='" & situacion & "', fechacobro=" & fechacobro & ",  idactividad=" & txtActividad.SelectedValue & ",  sincronizado='" & formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & lbidAlbaran.Text & "", bdEmpresaServer)
        End If
        'guardo especificaciones aunque este en otro formulario
        'lo hago aqui para liberar al del otro formulario
        execSql("UPDATE empresas SET escificacionalbaran='" & escaparTextoSql(txtEspecificaciones.Text) & "' WHERE  id=" & frmPrincipal.lbId.Text & "", bdComunServer)
    End Sub

End Class
