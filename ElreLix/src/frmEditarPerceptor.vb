' Lets the user create or edit one row of the perceptor table rcm_perceptores, with its identity,
' address, contact, account and withholding data. OnLoad fills the autocomplete lists and calls
' Cargar, which either fills in defaults for a new record or loads the stored row and its payment
' history. Leaving the NIF box, changing the key or typing a postal code fills in other fields.
' The cargando flag blocks the key and postal-code handlers while the code itself is writing to
' the fields. Guardar validates the input, builds a single SET list, then inserts or updates and
' closes the form with DialogResult.OK.
Imports System.Globalization
Imports ElreLix.CapitalMobiliario

Public Class frmEditarPerceptor

    ' -------------------------------------------------------------------------
    ' CREACIÓN o EDICIÓN DE UN PERCEPTOR (modelo 193)
    '
    ' IdPerceptor = 0  -> se crea un perceptor nuevo.
    ' IdPerceptor <> 0 -> se modifica el perceptor existente.
    ' La tabla rcm_perceptores guarda, entre otros datos, la clave por
    ' defecto, la naturaleza y el porcentaje de retención de los pagos.
    ' -------------------------------------------------------------------------
    Friend IdPerceptor As Integer = 0
    ''' <summary>
    ''' Only used when the perceptor is new: Cargar copies it into txtCif, and OnLoad then puts the
    ''' focus on the name box instead of the NIF box.
    ''' </summary>
    Friend NifInicial As String = ""

    ''' <summary>
    ''' Spanish culture, so rates are shown and parsed with a comma as the decimal mark (19.5 is
    ''' shown as "19,5").
    ''' </summary>
    Private ReadOnly es As CultureInfo = CultureInfo.GetCultureInfo("es-ES")

    ' Indica si estamos cargando datos y, por lo tanto, no aplicamos los
    ' valores por defecto de la clave.
    Private cargando As Boolean

    ''' <summary>
    ''' cargando is True while the key list is bound, so the SelectedIndexChanged raised by binding
    ''' does not run CambioClave before the form has loaded.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        cargando = True

        ' DisplayMember and ValueMember are set before DataSource, so the list is bound straight
        ' away to the items' Key and Value.
        cbClave.DisplayMember = "Value"
        cbClave.ValueMember = "Key"
        cbClave.DataSource = ClavesCapitalMobiliario.Claves.ToList()

        cargando = False
    End Sub

    Private Sub cbClave_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbClave.SelectedIndexChanged
        CambioClave()
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted is raised only when the user picks an item. Setting SelectedValue
    ''' in code does not raise it, so a stored rate loaded in Cargar is not overwritten.
    ''' </summary>
    Private Sub cbNaturaleza_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbNaturaleza.SelectionChangeCommitted
        If cbNaturaleza.SelectedValue Is Nothing Then Exit Sub
        txtPorcentaje.Text = ClavesCapitalMobiliario.PorcentajePorDefecto(ClaveActual, CInt(cbNaturaleza.SelectedValue)).ToString("0.##", es)
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        CifIntroducido()
    End Sub

    Private Sub btnBuscarDato_Click(sender As Object, e As EventArgs) Handles btnBuscarDato.Click
        BuscarEnDatos(True)
    End Sub

    ''' <summary>
    ''' Also raised while Cargar fills txtCp, but CodigoPostal returns at once during loading, so
    ''' the stored municipality and province are kept.
    ''' </summary>
    Private Sub txtCp_TextChanged(sender As Object, e As EventArgs) Handles txtCp.TextChanged
        CodigoPostal()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Guardar()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The perceptor tables must exist before Cargar or Guardar query them.
        RcmAsegurarTablas()

        ' Autocompletado de las vías y países ya conocidos.
        Try
            ' Any error while filling the autocomplete lists is ignored, so the form still opens
            ' with no suggestions.
            For Each d As DataRow In consultar("SELECT * FROM vias", bdComunServer).Rows
                txtVia.AutoCompleteCustomSource.Add(d("nombre").ToString)
            Next
            For Each d As DataRow In consultar("SELECT * FROM codigopaises", bdComunServer).Rows
                txtPais.AutoCompleteCustomSource.Add(d("pais").ToString)
            Next
        Catch ex As Exception
        End Try

        Cargar()

        If IdPerceptor = 0 AndAlso NifInicial <> "" Then
            txtNombre.Focus()
        Else
            txtCif.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Falls back to "B" when nothing is selected, the same key Cargar uses for new or keyless
    ''' perceptors.
    ''' </summary>
    Private ReadOnly Property ClaveActual As String
        Get
            Return If(cbClave.SelectedValue Is Nothing, "B", cbClave.SelectedValue.ToString)
        End Get
    End Property

    Private Sub LlenarNaturalezas()
        ' The list of natures depends on the current key, so it is rebuilt every time the key
        ' changes.
        cbNaturaleza.DataSource = ClavesCapitalMobiliario.Naturalezas(ClaveActual)
        cbNaturaleza.DisplayMember = "Value"
        cbNaturaleza.ValueMember = "Key"
    End Sub

    ' Al cambiar de clave se actualizan las naturalezas posibles y se
    ' sugieren el porcentaje y las cuentas por defecto.
    Private Sub CambioClave()
        ' While Cargar or the constructor is setting the key, the stored nature, rate and accounts
        ' must not be replaced by defaults.
        If cargando Then Exit Sub
        LlenarNaturalezas()
        ' The default nature for the new key is selected and its default rate is written with the
        ' Spanish format. For example, a default of 19 is shown as "19".
        Dim naturaleza As Integer = ClavesCapitalMobiliario.NaturalezaPorDefecto(ClaveActual)
        cbNaturaleza.SelectedValue = naturaleza
        txtPorcentaje.Text = ClavesCapitalMobiliario.PorcentajePorDefecto(ClaveActual, naturaleza).ToString("0.##", es)
        'No se sustituye una cuenta personalizada
        Dim cuentas = {"", "526", "662", "629"}
        ' An account box is replaced only when it is empty or holds one of these listed values. So
        ' "662" is swapped for the new key's default, but an account such as "6620001" typed by
        ' the user is kept.
        Dim cuentasL = {"", "572", "528", "410"}
        If cuentas.Contains(txtCuentaCargo.Text.Trim) Then txtCuentaCargo.Text = ClavesCapitalMobiliario.CuentaCargoPorDefecto(ClaveActual)
        If cuentasL.Contains(txtCuentaLiquido.Text.Trim) Then txtCuentaLiquido.Text = ClavesCapitalMobiliario.CuentaLiquidoPorDefecto(ClaveActual)
    End Sub

    ' --- Código postal -> municipio y provincia ----------------------------------------
    Private Sub CodigoPostal()
        ' Runs only when the trimmed postal code has exactly 5 characters. If a lookup throws, the
        ' municipality and province are left as they are.
        If cargando OrElse txtCp.Text.Trim.Length <> 5 Then Exit Sub
        Try
            txtMunicipio.Text = Municipio(txtCp.Text)
            txtProvincia.Text = Provincia(txtCp.Text)
        Catch ex As Exception
        End Try
    End Sub

    ' --- Tipo de NIF: filtrar campos y posibles datos en "Datos" -----------------------
    Private Sub AjustarTipoNif()
        ' Surnames stay visible when the NIF is empty or when TipoCif throws. They are hidden only
        ' when TipoCif returns a value other than "Persona fisica".
        Dim mostrarApellidos As Boolean = True
        Try
            If txtCif.Text.Trim <> "" Then
                mostrarApellidos = (TipoCif(txtCif.Text.Trim) = "Persona fisica")
            End If
        Catch ex As Exception
        End Try
        lbApellido1.Visible = mostrarApellidos
        txtApellido1.Visible = mostrarApellidos
        lbApellido2.Visible = mostrarApellidos
        txtApellido2.Visible = mostrarApellidos
        ' With surnames shown, the name box is 355 narrower than the full 543 width, which leaves
        ' room for the surname boxes. Without surnames it takes the full width.
        If mostrarApellidos Then
            lbNombre.Text = "Nombre:"
            txtNombre.Width = 543 - 355
        Else
            lbNombre.Text = "Denominación:"
            txtNombre.Width = 543
        End If
    End Sub

    Private Sub cifIntroducido()
        If txtCif.Text.Trim = "" Then Exit Sub
        Try
            ' The NIF is replaced by what letraCif returns. If the call fails, the text stays as
            ' typed.
            txtCif.Text = letraCif(txtCif.Text)
        Catch ex As Exception
        End Try
        AjustarTipoNif()
        ' The duplicate check runs only for new perceptors. It compares the trimmed text exactly,
        ' while Guardar's check also strips spaces and hyphens from the stored NIF.
        If IdPerceptor = 0 Then
            If consultar($"SELECT id FROM rcm_perceptores WHERE papelera=0 AND nif='{S(txtCif.Text.Trim)}'", bdEmpresaServer).Rows.Count = 0 Then
                BuscarEnDatos(False)
            Else
                MsgBox("Ya existe un perceptor con este mismo NIF", vbExclamation, "NIF duplicado")
                ' The duplicate NIF is cleared and the focus is returned to the box so another NIF
                ' can be entered.
                txtCif.Text = ""
                txtCif.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' avisar is True from the search button, which reports when nothing is found. It is False when
    ''' called after leaving the NIF box, which stays silent.
    ''' </summary>
    Private Sub BuscarEnDatos(avisar As Boolean)
        If txtCif.Text.Trim = "" Then Exit Sub
        Try
            Dim dt As DataTable = consultar($"SELECT * FROM datos WHERE cif='{S(txtCif.Text.Trim)}'", bdComunServer)
            If dt.Rows.Count = 0 Then
                If avisar Then MsgBox("No hay datos guardados para ese NIF.", vbInformation, "Aviso")
                Exit Sub
            End If
            Dim x = dt.Rows(0)
            ' f returns "" when the column is missing or holds DBNull, so rows from tables with
            ' different columns still work.
            Dim f = Function(c As String) If(x.Table.Columns.Contains(c) AndAlso Not IsDBNull(x(c)), x(c).ToString.Trim, "")
            ' Only empty boxes are filled, so anything the user has already typed is kept.
            If txtNombre.Text = "" Then txtNombre.Text = f("nombre").ToUpperInvariant
            If txtApellido1.Text = "" Then txtApellido1.Text = f("apellido1").ToUpperInvariant
            If txtApellido2.Text = "" Then txtApellido2.Text = f("apellido2").ToUpperInvariant
            ' The address is copied as a block, gated only on txtDireccion being empty. Setting
            ' txtCp raises CodigoPostal, but the municipality and province written just after it
            ' override that lookup.
            If txtDireccion.Text = "" Then
                txtVia.Text = f("via").ToUpperInvariant
                txtDireccion.Text = f("direccion").ToUpperInvariant
                txtNumero.Text = f("numero").ToUpperInvariant
                txtEsc.Text = f("escalera").ToUpperInvariant
                txtPiso.Text = f("piso").ToUpperInvariant
                txtPuerta.Text = f("puerta").ToUpperInvariant
                txtCp.Text = f("codigopostal").ToUpperInvariant
                txtMunicipio.Text = f("poblacion").ToUpperInvariant
                txtProvincia.Text = f("provincia").ToUpperInvariant
                txtPais.Text = f("pais").ToUpperInvariant
            End If
            ' Phone numbers, fax and email are copied without changing their case.
            If txtTelefono.Text = "" Then txtTelefono.Text = f("telefono")
            If txtTelefono2.Text = "" Then txtTelefono2.Text = f("telefono2")
            If txtFax.Text = "" Then txtFax.Text = f("fax")
            If txtEmail.Text = "" Then txtEmail.Text = f("email")
        Catch ex As Exception
        End Try
    End Sub
    ' -------------------------------------------------------------------------------------

    Private Sub Cargar()
        ' The Finally block clears cargando even if a query or conversion throws, so the handlers
        ' work again afterwards.
        cargando = True
        Try

            Dim dP As DataRow = Nothing
            If IdPerceptor <> 0 Then
                ' If the id is not found, dP stays Nothing and the record is treated as new.
                ' IdPerceptor is then reset to 0, so Guardar will insert a row.
                Dim dt As DataTable = consultar($"SELECT * FROM rcm_perceptores WHERE id={IdPerceptor}", bdEmpresaServer)
                If dt.Rows.Count > 0 Then dP = dt.Rows(0)
            End If

            If dP Is Nothing Then
                'Perceptor nuevo
                IdPerceptor = 0
                Me.Text = "Nuevo perceptor"
                txtCif.Text = NifInicial
                txtPais.Text = "ESPAÑA"
                ' Setting the key here does not run CambioClave because cargando is True, so the
                ' nature list is filled explicitly just after.
                cbClave.SelectedValue = "B"
                LlenarNaturalezas()
                cbNaturaleza.SelectedValue = 3
                txtPorcentaje.Text = CDec(19).ToString("0.##", es)
                txtCuentaCargo.Text = ClavesCapitalMobiliario.CuentaCargoPorDefecto("B")
                txtCuentaLiquido.Text = ClavesCapitalMobiliario.CuentaLiquidoPorDefecto("B")
                ' A new perceptor has no payment history, so the payments tab is removed.
                tbPerceptor.TabPages.Remove(tpPagos)
                AjustarTipoNif()
            Else
                Dim f = Function(c As String) RcmTexto(dP, c)
                Me.Text = "Perceptor: " & RcmNombreAeat(dP)
                txtCif.Text = f("nif")
                txtNifRepresentante.Text = f("nifRepresentante")
                txtNombre.Text = f("nombre")
                txtApellido1.Text = f("apellido1")
                txtApellido2.Text = f("apellido2")
                txtVia.Text = f("via")
                txtDireccion.Text = f("direccion")
                txtNumero.Text = f("numero")
                txtEsc.Text = f("escalera")
                txtPiso.Text = f("piso")
                txtPuerta.Text = f("puerta")
                txtCp.Text = f("codigoPostal")
                txtMunicipio.Text = f("poblacion")
                txtProvincia.Text = f("provincia")
                ' A stored empty country is shown as "ESPAÑA", the same as for new perceptors.
                txtPais.Text = If(f("pais") = "", "ESPAÑA", f("pais"))
                txtTelefono.Text = f("telefono")
                txtTelefono2.Text = f("telefono2")
                txtFax.Text = f("fax")
                txtEmail.Text = f("email")
                txtIban.Text = f("iban")
                Dim clave As String = f("clave")
                cbClave.SelectedValue = If(clave = "", "B", clave)
                LlenarNaturalezas()
                ' The stored nature and rate are restored as they were, rather than the key's
                ' defaults.
                cbNaturaleza.SelectedValue = CInt(RcmNumero(dP, "naturaleza"))
                txtPorcentaje.Text = RcmNumero(dP, "porcentaje").ToString("0.##", es)
                txtCuentaCargo.Text = f("cuentaCargo")
                txtCuentaLiquido.Text = f("cuentaLiquido")
                txtObservaciones.Text = f("observaciones")
                AjustarTipoNif()

                ' Historial de pagos hechos a este perceptor (solo consulta).
                For Each r As DataRow In consultar($"SELECT * FROM rcm_liquidaciones WHERE idperceptor={IdPerceptor} ORDER BY fecha DESC, id DESC", bdEmpresaServer).Rows
                    ' Payments are listed newest first, with ties on the date ordered by id
                    ' descending. Amounts use two decimals in Spanish format, for example 1234.5
                    ' becomes "1.234,50".
                    Dim li As New ListViewItem(CDate(r("fecha")).ToString("dd/MM/yyyy"))
                    li.SubItems.Add(r("clave").ToString)
                    li.SubItems.Add(CDec(r("importe")).ToString("N2", es))
                    li.SubItems.Add(CDec(r("porcentaje")).ToString("N2", es))
                    li.SubItems.Add(CDec(r("retencion")).ToString("N2", es))
                    li.SubItems.Add(CDec(r("liquido")).ToString("N2", es))
                    lvPagos.Items.Add(li)
                Next
            End If

        Finally
            cargando = False
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in this order: NIF, name, province, rate, then duplicate NIF. The first check
    ''' that fails shows a message and stops. A duplicate NIF only asks for confirmation: answering
    ''' Yes saves anyway, and any other answer stops.
    ''' </summary>
    Private Sub Guardar()
        ' The NIF is normalised before checking its length. For example, " 12.345.678-z" becomes
        ' "12345678Z", and anything shorter than 8 characters is rejected.
        Dim nif As String = txtCif.Text.Replace(" ", "").Replace("-", "").Replace(".", "").Trim.ToUpperInvariant
        If nif.Length < 8 Then
            MsgBox("Indique el NIF.", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        If txtNombre.Text.Trim = "" Then
            ' The prompt matches the label in use: "nombre" when surnames are shown,
            ' "denominación" when they are not.
            MsgBox(If(txtApellido1.Visible, "Indique el nombre.", "Indique la denominación."), vbInformation, "Aviso")
            txtNombre.Focus()
            Exit Sub
        End If

        ' Validaciones del modelo 193
        Dim provincia As String = Fichero193.SoloDigitos(txtProvincia.Text)
        ' When the province has no digits, it is taken from the first two digits of a 5-digit
        ' postal code. For example, "28001" gives "28", which falls within the allowed 1 to 53
        ' range.
        Dim cp As String = Fichero193.SoloDigitos(txtCp.Text)
        If provincia = "" AndAlso cp.Length = 5 Then provincia = cp.Substring(0, 2)
        Dim p As Integer
        If Not Integer.TryParse(provincia, p) OrElse p < 1 OrElse p > 53 Then
            MsgBox("Indique el código postal: la provincia es obligatoria en el modelo 193.",
               MsgBoxStyle.Information, "Aviso")
            txtCp.Focus()
            Exit Sub
        End If
        Dim porcentaje As Decimal
        ' The rate is parsed with Spanish culture, with a dot read as the decimal mark, so "19,5"
        ' and "19.5" mean 19.5. Zero is allowed, and 100 or more is rejected.
        If Not Decimal.TryParse(txtPorcentaje.Text.Replace(".", ","), NumberStyles.Number, es, porcentaje) OrElse
       porcentaje < 0 OrElse porcentaje >= 100 Then
            ' The fiscal tab is brought to the front so the rate box that gets the focus is
            ' visible.
            tbPerceptor.SelectedTab = tpFiscal
            MsgBox("El porcentaje de retención no es válido.", MsgBoxStyle.Information, "Aviso")
            txtPorcentaje.Focus()
            Exit Sub
        End If

        ' Aviso si ya hay otro perceptor con el mismo NIF.
        If consultar($"SELECT id FROM rcm_perceptores WHERE papelera=0 AND REPLACE(REPLACE(nif,' ',''),'-','')='{S(nif)}' AND id<>{IdPerceptor}", bdEmpresaServer).Rows.Count > 0 AndAlso
       MsgBox($"Ya hay otro perceptor con el NIF {nif}. ¿Guardar igualmente?",
              MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Aviso") <> MsgBoxResult.Yes Then Exit Sub

        ' Si el sujeto es jurídico ("denominación") se borran los apellidos.
        If Not txtApellido1.Visible Then txtApellido1.Text = "" : txtApellido2.Text = ""

        ' Operaciones SQL de este formulario.
        Dim sqlSet = Function(nombre As String, valor As String) $"{nombre}='{S(valor.Trim)}'"
        ' Every text value is trimmed and escaped by sqlSet. The nature falls back to the key's
        ' default when none is selected. The rate is written with invariant culture, so 19.5 goes
        ' out as "19.5". The same list is used for both the insert and the update.
        Dim sets As String = String.Join(", ", {sqlSet("nif", nif), sqlSet("nombre", txtNombre.Text),
                                            sqlSet("apellido1", txtApellido1.Text), sqlSet("apellido2", txtApellido2.Text),
                                            sqlSet("nifRepresentante", txtNifRepresentante.Text.Replace(" ", "")),
                                            sqlSet("via", txtVia.Text), sqlSet("direccion", txtDireccion.Text),
                                            sqlSet("numero", txtNumero.Text), sqlSet("escalera", txtEsc.Text),
                                            sqlSet("piso", txtPiso.Text), sqlSet("puerta", txtPuerta.Text),
                                            sqlSet("codigoPostal", txtCp.Text), sqlSet("poblacion", txtMunicipio.Text),
                                            sqlSet("provincia", txtProvincia.Text), sqlSet("pais", txtPais.Text),
                                            sqlSet("telefono", txtTelefono.Text), sqlSet("telefono2", txtTelefono2.Text),
                                            sqlSet("fax", txtFax.Text), sqlSet("email", txtEmail.Text),
                                            sqlSet("iban", txtIban.Text.Replace(" ", "")), sqlSet("clave", ClaveActual),
                                            $"naturaleza={If(cbNaturaleza.SelectedValue Is Nothing, ClavesCapitalMobiliario.NaturalezaPorDefecto(ClaveActual), CInt(cbNaturaleza.SelectedValue))}",
                                            $"porcentaje='{porcentaje.ToString(CultureInfo.InvariantCulture)}'",
                                            sqlSet("cuentaCargo", txtCuentaCargo.Text), sqlSet("cuentaLiquido", txtCuentaLiquido.Text),
                                            sqlSet("observaciones", txtObservaciones.Text)})

        Try
            ' papelera=0 is set only on insert. An update leaves the stored value as it is.
            If IdPerceptor = 0 Then
                ' The new id is read back on the same connection, so the caller can use IdPerceptor
                ' after DialogResult.OK.
                IdPerceptor = CInt(consultar($"INSERT INTO rcm_perceptores SET {sets}, papelera=0; SELECT LAST_INSERT_ID()", bdEmpresaServer).Rows(0)(0))
            Else
                execSql($"UPDATE rcm_perceptores SET {sets} WHERE id={IdPerceptor}", bdEmpresaServer)
            End If
            ' DialogResult.OK is set only after the write succeeds. If the write throws, the form
            ' stays open with the error message so the user can retry.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox("No se ha podido guardar el perceptor: " & ex.Message, vbExclamation, "Aviso")
        End Try
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the text can be placed inside a single-quoted SQL
    ''' literal, and turns Nothing into "". For example, O'Brien becomes O''Brien.
    ''' </summary>
    Private Shared Function S(texto As String) As String
        Return If(texto, "").Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged

    End Sub
End Class
