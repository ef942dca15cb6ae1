''' <summary>
''' Builds the annual withholding summary for the active company and the year chosen on
''' frmMod111_190. cargarDatos reads the company header, then runs one aggregate query over journal
''' entries. That query gives one row per employee from payroll entries and one per supplier from
''' received invoices. It fills lvListado from those rows and writes the count and totals into the
''' three casilla boxes. presentado only forwards those boxes and txtEjercicio, so it must run after
''' cargarDatos. Double-clicking a row opens the employee or invoice-book form according to its key
''' column.
''' </summary>
Public Class frmMod190

	''' <summary>
	''' Company row joined with its obligations row; cargarDatos sets it and the double-click
	''' handler later reads its "sii" value.
	''' </summary>
	Friend rwEmpresa As DataRow
	''' <summary>
	''' One row per perceptor from the last cargarDatos call, with base, withholding and in-kind
	''' sums already aggregated by the database.
	''' </summary>
	Friend tbRetenciones As DataTable

	Public Sub New()

		InitializeComponent()

	End Sub

	''' <summary>
	''' Reloads everything for the year in frmMod111_190.udEjercicio, so it can be called again
	''' after an edit, as the double-click handler does.
	''' </summary>
	Friend Sub cargarDatos()
		Dim ejercicio As String = frmMod111_190.udEjercicio.Value

		txtEjercicio.Text = ejercicio

		' Rows(0) throws if the active company has no empresa_obligaciones row, because the query
		' uses an inner join.
		rwEmpresa = modConexionServer.consultar("SELECT *, empresa_obligaciones.nombreContacto nombreContactoObligaciones, empresa_obligaciones.apellido1Contacto apellido1ContactoObligaciones, empresa_obligaciones.apellido2Contacto apellido2ContactoObligaciones, empresa_obligaciones.telefono_contacto telefonoContactoObligaciones, empresa_obligaciones.email_contacto emailContactoObligaciones FROM empresas  JOIN empresa_obligaciones ON empresas.id=empresa_obligaciones.idempresa WHERE empresas.id=" & IDEMPRESAACTIVA & "", modConexionServer.bdComunServer).Rows(0)
		txtCifEmpresa.Text = rwEmpresa("cif")
		' The name is built as "apellido1 apellido2, nombre". With apellido1 "A", apellido2 "B"
		' and nombre "C" it gives "A B, C". With only nombre "C", no comma is added and the text
		' becomes " C".
		Dim nombreEmpresa As String
		Dim apellido1 As String = rwEmpresa("apellido1")
		Dim apellido2 As String = rwEmpresa("apellido2")
		Dim nombre As String = rwEmpresa("nombre")
		If apellido1 <> "" Then
			nombreEmpresa = apellido1
		End If
		If apellido2 <> "" Then
			nombreEmpresa = nombreEmpresa & " " & apellido2
		End If
		If nombreEmpresa <> "" Then
			nombreEmpresa = nombreEmpresa & ","
		End If
		If nombre <> "" Then
			nombreEmpresa = nombreEmpresa & " " & nombre
		End If
		txtNombreEmpresa.Text = nombreEmpresa


		' Employee half: entries whose modelos contains 'ESP' go to especie and ingresocuenta
		' instead of base and retencion. tc and ssempresa sum the '476' and '642' prefixes.
		' Supplier half: only 'Fact. Recibida' entries tagged '111'; base sums any account
		' starting with '6'. Both halves are limited to 1 January through 31 December of the year.
		tbRetenciones = modConexionServer.consultar("SELECT rrhh_obreros.id, rrhh_obreros.cif, rrhh_obreros.nombre, rrhh_obreros.apellido1, rrhh_obreros.apellido2, SUBSTRING(rrhh_obreros.codigopostal,1,2) provincia, 'A' clave, '' subclave, " _
		 & "SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,3)='640' AND COALESCE(cont_apuntes.modelos,'') NOT LIKE '%ESP%' Then cont_apuntes.importe Else 0 End) base, " _
		 & " SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,4)='4751' AND COALESCE(cont_apuntes.modelos,'') NOT LIKE '%ESP%' Then cont_apuntes.importe Else 0 End) retencion, " _
		 & "SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,3)='640' AND cont_apuntes.modelos LIKE '%ESP%' Then cont_apuntes.importe Else 0 End) especie, " _
		 & " SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,4)='4751' AND cont_apuntes.modelos LIKE '%ESP%' Then cont_apuntes.importe Else 0 End) ingresocuenta, " _
		 & "SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,4)='4751' AND cont_apuntes.modelos LIKE '%ESP%' AND cont_apuntes.concepto LIKE '%REPERCUTIDO%' Then cont_apuntes.importe Else 0 End) repercutido, " _
		 & "SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,3)='476' Then cont_apuntes.importe Else 0 End) tc, " _
		 & "SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,3)='642' Then cont_apuntes.importe Else 0 End) ssempresa, rrhh_obreros.fechanacimiento, 0 idtipooperacion, 0 iva, cont_apuntes.ret FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id JOIN rrhh_obreros ON cont_asientos.idsujeto=rrhh_obreros.id WHERE cont_asientos.origen='Nomina' AND cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' GROUP BY rrhh_obreros.id " _
		 & "UNION ALL " _
		 & "SELECT gast_proveedores.id, gast_proveedores.cif, gast_proveedores.nombre, gast_proveedores.apellido1, gast_proveedores.apellido2, SUBSTRING(gast_proveedores.codigopostal,1,2) provincia, 'G' clave, '01' subclave, " _
		 & "SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,1)='6' Then cont_apuntes.importe Else 0 End) base, SUM(Case When SUBSTRING(cont_subcuentas.subcuenta,1,4)='4751' Then cont_apuntes.importe Else 0 End) retencion, 0 especie, 0 ingresocuenta, 0 repercutido, 0 tc, 0 ssempresa, Null fechanacimiento, cont_apuntes.idtipooperacion, cont_apuntes.iva, cont_apuntes.ret FROM cont_asientos " _
		 & "JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento " _
		 & "JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id " _
		 & "JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id " _
		 & "WHERE cont_apuntes.modelos Like '%111%' AND cont_asientos.origen='Fact. Recibida' And cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' GROUP BY gast_proveedores.id", modConexionServer.bdEmpresaServer)
		Dim nPerceptores As Integer = 0
		Dim tBases As Double = 0
		Dim tRetenciones As Double = 0
		lvListado.Items.Clear()
		' Adds the two extra columns only on the first load, so repeated calls don't duplicate
		' them. Both are then moved to display positions 8 and 9.
		If lvListado.Columns.Count < 11 Then
			lvListado.Columns.Add("Especie", 90, HorizontalAlignment.Right)
			lvListado.Columns.Add("Ingr. a cuenta", 90, HorizontalAlignment.Right)

			lvListado.Columns(9).DisplayIndex = 8
			lvListado.Columns(10).DisplayIndex = 9
		End If
		For i As Integer = 0 To tbRetenciones.Rows.Count - 1
			Dim n As Integer = lvListado.Items.Count
			Dim base As Double = tbRetenciones.Rows(i)("base")
			Dim especie As Double = CDbl(tbRetenciones.Rows(i)("especie"))
			Dim ingresoCuenta As Double = Math.Abs(CDbl(tbRetenciones.Rows(i)("ingresocuenta")))
			
			' A perceptor is counted and listed only if its base or its in-kind amount is
			' positive. For example, base -50 with especie 0 is skipped.
			If base <= 0 AndAlso especie <= 0 Then
				Continue For
			End If
			nPerceptores += 1
			' Operation type 17 grosses the base up by its iva percentage: base 1000 with iva 21
			' becomes 1210. The grossed-up figure is both displayed and added to the totals.
			If tbRetenciones.Rows(i)("idtipooperacion") = "17" Then
				base += (base * tbRetenciones.Rows(i)("iva") / 100)
			End If
			lvListado.Items.Add(tbRetenciones.Rows(i)("id"))
			lvListado.Items(n).SubItems.Add(tbRetenciones.Rows(i)("cif"))
			lvListado.Items(n).SubItems.Add((tbRetenciones.Rows(i)("nombre") & " " & tbRetenciones.Rows(i)("apellido1") & " " & tbRetenciones.Rows(i)("apellido2")).ToString.Trim)
			lvListado.Items(n).SubItems.Add(tbRetenciones.Rows(i)("provincia"))
			Dim clave As String = tbRetenciones.Rows(i)("clave")
			' A non-zero operation type overrides the query's key: 10 gives "G" and 17 gives "H".
			' Any other type keeps "A" or "G".
			If tbRetenciones.Rows(i)("idtipooperacion") <> 0 Then
				Select Case tbRetenciones.Rows(i)("idtipooperacion")
					Case 10
						clave = "G"
					Case 17
						clave = "H"
				End Select
			End If
			lvListado.Items(n).SubItems.Add(clave)
            Dim subclave As String = tbRetenciones.Rows(i)("subclave")
			' Only supplier rows have a subclave; employee rows keep it empty. A supplier with ret
			' below 15 is shown as "03", for example ret 7. Otherwise it keeps "01".
			If subclave <> "" AndAlso tbRetenciones.Rows(i)("ret") < 15 Then
				subclave = "03"
			End If

            lvListado.Items(n).SubItems.Add(subclave)
            ' The value is taken as an absolute, so the displayed withholding is positive whatever
            ' sign the journal stored.
            Dim retencion As Double = Math.Abs(CDbl(tbRetenciones.Rows(i)("retencion")))
            Dim tc As Double = tbRetenciones.Rows(i)("tc")
            Dim ssempresa As Double = tbRetenciones.Rows(i)("ssempresa")
            ' gastos is the negated sum of tc and ssempresa. A magnitude under 0.005 is set to
            ' zero so a rounding residue shows as 0.
            Dim gastos As Double = -(tc + ssempresa)
            If Math.Abs(gastos) < 0.005 Then
                gastos = 0
            End If

            lvListado.Items(n).SubItems.Add(FormatNumber(base, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
			lvListado.Items(n).SubItems.Add(FormatNumber(retencion, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            lvListado.Items(n).SubItems.Add(FormatNumber(gastos, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
			' SubItems counts the item text as its first entry. Padding to Columns.Count - 2
			' leaves exactly the last two columns for especie and ingreso a cuenta.
			While lvListado.Items(n).SubItems.Count < lvListado.Columns.Count - 2
				lvListado.Items(n).SubItems.Add("")
			End While
			' Zero amounts in the two extra columns are left blank rather than shown as 0.
			lvListado.Items(n).SubItems.Add(If(especie <> 0, FormatNumber(especie, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), ""))
			lvListado.Items(n).SubItems.Add(If(ingresoCuenta <> 0, FormatNumber(ingresoCuenta, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), ""))

			' Casilla 02 adds in-kind amounts to bases, and casilla 03 adds payments on account to
			' withholdings.
			tBases = tBases + base + especie
			tRetenciones = tRetenciones + retencion + ingresoCuenta

		Next
		txtCasilla01.Text = nPerceptores
		txtCasilla02.Text = FormatNumber(tBases, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
		txtCasilla03.Text = FormatNumber(tRetenciones, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)


	End Sub

	''' <summary>
	''' Passes model "190", the year and the three totals as they are shown on screen.
	''' </summary>
	Friend Sub presentado()
		presentadoAnual("190", frmMod111_190.chModeloPresentado, CInt(txtEjercicio.Text), txtCasilla01, txtCasilla02, txtCasilla03)
	End Sub

	Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
		If lvListado.SelectedItems.Count = 0 Then
			Exit Sub
		End If

		Dim indice As Integer = lvListado.SelectedIndices(0)
		' Column 4 holds the key. "H" rows, and any key other than "A" or "G", open nothing.
		Select Case lvListado.Items(indice).SubItems(4).Text
			Case "A"
				Dim frm As frmEditarObrero = frmEditarObrero
				frm.cargarVias()
				frm.cargarPaises()
				frm.lbid.Text = lvListado.Items(indice).Text
				' The editor loads the employee whose id is the item text. The list is reloaded
				' after the dialog closes so edits show at once.
				frm.cargarObrero()
				frm.ShowDialog()
				Me.cargarDatos()
			Case "G"
				Dim frm As frmListadoLibros = frmListadoLibros
				' Licence 18 and licence 73 each adjust which buttons the invoice-book form shows.
				Select Case IDLICENCIA
					Case 18
						frm.btnRequerimientoAeat.Visible = True
						frm.sii = rwEmpresa("sii")
					Case 73
						frm.btnRequerimientoAeat.Visible = True
						frm.btnIngresos.Visible = False
						frm.btnGastos.Visible = False
						frm.btnFacturasBienesInversion.Visible = False
				End Select
				Dim ejercicio As Integer = txtEjercicio.Text
				frm.udEjercicio.Value = ejercicio
				frm.cargarActividades()
				frm.filtradoMes = ""
				Dim fecha As Date = CDate(New Date(ejercicio, Now.Month, 1).ToShortDateString())
				frm.filtradoFechaDesde = ejercicio & "-01-01"
				frm.filtradoFechaHasta = ejercicio & "-12-31"
				' Opens the received-invoice book filtered to the whole year of this summary.
				frm.cargarLibro("Fact. Recibida", ejercicio, False)
				frm.ShowDialog()
				frm = Nothing
		End Select


	End Sub

	Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

	End Sub

	Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click

	End Sub

	Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click

	End Sub
End Class
