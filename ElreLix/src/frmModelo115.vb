''' <summary>
''' Fills a model 115 form for the active company and one quarter. cargarDatos reads the company's
''' identity and address, sums ledger entries tagged 115 from received invoices within the quarter
''' into boxes 01 to 03, and then calls calcularModelo. calcularModelo derives box 05 and the
''' payment fields from boxes 03 and 04. On load, a user permission enables or disables the editable
''' fields.
''' </summary>
Public Class frmModelo115

    ''' <summary>
    ''' The date range is set only for periods "1T" to "4T".
    ''' </summary>
    Friend Sub cargarDatos(periodo As String)
        limpiar()

        ' The year comes from the exercise selector on frmMod115_180.
        Dim ejercicio As String = frmMod115_180.udEjercicio.Value
        txtEjercicio.Text = ejercicio
        txtPeriodo.Text = periodo
        ' Row 0 is read directly, so the active company must have a row in empresas.
        Dim dt As DataTable = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer)
        txtCifEmpresa.Text = dt.Rows(0).Item("cif")
        Dim ap1 As String = dt.Rows(0).Item("apellido1")
        Dim ap2 As String = dt.Rows(0).Item("apellido2")
        Dim nom As String = dt.Rows(0).Item("nombre")

        ' Surnames come first, then a comma and the given name, so "A", "B", "C" give "A B, C".
        ' With no surnames, no comma is added and the result is " C".
        Dim nombreCompleto As String = ""
        If ap1 <> "" Then
            nombreCompleto = ap1
        End If
        If ap2 <> "" Then
            nombreCompleto = nombreCompleto & " " & ap2
        End If
        If nombreCompleto <> "" Then
            nombreCompleto = nombreCompleto & ","
        End If
        If nom <> "" Then
            nombreCompleto = nombreCompleto & " " & nom
        End If

        txtNombreEmpresa.Text = nombreCompleto
        txtVia.Text = dt.Rows(0).Item("via")
        txtDireccion.Text = dt.Rows(0).Item("direccion")
        txtNumero.Text = dt.Rows(0).Item("numero")
        txtEsc.Text = dt.Rows(0).Item("escalera")
        txtPiso.Text = dt.Rows(0).Item("piso")
        txtPuerta.Text = dt.Rows(0).Item("puerta")
        txtCp.Text = dt.Rows(0).Item("codigopostal")
        txtMunicipio.Text = dt.Rows(0).Item("poblacion")
        txtProvincia.Text = dt.Rows(0).Item("provincia")
        txtTelefono.Text = dt.Rows(0).Item("telefono")

        Dim fechaInicio As String
        Dim fechaFin As String

        ' Bounds are yyyy-MM-dd strings covering whole quarters; for example, "2T" spans April 1
        ' to June 30 of the exercise year.
        Select Case periodo
            Case "1T"
                fechaInicio = ejercicio & "-01-01"
                fechaFin = ejercicio & "-03-31"
            Case "2T"
                fechaInicio = ejercicio & "-04-01"
                fechaFin = ejercicio & "-06-30"
            Case "3T"
                fechaInicio = ejercicio & "-07-01"
                fechaFin = ejercicio & "-09-30"
            Case "4T"
                fechaInicio = ejercicio & "-10-01"
                fechaFin = ejercicio & "-12-31"
        End Select

        ' Entries are grouped by the first digit of their subaccount in descending order. Each
        ' group gets its summed amount and its count of distinct subjects.
        Dim dtCargarDatosIrpf As DataTable = consultar("SELECT SUBSTRING(cont_subcuentas.subcuenta,1,1) cuenta, SUM(cont_apuntes.importe) sumaImporte, COUNT(DISTINCT cont_asientos.idsujeto) perceptores FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_apuntes.modelos Like '%115%' and cont_asientos.origen='Fact. Recibida' AND cont_asientos.fecha BETWEEN '" & fechaInicio & "' AND '" & fechaFin & "' GROUP BY cuenta ORDER BY cuenta DESC ", bdEmpresaServer)

        ' Boxes are filled only when exactly two groups return. Row 0, the higher digit, gives the
        ' count for box 01 and the sum for box 02. Row 1 gives box 03. Absolute values drop the
        ' sign of the sums.
        If dtCargarDatosIrpf.Rows.Count = 2 Then
            txtCasilla01.Text = dtCargarDatosIrpf.Rows(0).Item("perceptores")
            txtCasilla02.Text = FormatNumber(Math.Abs(dtCargarDatosIrpf.Rows(0).Item("sumaImporte")))
            txtCasilla03.Text = FormatNumber(Math.Abs(dtCargarDatosIrpf.Rows(1).Item("sumaImporte")))
        End If

        calcularModelo()
    End Sub

    ''' <summary>
    ''' Text in boxes 03 and 04 is converted to Double implicitly, and a blank box counts as zero.
    ''' </summary>
    Private Sub calcularModelo()
        Dim cas03 As Double
        Dim cas04 As Double
        Dim cas05 As Double

        If txtCasilla03.Text <> "" Then
            cas03 = txtCasilla03.Text
        End If

        If txtCasilla04.Text <> "" Then
            cas04 = txtCasilla04.Text
        End If

        ' Casilla 05 is 03 minus 04; e.g. 150 and 25 give 125.
        cas05 = cas03 - cas04

        ' A zero result leaves box 05 blank rather than showing 0.
        If cas05 <> 0 Then
            txtCasilla05.Text = FormatNumber(cas05)
        Else
            txtCasilla05.Text = ""
        End If

        ' A positive amount selects direct debit. In that case, the IBAN is taken from the
        ' company's default account, or else the lowest id, but only if the IBAN box is empty.
        If cas05 > 0 Then
            txtImporteIngreso.Text = FormatNumber(cas05)
            ' Setting the amount before checking rbAdeudo matters, because the CheckedChanged
            ' handler only fills the IBAN when the amount is not blank.
            rbAdeudo.Checked = True
            If txtIban.Text.Trim = "" Then
                Dim dt As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & IDEMPRESAACTIVA & " ORDER BY pordefecto DESC, id", bdComunServer)
                If dt.Rows.Count > 0 Then
                    txtIban.Text = dt.Rows(0).Item("cuentabanco").ToString
                End If
            End If
        Else
            ' A zero or negative result clears the amount and the IBAN, and unchecks both payment
            ' options.
            txtImporteIngreso.Text = ""
            txtIban.Text = ""
            rbEfectivo.Checked = False
            rbAdeudo.Checked = False
        End If

    End Sub

    Private Sub limpiar()

    End Sub

    Friend Sub presentado()

    End Sub

    Private Sub frmModelo115_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BotonCopiarIcono(btnCopiarIban, txtIban)
        ' Element 1 of the translated, comma-split permission is converted to Boolean, so the list
        ' needs at least two elements.
        Dim permisos As String() = traducirPermiso(RWUSUARIOACTIVO.Item("permisoObligaciones"), 1).Split(",")
        bloqueoControles(permisos(1))
    End Sub

    ''' <summary>
    ''' True enables the fields and False disables them.
    ''' </summary>
    Private Sub bloqueoControles(bloqueo As Boolean)
        txtEjercicio.Enabled = bloqueo
        txtPeriodo.Enabled = bloqueo
        txtCifEmpresa.Enabled = bloqueo
        txtNombreEmpresa.Enabled = bloqueo
        txtCasilla01.Enabled = bloqueo
        txtCasilla02.Enabled = bloqueo
        txtCasilla03.Enabled = bloqueo
        txtCasilla04.Enabled = bloqueo
        txtCasilla05.Enabled = bloqueo
        cbComplementaria.Enabled = bloqueo
        txtIban.Enabled = bloqueo
        txtJustificante.Enabled = bloqueo
        rbEfectivo.Enabled = bloqueo
        rbAdeudo.Enabled = bloqueo
    End Sub

    Private Sub rbAdeudo_CheckedChanged(sender As Object, e As EventArgs) Handles rbAdeudo.CheckedChanged
        ' Unlike calcularModelo, this handler overwrites any IBAN already entered with the
        ' company's first account.
        If rbAdeudo.Checked = True Then
            If txtImporteIngreso.Text <> "" Then
                Dim dt As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & IDEMPRESAACTIVA & " ORDER BY pordefecto DESC, id", bdComunServer)
                If dt.Rows.Count > 0 Then
                    txtIban.Text = dt.Rows(0).Item("cuentabanco")
                End If
            End If
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' The copy is awaited so that CopiarIban can update the button while it runs.
    ''' </summary>
    Private Async Sub btnCopiarIban_Click(sender As Object, e As EventArgs) Handles btnCopiarIban.Click
        Await CopiarIban(txtIban.Text, btnCopiarIban)
    End Sub
End Class
