' Shows an accounting entry whose incidence is already resolved and lets the user act on it from
' there. cargarIncidencia needs lbIdApunte to hold the entry id before it is called. It fills the
' labels, the note grid and the attachment list from one database row. The Load handler then shows
' or hides the editing buttons according to the user's accounting write permission. Each action
' button opens another modal form seeded from these labels, and most of them then call resuelto to
' re-read the row and dispose this form once the entry no longer carries an incidence.
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Public Class frmEditarIncidenciaResuelta
    ''' <summary>
    ''' Comma-split permission flags for the accounting section, filled in Load. The element at
    ''' index Tipo.EscrituraRegistros is read as a Boolean string to gate the write actions,
    ''' including the lock checkbox of the entry editor.
    ''' </summary>
    Dim permisoEscrituraContabilidad() As String
    ' Sección (dígito) y posición (ver, añadir, borrar) que leen traducirPermiso y su Split.
    Private Enum Permiso
        Administracion = 1
    End Enum
    Private Enum Tipo
        EscrituraRegistros = 1
    End Enum
    ''' <summary>
    ''' Reads the entry by the id in lbIdApunte. It joins the journal entry for the date and the
    ''' subaccount for a label shaped "(code) name", which the edit and extract handlers later parse
    ''' back out of lbCuenta. Rows(0) fails if the id does not exist.
    ''' </summary>
    Friend Sub cargarIncidencia()
        Dim registro As DataRow = consultar("SELECT cont_apuntes.id, cont_asientos.fecha, CONCAT('(',cont_subcuentas.subcuenta,') ',cont_subcuentas.concepto) cuenta, cont_apuntes.concepto, cont_apuntes.importe, cont_apuntes.notasIncidencia, cont_apuntes.incidencia, cont_apuntes.solucionIncidencia FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_apuntes.id=" & Me.lbIdApunte.Text & "", bdEmpresaServer).Rows(0)

        lbFecha.Text = registro("fecha")
        Me.lbCuenta.Text = registro("cuenta")
        Me.lbConcepto.Text = registro("concepto")

        Console.WriteLine(registro("cuenta"))
        Dim incidencia As String = registro("incidencia")
        lbIncidencia.Text = incidencia
        ' Only the two known incidence types set colour and amount. A collection is shown green
        ' with its stored amount negated, so a stored -150 displays as 150. A payment is shown red
        ' with the amount unchanged. Any other type leaves lbImporte untouched.
        Select Case incidencia

            Case "cobro_factura"
                Me.lbCuenta.ForeColor = Color.ForestGreen
                Me.lbConcepto.ForeColor = Color.ForestGreen
                Me.lbImporte.ForeColor = Color.ForestGreen
                Me.lbImporte.Text = FormatNumber(-registro("importe"))
            Case "pago_factura"
                Me.lbCuenta.ForeColor = Color.Red
                Me.lbConcepto.ForeColor = Color.Red
                Me.lbImporte.ForeColor = Color.Red
                Me.lbImporte.Text = FormatNumber(registro("importe"))
        End Select

        ' Notes are stored as entries separated by "#", each holding text and optionally a second
        ' field after "|". One grid row is added per entry, so an empty value still yields one
        ' empty row. Replies starting with "Re:" are coloured blue and indented by two spaces,
        ' which btnNoSolucionado strips again.
        Dim gastosConcepto() As String = registro("notasIncidencia").ToString.Split("#")
        For i As Integer = 0 To gastosConcepto.Length - 1
            With dgvNota
                Dim fila As Integer = .Rows.Count
                .Rows.Add()
                Dim cadena() As String = gastosConcepto(i).Split("|"c)
                If cadena(0).StartsWith("Re:") = True Then
                    .Rows(fila).Cells(0).Style.ForeColor = Color.Blue
                    .Rows(i).Cells(0).Value = "  " & cadena(0)
                Else
                    .Rows(i).Cells(0).Value = cadena(0)
                End If
                If cadena.Length > 1 Then .Rows(i).Cells(1).Value = cadena(1)
            End With
        Next

        ' The resolution field is expected as "files$resolution|user". The part before "$" is a
        ' comma list of attachment names, and the part after it gives the resolution text and, if
        ' present, the resolving user. A value without "$" has no second part and fails at the
        ' index.
        Dim cadenas() As String = CStr(registro("solucionIncidencia")).Split("$")
        Dim datosResolucion() As String = cadenas(1).Split("|")
        Me.lbResolucion.Text = datosResolucion(0)
        If datosResolucion.Length > 1 Then Me.lbUsuarioSolucion.Text = datosResolucion(1)

        Dim archivos As String = cadenas(0)

        comprobarArchivos(archivos)

    End Sub
    ''' <summary>
    ''' Keeps only the names from the comma list that archivoServer_existe finds in the "buzon"
    ''' location, in their original order. For "a.pdf,b.pdf" with only b.pdf present, lbArchivos
    ''' becomes "b.pdf" and the button reads "(1) archivos."; with none found the button is hidden.
    ''' </summary>
    Private Function comprobarArchivos(cadenaArchivos As String) As String
        Dim validos As String = ""
        Dim cantidad As Integer = 0

        For Each nombre As String In cadenaArchivos.Split(",")

            If archivoServer_existe(nombre, "buzon") Then
                If validos <> "" Then validos &= ","
                validos &= nombre
                cantidad += 1
            End If
        Next

        If validos <> "" Then
            lbArchivos.Text = validos
            btnArchivos.Visible = True
        Else
            lbArchivos.Text = ""
            btnArchivos.Visible = False
        End If


        btnArchivos.Text = "(" & cantidad & ") archivos."
    End Function

    ''' <summary>
    ''' Disposing on close drops the grid rows and labels filled by cargarIncidencia rather than
    ''' keeping them for a later showing.
    ''' </summary>
    Private Sub frmEditarIncidenciaResuelta_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the note history for the unresolved-incidence form: grid rows are joined by "#",
    ''' the second column is appended after "%", and the current resolution is added as a final
    ''' "Re:" reply. Rows ("Nota","u1") and ("  Re: ok", empty) with resolution "Cerrada" by "u2"
    ''' give "Nota%u1#Re: ok#Re: Cerrada%u2".
    ''' </summary>
    Private Sub btnNoSolucionado_Click(sender As Object, e As EventArgs) Handles btnNoSolucionado.Click
        With frmEditarIncidenciaNoResuelta
            Dim cadena1 As String = ""

            For i As Integer = 0 To Me.dgvNota.Rows.Count - 1
                If cadena1 <> "" Then cadena1 &= "#"

                ' The lookahead removes the two-space indent only when it precedes "Re:",
                ' restoring the text as it was stored.
                cadena1 &= Regex.Replace(Me.dgvNota.Rows(i).Cells(0).Value.ToString, "^  (?=Re:)", "")

                If Me.dgvNota.Rows(i).Cells(1).Value IsNot Nothing Then
                    cadena1 &= "%" & Me.dgvNota.Rows(i).Cells(1).Value.ToString
                End If
            Next
            cadena1 &= "#Re: " & Me.lbResolucion.Text
            If Me.lbUsuarioSolucion.Text <> "" Then cadena1 &= "%" & Me.lbUsuarioSolucion.Text

            .notasIncidencia = cadena1

            .lbIdApunte.Text = Me.lbIdApunte.Text
            .lbDestino.Text = Me.lbIncidencia.Text

            .ShowDialog()

        End With
        ' This form is disposed once the other dialog closes, whatever happened there, unlike the
        ' handlers that first check resuelto.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the entry interpreter on the listed attachments, preset as an issued invoice for a
    ''' collection or a received invoice for a payment, dated today within the main form's fiscal
    ''' year. Without write permission the editor panel is hidden and the list moves up into its
    ''' place.
    ''' </summary>
    Private Sub btnArchivos_Click(sender As Object, e As EventArgs) Handles btnArchivos.Click
        Select Case lbIncidencia.Text
            Case "cobro_factura"
                With frmEditarAsientoInterprete
                    .cargarActividades(0)
                    .txtTipoDocumento.Text = "Fact. Expedida"
                    .lbejercicio.Text = "/" & frmPrincipal.udEjercicio.Value
                    .txtFecha.Text = Format(Date.Now, "dd/MM")
                    .cargarTipos_operacion()
                    .cargarImpuestos(Date.Now, "")
                    .cargarbuzonIncidencias(lbArchivos.Text)
                    Dim permisos() As String = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), Permiso.Administracion).Split(",")
                    ' The permission element is a string converted implicitly to Boolean, so it
                    ' must hold a value such as "True" or "1" that the conversion accepts.
                    .pnEditor.Visible = permisos(Tipo.EscrituraRegistros)
                    .pnControlesInterprete.Enabled = permisos(Tipo.EscrituraRegistros)
                    .pbInterprete.Enabled = permisos(Tipo.EscrituraRegistros)
                    If Not CBool(permisos(Tipo.EscrituraRegistros)) Then .lvInterprete.Top = .pnEditor.Top

                    .ShowDialog()

                End With
            Case "pago_factura"
                With frmEditarAsientoInterprete
                    .cargarActividades(0)
                    .txtTipoDocumento.Text = "Fact. Recibida"
                    .lbejercicio.Text = "/" & frmPrincipal.udEjercicio.Value
                    .txtFecha.Text = Format(Date.Now, "dd/MM")
                    .cargarTipos_operacion()
                    .cargarImpuestos(Date.Now, "")
                    .cargarbuzonIncidencias(lbArchivos.Text)
                    Dim permisos() As String = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), Permiso.Administracion).Split(",")
                    .pnEditor.Visible = permisos(Tipo.EscrituraRegistros)
                    .pnControlesInterprete.Enabled = permisos(Tipo.EscrituraRegistros)
                    .pbInterprete.Enabled = permisos(Tipo.EscrituraRegistros)
                    If Not CBool(permisos(Tipo.EscrituraRegistros)) Then .lvInterprete.Top = .pnEditor.Top

                    .ShowDialog()

                End With
        End Select
        ' Re-checks the attachment list after the dialog so the label, count and button show only
        ' files still found in the mailbox.
        comprobarArchivos(Me.lbArchivos.Text)
    End Sub

    ''' <summary>
    ''' Takes the digits inside the first parentheses of lbCuenta, e.g. "4300001" from "(4300001)
    ''' Clientes". Only the collection form receives this code as its origin subaccount.
    ''' </summary>
    Private Sub brnEditarIncidencia_Click(sender As Object, e As EventArgs) Handles btnEditarIncidencia.Click
        Dim pattern As String = "\((\d+)\)"

        ' Ejecuta la expresión regular y obtiene el valor encontrado dentro de los paréntesis
        Dim resultado As String = Regex.Match(lbCuenta.Text, pattern).Groups(1).Value
        Select Case lbIncidencia.Text
            Case "cobro_factura"

                With frmEditarIncidenciaCobroFacturas
                    .lbId.Text = Me.lbIdApunte.Text
                    .lbFecha.Text = Me.lbFecha.Text
                    .lbConcepto.Text = Me.lbConcepto.Text
                    ' lbImporte holds text produced by FormatNumber, so the implicit conversion
                    ' back to Double depends on the current culture's separators; an empty label
                    ' fails here.
                    Dim importe As Double = Me.lbImporte.Text

                    .lbImporte.Text = FormatNumber(importe)
                    .lbImporteOrigen.Text = FormatNumber(importe)
                    .cargarActividades(False)
                    .cargarFacturasPendientes()
                    .btnIncidencia.Visible = True
                    .lbSubcuentaOrigen.Text = resultado

                    .ShowDialog()
                End With
            Case "pago_factura"
                With frmEditarIncidenciaPagoFacturas
                    .lbId.Text = Me.lbIdApunte.Text
                    .lbFecha.Text = Me.lbFecha.Text
                    .lbConcepto.Text = Me.lbConcepto.Text
                    .lbImporte.Text = FormatNumber(Me.lbImporte.Text)
                    .lbImporteOrigen.Text = FormatNumber(Me.lbImporte.Text)
                    .cargarActividades(False)
                    .cargarFacturasPendientes()

                    .ShowDialog()
                End With

        End Select
        ' After the child dialog, the entry is re-read and this form closes only if its incidence
        ' is gone.
        If resuelto() Then Me.Dispose()
    End Sub

    ''' <summary>
    ''' Hides the three editing buttons together for users without the write flag.
    ''' </summary>
    Private Sub frmEditarIncidenciaResuelta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        permisoEscrituraContabilidad = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), Permiso.Administracion).Split(",")

        Me.btnEditarIncidencia.Visible = permisoEscrituraContabilidad(Tipo.EscrituraRegistros)
        Me.btnNoSolucionado.Visible = permisoEscrituraContabilidad(Tipo.EscrituraRegistros)
        Me.btnTraspasar.Visible = permisoEscrituraContabilidad(Tipo.EscrituraRegistros)

        ' Clearing the selection and the current cell leaves no row highlighted when the form
        ' first appears.
        dgvNota.ClearSelection()
        dgvNota.CurrentCell = Nothing

    End Sub

    ''' <summary>
    ''' Handles btnAsiento despite its name. It loads the journal entry that owns this line and
    ''' opens it in the entry editor, with the fiscal year taken as the year of the entry date.
    ''' </summary>
    Private Sub btnExtrato_Click(sender As Object, e As EventArgs) Handles btnAsiento.Click
        Dim registro As DataRow = consultar("SELECT cont_apuntes.idasiento, cont_asientos.fecha, cont_asientos.idactividad FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id WHERE .cont_apuntes.id=" & Me.lbIdApunte.Text & "", bdEmpresaServer).Rows(0)
        With frmEditarAsiento
            .chBloqueo.Visible = permisoEscrituraContabilidad(Tipo.EscrituraRegistros)
            .Text = "Modificar Asiento"

            .ejercicio = CDate(registro("fecha")).Year
            .cargarActividades(registro("idactividad"))
            .cargarAsiento(registro("idasiento"), 0, False)
            .ShowDialog()
        End With

        If resuelto() Then Me.Dispose()
    End Sub

    ''' <summary>
    ''' Sends this single line to the transfer form as one list row: id, date, concept and then two
    ''' amount columns. A payment fills the first amount column and leaves the second empty; a
    ''' collection does the reverse, so the amount lands on the opposite side for each type.
    ''' </summary>
    Private Sub btnTraspasar_Click(sender As Object, e As EventArgs) Handles btnTraspasar.Click
        With frmTraspasarACuenta
            .lbCuentaOrigen.Text = Me.lbCuenta.Text
            Dim fila As Integer = .lvExtrato.Items.Count
            .lvExtrato.Items.Add(Me.lbIdApunte.Text)
            .lvExtrato.Items(fila).SubItems.Add(Me.lbFecha.Text)
            .lvExtrato.Items(fila).SubItems.Add(Me.lbConcepto.Text)
            Select Case Me.lbIncidencia.Text
                Case "cobro_factura"
                    .lvExtrato.Items(fila).SubItems.Add("")
                    .lvExtrato.Items(fila).SubItems.Add(Me.lbImporte.Text)
                Case "pago_factura"
                    .lvExtrato.Items(fila).SubItems.Add(Me.lbImporte.Text)
                    .lvExtrato.Items(fila).SubItems.Add("")
            End Select
            .ShowDialog()
        End With
        If resuelto() Then Me.Dispose()
    End Sub
    ''' <summary>
    ''' Treats the incidence as resolved when the entry row no longer exists or its incidencia field
    ''' is empty. The row is re-read on each call so that changes saved by the child dialogs are
    ''' seen.
    ''' </summary>
    Private Function resuelto() As Boolean
        Dim resultado As Boolean = False
        Dim t As DataTable = consultar("SELECT * FROM cont_apuntes WHERE id=" & Me.lbIdApunte.Text & "", bdEmpresaServer)
        If t.Rows.Count = 0 Then
            resultado = True
        ElseIf t(0)("incidencia") = "" Then
            resultado = True
        End If
        Return resultado
    End Function

    Private Sub btnLiquidar_Click(sender As Object, e As EventArgs)
        Dim importe As Double = Me.lbImporte.Text

        Dim fecha As Date = Date.Now
        With frmLiquidarSaldoContable
            .txtFecha.Text = Format(fecha, "dd/MM")
            .lbejercicio.Text = "/" & fecha.Year
            .txtSubCuenta.Text = formatoCuentaContable("57")
            .cargarCuenta()
            .txtImporte.Text = FormatNumber(importe)
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Takes whatever is inside the first parentheses of lbCuenta, escapes it and looks up that
    ''' subaccount's id, failing at Rows(0) if none matches. The extract form is reset to the
    ''' current year, activity 0 and all reconciliation states before its list is loaded.
    ''' </summary>
    Private Sub btnExtrato_Click_1(sender As Object, e As EventArgs) Handles btnExtrato.Click
        Dim pattern As String = "\((.*?)\)"

        Dim coincidencia As Match = Regex.Match(Me.lbCuenta.Text, pattern)

        ' Obtiene el valor encontrado dentro de los paréntesis
        Dim resultado As String = coincidencia.Groups(1).Value

        Dim IdSubcuenta As Integer = consultar("SELECT id FROM cont_subcuentas WHERE subcuenta='" & MySqlHelper.EscapeString(resultado) & "'", bdEmpresaServer).Rows(0)(0)

        With frmExtratoCuenta
            .lvListadoSubcuentas = Nothing
            .filaListadoSubcuentas = 0
            .udEjercicio.Value = Date.Now.Year
            .lbIdCuenta.Text = IdSubcuenta

            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .cbCotejo.Text = "Todos"
            .cargarListado()
            .ShowDialog()

        End With


        If resuelto() Then Me.Dispose()
    End Sub

    Private Sub dgvNota_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNota.CellContentClick

    End Sub
End Class
