' Saves, locks and outputs the mechanics delivery note. guardar inserts the header into
' ing_albaranes and recovers its id when lbid is empty, or updates it otherwise. It then replaces
' every line in ing_albaranespartidas with the list view contents and, when enabled, stores the
' company-wide specification text. Closing the form, printing and PDF export each save first
' unless the note is locked, and printing and export run only once an id exists. The lock checkbox
' and the specification button switch which controls can be edited.
Partial Public Class frmEditarAlbaranMecanica
    Inherits System.Windows.Forms.Form

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        If chBloqueo.Checked = True Then
            ' Locking disables the header groups and line buttons; unlocking re-enables them and
            ' hides the box, so a note cannot be locked again from here.
            gb1.Enabled = False
            gb2.Enabled = False
            btnAñadirPartida.Enabled = False
            btnModificarPartida.Enabled = False
            btnEliminarPartida.Enabled = False
            btnModificarEspecificaciones.Visible = False
        Else
            gb1.Enabled = True
            gb2.Enabled = True
            btnAñadirPartida.Enabled = True
            btnModificarPartida.Enabled = True
            btnEliminarPartida.Enabled = True
            btnModificarEspecificaciones.Visible = True
            chBloqueo.Visible = False
        End If
    End Sub
    Private Sub frmEditarAlbaranMecanica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Unsaved edits are written on close unless the note is locked.
        If chBloqueo.Checked = False Then guardar()
        Me.Dispose()
    End Sub

    Private Sub guardar()
        ' With no lines nothing is written at all, header included, and lbid keeps its current
        ' value.
        If lvPartidas.Items.Count = 0 Then
            Exit Sub
        End If
        ' The date is parsed from txtFecha's text with lbejercicio's text appended to it.
        Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
        Dim numero As String = Replace(txtNumero.Text, "'", "''")
        ' The series is always stored empty, and the id lookup after the insert matches on that
        ' empty value.
        Dim serie As String = ""

        Dim idvehiculo As Integer = txtVehiculo.SelectedValue
        Dim pcc As String = Replace(txtVehiculo.Text, "'", "''")
        Dim kms As String = Replace(txtKms.Text, "'", "''")
        Dim idcliente As Integer = lbidcliente.Text
        Dim idclienteLocal As Integer = txtNombreComercial.SelectedValue
        Dim cif As String = Replace(txtCif.Text, "'", "''")
        Dim cliente As String = Replace(txtNombreComercial.Text, "'", "''")
        Dim idactividad As Integer
        idactividad = txtActividad.SelectedValue

        Dim sincronizado As String
        sincronizado = formatoFechaHoraDb(Date.Now)


        Dim base As Decimal
        Dim iva As Decimal
        ' Base and VAT come from sub-items 1 and 3 of the totals list, with blanks skipped, while
        ' the total is taken as shown in txtTotalPartidas.
        For a = 0 To lvTotalesPartida.Items.Count - 1 Step 1
            If lvTotalesPartida.Items.Item(a).SubItems.Item(1).Text <> "" Then
                If lvTotalesPartida.Items.Item(a).SubItems.Item(1).Text <> "" Then
                    base = base + CDbl(lvTotalesPartida.Items.Item(a).SubItems.Item(1).Text)
                End If
                If lvTotalesPartida.Items.Item(a).SubItems.Item(3).Text <> "" Then
                    iva = iva + CDbl(lvTotalesPartida.Items.Item(a).SubItems.Item(3).Text)
                End If
            End If
        Next

        Dim total As Decimal
        total = CDec(txtTotalPartidas.Text)


        If lbid.Text = "" Then
            Dim sql As String
            sql = "INSERT INTO ing_albaranes(fecha, numero, serie, idcliente, idclientelocal, idVehiculo, kms, obra, cif, cliente, " _
            & " base, iva, total, " _
            & " estado, destino," _
            & " idactividad, " _
            & " sincronizado)" & vbCrLf _
            & "VALUES ('" & fecha & "', '" & numero & "', '" & serie & "', " _
            & "  " & idcliente & ", " & idclienteLocal & ", " & idvehiculo & ", '" & kms & "', '" & pcc & "', '" & cif & "', '" & cliente & "'," _
            & " '" & formatoDecimalDb(base) & "','" & formatoDecimalDb(iva) & "','" & formatoDecimalDb(total) & "'," _
            & " 'PTE DE FACTURAR', 'mecanica'," _
            & " " & idactividad & ", " _
            & " '" & sincronizado & "')"
            execSql(sql, bdEmpresaServer)

            ' The new id is recovered by matching the values just inserted, including the
            ' timestamp made in this call, and is kept in lbid so later saves update instead of
            ' inserting.
            lbid.Text = consultar("SELECT MAX(id) FROM ing_albaranes WHERE numero='" & numero & "' AND serie='" & serie & "' AND idcliente=" & idcliente & " AND idclientelocal=" & idclienteLocal & " AND sincronizado='" & sincronizado & "'", bdEmpresaServer).Rows(0).Item(0)
        Else
            Dim sql As String

            sql = "UPDATE ing_albaranes" & vbCrLf _
            & "SET fecha='" & fecha & "', numero='" & numero & "', serie='" & serie & "', idVehiculo=" & idvehiculo & ", kms='" & kms & "', obra='" & pcc & "', idcliente=" & idcliente & ", idclientelocal=" & idclienteLocal & ", cif='" & cif & "', cliente='" & cliente & "'," _
            & " base='" & formatoDecimalDb(base) & "', iva='" & formatoDecimalDb(iva) & "', total='" & formatoDecimalDb(total) & "'," _
            & " idactividad=" & idactividad & ", " _
            & " sincronizado='" & sincronizado & "' " & vbCrLf _
            & "WHERE id=" & lbid.Text & ""

            execSql(sql, bdEmpresaServer)
        End If

        ' Lines are replaced wholesale: every stored line of the note is deleted and each list row
        ' is inserted again, so rows removed from the list disappear from the database.
        execSql("DELETE FROM ing_albaranespartidas WHERE idalbaran=" & lbid.Text & "", bdEmpresaServer)

        For a = 0 To lvPartidas.Items.Count - 1 Step 1
            ' Row text holds the product id; sub-items 1 to 9 hold reference, concept, quantity,
            ' price, subtotal, discount, line total, VAT rate and VAT type, with blank numbers
            ' read as 0.
            Dim idproducto As Integer = lvPartidas.Items.Item(a).Text
            Dim referencia As String = Replace(lvPartidas.Items.Item(a).SubItems.Item(1).Text, "'", "''")
            Dim concepto As String = Replace(lvPartidas.Items.Item(a).SubItems.Item(2).Text, "'", "''")
            Dim cantidad As Decimal
            If lvPartidas.Items.Item(a).SubItems.Item(3).Text <> "" Then
                cantidad = lvPartidas.Items.Item(a).SubItems.Item(3).Text
            Else
                cantidad = 0
            End If
            Dim precio As Decimal
            If lvPartidas.Items.Item(a).SubItems.Item(4).Text <> "" Then
                precio = lvPartidas.Items.Item(a).SubItems.Item(4).Text
            Else
                precio = 0
            End If

            Dim subtotal2 As Decimal
            If lvPartidas.Items.Item(a).SubItems.Item(5).Text <> "" Then
                subtotal2 = lvPartidas.Items.Item(a).SubItems.Item(5).Text
            Else
                subtotal2 = 0
            End If
            Dim dto As Decimal
            If lvPartidas.Items.Item(a).SubItems.Item(6).Text <> "" Then
                dto = lvPartidas.Items.Item(a).SubItems.Item(6).Text
            Else
                dto = 0
            End If

            Dim total2 As Decimal
            If lvPartidas.Items.Item(a).SubItems.Item(7).Text <> "" Then
                total2 = lvPartidas.Items.Item(a).SubItems.Item(7).Text
            Else
                total2 = 0
            End If

            Dim iva2 As Decimal
            If lvPartidas.Items.Item(a).SubItems.Item(8).Text <> "" Then
                iva2 = CDec(lvPartidas.Items.Item(a).SubItems.Item(8).Text)
            Else
                iva2 = 0
            End If

            Dim cuotaIva2 As Decimal
            ' The VAT amount is recomputed from the line total and rate, so 100 at 21 gives 21.
            cuotaIva2 = (total2 * iva2) / 100
            Dim tipoIva2 As String = Replace(lvPartidas.Items.Item(a).SubItems.Item(9).Text, "'", "''")
            execSql("INSERT INTO ing_albaranespartidas (idalbaran, idproducto,  referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, tipoiva)
            VALUES (" & lbid.Text & ", " & idproducto & ", '" & referencia & "', '" & concepto & "',  '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal2) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total2) & "', '" & formatoDecimalDb(iva2) & "', '" & formatoDecimalDb(cuotaIva2) & "', '" & tipoIva2 & "')", bdEmpresaServer)
        Next

        ' The specification text is written to the active company's row in the common database
        ' only while editing was enabled through the specification button.
        If actualizarEspecificacionAlbaran = True Then
            execSql("UPDATE empresas SET escificacionalbaran='" & Replace(txtEspecificaciones.Text, "'", "''") & "' WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer)
        End If


        ' inventario is called with "Venta" after every save that gets past the empty-list check.
        inventario("Venta")

        Exit Sub
    End Sub

    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click

        ' The button toggles editing: enabling sets the flag so guardar stores the text, and
        ' cancelling clears the flag and restores the text from RWEMPRESA.
        If txtEspecificaciones.Enabled = False Then


            actualizarEspecificacionAlbaran = True
            With txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = System.Drawing.SystemColors.Window
                .Enabled = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5

        Else


            actualizarEspecificacionAlbaran = False
            With txtEspecificaciones
                If Not IsDBNull(RWEMPRESA.Item("escificacionalbaran")) Then
                    txtEspecificaciones.Text = RWEMPRESA.Item("escificacionalbaran")
                Else
                    txtEspecificaciones.Text = ""
                End If
                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .Enabled = False
                .Focus()
            End With

            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If

    End Sub

    Private Sub frmEditarAlbaranMecanica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A null specification on the company row leaves the box with its designed text.
        If Not IsDBNull(RWEMPRESA.Item("escificacionalbaran")) Then
            txtEspecificaciones.Text = RWEMPRESA.Item("escificacionalbaran")
        End If
    End Sub

    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        ' Printing works from the stored note, so pending edits are saved first; without an id, as
        ' with a new note that has no lines, nothing is printed.
        If chBloqueo.Checked = False Then guardar()
        If lbid.Text <> "" Then
            imprimirAlbaran(CInt(lbid.Text), 1)
        End If
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        If Me.chBloqueo.Checked = False Then
            Call guardar()
        End If

        ' Export also works from the stored note, so it runs only once a save has left an id in
        ' lbid.
        If Me.lbid.Text <> "" Then
            With sfdPdf
                .Filter = ""
                .Title = "Impresion de factura en PDF"
                .FileName = "Albaran Num. " & Me.txtNumero.Text & " - " & Me.txtNombreComercial.Text

                If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                    ' The .pdf extension is always appended to the chosen name.
                    Dim archivo = Me.sfdPdf.FileName & ".pdf"
                    Call albaranPdf(CInt(Me.lbid.Text), archivo, "Guardar")
                End If
            End With

        End If

    End Sub

End Class
