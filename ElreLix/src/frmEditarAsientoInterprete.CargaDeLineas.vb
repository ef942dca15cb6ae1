' Fills the invoice-entry form's header and its four tax slots from accounting lines, and loads
' the fiscal lookups and counterparty data those slots depend on. cargarLinea takes one line at a
' time and routes its amount by slot number and subaccount prefix into the base, VAT, surcharge or
' withholding fields, flipping signs by document type. cargarTipos_operacion and cargarImpuestos
' refill the combo lists of all four slots; for taxes and withholdings, the first slot's list is
' copied into the other three. When the subaccount box loses focus, the supplier or client behind
' that subaccount is queried together with OCR invoice rows, and the rows go to interpretarFactura
' if chAuto is checked.
Imports Renci.SshNet
Imports System.Web
Imports System.Drawing.Printing

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Imaging

Partial Public Class frmEditarAsientoInterprete
    Inherits Form

    ''' <summary>
    ''' Places one accounting line into the form. linea 0 is the header counterparty and total, 1 to
    ''' 4 pick a slot, and any other value changes nothing. importe is a ByVal copy, so the sign
    ''' flips below never reach the caller. Slots 1 to 4 repeat the same logic on their own
    ''' controls, so a change to one slot's rules has to be copied to the other three.
    ''' </summary>
    Private Sub cargarLinea(subcuenta As String, idtipooperacion As Integer, importe As Double, iva As Double, re As Double, ret As Double, modelos As String, linea As Integer, idinmobilizado As Integer)
        Select Case linea
            Case 0
                ' The header total is negated only for received invoices. Slot bases and VAT
                ' quotas are negated only for issued invoices, and withholdings only for received
                ' ones.
                If Me.txtTipoDocumento.Text = "Fact. Recibida" Then
                    importe = -importe
                End If
                Me.txtSubcuenta.Text = subcuenta
                ' cargarSubcuenta runs with txtSubcuenta already holding the new code, so this
                ' assignment has to stay ahead of the call.
                Call cargarSubcuenta()

                Me.txtTotal.Text = FormatNumber(importe)
                Me.txtModelosTotal.Text = modelos
            Case 1
                ' Select Case True takes the first case whose condition is True, so the one-digit
                ' prefix test is made before any three-digit test. A 477 or 472 code starts with 4
                ' and cannot match it.
                Select Case True
                    ' Or does not short-circuit, and Substring throws on an empty subcuenta. The
                    ' later three-character tests also throw for codes shorter than three
                    ' characters that reach them.
                    Case subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Or subcuenta.Substring(0, 1) = "2"
                        ' The first line that reaches an empty base wins. Later base lines for the
                        ' same slot are skipped, together with their operation type and models.
                        If Me.txtBase1.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                                importe = -importe
                            End If
                            Me.txtSubcuentaContrapartida1.Text = subcuenta
                            Me.txtBase1.Text = FormatNumber(importe)
                            Me.txtTipoOperacion1.SelectedValue = idtipooperacion
                            ' Drops ",347" from the models list: "303,347" becomes "303", and a
                            ' lone "347" is cleared by the next line. "347,303" contains no ",347"
                            ' and is kept as it is.
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            Me.txtModelos1.Text = modelos
                            ' The Integer id is converted implicitly to text, so 0 shows as "0",
                            ' not as an empty label.
                            Me.lbIdBienInversion1.Text = idinmobilizado
                        End If

                    Case subcuenta.Substring(0, 3) = "477" Or subcuenta.Substring(0, 3) = "472"
                        ' The sign is flipped before the re test, so VAT and surcharge quotas
                        ' alike come out negated on issued invoices. With importe -21, the quota
                        ' shows the formatted value of 21.
                        If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                            importe = -importe
                        End If

                        ' A nonzero re sends the line to the surcharge fields instead of VAT. Only
                        ' VAT is protected against overwrite; each surcharge line replaces the
                        ' previous one.
                        If re = 0.0 Then
                            If Me.txtCuotaIva1.Text = "" Then
                                Me.txtTipoIva1.Text = FormatNumber(iva)
                                Me.txtCuotaIva1.Text = FormatNumber(importe)
                            End If
                        Else
                            Me.txtTipoRe1.Text = FormatNumber(re)
                            Me.txtCuotaRe1.Text = FormatNumber(importe)
                        End If

                    ' Withholding codes fill the slot only while its quota is empty, so the first
                    ' withholding line per slot is kept.
                    Case subcuenta.Substring(0, 3) = "473" Or subcuenta.Substring(0, 3) = "475"
                        If Me.txtCuotaRet1.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Recibida" Then
                                importe = -importe
                            End If
                            Me.txtTipoRet1.Text = FormatNumber(ret)
                            Me.txtCuotaRet1.Text = FormatNumber(importe)
                        End If

                    ' Any other prefix (for example 4 but not 472, 473, 475 or 477) is treated as
                    ' a base line, with the same rules as the 6, 7 or 2 case.
                    Case Else
                        If Me.txtBase1.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                                importe = -importe
                            End If
                            Me.txtSubcuentaContrapartida1.Text = subcuenta
                            Me.txtBase1.Text = FormatNumber(importe)
                            Me.txtTipoOperacion1.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            Me.txtModelos1.Text = modelos
                            Me.lbIdBienInversion1.Text = idinmobilizado
                        End If
                End Select
            ' Slot 2 follows slot 1's rules on the controls numbered 2.
            Case 2
                Select Case True
                    Case subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Or subcuenta.Substring(0, 1) = "2"
                        If Me.txtBase2.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                                importe = -importe
                            End If
                            Me.txtSubcuentaContrapartida2.Text = subcuenta
                            Me.txtBase2.Text = FormatNumber(importe)
                            Me.txtTipoOperacion2.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            Me.txtModelos2.Text = modelos
                            Me.lbIdBienInversion2.Text = idinmobilizado
                        End If

                    Case subcuenta.Substring(0, 3) = "477" Or subcuenta.Substring(0, 3) = "472"
                        If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                            importe = -importe
                        End If

                        If re = 0.0 Then
                            If Me.txtCuotaIva2.Text = "" Then
                                Me.txtTipoIva2.Text = FormatNumber(iva)
                                Me.txtCuotaIva2.Text = FormatNumber(importe)
                            End If
                        Else
                            Me.txtTipoRe2.Text = FormatNumber(re)
                            Me.txtCuotaRe2.Text = FormatNumber(importe)
                        End If
                    Case subcuenta.Substring(0, 3) = "473" Or subcuenta.Substring(0, 3) = "475"

                        If Me.txtCuotaRet2.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Recibida" Then
                                importe = -importe
                            End If
                            Me.txtTipoRet2.Text = FormatNumber(ret)
                            Me.txtCuotaRet2.Text = FormatNumber(importe)
                        End If
                    Case Else
                        If Me.txtBase2.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                                importe = -importe
                            End If
                            Me.txtSubcuentaContrapartida2.Text = subcuenta
                            Me.txtBase2.Text = FormatNumber(importe)
                            Me.txtTipoOperacion2.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            Me.txtModelos2.Text = modelos
                            Me.lbIdBienInversion2.Text = idinmobilizado
                        End If
                End Select
            ' Slot 3 follows slot 1's rules on the controls numbered 3.
            Case 3
                Select Case True
                    Case subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Or subcuenta.Substring(0, 1) = "2"
                        If Me.txtBase3.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                                importe = -importe
                            End If
                            Me.txtSubcuentaContrapartida3.Text = subcuenta
                            Me.txtBase3.Text = FormatNumber(importe)
                            Me.txtTipoOperacion3.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            Me.txtModelos3.Text = modelos
                            Me.lbIdBienInversion3.Text = idinmobilizado
                        End If

                    Case subcuenta.Substring(0, 3) = "477" Or subcuenta.Substring(0, 3) = "472"
                        If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                            importe = -importe
                        End If
                        If re = 0.0 Then
                            If Me.txtCuotaIva3.Text = "" Then
                                Me.txtTipoIva3.Text = FormatNumber(iva)
                                Me.txtCuotaIva3.Text = FormatNumber(importe)
                            End If
                        Else
                            Me.txtTipoRe3.Text = FormatNumber(re)
                            Me.txtCuotaRe3.Text = FormatNumber(importe)
                        End If
                    Case subcuenta.Substring(0, 3) = "473" Or subcuenta.Substring(0, 3) = "475"

                        If Me.txtCuotaRet3.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Recibida" Then
                                importe = -importe
                            End If
                            Me.txtTipoRet3.Text = FormatNumber(ret)
                            Me.txtCuotaRet3.Text = FormatNumber(importe)
                        End If
                    Case Else
                        If Me.txtBase3.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                                importe = -importe
                            End If
                            Me.txtSubcuentaContrapartida3.Text = subcuenta
                            Me.txtBase3.Text = FormatNumber(importe)
                            Me.txtTipoOperacion3.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            Me.txtModelos3.Text = modelos
                            Me.lbIdBienInversion3.Text = idinmobilizado
                        End If
                End Select
            ' Slot 4 follows slot 1's rules on the controls numbered 4.
            Case 4
                Select Case True
                    Case subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Or subcuenta.Substring(0, 1) = "2"
                        If Me.txtBase4.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                                importe = -importe
                            End If
                            Me.txtSubcuentaContrapartida4.Text = subcuenta
                            Me.txtBase4.Text = FormatNumber(importe)
                            Me.txtTipoOperacion4.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            Me.txtModelos4.Text = modelos
                            Me.lbIdBienInversion4.Text = idinmobilizado
                        End If

                    Case subcuenta.Substring(0, 3) = "477" Or subcuenta.Substring(0, 3) = "472"
                        If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                            importe = -importe
                        End If
                        If re = 0.0 Then
                            If Me.txtCuotaIva4.Text = "" Then
                                Me.txtTipoIva4.Text = FormatNumber(iva)
                                Me.txtCuotaIva4.Text = FormatNumber(importe)
                            End If
                        Else
                            Me.txtTipoRe4.Text = FormatNumber(re)
                            Me.txtCuotaRe4.Text = FormatNumber(importe)
                        End If
                    Case subcuenta.Substring(0, 3) = "473" Or subcuenta.Substring(0, 3) = "475"

                        If Me.txtCuotaRet4.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Recibida" Then
                                importe = -importe
                            End If
                            Me.txtTipoRet4.Text = FormatNumber(ret)
                            Me.txtCuotaRet4.Text = FormatNumber(importe)
                        End If
                    Case Else
                        If Me.txtBase4.Text = "" Then
                            If Me.txtTipoDocumento.Text = "Fact. Expedida" Then
                                importe = -importe
                            End If
                            Me.txtSubcuentaContrapartida4.Text = subcuenta
                            Me.txtBase4.Text = FormatNumber(importe)
                            Me.txtTipoOperacion4.SelectedValue = idtipooperacion
                            modelos = modelos.Replace(",347", "")
                            If modelos = "347" Then modelos = ""
                            Me.txtModelos4.Text = modelos
                            Me.lbIdBienInversion4.Text = idinmobilizado
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Passes each of the four operation-type combos, together with the document type text current
    ''' at call time, to operacionesFiscales. The lists therefore reflect whatever txtTipoDocumento
    ''' held when this ran.
    ''' </summary>
    Friend Sub cargarTipos_operacion()
        operacionesFiscales(Me.txtTipoOperacion1, Me.txtTipoDocumento.Text, True)
        operacionesFiscales(Me.txtTipoOperacion2, Me.txtTipoDocumento.Text, True)
        operacionesFiscales(Me.txtTipoOperacion3, Me.txtTipoDocumento.Text, True)
        operacionesFiscales(Me.txtTipoOperacion4, Me.txtTipoDocumento.Text, True)
    End Sub

    ''' <summary>
    ''' Rebuilds the VAT and withholding rate lists for the given date. The VAT list also depends on
    ''' tipoOperacion; slot 1 is loaded through the helper and slots 2 to 4 get copies of its items.
    ''' All four lists are cleared first, so repeated calls do not pile up entries.
    ''' </summary>
    Friend Sub cargarImpuestos(fecha As Date, tipoOperacion As String)
        Me.txtTipoIva1.Items.Clear()
        Me.txtTipoIva2.Items.Clear()
        Me.txtTipoIva3.Items.Clear()
        Me.txtTipoIva4.Items.Clear()
        ' The helper returns a combo that is assigned back to the field. The copy loop then reads
        ' from whatever instance it returned.
        Me.txtTipoIva1 = CargarComboIvas(Me.txtTipoIva1, fecha, tipoOperacion)
        ' Each item is read as String, so CargarComboIvas has to put plain strings in the list, or
        ' the loop throws InvalidCastException.
        For Each li As String In Me.txtTipoIva1.Items
            Me.txtTipoIva2.Items.Add(li)
            Me.txtTipoIva3.Items.Add(li)
            Me.txtTipoIva4.Items.Add(li)
        Next

        Me.txtTipoRet1.Items.Clear()
        Me.txtTipoRet2.Items.Clear()
        Me.txtTipoRet3.Items.Clear()
        Me.txtTipoRet4.Items.Clear()
        ' Withholding rates depend only on the date; no operation type is passed.
        Me.txtTipoRet1 = CargarComboRetenciones(Me.txtTipoRet1, fecha)
        For Each li As String In Me.txtTipoRet1.Items
            Me.txtTipoRet2.Items.Add(li)
            Me.txtTipoRet3.Items.Add(li)
            Me.txtTipoRet4.Items.Add(li)
        Next

    End Sub

    ''' <summary>
    ''' Looks up the counterparty and candidate OCR invoices for the subaccount just typed. Nothing
    ''' runs for an empty box, while lbRevisarDocumento shows any text, or for a document type other
    ''' than the two handled.
    ''' </summary>
    Private Sub txtCuenta_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuenta.LostFocus
        If Me.txtSubcuenta.Text <> "" Then
            If Me.lbRevisarDocumento.Text = "" Then
                ' The code is normalised by formatoCuentaContable, and then every backslash and
                ' single quote is doubled so the value stays inside the quoted SQL literal below.
                ' An input of 43'0 reaches the query as 43''0.
                Dim subcuenta = Replace(Replace(formatoCuentaContable(Me.txtSubcuenta.Text), "\", "\\"), "'", "''")
                Select Case Me.txtTipoDocumento.Text
                    Case "Fact. Recibida"
                        ' Finds the supplier whose subaccount matches through idorigen. It
                        ' left-joins OCR invoice rows from the shared database, whose name is
                        ' USUARIOSERVIDOR followed by _god_comun, by equal CIF, so a supplier with
                        ' no OCR rows still returns one row with null invoice columns. The
                        ' constant column tipo marks the rows as 'gasto'.
                        Dim datos As DataTable = consultar("SELECT " & _
                                "gast_proveedores.nombrecomercial, " & _
                                "CONCAT(gast_proveedores.nombre,' ',gast_proveedores.apellido1,' ', gast_proveedores.apellido2) AS sujeto, " & _
                                " gast_proveedores.cif, " & _
                                "gast_proveedores.telefono, " & _
                                "gast_proveedores.telefono2, " & _
                                "gast_proveedores.fax, " & _
                                "gast_proveedores.email, " & _
                                "cont_subcuentas.subcuenta AS codSubcuenta, " & _
                                "cont_facturas_ocr.id, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.referencia, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.fecha, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.numero, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base1, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base2, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base3, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.base4, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva1, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva2, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva3, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.iva4, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re1, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re2, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re3, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.re4, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret1, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret2, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret3, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.ret4, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.total, " & _
                                USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.comas, " & _
                                "'gasto' tipo " & _
                            "FROM gast_proveedores " & _
                            "JOIN cont_subcuentas ON gast_proveedores.id=cont_subcuentas.idorigen " & _
                            "LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr ON gast_proveedores.cif=" & USUARIOSERVIDOR & "_god_comun.cont_facturas_ocr.cif " & _
                            "WHERE cont_subcuentas.subcuenta='" & subcuenta & "'", bdEmpresaServer)

                        ' The rows are interpreted only when automatic mode is checked; the query
                        ' itself runs either way.
                        If chAuto.Checked Then
                            Call interpretarFactura(Me, datos, False, True, PBORIGEN_W, PBORIGEN_H)
                        End If

                    Case "Fact. Expedida"
                        ' Finds the client for the subaccount. The OCR table is named without a
                        ' database prefix, so it resolves against bdEmpresaServer's default
                        ' database, and ON 1=1 pairs every OCR row with each matching client row.
                        Dim datos As DataTable = consultar("SELECT ing_clientes.nombrecomercial, " & _
                                "CONCAT(ing_clientes.nombre, ' ', ing_clientes.apellido1, ' ', ing_clientes.apellido2) AS sujeto, " & _
                                "ing_clientes.cif, " & _
                                "ing_clientes.telefono, " & _
                                "ing_clientes.telefono2, " & _
                                "ing_clientes.fax, " & _
                                "ing_clientes.email, " & _
                                "cont_subcuentas.subcuenta AS codSubcuenta, " & _
                                "ocr.* " & _
                            "FROM ing_clientes " & _
                            "JOIN cont_subcuentas ON ing_clientes.id = cont_subcuentas.idorigen " & _
                            "LEFT JOIN (SELECT * FROM cont_facturas_ocr) AS ocr " & _
                                "ON 1=1 " & _
                            "WHERE cont_subcuentas.subcuenta = '" & subcuenta & "'", bdEmpresaServer)

                        ' Issued invoices go through the same interpretarFactura call with the
                        ' same flags and image size as received ones.
                        If chAuto.Checked Then
                            Call interpretarFactura(Me, datos, False, True, PBORIGEN_W, PBORIGEN_H)
                        End If

                End Select
            End If
        End If
    End Sub

End Class
