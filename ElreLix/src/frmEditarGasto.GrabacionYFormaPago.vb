' Saves an expense invoice from this form to the company database and drives the payment-term
' controls that fill the due-date list. gravar checks the required fields and inserts or updates
' the gast_gastos header, depending on whether lbId already holds an id. It then rewrites up to
' four tax-breakdown rows in gast_gastoscalculo and one gast_recibos row for each entry in
' lvVencimientos. The payment-method, instalment-count, instalment-day and date controls all lead
' to cargarVencimientos, so the due-date list reflects them before saving. The invoice date is
' built by joining the day/month typed in txtFecha with the text of lbejercicio.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class frmEditarGasto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failed check shows a message and leaves without touching the database. Otherwise the
    ''' header is written first, because every child row below needs its id in lbId.
    ''' </summary>
    Public Sub gravar()

        If txtCif.Text = "" Then MsgBox("Debe poner el proveedor", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso") : txtCif.Focus() : Exit Sub
        If txtFecha.Text = "" Then MsgBox("Debe poner la fechar", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso") : txtFecha.Focus() : Exit Sub
        If txtTotal.Text = "" Then MsgBox("Debe poner el total", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso") : txtTotal.Focus() : Exit Sub
        If txtTipoCompra.Text = "" Then MsgBox("Debe seleccionar un tipo de compra", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso") : Exit Sub
        ' The typed day/month and lbejercicio's text are joined and parsed as one date. If
        ' comprovarFechaImpuestos rejects that date, the field is cleared and the save stops.
        If modObligaciones.comprovarFechaImpuestos(CDate(formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))) = False Then txtFecha.Text = "" : txtFecha.Focus() : Exit Sub

        ' An empty lbId means the invoice has not been stored yet.
        If lbId.Text = "" Then


            ' The INSERT and SELECT LAST_INSERT_ID() run as one batch. The new id is written into
            ' lbId so that the calculation and receipt rows below point at this header.
            lbId.Text = consultar("INSERT INTO gast_gastos (idtipogasto, fecha, numero, idproveedor, total, formapago, numpagos, idactividad)" & _
                                "VALUES(" & txtTipoCompra.SelectedValue & ", '" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', '" & MySqlHelper.EscapeString(txtNumero.Text) & "', '" & _
                                MySqlHelper.EscapeString(lbIdProveedor.Text) & "', '" & formatoDecimalDb(txtTotal.Text) & "', '" & MySqlHelper.EscapeString(txtFormaPago.Text) & "', '" & txtPlazos.Value & "', " & txtActividad.SelectedValue & "); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0)("MaxDeId")
        Else


            execSql("UPDATE gast_gastos SET idtipogasto=" & txtTipoCompra.SelectedValue & ", fecha='" & _
                       formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', numero= '" & MySqlHelper.EscapeString(txtNumero.Text) & "', idproveedor='" & MySqlHelper.EscapeString(lbIdProveedor.Text) & "', total= '" & _
                       formatoDecimalDb(txtTotal.Text) & "', formapago='" & MySqlHelper.EscapeString(txtFormaPago.Text) & "', numpagos='" & txtPlazos.Value & "', idactividad=" & txtActividad.SelectedValue & " WHERE id=" & lbId.Text & "", bdEmpresaServer)

            ' The existing breakdown and receipt rows are deleted so the inserts below replace
            ' them instead of adding duplicates.
            execSql("DELETE FROM gast_gastoscalculo WHERE idgasto=" & lbId.Text & "", bdEmpresaServer)
            execSql("DELETE FROM gast_recibos WHERE idgasto=" & lbId.Text & "", bdEmpresaServer)
        End If

        ' These four values are reused for each of the four breakdown rows and are reassigned
        ' before every insert.
        Dim tbase As Double
        Dim tiva As Double
        Dim tre As Double
        Dim tret As Double
        Dim concepto As String


        ' Each field falls back to 0 when it cannot be converted. For example, an empty VAT rate
        ' box gives tiva = 0 rather than stopping the save.
        Try
            tbase = CDbl(txtBase1.Text)
        Catch ex As Exception
            tbase = 0
        End Try

        Try

            tiva = CDbl(txtTipoIva1.Text)
        Catch ex As Exception
            tiva = 0
        End Try
        Try
            tre = CDbl(txtTipoRe1.Text)
        Catch ex As Exception
            tre = 0
        End Try
        Try
            tret = CDbl(txtTipoRet1.Text)
        Catch ex As Exception
            tret = 0
        End Try

        ' The test is on the text, not the parsed value. A base of "abc" still writes a row, with
        ' base 0.
        If txtBase1.Text <> "" Then
            execSql("INSERT INTO gast_gastoscalculo (idgasto, base, tipoiva, tipore, tiporet)VALUES(" & lbId.Text & ", '" & formatoDecimalDb(tbase) & "', '" & formatoDecimalDb(tiva) & "', '" & formatoDecimalDb(tre) & "', '" & formatoDecimalDb(tret) & "')", bdEmpresaServer)

        End If

        ' Second breakdown row, parsed and saved under the same rules as the first.
        Try
            tbase = CDbl(txtBase2.Text)
        Catch ex As Exception
            tbase = 0
        End Try
        Try

            tiva = CDbl(txtTipoIva2.Text)
        Catch ex As Exception
            tiva = 0
        End Try
        Try
            tre = CDbl(txtTipoRe2.Text)
        Catch ex As Exception
            tre = 0
        End Try
        Try
            tret = CDbl(txtTipoRet2.Text)
        Catch ex As Exception
            tret = 0
        End Try
        If txtBase2.Text <> "" Then
            execSql("INSERT INTO gast_gastoscalculo (idgasto, base, tipoiva, tipore, tiporet)VALUES(" & lbId.Text & ", '" & formatoDecimalDb(tbase) & "', '" & formatoDecimalDb(tiva) & "', '" & formatoDecimalDb(tre) & "', '" & formatoDecimalDb(tret) & "')", bdEmpresaServer)

        End If

        ' Third breakdown row, same rules.
        Try
            tbase = CDbl(txtBase3.Text)
        Catch ex As Exception
            tbase = 0
        End Try
        Try

            tiva = CDbl(txtTipoIva3.Text)
        Catch ex As Exception
            tiva = 0
        End Try
        Try
            tre = CDbl(txtTipoRe3.Text)
        Catch ex As Exception
            tre = 0
        End Try
        Try
            tret = CDbl(txtTipoRet3.Text)
        Catch ex As Exception
            tret = 0
        End Try
        If txtBase3.Text <> "" Then
            execSql("INSERT INTO gast_gastoscalculo (idgasto, base, tipoiva, tipore, tiporet)VALUES(" & lbId.Text & ",  '" & formatoDecimalDb(tbase) & "', '" & formatoDecimalDb(tiva) & "', '" & formatoDecimalDb(tre) & "', '" & formatoDecimalDb(tret) & "')", bdEmpresaServer)

        End If

        ' Fourth breakdown row, same rules.
        Try
            tbase = CDbl(txtBase4.Text)
        Catch ex As Exception
            tbase = 0
        End Try
        Try

            tiva = CDbl(txtTipoIva4.Text)
        Catch ex As Exception
            tiva = 0
        End Try
        Try
            tre = CDbl(txtTipoRe4.Text)
        Catch ex As Exception
            tre = 0
        End Try
        Try
            tret = CDbl(txtTipoRet4.Text)
        Catch ex As Exception
            tret = 0
        End Try
        If txtBase4.Text <> "" Then
            execSql("INSERT INTO gast_gastoscalculo (idgasto, base, tipoiva, tipore, tiporet)VALUES(" & lbId.Text & ", '" & formatoDecimalDb(tbase) & "', '" & formatoDecimalDb(tiva) & "', '" & formatoDecimalDb(tre) & "', '" & formatoDecimalDb(tret) & "')", bdEmpresaServer)


        End If

        ' This text is used when there is a single payment. The long date pattern is rendered in
        ' the current culture's day and month names.
        concepto = "Pago correspondiente a la factura " & txtNumero.Text & " del " & Format(CDate(txtFecha.Text & lbejercicio.Text), "dddd, d 'de' MMMM 'de' yyyy")

        For i = 0 To lvVencimientos.Items.Count - 1
            ' With more than one instalment, each receipt is numbered. For example, i = 1 with 3
            ' plazos gives "2º pago de 3 correspondiente a la factura …".
            If txtPlazos.Value > 1 Then

                concepto = (i + 1) & "º pago de " & txtPlazos.Value & " correspondiente a la factura " & txtNumero.Text & " del " & Format(CDate(txtFecha.Text & lbejercicio.Text), "dddd, d 'de' MMMM 'de' yyyy")

            End If
            ' Each list item supplies its due date in SubItems(1) and its amount in SubItems(2).
            ' Receipts start with an empty dias and situacion 'Pte de pago', tagged with the
            ' invoice's activity.
            execSql("INSERT INTO gast_recibos (idgasto, dias, vencimiento, concepto, importe, situacion, idactividad)VALUES(" & lbId.Text & ", '', '" & formatoFechaDb(CDate(lvVencimientos.Items(i).SubItems(1).Text)) & "', '" & MySqlHelper.EscapeString(concepto) & "', '" & formatoDecimalDb(lvVencimientos.Items(i).SubItems(2).Text) & "', 'Pte de pago', " & txtActividad.SelectedValue & ")", bdEmpresaServer)

        Next
        If lbId.Text = "" Then
            ' Refreshes the expense listing, clears the form and recalculates it, then passes the
            ' id to facturaGastos.
            frmListadoGastos.cargarListado()
            limpiar()
            calcular()
            txtFecha.Focus()
            facturaGastos(lbId.Text)

        Else
            ' Passes the saved id to facturaGastos, then disposes this form.
            facturaGastos(lbId.Text)

            Me.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Checking the box locks the activity selector and GroupBox1. Unchecking unlocks them and also
    ''' hides the box, so it cannot be checked again from this handler.
    ''' </summary>
    Private Sub chBloqueoCompra_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chBloqueo.CheckedChanged

        Select Case chBloqueo.Checked

            Case True
                txtActividad.Enabled = False
                GroupBox1.Enabled = False
                chBloqueo.Visible = True

            Case Else
                txtActividad.Enabled = True
                GroupBox1.Enabled = True
                chBloqueo.Visible = False
        End Select


    End Sub

    ''' <summary>
    ''' Fills the purchase-type selector with accounts from the COMPRAS and SERVICIOS EXTERIORES
    ''' subgroups. Its SelectedValue is the cuenta, which gravar stores as idtipogasto.
    ''' </summary>
    Public Sub cargarTiposCompra()

        Dim dtCompras As DataTable

        dtCompras = consultar("SELECT cont_cuentas.* FROM cont_cuentas WHERE (((cont_cuentas.subgrupo)='COMPRAS')) OR (((cont_cuentas.subgrupo)='SERVICIOS EXTERIORES')) ORDER BY cont_cuentas.cuenta", bdEmpresaServer)
        With txtTipoCompra
            .DataSource = dtCompras

            .ValueMember = "cuenta"

            .DisplayMember = "descripcion"
        End With

    End Sub

    Private Sub txtNumero_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtNumero.LostFocus
        comprobarDuplicados()
    End Sub

    ''' <summary>
    ''' Runs only for an invoice not yet saved that has both a supplier and a number. A match on
    ''' number plus supplier only warns; it does not stop the user from saving.
    ''' </summary>
    Public Sub comprobarDuplicados()

        Dim dtFacturas As DataTable

        If lbIdProveedor.Text = "" Or lbId.Text <> "" Then Exit Sub
        If txtNumero.Text = "" Then Exit Sub
        dtFacturas = consultar("SELECT * FROM gast_gastos WHERE numero='" & MySqlHelper.EscapeString(txtNumero.Text) & "' AND idproveedor='" & MySqlHelper.EscapeString(lbIdProveedor.Text) & "'", bdEmpresaServer)
        If dtFacturas.Rows.Count <> 0 Then MsgBox("Se encontro una factura con este mismo proveedor y el mismo numero de factura ya gravados anteriormente", MsgBoxStyle.Information, "Aviso")

    End Sub

    ''' <summary>
    ''' The instalment panel is hidden first and shown again only for DOMICILIACION and PAGARE.
    ''' Every listed method resets the instalment count to 0. Any other text leaves the count and
    ''' day boxes as they were.
    ''' </summary>
    Private Sub txtFormaPago_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtFormaPago.SelectedIndexChanged

        pnPlazos.Visible = False
        Select Case txtFormaPago.Text

            Case "EFECTIVO"

                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""


            Case "DOMICILIACION"
                txtPlazos.Value = 0
                pnPlazos.Visible = True

            Case "TRANSFERENCIA"
                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""
            Case "PAGARE"
                txtPlazos.Value = 0
                pnPlazos.Visible = True

            Case "CHEQUE"
                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""


        End Select

    End Sub

    ''' <summary>
    ''' All four day boxes are cleared and hidden first. The first N are then shown with 30-day
    ''' steps: for example, 3 gives 30, 60 and 90. A value of 0, or any value outside 1–4, leaves
    ''' them all hidden.
    ''' </summary>
    Private Sub txtPlazos_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtPlazos.ValueChanged

        txtPlazo1.Visible = False
        txtPlazo2.Visible = False
        txtPlazo3.Visible = False
        txtPlazo4.Visible = False
        txtPlazo1.Text = ""
        txtPlazo2.Text = ""
        txtPlazo3.Text = ""
        txtPlazo4.Text = ""
        Select Case txtPlazos.Value

            Case 1
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"

            Case 2
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"

            Case 3
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"

            Case 4
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
                txtPlazo4.Visible = True
                txtPlazo4.Text = "120"

        End Select
        ' Rebuilds the due dates from the new number of instalments.
        cargarVencimientos()

    End Sub


    ''' <summary>
    ''' Changing any instalment's day count rebuilds the due dates when the box loses focus.
    ''' </summary>
    Private Sub txtPlazo1_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPlazo1.LostFocus
        cargarVencimientos()
    End Sub

    Private Sub txtPlazo2_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPlazo2.LostFocus
        cargarVencimientos()
    End Sub

    Private Sub txtPlazo3_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPlazo3.LostFocus
        cargarVencimientos()
    End Sub

    Private Sub txtPlazo4_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPlazo4.LostFocus
        cargarVencimientos()
    End Sub

    ''' <summary>
    ''' An empty date is left alone and does not rebuild the due dates.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtFecha.LostFocus


        If txtFecha.Text = "" Then

            Exit Sub
        End If

        ' Input that does not parse is treated as four digits DDMM. For example, "1503" becomes
        ' "15/03" and is tested again; if it still fails, the user is warned and the field is
        ' cleared.
        If IsDate(txtFecha.Text & lbejercicio.Text) = False Then
            txtFecha.Text = Mid(txtFecha.Text, 1, 2) & "/" & Mid(txtFecha.Text, 3, 2)
            If IsDate(txtFecha.Text & lbejercicio.Text) = False Then MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso") : txtFecha.Text = ""

        End If
        ' Runs even when the date was just cleared by the check above.
        cargarVencimientos()

    End Sub

    ''' <summary>
    ''' This handler and the ones that follow have empty bodies and do nothing when their events
    ''' fire.
    ''' </summary>
    Private Sub txtCif_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCif.TextChanged

    End Sub

    Private Sub txtTotal_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTotal.TextChanged

    End Sub

    Private Sub frmEditarCompra_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtTipoIva1_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTipoIva1.TextChanged

    End Sub

    Private Sub frmEditarCompra_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

End Class
