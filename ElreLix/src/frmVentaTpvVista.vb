' Shows a stored albaran as a read-only receipt preview. cargarDatos reads the albaran id from
' lbId and the company from rwEmpresa, so both must be set before it runs. It queries the header,
' its lines and per-rate VAT sums, and builds the company header text. It adds one generated panel
' per line to pnDetalle, then fills the form's labels. The buttons pass that same id on to
' printing, editing, gift-ticket or return handling, and then dispose this form.
Imports System.IO
Public Class frmVentaTpvVista

    Dim rwEmpresa As DataRow


    Friend Sub cargarDatos()

        rwEmpresa = rwEmpresa

        Dim idActividad As Integer
        ' The activity id is looked up from the company's id and is used here only to find the
        ' logo file.
        idActividad = actividadPredefinida(rwEmpresa("id"))("id")

        Dim idAlbaran As Integer
        ' The label text is converted to Integer implicitly, so an empty or non-numeric lbId
        ' throws here.
        idAlbaran = lbId.Text

        Dim rwAlbaran As DataRow
        ' The join adds the activity's numbering digits and series to the albaran columns. Rows(0)
        ' throws if no albaran has this id.
        rwAlbaran = consultar("SELECT ing_albaranes.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumAlbaran, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran FROM ing_albaranes JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_albaranes.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_albaranes.id=" & idAlbaran & "", bdEmpresaServer).Rows(0)

        Dim tbPartidas, tbBases As DataTable
        tbPartidas = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & rwAlbaran("id") & "", bdEmpresaServer)
        ' GROUP BY iva gives one row per distinct VAT rate, with the summed line totals of that
        ' rate as its base.
        tbBases = consultar("SELECT SUM(total) base, ing_albaranespartidas.iva FROM ing_albaranespartidas WHERE idalbaran=" & idAlbaran & " GROUP BY iva", bdEmpresaServer)


        Dim tbTotales As New DataTable("totales")
        tbTotales.Columns.Add("base")
        tbTotales.Columns.Add("tipoiva")
        tbTotales.Columns.Add("cuotaiva")
        tbTotales.Columns.Add("tipore")
        tbTotales.Columns.Add("cuotare")

        Dim rwBases As DataRow = tbTotales.NewRow

        ' Worked example: base 100 at iva 21 gives a cuota of 21. With recargo set, re comes from
        ' recargoValor for that rate and the albaran date, and cuotare is base*re/100. Otherwise
        ' re stays 0 and cuotare is 0.
        For j As Integer = 0 To tbBases.Rows.Count - 1
            Dim base As Double = tbBases.Rows(j)("base")
            Dim iva As Double = tbBases.Rows(j)("iva")
            Dim cuota As Double = (base * iva) / 100
            Dim re As Double
            If rwAlbaran("recargo") Then
                re = recargoValor(iva, formatoFechaDb(rwAlbaran("fecha")), 0)
            End If
            Dim cuotare As Double = (base * re) / 100

            rwBases = tbTotales.NewRow
            ' A zero value is stored as an empty string rather than a formatted "0", so that cell
            ' shows blank.
            If Not base = 0 Then
                rwBases("base") = FormatNumber(base)
            Else
                rwBases("base") = ""
            End If
            If Not iva = 0 Then
                rwBases("tipoiva") = FormatNumber(iva)
            Else
                rwBases("tipoiva") = ""
            End If
            If Not cuota = 0 Then
                rwBases("cuotaiva") = FormatNumber(cuota)
            Else
                rwBases("cuotaiva") = ""
            End If
            If Not re = 0 Then
                rwBases("tipore") = FormatNumber(re)
            Else
                rwBases("tipore") = ""
            End If
            If Not cuotare = 0 Then
                rwBases("cuotare") = FormatNumber(cuotare)
            Else
                rwBases("cuotare") = ""
            End If

            tbTotales.Rows.Add(rwBases)

        Next



        'DATOS PERSONALIZADOS DE LA EMPRESA
        Dim pathlogo As String = obtenerLogo(idActividad)
        Dim nombreComercial As String = rwEmpresa("nombrecomercial")

        'NOMBRE DE LA EMPRESA
        Dim nombreEmpresa As String = (rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
        'DIRECCION DE LA EMPRESA
        Dim direccionEmpresa As String = ""
        ' Each non-empty address part is appended followed by one space, so missing parts leave no
        ' gaps. A trailing space remains at the end.
        If Not rwEmpresa("via") = "" Then direccionEmpresa &= rwEmpresa("via") & " "
        If Not rwEmpresa("direccion") = "" Then direccionEmpresa &= rwEmpresa("direccion") & " "
        If Not rwEmpresa("numero") = "" Then direccionEmpresa &= rwEmpresa("numero") & " "
        If Not rwEmpresa("escalera") = "" Then direccionEmpresa &= rwEmpresa("escalera") & " "
        If Not rwEmpresa("piso") = "" Then direccionEmpresa &= rwEmpresa("piso") & " "
        If Not rwEmpresa("puerta") = "" Then direccionEmpresa &= rwEmpresa("puerta") & " "

        Dim poblacionEmpresa As String = ""
        If Not rwEmpresa("codigopostal") = "" Then poblacionEmpresa &= rwEmpresa("codigopostal") & " "
        If Not rwEmpresa("poblacion") = "" Then poblacionEmpresa &= rwEmpresa("poblacion") & " "
        ' Only the province is wrapped in parentheses, after postcode and town.
        If Not rwEmpresa("provincia") = "" Then poblacionEmpresa &= "(" & rwEmpresa("provincia") & ") "

        Dim conceptoEmpresa As String = ""
        If Not rwEmpresa("telefono") = "" Then conceptoEmpresa &= "Tlf.: " & rwEmpresa("telefono") & " "
        If Not rwEmpresa("email") = "" Then conceptoEmpresa &= "Email: " & rwEmpresa("email") & " "

        'CIF DE LA EMPRESA
        Dim cifEmpresa As String = rwEmpresa("cif")


        'INFORMACION DE LA FACTURA
        Dim numeroFactura As String = "Albaran " & rwAlbaran("numero")
        Dim fechaFactura As String = rwAlbaran("fecha")
        Dim horaFactura As String = ""
        ' A null hora leaves the time empty, so the date label ends in the four separating spaces.
        If Not TypeOf (rwAlbaran("hora")) Is DBNull Then
            horaFactura = rwAlbaran("hora")
        End If


        Dim i As Integer
        Dim posy As Integer
        i = 0
        posy = 0

        ' The lines are walked in the order the query returned them.
        For i = i To tbPartidas.Rows.Count - 1

            Dim concepto As String = tbPartidas.Rows(i)("concepto")

            Dim cantidad As String = FormatNumber(tbPartidas.Rows(i)("cantidad"))
            Dim precio As String = FormatNumber(tbPartidas.Rows(i)("precio"))
            Dim totallinia As String = FormatNumber(tbPartidas.Rows(i)("total"))


            ' Each figure is left-padded with spaces to 10 characters so the three columns line up
            ' when right-aligned. A 4-character result gains six spaces, and anything already 10
            ' or longer is left as is.
            Do While cantidad.Length < 10
                cantidad = " " & cantidad

            Loop
            Do While precio.Length < 10
                precio = " " & precio

            Loop
            Do While totallinia.Length < 10
                totallinia = " " & totallinia

            Loop

            'DETALLE DE LA FACTURA
            Dim panel As New Panel
            ' Each line is a 227x34 panel placed at posy: the concept on top and the figures at
            ' y=17.
            With panel
                .Size = New Size(227, 34)
                .Location = New Point(0, posy)

            End With
            Dim lbConcepto As New Label
            With lbConcepto
                .Size = New Size(227, 15)
                .Location = New Point(0, 0)
                .Text = concepto
            End With
            panel.Controls.Add(lbConcepto)

            Dim lbDetalle2 As New Label
            With lbDetalle2
                .Size = New Size(227, 15)
                .Location = New Point(0, 17)
                .Text = cantidad & " " & precio & " " & totallinia
                .TextAlign = ContentAlignment.BottomRight
            End With
            panel.Controls.Add(lbDetalle2)

            pnDetalle.Controls.Add(panel)

            ' Advancing 36 pixels for a 34-pixel panel leaves a 2-pixel gap between lines. For
            ' example, the third line starts at y=72.
            posy += 36

        Next

        Dim total As Double
        total = rwAlbaran("total")

        'carga de los datos


        If My.Computer.FileSystem.FileExists(pathlogo) Then
            Dim sr As New StreamReader(pathlogo)
            ' Image.FromStream needs its stream for the image's lifetime. Copying into a new
            ' Bitmap lets the image outlive the stream once the reader is disposed.
            Using img As Image = Image.FromStream(sr.BaseStream)
                pbLogo.Image = New Bitmap(img)
            End Using
            sr.Dispose()
        End If


        lbNombreComercial.Text = nombreComercial
        lbNombreEmpresa.Text = nombreEmpresa
        lbDireccionEmpresa.Text = direccionEmpresa
        lbPoblacionEmpresa.Text = poblacionEmpresa
        lbConceptoEmpresa.Text = conceptoEmpresa
        lbCifEmpresa.Text = cifEmpresa
        lbNumeroFactura.Text = numeroFactura
        lbFechaFactura.Text = fechaFactura & "    " & horaFactura
        lbTotal.Text = FormatNumber(total)
        lbEntregado.Text = ""
        lbDevuelto.Text = ""
        ' The attending user's name comes from the shared active-user row.
        lbLeAtencio.Text = "Le atendio " & RWUSUARIOACTIVO("nombre")

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs)
        Me.Dispose()
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Nothing happens unless an albaran id is loaded. After printing, the form is disposed.
        If Not lbId.Text = "" Then
            imprimirTiketAlbaran(lbId.Text, rwEmpresa)
            Me.Dispose()
        End If
    End Sub

    Private Sub btnRecuperar_Click(sender As Object, e As EventArgs) Handles btnRecuperar.Click
        If Not lbId.Text = "" Then
            ' Hands the id to the editing form's default instance so the sale can be reopened
            ' there.
            frmEditarTpv.cargarAlbaran(lbId.Text)
            Me.Dispose()
        End If
    End Sub

    Private Sub btnTicketRegalo_Click(sender As Object, e As EventArgs) Handles btnTicketRegalo.Click
        ' The target form receives the id and loads its data before ShowDialog. This form is
        ' disposed only after that modal dialog closes. There is no empty-id check here, unlike
        ' print and recover.
        With frmVentasTpvRegalo
            .lbIdAlbaran.Text = lbId.Text
            .cargarDatos()
            .ShowDialog()
            Me.Dispose()
        End With
    End Sub

    Private Sub btnDevolucion_Click(sender As Object, e As EventArgs) Handles btnDevolucion.Click
        ' Same sequence as the gift ticket: pass the id, load, show modally, then dispose this
        ' form.
        With frmTpvDevolucion
            .lbIdAlbaran.Text = lbId.Text
            .cargarDatos()
            .ShowDialog()
            Me.Dispose()
        End With
    End Sub


End Class
