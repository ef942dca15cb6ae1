''' <summary>
''' Modelo 180 - Declaración informativa anual de retenciones e ingresos a cuenta sobre rendimientos
''' del arrendamiento de inmuebles urbanos y de donde se derivan derechos reales de goce o disfrute
''' sobre bienes inmuebles urbanos
''' </summary>
Public Class frmMod180
    ''' <summary>
    ''' Both fields are filled by cargarDatos: rwEmpresa holds the single row for the active company
    ''' joined with its obligations data, and tbRetenciones holds one row per supplier, whose rows
    ''' feed the list and the three totals.
    ''' </summary>
    Friend rwEmpresa As DataRow, tbRetenciones As DataTable

    ''' <summary>
    ''' Loads the declarant's data and the per-supplier withholdings for the selected year, then
    ''' fills the list and the summary boxes; each row's retention is recomputed here from the
    ''' query's base and rate rather than read back.
    ''' </summary>
    Friend Sub cargarDatos()
        ' The year comes from the up-down control on frmMod115_180 and is reused below to build
        ' the January 1 to December 31 date range.
        Dim strEjercicio As String = frmMod115_180.udEjercicio.Value
        Me.txtEjercicio.Text = strEjercicio

        ' Only the first row is read, so the company must have a matching empresa_obligaciones row
        ' or Rows(0) fails; the aliases keep the obligations contact columns apart from same-named
        ' company columns.
        rwEmpresa = consultar("SELECT *, empresa_obligaciones.nombreContacto nombreContactoObligaciones, empresa_obligaciones.apellido1Contacto apellido1ContactoObligaciones, empresa_obligaciones.apellido2Contacto apellido2ContactoObligaciones, empresa_obligaciones.telefono_contacto telefonoContactoObligaciones, empresa_obligaciones.email_contacto emailContactoObligaciones FROM empresas  JOIN empresa_obligaciones ON empresas.id=empresa_obligaciones.idempresa WHERE empresas.id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)

        Me.txtCifEmpresa.Text = rwEmpresa("cif")

        ' Builds "apellido1 apellido2, nombre", so "A", "B", "C" gives "A B, C", and with only a
        ' name "C" the result is " C", because an unset string compares equal to "".
        Dim strNombreApellidos As String
        Dim strApellido1 As String = rwEmpresa("apellido1"),
            strApellido2 As String = rwEmpresa("apellido2"),
            strNombre As String = rwEmpresa("nombre")
        If strApellido1 <> "" Then
            strNombreApellidos = strApellido1
        End If
        If strApellido2 <> "" Then
            strNombreApellidos = strNombreApellidos & " " & strApellido2
        End If
        If strNombreApellidos <> "" Then
            strNombreApellidos = strNombreApellidos & ","
        End If
        If strNombre <> "" Then
            strNombreApellidos = strNombreApellidos & " " & strNombre
        End If

        Me.txtNombreEmpresa.Text = strNombreApellidos
        Me.txtVia.Text = rwEmpresa("via")
        Me.txtDireccion.Text = rwEmpresa("direccion")
        Me.txtNumero.Text = rwEmpresa("numero")
        Me.txtEsc.Text = rwEmpresa("escalera")
        Me.txtPiso.Text = rwEmpresa("piso")
        Me.txtPuerta.Text = rwEmpresa("puerta")
        Me.txtCp.Text = rwEmpresa("codigopostal")
        Me.txtMunicipio.Text = rwEmpresa("poblacion")
        Me.txtProvincia.Text = rwEmpresa("provincia")
        Me.txtTelefono.Text = rwEmpresa("telefono")

        ' Returns one row per supplier, with the year's 115-tagged base amounts from received
        ' invoices summed, dates inclusive. codProvincia is the first two characters of the postal
        ' code and modalidad is always 1. The premises join repeats each entry once per premises
        ' of the landlord, so the base is divided by that count, and the rate is the average
        ' weighted by base, so base × rate gives the summed withholding.
        tbRetenciones = consultar("SELECT gast_proveedores.cif, gast_proveedores.nombre, gast_proveedores.apellido1, gast_proveedores.apellido2 , " &
                                          "SUBSTRING(gast_proveedores.codigopostal, 1, 2) codProvincia, " &
                                          "1 modalidad, " &
                                          "SUM(cont_apuntes.importe) / GREATEST((SELECT COUNT(*) FROM " & USUARIOSERVIDOR & "_god_comun.empresa_locales lc WHERE lc.idArrendador=gast_proveedores.id AND lc.idempresa=" & IDEMPRESAACTIVA & "), 1) base, " &
                                          "COALESCE(SUM(cont_apuntes.importe * cont_apuntes.ret) / SUM(cont_apuntes.importe), MAX(cont_apuntes.ret)) ret, " &
                                          "localEmpresa.* " &
                                      "FROM cont_asientos " &
                                      "JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento " &
                                      "JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id " &
                                      "LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_locales localEmpresa ON gast_proveedores.id=localEmpresa.idArrendador AND localEmpresa.idempresa=" & IDEMPRESAACTIVA &
                                      " WHERE cont_apuntes.modelos Like '%115%' and " &
                                      "cont_asientos.origen='Fact. Recibida' AND " &
                                      "cont_asientos.fecha BETWEEN '" & strEjercicio & "-01-01' AND '" & strEjercicio & "-12-31' And " &
                                      "cont_apuntes.basecalculo=true " &
                                      "GROUP BY gast_proveedores.id", bdEmpresaServer)

        ' The supplier count becomes box 01, while the base and retention totals are accumulated
        ' inside the loop.
        Dim intPerceptores As Integer = tbRetenciones.Rows.Count,
            dcBase As Double = 0,
            dcRetenciones As Double = 0
        For intContador As Integer = 0 To intPerceptores - 1
            ' The item's text is its zero-based index, and its subitems go on in column order:
            ' CIF, name, province code, modalidad, base, rate, retention. Items(intContador) is
            ' the item just added only while the list started empty.
            Me.lvListado.Items.Add(intContador)
            Me.lvListado.Items(intContador).SubItems.Add(tbRetenciones.Rows(intContador)("cif"))
            ' The name is put together as nombre apellido1 apellido2, and Trim removes the
            ' trailing space when a surname is empty.
            Me.lvListado.Items(intContador).SubItems.Add((((tbRetenciones.Rows(intContador)("nombre") & " ") & tbRetenciones.Rows(intContador)("apellido1") & " ") & tbRetenciones.Rows(intContador)("apellido2")).ToString.Trim())

            Me.lvListado.Items(intContador).SubItems.Add(tbRetenciones.Rows(intContador)("codProvincia"))

            Me.lvListado.Items(intContador).SubItems.Add(tbRetenciones.Rows(intContador)("modalidad"))

            ' The rate is a percentage, so a base of 1000 at 19 gives 1000 × 19 / 100 = 190. When
            ' the summed base is zero, the query's COALESCE falls back to the highest rate.
            Dim dcBaseLocal As Double = CDbl(tbRetenciones.Rows(intContador)("base")),
                dcPorcentaje As Double = CDbl(tbRetenciones.Rows(intContador)("ret")),
                dcRetencion As Double = dcBaseLocal * dcPorcentaje / 100
            Me.lvListado.Items(intContador).SubItems.Add(FormatNumber(dcBaseLocal))
            Me.lvListado.Items(intContador).SubItems.Add(FormatNumber(dcPorcentaje))
            Me.lvListado.Items(intContador).SubItems.Add(FormatNumber(dcRetencion))
            ' The totals add the unrounded values, so box 02 or 03 can differ by a cent from the
            ' sum of the formatted amounts shown in the list.
            dcBase += dcBaseLocal
            dcRetenciones += dcRetencion
        Next

        ' Box 01 is the number of recipients, box 02 the total base and box 03 the total withheld.
        Me.txtCasilla01.Text = intPerceptores
        Me.txtCasilla02.Text = FormatNumber(dcBase)
        Me.txtCasilla03.Text = FormatNumber(dcRetenciones)
    End Sub

    Friend Sub presentado()
        ' This relies on cargarDatos having run first, since CInt needs txtEjercicio to hold the
        ' year. The three boxes are passed along with the "180" code and the checkbox from
        ' frmMod115_180.
        presentadoAnual("180", frmMod115_180.chModeloPresentado, CInt(txtEjercicio.Text), txtCasilla01, txtCasilla02, txtCasilla03)
    End Sub

    Private Sub frmMod180_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click

    End Sub
End Class
