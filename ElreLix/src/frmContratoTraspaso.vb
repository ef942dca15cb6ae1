' Builds a business-transfer contract between the company (seller) and a chosen client (buyer).
' The client is picked in the client list dialog. After that dialog closes, the code reads
' lbidcliente and loads that client's name, address and tax id into labels from ing_clientes. On
' Accept, the seller row from empresas (looked up by lbIdEmpresa) is combined with those labels
' and the form fields, written as an RTF file in the temp folder, and opened.
Imports ElreLix.modFunciones_comunes
Public Class frmContratoTraspaso

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        generarContrato()
    End Sub

    ''' <summary>
    ''' Both date boxes share this handler. On leaving either box, its text is rewritten through
    ''' formatoCortoFecha, with the current year as the second argument.
    ''' </summary>
    Private Sub txtFechaContrato_LostFocus(sender As Object, e As EventArgs) Handles txtFechaContrato.LostFocus, txtFechaComunicacionClientes.LostFocus
        Dim txt As TextBox = sender
        txt.Text = formatoCortoFecha(txt.Text, DateTime.Now.Year)
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    Sub buscarListaClientes()
        ' lbDestino tells the list form which caller opened it. ShowDialog blocks until that form
        ' closes, so the check below sees whatever id it left.
        With frmListadoClientes
            .lbDestino.Text = "editarContratoTraspaso"
            .ShowDialog()
        End With
        ' An empty id means no client was chosen, and the labels keep their previous contents.
        If lbidcliente.Text <> "" Then
            cargarCliente()
        End If
    End Sub

    Private Sub cargarCliente()
        ' Single quotes are doubled so the id stays inside the SQL literal. If no row matches,
        ' Rows(0) throws.
        Dim dtaCliente As DataTable = consultar("SELECT * FROM ing_clientes WHERE id='" & lbidcliente.Text.Replace("'", "''") & "'", bdEmpresaServer)
        lbCliente.Text = dtaCliente.Rows(0).Item("nombre") & " " & dtaCliente.Rows(0).Item("apellido1") & " " & dtaCliente.Rows(0).Item("apellido2")

        ' The address is built part by part, and only non-empty parts are added. For example, via
        ' "C/", direccion "Mayor", numero "5", piso "2", puerta "B" gives "C/ Mayor, 5 - 2B".
        ' Puerta has no separator before it.
        lbdireccion.Text = ""
        If dtaCliente.Rows(0).Item("via") <> "" Then
            lbdireccion.Text = dtaCliente.Rows(0).Item("via")
        End If
        If dtaCliente.Rows(0).Item("direccion") <> "" Then
            lbdireccion.Text = lbdireccion.Text & " " & dtaCliente.Rows(0).Item("direccion")
        End If
        If dtaCliente.Rows(0).Item("numero") <> "" Then
            lbdireccion.Text = lbdireccion.Text & ", " & dtaCliente.Rows(0).Item("numero")
        End If
        If dtaCliente.Rows(0).Item("escalera") <> "" Then
            lbdireccion.Text = lbdireccion.Text & " Esc:" & dtaCliente.Rows(0).Item("escalera")
        End If
        If dtaCliente.Rows(0).Item("piso") <> "" Then
            lbdireccion.Text = lbdireccion.Text & " - " & dtaCliente.Rows(0).Item("piso")
        End If
        If dtaCliente.Rows(0).Item("puerta") <> "" Then
            lbdireccion.Text = lbdireccion.Text & dtaCliente.Rows(0).Item("puerta")
        End If

        ' Example: "28001 Madrid (Madrid)". The country is appended only when it is neither empty
        ' nor "ESPAÑA".
        lbPoblacion.Text = ""
        If dtaCliente.Rows(0).Item("codigopostal") <> "" Then
            lbPoblacion.Text = dtaCliente.Rows(0).Item("codigopostal")
        End If
        If dtaCliente.Rows(0).Item("poblacion") <> "" Then
            lbPoblacion.Text = lbPoblacion.Text & " " & dtaCliente.Rows(0).Item("poblacion")
        End If
        If dtaCliente.Rows(0).Item("provincia") <> "" Then
            lbPoblacion.Text = lbPoblacion.Text & " (" & dtaCliente.Rows(0).Item("provincia") & ")"
        End If
        If dtaCliente.Rows(0).Item("pais") <> "" And dtaCliente.Rows(0).Item("pais") <> "ESPAÑA" Then
            lbPoblacion.Text = lbPoblacion.Text & " " & dtaCliente.Rows(0).Item("pais")
        End If
        lbCif.Text = dtaCliente.Rows(0).Item("cif")
    End Sub

    ''' <summary>
    ''' Redacta el contrato de traspaso entre la empresa (vendedor) y el cliente elegido (comprador)
    ''' con el precio, las fechas y los plazos del formulario, y lo abre.
    ''' </summary>
    Private Sub generarContrato()
        ' Without a buyer id, no contract is written.
        If lbidcliente.Text = "" Then
            MsgBox("Seleccione el cliente comprador", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        Dim vendedor As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=@p0", bdComunServer, lbIdEmpresa.Text).Rows(0)
        ' The file name comes from the buyer's CIF, so a second contract for the same buyer uses
        ' the same path.
        Dim ruta As String = IO.Path.Combine(IO.Path.GetTempPath(), "Contrato de traspaso " & lbCif.Text & ".rtf")
        ' The buyer's address joins lbdireccion and lbPoblacion, then strips leading and trailing
        ' spaces and commas. For example, an empty address and "28001 Madrid" give ", 28001
        ' Madrid", which becomes "28001 Madrid".
        guardarRtf(ruta, "#CONTRATO DE TRASPASO",
            "En " & vendedor("poblacion") & ", a " & txtFechaContrato.Text & ".",
            "De una parte, como VENDEDOR, " & nombreCompleto(vendedor) & ", con NIF " & vendedor("cif") & " y domicilio en " & direccionCompleta(vendedor) & ".",
            "De otra parte, como COMPRADOR, " & lbCliente.Text.Trim & ", con NIF " & lbCif.Text & " y domicilio en " & (lbdireccion.Text & ", " & lbPoblacion.Text).Trim(" "c, ","c) & ".",
            "#CLÁUSULAS",
            "PRIMERA. El vendedor traspasa al comprador el negocio, con su clientela, por un precio total de " & txtPrecio.Text & " euros.",
            "SEGUNDA. El vendedor comunicará a los clientes el cambio de titularidad no más tarde del " & txtFechaComunicacionClientes.Text & ".",
            "TERCERA. Las deudas anteriores al traspaso son del vendedor, que responderá a las reclamaciones en un plazo de " & udPlazoDeudasVendedor.Value & " días. Se le comunicarán en " & txtEmailDeudas.Text & ".",
            "CUARTA. Durante " & udPlazoCompetencia.Value & " meses el vendedor no ejercerá actividad que haga competencia al comprador.",
            "Y en prueba de conformidad, ambas partes firman el presente contrato en el lugar y la fecha indicados.",
            "EL VENDEDOR" & vbTab & vbTab & vbTab & vbTab & "EL COMPRADOR")
        modDocumentosLaborales.AbrirPdf(ruta)
    End Sub

    Private Sub txtPrecio_TextChanged(sender As Object, e As EventArgs) Handles txtPrecio.TextChanged

    End Sub

    Private Sub txtPrecio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecio.KeyPress
        ' Formateamos los números con decimales
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' InStr returns 0 for any key other than digits, point, comma, minus or backspace, and
        ' such keys get their KeyChar replaced.
        If InStr(1, "0123456789.,-" + vbBack + "", e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub frmContratoTraspaso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Defaults: the contract date is today and the client notice date is one month later, both
        ' as short dates.
        txtFechaContrato.Text = Date.Now.ToShortDateString()
        txtFechaComunicacionClientes.Text = Date.Now.AddMonths(1).ToShortDateString()
    End Sub

    Private Sub txtFechaContrato_TextChanged(sender As Object, e As EventArgs) Handles txtFechaContrato.TextChanged

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click, Label6.Click, Label7.Click

    End Sub

    Private Sub txtEmailDeudas_TextChanged(sender As Object, e As EventArgs) Handles txtEmailDeudas.TextChanged

    End Sub
End Class
