' Loads a stored expense into the edit form, looks up its supplier by tax id, and filters the keys
' typed into the amount and rate boxes. cargarCompra reads the expense row, its supplier, up to
' four tax lines and its stored receipts, fills the boxes, and calls calcular to rebuild the total
' before it lists the receipts. cargarProveedor runs when the tax-id box loses focus, on F4, and
' after the supplier list dialog closes, and it can call itself again after offering to create a
' missing supplier. The KeyPress handlers send Enter to gravar, turn "." into "," and drop any
' other character that is not numeric.
Partial Public Class frmEditarGasto
    Inherits Form

    Public Sub cargarCompra()
        ' lbId.Text must already hold the expense id, and it is placed straight into the SQL text.
        ' If no expense or supplier row matches, Rows(0) throws and none of the boxes are filled.
        Dim dr As DataRow = consultar("SELECT * FROM gast_gastos WHERE id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
        'cargar datos del proveedor
        Dim dr2 As DataRow = consultar("SELECT * FROM gast_proveedores WHERE id=" & dr("idproveedor") & "", bdEmpresaServer).Rows(0)

        ' Tax lines fill boxes 1 to 4 in the order the query returns them. Any rows past the
        ' fourth are ignored.
        Dim dt3 As DataTable = consultar("SELECT * FROM gast_gastoscalculo WHERE idgasto=" & lbId.Text & "", bdEmpresaServer)

        txtActividad.SelectedValue = dr("idactividad")
        txtTipoCompra.SelectedValue = dr("idtipogasto")

        ' The date is split the same way limpiar does it: day and month go here and "/yyyy" goes
        ' into lbejercicio. Joining txtFecha.Text and lbejercicio.Text then gives the dd/MM/yyyy
        ' text that the other methods parse.
        txtFecha.Text = Format(CDate(dr("fecha")), "dd/MM")

        lbejercicio.Text = "/" & Format(CDate(dr("fecha")), "yyyy")

        txtNumero.Text = dr("numero")
        lbIdProveedor.Text = dr2("id")
        txtCif.Text = dr2("cif")
        txtNombre.Text = dr2("nombre") & " " & dr2("apellido1") & " " & dr2("apellido2")

        txtFormaPago.Text = dr("formapago")
        ' The stored instalment count is loaded here, but the receipts shown below come from
        ' gast_recibos. Nothing here rebuilds them with cargarVencimientos.
        txtPlazos.Value = dr("numpagos")

        ' Each tax line has its own Try. If the expense has fewer lines, Rows(n) throws, the block
        ' is skipped, and those boxes keep their current text. A rate of 0 leaves its rate and
        ' amount boxes untouched. Each amount is base × rate / 100, so a base of 100 at 21 gives
        ' 21.
        Try
            txtBase1.Text = FormatNumber(dt3.Rows(0)("base"))
            If dt3.Rows(0)("tipoiva") <> 0 Then
                txtTipoIva1.Text = dt3.Rows(0)("tipoiva")
                txtCuotaIva1.Text = FormatNumber(txtBase1.Text * txtTipoIva1.Text / 100)
            End If

            If dt3.Rows(0)("tipore") <> 0 Then
                txtTipoRe1.Text = dt3.Rows(0)("tipore")
                txtCuotaRe1.Text = FormatNumber(txtBase1.Text * txtTipoRe1.Text / 100)
            End If

            If dt3.Rows(0)("tiporet") <> 0 Then
                txtTipoRet1.Text = dt3.Rows(0)("tiporet")
                ' The retention amount is stored negated, so calcular's sum subtracts it. For
                ' example, base 100, VAT 21 and retention 15 give a total of 100 + 21 − 15 = 106.
                txtCuotaRet1.Text = FormatNumber(-(txtBase1.Text * txtTipoRet1.Text / 100))
            End If
        Catch ex As Exception

        End Try


        Try
            txtBase2.Text = FormatNumber(dt3.Rows(1)("base"))
            If dt3.Rows(1)("tipoiva") <> 0 Then
                txtTipoIva2.Text = dt3.Rows(1)("tipoiva")
                txtCuotaIva2.Text = FormatNumber(txtBase2.Text * txtTipoIva2.Text / 100)
            End If

            If dt3.Rows(1)("tipore") <> 0 Then
                txtTipoRe2.Text = dt3.Rows(1)("tipore")
                txtCuotaRe2.Text = FormatNumber(txtBase2.Text * txtTipoRe2.Text / 100)
            End If

            If dt3.Rows(1)("tiporet") <> 0 Then
                txtTipoRet2.Text = dt3.Rows(1)("tiporet")
                txtCuotaRet2.Text = FormatNumber(-(txtBase2.Text * txtTipoRet2.Text / 100))
            End If
        Catch ex As Exception

        End Try

        Try
            txtBase3.Text = FormatNumber(dt3.Rows(2)("base"))
            If dt3.Rows(2)("tipoiva") <> 0 Then
                txtTipoIva3.Text = dt3.Rows(2)("tipoiva")
                txtCuotaIva3.Text = FormatNumber(txtBase3.Text * txtTipoIva3.Text / 100)
            End If

            If dt3.Rows(2)("tipore") <> 0 Then
                txtTipoRe3.Text = dt3.Rows(2)("tipore")
                txtCuotaRe3.Text = FormatNumber(txtBase3.Text * txtTipoRe3.Text / 100)
            End If

            If dt3.Rows(2)("tiporet") <> 0 Then
                txtTipoRet3.Text = dt3.Rows(2)("tiporet")
                txtCuotaRet3.Text = FormatNumber(-(txtBase3.Text * txtTipoRet3.Text / 100))
            End If
        Catch ex As Exception

        End Try

        Try
            txtBase4.Text = FormatNumber(dt3.Rows(3)("base"))
            If dt3.Rows(3)("tipoiva") <> 0 Then
                txtTipoIva4.Text = dt3.Rows(3)("tipoiva")
                txtCuotaIva4.Text = FormatNumber(txtBase4.Text * txtTipoIva4.Text / 100)
            End If

            If dt3.Rows(3)("tipore") <> 0 Then
                txtTipoRe4.Text = dt3.Rows(3)("tipore")
                txtCuotaRe4.Text = FormatNumber(txtBase4.Text * txtTipoRe4.Text / 100)
            End If

            If dt3.Rows(3)("tiporet") <> 0 Then
                txtTipoRet4.Text = dt3.Rows(3)("tiporet")
                txtCuotaRet4.Text = FormatNumber(-(txtBase4.Text * txtTipoRet4.Text / 100))
            End If
        Catch ex As Exception

        End Try

        ' The total comes only from the tax lines, so any total stored on the expense row is not
        ' read. Setting txtTotal.Text here raises no KeyUp, so the due dates are not regenerated.
        calcular()

        Dim dtVencimientos As DataTable = consultar("SELECT * FROM gast_recibos WHERE idgasto=" & lbId.Text & "", bdEmpresaServer)

        ' Items are addressed by index f, so the list must be empty when this loop starts. Each
        ' receipt gets an empty first column, then its due date and its formatted amount.
        For f = 0 To dtVencimientos.Rows.Count - 1
            With lvVencimientos
                .Items.Add("")
                .Items(f).SubItems.Add(dtVencimientos.Rows(f)("vencimiento"))
                .Items(f).SubItems.Add(FormatNumber(dtVencimientos.Rows(f)("importe")))
            End With
        Next

    End Sub

    ''' <summary>
    ''' DataSource is bound first, then ValueMember and DisplayMember are set, so that SelectedValue
    ''' can select the activity by its id.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt

        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    Private Sub txtCif_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCif.KeyUp
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaProveedores()
        End Select
    End Sub

    ''' <summary>
    ''' The supplier list opens modally. Once it closes, cargarProveedor looks up whatever tax id
    ''' txtCif then holds.
    ''' </summary>
    Public Sub buscarListaProveedores()
        With frmListadoProveedores
            .destino.Text = "editarcompra"
            .ShowDialog()

            cargarProveedor()
        End With
    End Sub

    ''' <summary>
    ''' An empty tax id does nothing. The value passes through letraCif before the lookup.
    ''' Backslashes and single quotes are doubled so the value stays inside the quoted SQL string.
    ''' </summary>
    Public Sub cargarProveedor()
        If txtCif.Text <> "" Then
            txtCif.Text = letraCif(txtCif.Text)

            Dim dt3 As DataTable = consultar("SELECT * FROM gast_proveedores WHERE cif='" & Replace(Replace(txtCif.Text, "\", "\\"), "'", "''") & "'", bdEmpresaServer)
            If dt3.Rows.Count <> 0 Then
                lbIdProveedor.Text = dt3.Rows(0)("id")
                txtCif.Text = dt3.Rows(0)("cif")
                txtNombre.Text = dt3.Rows(0)("nombre") & " " & dt3.Rows(0)("apellido1") & " " & dt3.Rows(0)("apellido2")

                ' Payment method and instalment count are copied from the supplier only for a new
                ' expense (lbId empty). An edited expense keeps its stored terms.
                If lbId.Text = "" Then
                    txtFormaPago.Text = dt3.Rows(0)("formapago")
                    txtPlazos.Value = dt3.Rows(0)("numpagos")
                End If

                ' Focus moves to the date box before the duplicate check runs.
                txtFecha.Focus()
                'controlar si existen duplicados------------------------------------
                comprobarDuplicados()
                '-------------------------------------------------------------------
            Else
                ' The supplier id is cleared so no stale supplier stays linked. If the user
                ' answers Yes, the supplier editor opens with the typed tax id. Afterwards the
                ' lookup runs again, and it asks again if the supplier still does not exist.
                lbIdProveedor.Text = ""
                If MsgBox("Proveedor no encontrado, ¿Desea crearlo?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    With frmEditarProveedor
                        .cargarVias()
                        .cargarPaises()
                        .txtPais.Text = "ESPAÑA"

                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                        cargarProveedor()
                    End With

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs every time the box loses focus, so the lookup and the duplicate check repeat each time
    ''' the user leaves it.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarProveedor()
    End Sub

    ''' <summary>
    ''' Enter saves through gravar. Enter is not in the allowed list, so it also ends up as Chr(0).
    ''' A "." is swallowed and a "," is sent in its place as the decimal separator. Any other
    ''' character outside digits, ".", ",", "-" and backspace becomes Chr(0) and is not typed. The
    ''' base, VAT and RE boxes below use this same filter.
    ''' </summary>
    Private Sub txtTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotal.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            ' SendKeys sends the comma to the control that has focus, which is this box while the
            ' user types.
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtBase1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBase1.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtBase2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBase2.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtBase3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBase3.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtBase4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBase4.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtTipoIva1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva1.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtTipoIva2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva2.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtTipoIva3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva3.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtTipoIva4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoIva4.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtTipoRe1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRe1.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtTipoRe2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRe2.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtTipoRe3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRe3.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtTipoRe4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoRe4.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub


    ''' <summary>
    ''' Reformats the total with FormatNumber's default digits. Text that is not numeric throws, and
    ''' the text is left as typed.
    ''' </summary>
    Private Sub txtTotal_LostFocus(sender As Object, e As EventArgs) Handles txtTotal.LostFocus
        Try
            txtTotal.Text = FormatNumber(txtTotal.Text)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like the total box: base 1 is reformatted on leave, and text that cannot be formatted
    ''' stays unchanged.
    ''' </summary>
    Private Sub txtBase1_LostFocus(sender As Object, e As EventArgs) Handles txtBase1.LostFocus
        Try
            txtBase1.Text = FormatNumber(txtBase1.Text)
        Catch ex As Exception

        End Try
    End Sub
End Class
