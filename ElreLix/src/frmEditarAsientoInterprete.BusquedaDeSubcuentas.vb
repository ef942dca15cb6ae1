' Handles subaccount lookup and the field events of the invoice-interpreter entry form. F4 opens a
' modal subaccount listing that is filtered by account groups chosen from the document type and by
' the tax id read from the JSON file next to the selected mailbox document. Once a subaccount is
' chosen, its subject and OCR invoice data can be fed to interpretarFactura. On each of the four
' tax lines, a change to the operation, VAT or withholding combo flows into the tax models and the
' line totals. The lvInterprete rows are shared state: column 2 holds the file name, and columns 3
' and 4 hold any duplicate message and id.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Text
Imports QRCoder
Imports Newtonsoft.Json.Linq
Imports MySql.Data.MySqlClient
Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the subaccount picker for the field tagged by destino, then tries to fill the entry
    ''' automatically from the chosen subaccount's subject and OCR data.
    ''' </summary>
    Private Sub buscarSubCuenta(destino As String)

        ' Moving focus away first makes the control that had it run its LostFocus logic, such as
        ' txtConceptoSubcuenta's subaccount resolution, before the modal dialog opens.
        txtFecha.Select()

        ' Comma list of account groups handed to the listing as strCuenta; any document type other
        ' than the two below leaves it empty.
        Dim cuentas As String = ""
        Select Case txtTipoDocumento.Text
            Case "Fact. Recibida"
                cuentas = "173,523,400,410"
            Case "Fact. Expedida"
                cuentas = "430,440"
        End Select

        ' Read before the dialog opens, so the listing can be narrowed to the subject whose tax id
        ' appears in the document's JSON; it is empty when nothing can be read.
        Dim cifSujetoInterprete As String = consultaCifSujetoJson()

        Dim frmSeleccionar As New frmListadoSubCuentas
        Dim coordenadas As Point = pnEditor.PointToScreen(New Point(0, 0))

        With frmSeleccionar
            ' Horizontally centred over pnEditor in screen coordinates: with the panel at screen X
            ' 200, 800 wide, and a 400-wide dialog, Left = 200 + 400 - 200 = 400. Vertically it is
            ' centred against this form's height only.
            .Left = coordenadas.X + pnEditor.Width / 2 - .Width / 2
            .Top = (Me.Height / 2) - (.Height / 2)
            .lbdestino.Text = destino
            ' lbejercicio holds the year with a slash, which is stripped so the numeric up-down
            ' control can take it.
            .udEjercicio.Value = lbejercicio.Text.ToString().Replace("/", "")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            CType(.txtActividad, ComboBox).SelectedValue = 0
            .strCuenta = cuentas
            .lbCifSujetoInterprete.Text = cifSujetoInterprete
            ' Loads the listing only after every filter above is set, so the first load already
            ' honours them.
            .cargarListado()
        End With
        Me.AddOwnedForm(frmSeleccionar)
        frmSeleccionar.ShowDialog()

        ' Runs after the modal dialog closes, whatever the user did there; an empty txtSubcuenta
        ' afterwards sends focus back to that field.
        cargarSubcuenta()
        If (txtSubcuenta.Text <> "") Then
            ' Automatic lookup runs only while both number and total are still empty, so a
            ' document already filled in is not passed to interpretarFactura.
            If txtNumero.Text = "" And txtTotal.Text = "" Then
                Dim cod_subcuenta As String = formatoCuentaContable(txtSubcuenta.Text)


                Select Case txtTipoDocumento.Text
                    Case "Fact. Recibida"
                        ' Joins the supplier behind the subaccount to the shared schema's OCR
                        ' invoices by CIF. The LEFT JOIN still returns the supplier row when no
                        ' OCR invoice matches. The subaccount code is escaped before it is put
                        ' into the SQL text.
                        Dim datosBuscadorAutomatico As DataTable = consultar("SELECT gast_proveedores.nombrecomercial, CONCAT(gast_proveedores.nombre,' ',gast_proveedores.apellido1,' ', gast_proveedores.apellido2) AS sujeto, " _
                                                                        & " gast_proveedores.cif, gast_proveedores.telefono, gast_proveedores.telefono2, gast_proveedores.fax, gast_proveedores.email, cont_subcuentas.subcuenta AS codSubcuenta, " _
                                                                        & "cont_facturas_ocr.id, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.referencia, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.fecha, " _
                                                                        & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.numero, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base2, " _
                                                                        & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base4, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva1, " _
                                                                        & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva2, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva4, " _
                                                                        & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re2, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re3, " _
                                                                        & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re4, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret1, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret2, " _
                                                                        & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret3, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret4, " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.total, " _
                                                                        & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.comas, 'gasto' tipo " _
                                                                        & "FROM gast_proveedores JOIN cont_subcuentas ON gast_proveedores.id=cont_subcuentas.idorigen " _
                                                                        & "LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr ON gast_proveedores.cif=" & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.cif " _
                                                                        & "WHERE cont_subcuentas.subcuenta='" & MySqlHelper.EscapeString(cod_subcuenta) & "'", bdEmpresaServer)

                        ' chAuto gates only the interpretation step; the query above has already
                        ' run.
                        If chAuto.Checked = True Then
                            interpretarFactura(Me, datosBuscadorAutomatico, False, True, PBORIGEN_W, PBORIGEN_H)
                        End If


                    Case "Fact. Expedida"

                        ' Here the OCR table is joined with no matching condition, so each of its
                        ' rows is paired with the client behind the subaccount.
                        Dim datosBuscadorAutomatico As DataTable = consultar("SELECT ing_clientes.nombrecomercial, CONCAT(ing_clientes.nombre, ' ', ing_clientes.apellido1, ' ', ing_clientes.apellido2) AS sujeto, " _
                                                                         & "ing_clientes.cif, ing_clientes.telefono, ing_clientes.telefono2, ing_clientes.fax, ing_clientes.email, " _
                                                                         & "cont_subcuentas.subcuenta AS codSubcuenta, ocr.* " _
                                                                         & "FROM ing_clientes JOIN cont_subcuentas ON ing_clientes.id = cont_subcuentas.idorigen " _
                                                                         & "LEFT JOIN (SELECT * FROM cont_facturas_ocr) AS ocr ON 1=1 " _
                                                                         & "WHERE cont_subcuentas.subcuenta = '" & MySqlHelper.EscapeString(cod_subcuenta) & "'", bdEmpresaServer)
                        If chAuto.Checked = True Then
                            interpretarFactura(Me, datosBuscadorAutomatico, False, True, PBORIGEN_W, PBORIGEN_H)
                        End If

                End Select

            End If

            ' Without a resolved subaccount id, the user stays on the subaccount field. Otherwise
            ' the interpreter moves on to the date: the group caption becomes "Fecha" and that
            ' caption picks the image mapping.
            If lbIdSubcuenta.Text = "" Then
                txtSubcuenta.Select()
            Else
                gbInterprete.Text = "Fecha"
                mapearImagenInterprete(gbInterprete.Text)
            End If


        Else
            txtSubcuenta.Select()
            Exit Sub

        End If
    End Sub
    ''' <summary>
    ''' Finds the tax id of the invoice's other party in the JSON file next to the selected mailbox
    ''' document, and returns it as letters and digits only.
    ''' </summary>
    Private Function consultaCifSujetoJson() As String

        Dim respuesta As String = ""

        Try
            ' With no row selected there is no file to look up, so the empty string disables the
            ' NIF filter in the caller.
            If lvInterprete.SelectedIndices.Count = 0 Then
                Return "" ' Si no hay selección, salimos

            Else
                Dim fila As Integer = lvInterprete.SelectedIndices(0) ' Obtenemos el índice de la seleccionada
                Dim url As String
                ' The path is made from the web service base, the company folder and the row's
                ' file name with its extension swapped, so "fact01.pdf" becomes
                ' ".../buzon/fact01.json".
                url = "/archivo/emp_" & IDEMPRESAACTIVA & "/buzon/"
                url = url & lvInterprete.Items(fila).SubItems(2).Text
                url = Path.ChangeExtension(url, ".json")
                url = RWCONTROL.Item("webservice") & url

                Dim json As String
                Using wc As New Net.WebClient
                    ' Forces UTF-8 so that accented names and ids in the JSON decode correctly.
                    wc.Encoding = Encoding.UTF8 ' CLAVE
                    json = wc.DownloadString(url)
                End Using

                Dim data As JObject = JObject.Parse(json)
                Select Case txtTipoDocumento.Text.Trim
                    Case "Fact. Recibida"
                        ' The null-conditional chain gives Nothing when "factura" or the key is
                        ' missing; this is turned into "" below instead of throwing.
                        respuesta = data("factura")?("emisor_nif")?.ToString ' Opciones : emisor_nombrecomercial o emisor_nif
                    Case "Fact. Expedida"
                        respuesta = data("factura")?("receptor_nif")?.ToString ' Opciones : receptor_nombrecomercial o receptor_nif
                End Select
            End If
        Catch ex As Exception
            Return ""
        End Try
        If respuesta Is Nothing Then respuesta = ""
        ' Keeps only ASCII letters and digits, so "A-12.34" becomes "A1234"; accented letters are
        ' also removed.
        respuesta = System.Text.RegularExpressions.Regex.Replace(respuesta, "[^A-Za-z0-9]", "") 'ELIMINA LOS CARACTERES ESPECIALES ,(ESTACIONES)
        Return respuesta.Trim

    End Function
    ''' <summary>
    ''' F4, key code 115, opens the subaccount search; afterwards focus goes to the date whatever
    ''' was chosen.
    ''' </summary>
    Private Sub txtSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubcuenta.KeyDown
        Select Case e.KeyCode
            Case 115 'F4
                buscarSubCuenta("AsientoInterprete_subcuenta")
                txtFecha.Select()

        End Select
    End Sub
    ''' <summary>
    ''' Enter goes to the date and F4 searches. Every other key resets lbTiempoBusqueda to 0 and
    ''' starts tmBusquedaConceptoSubcuenta, so the timer is restarted on each keystroke.
    ''' </summary>
    Private Sub txtConceptoSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConceptoSubcuenta.KeyDown
        Select Case e.KeyCode
            Case 13 ' Tecla intro
                txtFecha.Focus()
            Case 115 'F4 TEXTBOX LIBRE
                buscarSubCuenta("AsientoInterprete_subcuenta")
            Case Else
                lbTiempoBusqueda.Text = 0
                tmBusquedaConceptoSubcuenta.Start()

        End Select
    End Sub
    ''' <summary>
    ''' Leaving a non-empty concept resolves it to a subaccount and hides the suggestion label.
    ''' Focus moves to the date only when a subaccount was found.
    ''' </summary>
    Private Sub txtConceptoSubcuenta_LostFocus(sender As Object, e As EventArgs) Handles txtConceptoSubcuenta.LostFocus
        If txtConceptoSubcuenta.Text <> "" Then
            cargarSubcuenta()
            lbsujerenciaSubcuenta.Text = ""
            lbsujerenciaSubcuenta.Visible = False
            If txtSubcuenta.Text <> "" Then
                txtFecha.Focus()
            End If
        End If
    End Sub
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        ' Normalises the typed day and month with the exercise year, the slash stripped from that
        ' year.
        If txtFecha.Text <> "" Then txtFecha.Text = formatoDDMM(txtFecha.Text, lbejercicio.Text.ToString().Replace("/", ""))
    End Sub
    ''' <summary>
    ''' Works out the tax models affected by the main subaccount and by each filled contrapartida
    ''' line, using the entry date, the IVA and withholding types, and the activity's regimen.
    ''' </summary>
    Friend Sub asignarModelos()
        If txtFecha.Text <> "" Then
            ' lbejercicio starts with a slash, so "dd/MM" & lbejercicio forms a full date. Today's
            ' day and month in the exercise year is the fallback date.
            Dim fecha As String = formatoFechaDb(CDate(Date.Now.ToString("dd/MM") & lbejercicio.Text))
            Try
                ' If the typed date does not parse, the exception is ignored and the fallback date
                ' above is kept.
                fecha = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            Catch ex As Exception
            End Try
            Dim regimen As String = rwActividad.Item("regimen")

            If txtSubcuenta.Text <> "" Then
                txtModelosTotal.Text = modelosAfectados("", txtSubcuenta.Text, ivaTipo(txtTipoIva1.Text, fecha), retencionTipo(txtTipoRet1.Text, fecha), regimen)
            End If

            ' A line gets models only when both its contrapartida and its base are filled;
            ' otherwise its previous text is left as it was.
            If txtSubcuentaContrapartida1.Text <> "" And txtBase1.Text <> "" Then
                txtModelos1.Text = modelosAfectados(txtTipoOperacion1.Text, txtSubcuentaContrapartida1.Text, ivaTipo(txtTipoIva1.Text, fecha), retencionTipo(txtTipoRet1.Text, fecha), regimen)
            End If
            If txtSubcuentaContrapartida2.Text <> "" And txtBase2.Text <> "" Then
                txtModelos2.Text = modelosAfectados(txtTipoOperacion2.Text, txtSubcuentaContrapartida2.Text, ivaTipo(txtTipoIva2.Text, fecha), retencionTipo(txtTipoRet2.Text, fecha), regimen)
            End If
            If txtSubcuentaContrapartida3.Text <> "" And txtBase3.Text <> "" Then
                txtModelos3.Text = modelosAfectados(txtTipoOperacion3.Text, txtSubcuentaContrapartida3.Text, ivaTipo(txtTipoIva3.Text, fecha), retencionTipo(txtTipoRet3.Text, fecha), regimen)
            End If
            If txtSubcuentaContrapartida4.Text <> "" And txtBase4.Text <> "" Then
                txtModelos4.Text = modelosAfectados(txtTipoOperacion4.Text, txtSubcuentaContrapartida4.Text, ivaTipo(txtTipoIva4.Text, fecha), retencionTipo(txtTipoRet4.Text, fecha), regimen)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The Focused check makes only user changes cascade. When the operation-type handler sets this
    ''' combo's Text in code, the combo is not focused, so this handler does nothing.
    ''' </summary>
    Private Sub txtTipoIva1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoIva1.SelectedIndexChanged
        If txtTipoIva1.Focused = True Then
            ' The operation type is derived first, because asignarModelos reads it and
            ' calcularLinea receives it.
            txtTipoOperacion1.Text = tipoOperacion(txtTipoOperacion1.Text, txtTipoIva1.Text, txtTipoDocumento.Text)
            asignarModelos()
            calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
        End If
    End Sub
    Private Sub txtTipoIva2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoIva2.SelectedIndexChanged
        If txtTipoIva2.Focused = True Then
            txtTipoOperacion2.Text = tipoOperacion(txtTipoOperacion2.Text, txtTipoIva2.Text, txtTipoDocumento.Text)
            asignarModelos()
            calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
        End If
    End Sub
    Private Sub txtTipoIva3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoIva3.SelectedIndexChanged
        If txtTipoIva3.Focused = True Then
            txtTipoOperacion3.Text = tipoOperacion(txtTipoOperacion3.Text, txtTipoIva3.Text, txtTipoDocumento.Text)
            asignarModelos()
            calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
        End If
    End Sub
    Private Sub txtTipoIva4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoIva4.SelectedIndexChanged
        If txtTipoIva4.Focused = True Then
            txtTipoOperacion4.Text = tipoOperacion(txtTipoOperacion4.Text, txtTipoIva4.Text, txtTipoDocumento.Text)
            asignarModelos()
            calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the withholding quota as base times rate over 100: a base of 1000 at 15 gives
    ''' 150, formatted by FormatNumber. Either field empty clears the quota.
    ''' </summary>
    Private Sub txtTipoRet1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoRet1.SelectedIndexChanged
        If txtTipoRet1.Focused = True Then
            If txtBase1.Text <> "" And txtTipoRet1.Text <> "" Then
                ' Relies on VB's implicit conversion of the two texts to numbers.
                txtCuotaRet1.Text = FormatNumber(txtBase1.Text * txtTipoRet1.Text / 100)
            Else
                txtCuotaRet1.Text = ""
            End If
            asignarModelos()
            calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
        End If
    End Sub
    Private Sub txtTipoRet2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoRet2.SelectedIndexChanged
        If txtTipoRet2.Focused = True Then
            If txtBase2.Text <> "" And txtTipoRet2.Text <> "" Then
                asignarModelos()
                txtCuotaRet2.Text = FormatNumber(txtBase2.Text * txtTipoRet2.Text / 100)
            Else
                txtCuotaRet2.Text = ""
            End If
            asignarModelos()
            calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
        End If
    End Sub
    Private Sub txtTipoRet3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoRet3.SelectedIndexChanged
        If txtTipoRet3.Focused = True Then
            If txtBase3.Text <> "" And txtTipoRet3.Text <> "" Then
                asignarModelos()
                txtCuotaRet3.Text = FormatNumber(txtBase3.Text * txtTipoRet3.Text / 100)
            Else
                txtCuotaRet3.Text = ""
            End If
            calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
        End If
    End Sub
    Private Sub txtTipoRet4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoRet4.SelectedIndexChanged
        If txtTipoRet4.Focused = True Then
            If txtBase4.Text <> "" And txtTipoRet4.Text <> "" Then
                asignarModelos()
                txtCuotaRet4.Text = FormatNumber(txtBase4.Text * txtTipoRet4.Text / 100)
                calcular()
            Else
                txtCuotaRet4.Text = ""
                calcular()
            End If
            calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
        End If
    End Sub
    ''' <summary>
    ''' Enter in any of the four IVA combos saves the entry with gravar(False), and the key is then
    ''' marked handled.
    ''' </summary>
    Private Sub txtTipoIva1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva4.KeyPress, txtTipoIva3.KeyPress, txtTipoIva2.KeyPress, txtTipoIva1.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                gravar(False)
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Same Enter-to-save behaviour for the four withholding combos.
    ''' </summary>
    Private Sub txtTipoRet1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRet4.KeyPress, txtTipoRet3.KeyPress, txtTipoRet2.KeyPress, txtTipoRet1.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                gravar(False)
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Checks for an existing movement with the same date, document type, number and subject. It
    ''' runs only when the date forms a valid date, a subject is set and lbId is empty.
    ''' </summary>
    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus
        If IsDate(txtFecha.Text & lbejercicio.Text) = True AndAlso lbIdSujeto.Text <> "" AndAlso lbId.Text = "" Then 'no esta activa la carga de imagenes
            Dim idRepetido As Integer = buscarDuplicados(CDate(txtFecha.Text & lbejercicio.Text), txtTipoDocumento.Text, txtNumero.Text, lbIdSujeto.Text)
            If Me.lvInterprete.SelectedIndices.Count <> 0 Then
                Dim fila1 As Integer = lvInterprete.SelectedIndices(0)
                ' A duplicate is marked on the selected mailbox row: yellow background, the
                ' message in column 3 and the existing id in column 4.
                If idRepetido <> 0 Then
                    With lvInterprete.Items(fila1)
                        .BackColor = Color.Yellow
                        .SubItems(3).Text = "Ya existe un movimiento el " & txtFecha.Text & lbejercicio.Text & " con el numero " & txtNumero.Text & " de " & txtConceptoSubcuenta.Text
                        .SubItems(4).Text = idRepetido
                    End With
                End If
                ' Called for the selected row whether or not a duplicate was found.
                abrirAsientoRegistrado(fila1)
            End If
        End If
    End Sub
    Private Sub txtTipoOperacion1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion1.SelectedIndexChanged
        If txtTipoOperacion1.Focused = True Then
            ' Reloads the tax tables for today's date before ivaOperacion picks the VAT type for
            ' the new operation.
            cargarImpuestos(Date.Now, txtTipoOperacion1.Text)
            ' Setting the IVA combo's Text here does not cascade back, because that combo is not
            ' focused.
            txtTipoIva1.Text = ivaOperacion(txtTipoOperacion1.Text, txtTipoIva1.Text, CDate(txtFecha.Text & lbejercicio.Text))
            calcularLinea(txtTipoOperacion1.Text, txtBase1.Text, txtTipoIva1.Text, txtTipoRe1.Text, txtTipoRet1.Text, 1)
            asignarModelos()
        End If
    End Sub
    Private Sub txtTipoOperacion2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion2.SelectedIndexChanged
        If txtTipoOperacion2.Focused = True Then
            txtTipoIva2.Text = ivaOperacion(txtTipoOperacion2.Text, txtTipoIva2.Text, CDate(txtFecha.Text & lbejercicio.Text))
            calcularLinea(txtTipoOperacion2.Text, txtBase2.Text, txtTipoIva2.Text, txtTipoRe2.Text, txtTipoRet2.Text, 2)
            asignarModelos()
        End If
    End Sub
    Private Sub txtTipoOperacion3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion3.SelectedIndexChanged
        If txtTipoOperacion3.Focused = True Then
            txtTipoIva3.Text = ivaOperacion(txtTipoOperacion3.Text, txtTipoIva3.Text, CDate(txtFecha.Text & lbejercicio.Text))
            calcularLinea(txtTipoOperacion3.Text, txtBase3.Text, txtTipoIva3.Text, txtTipoRe3.Text, txtTipoRet3.Text, 3)
            asignarModelos()
        End If
    End Sub
    Private Sub txtTipoOperacion4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion4.SelectedIndexChanged
        If txtTipoOperacion4.Focused = True Then
            txtTipoIva4.Text = ivaOperacion(txtTipoOperacion4.Text, txtTipoIva4.Text, CDate(txtFecha.Text & lbejercicio.Text))
            calcularLinea(txtTipoOperacion4.Text, txtBase4.Text, txtTipoIva4.Text, txtTipoRe4.Text, txtTipoRet4.Text, 4)
            asignarModelos()
        End If
    End Sub
    ''' <summary>
    ''' Any printable key clears the "review document" label, since the number is being edited;
    ''' Enter saves.
    ''' </summary>
    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        If Not Char.IsControl(e.KeyChar) Then
            lbRevisarDocumento.Text = ""
        End If
        Select Case e.KeyChar
            Case Chr(13)
                gravar(False)
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Also lets only digits, slashes, hyphens and backspace through.
    ''' </summary>
    Private Sub txtFecha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFecha.KeyPress
        If Not Char.IsControl(e.KeyChar) Then
            lbRevisarDocumento.Text = ""
        End If
        Select Case e.KeyChar
            Case Chr(13)
                gravar(False)
                e.Handled = True
        End Select
        ' A hyphen is swallowed and a slash is typed in its place, so "12-03" is entered as
        ' "12/03".
        If e.KeyChar = "-" Then
            e.Handled = True
            SendKeys.Send("/")
        End If
        ' Characters outside the allowed set are blanked. Enter has already triggered the save
        ' above.
        If InStr(1, "0123456789/-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    Private Sub btnBuscarContrapartida1_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida1.Click
        buscarContrapartida(txtSubcuentaContrapartida1, 1)
    End Sub
    Private Sub btnBuscarContrapartida2_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida2.Click
        buscarContrapartida(txtSubcuentaContrapartida2, 2)
    End Sub
    Private Sub btnBuscarContrapartida3_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida3.Click
        buscarContrapartida(txtSubcuentaContrapartida3, 3)
    End Sub
    Private Sub btnBuscarContrapartida4_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida4.Click
        buscarContrapartida(txtSubcuentaContrapartida4, 4)
    End Sub
    Private Sub buscarContrapartida(ByVal txtSubcuentaContrapartida As TextBox, ByVal linea As Integer)
        Dim frmSeleccionarSubcuenta As New frmListadoSubCuentas
        With frmSeleccionarSubcuenta
            .lbdestino.Text = "AsientoImpuestos_subcuentaContrapartida" & linea
            .udEjercicio.Value = lbejercicio.Text.Replace("/", "")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            CType(.txtActividad, ComboBox).SelectedValue = 0
            ' No account-group filter is applied here, unlike the main subaccount search.
            .strCuenta = ""
            .cargarListado()
        End With
        Me.AddOwnedForm(frmSeleccionarSubcuenta)
        frmSeleccionarSubcuenta.StartPosition = FormStartPosition.CenterParent
        frmSeleccionarSubcuenta.ShowDialog()

    End Sub
    ''' <summary>
    ''' Fills the interpreter list from a comma-separated list of file names, one row per name, then
    ''' selects and shows the first.
    ''' </summary>
    Friend Sub cargarbuzonIncidencias(cadena_archivos As String)

        cargarSujetos()

        ' An empty input still yields one element, so a single blank row is added.
        Dim lineas As String() = cadena_archivos.Split(",")

        ' Every row gets today's short date as its mailbox column.
        Dim buzon As String = Date.Now.ToShortDateString
        For i As Integer = 0 To lineas.Length - 1
            ' Items(i) points at the row just added only if the list starts empty; otherwise the
            ' subitems would go to earlier rows.
            lvInterprete.Items.Add("")
            lvInterprete.Items(i).SubItems.Add(buzon)
            ' Column 2 holds the file name that consultaCifSujetoJson later uses to find the
            ' matching JSON.
            lvInterprete.Items(i).SubItems.Add(lineas(i))
            ' Columns 3 to 5 start empty; txtNumero_LostFocus writes the duplicate message and id
            ' into columns 3 and 4.
            lvInterprete.Items(i).SubItems.Add("")
            lvInterprete.Items(i).SubItems.Add("")
            lvInterprete.Items(i).SubItems.Add("")
        Next
        If lvInterprete.Items.Count > 0 Then
            lvInterprete.SelectedItems.Clear()
            lvInterprete.Items.Item(0).Selected = True
            ' lbFila keeps the current row index, and cargarImagen receives it.
            lbFila.Text = 0
            Call cargarImagen(lbFila.Text)
            ' Removes any controls left overlaid on the image from a previous document.
            pbInterprete.Controls.Clear()
            txtSubcuenta.Focus()
        End If
    End Sub
End Class
