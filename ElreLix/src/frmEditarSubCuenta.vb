' Maintains one subaccount record in the company database's cont_subcuentas table, creating or
' updating it through a Windows form. The subaccount's first digits choose an origin (client,
' supplier, staff, perceptor or bank account), which solicitudDatos uses to reshape the form and
' to pick the table that cargarDatos and cargarSubCuenta read the linked party from. Origin ids,
' account ids and the contra-account are carried between handlers in hidden labels such as lbId,
' lbIdCuenta, lbidOrigen and lbIdSubcuentaContrapartida. gravar reads those labels last: it
' creates any missing parent account or contra-account, then builds a literal INSERT or UPDATE and
' disposes the form. cargarSubCuenta is the entry point for editing and expects lbId to be set
' before it is called.
Imports System
Imports System.Data.OleDb

Public Class frmEditarSubCuenta
    ''' <summary>
    ''' Horizontal centre of the form, captured once at Load and used to re-centre the form whenever
    ''' solicitudDatos changes its width.
    ''' </summary>
    Dim centro As Integer
    ''' <summary>
    ''' Doubles every backslash and every single quote so the text can sit inside a quoted SQL
    ''' literal; for example O'Neil becomes O''Neil. Only quoted string values go through it, and
    ''' numeric values concatenated into the SQL do not.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Pressing "+" with a prefix typed proposes the next free subaccount: if the highest
    ''' cont_subcuentas.subcuenta starting with the typed text is 43000005, the box becomes
    ''' 43000006. When nothing matches, MAX returns NULL and the prefix plus ".1" is passed to
    ''' formatoCuentaContable instead.
    ''' </summary>
    Private Sub txtCuenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubCuenta.KeyPress
        Dim nuevCta As DataRow
        If e.KeyChar = "+" Then
            If txtSubCuenta.Text <> "" Then
                nuevCta = modConexionServer.consultar("SELECT (MAX(subcuenta)+1) nuevaCuenta FROM cont_subcuentas WHERE subcuenta LIKE '" & textoSql(txtSubCuenta.Text) & "%'", modConexionServer.bdEmpresaServer).Rows(0)
                If Not IsDBNull(nuevCta("nuevaCuenta")) Then
                    txtSubCuenta.Text = nuevCta("nuevaCuenta")
                Else
                    txtSubCuenta.Text = modContabilidad.formatoCuentaContable(txtSubCuenta.Text & ".1")
                End If
                txtConceptoSubCuenta.Focus()
                ' Marks the "+" as consumed; the filter below also turns it into Chr(0), so the
                ' sign never reaches the text.
                e.Handled = True
            End If
        End If
        ' Only digits, the dot and backspace (Chr(8)) are kept; any other key is replaced by
        ' Chr(0) so no character is inserted.
        If InStr(1, "0123456789." & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Disposing on close means each opening of the default instance begins with empty controls and
    ''' hidden labels.
    ''' </summary>
    Private Sub frmEditarCuenta_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    ''' <summary>
    ''' Validates the form, resolves the origin id for the chosen origin, creates the parent account
    ''' and the contra-account when they do not exist yet, and then writes the subaccount. An empty
    ''' lbId means a new record and gives an INSERT; otherwise the row with that id is updated. The
    ''' form is disposed at the end, so a failed validation is the only path that leaves it open.
    ''' </summary>
    Private Sub gravar()
        Dim origen As String
        Dim centro As Integer
        Dim lin As DataTable
        Dim idTipoOperacion As Integer
        Dim recargo As Boolean

        If txtSubCuenta.Text = "" Then
            MsgBox("Debe poner la cuenta", MsgBoxStyle.Information, "Aviso")
            txtSubCuenta.Focus()
            Exit Sub
        End If
        If txtConceptoSubCuenta.Text = "" Then
            MsgBox("Debe poner el concepto", MsgBoxStyle.Information, "Aviso")
            txtConceptoSubCuenta.Focus()
            Exit Sub
        End If

        ' A contra-account that was typed but not found as an existing subaccount
        ' (cargarContrapartida leaves lbIdSubcuentaContrapartida empty) is created first, under
        ' the parent account id that cargarContrapartida stored.
        If txtSubcuentaContrapartida.Text <> "" And lbIdSubcuentaContrapartida.Text = "" Then
            gravarContrapartida()
        End If

        origen = lbOrigen.Text
        Select Case origen
            Case "cliente"
                ' A client subaccount saved without a chosen client falls back to the first
                ' ing_clientes row whose cif equals the fixed literal in the query; if no such row
                ' exists lbidOrigen keeps its empty or zero value.
                If lbidOrigen.Text = "" OrElse lbidOrigen.Text = 0 Then
                    lin = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE cif='0T'", modConexionServer.bdEmpresaServer)
                    If lin.Rows.Count > 0 Then
                        lbidOrigen.Text = lin.Rows(0)("id")
                    End If
                End If
            Case "proveedor"
                If lbidOrigen.Text = "" Then
                    MsgBox("Debe seleccionar el proveedor", MsgBoxStyle.Information, "Aviso")
                    txtCifOrigen.Focus()
                    Exit Sub
                End If

            Case "personal"
                If lbidOrigen.Text = "" Then
                    MsgBox("Debe seleccionar el Personal", MsgBoxStyle.Information, "Aviso")
                    txtCifOrigen.Focus()
                    Exit Sub
                End If
            Case "perceptor"
                If lbidOrigen.Text = "" OrElse lbidOrigen.Text = "0" Then
                    MsgBox("Debe indicar el NIF del perceptor", MsgBoxStyle.Information, "Aviso")
                    txtCifOrigen.Focus()
                    Exit Sub
                End If
            Case "cuenta corriente"
                ' The IBAN is stored only when all six four-character blocks are filled;
                ' guardarIban receives the current origin id and the 24-character concatenation,
                ' and its return value becomes the new origin id.
                If txtCcc1.Text <> "" And txtCcc2.Text <> "" And txtCcc3.Text <> "" And txtCcc4.Text <> "" And txtCcc5.Text <> "" And txtCcc6.Text <> "" Then
                    lbidOrigen.Text = guardarIban(lbidOrigen.Text, txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
                End If
        End Select

        ' No parent account id yet means the account was not found on LostFocus, so it is created
        ' from the subaccount number and concept and the returned id is kept.
        If lbIdCuenta.Text = "" Then
            lbIdCuenta.Text = modContabilidad.NuevaCuenta(txtSubCuenta.Text, txtConceptoSubCuenta.Text)
        End If

        idTipoOperacion = 0
        If txtTipoOperacion.Text <> "" Then
            ' SelectedValue is read only when the combo shows text; otherwise the operation type
            ' is written as 0.
            idTipoOperacion = txtTipoOperacion.SelectedValue
        End If

        recargo = False
        ' Surcharge is stored as a flag that is set whenever the surcharge box shows any text, not
        ' from its numeric value.
        If txtRe.Text <> "" Then
            recargo = True
        End If
        If lbId.Text = "" Then
            ' idcuenta, idorigen and idtipooperacion are concatenated unquoted, so lbIdCuenta and
            ' lbidOrigen must hold numbers at this point; the Boolean recargo is concatenated as
            ' its text form True or False.
            modConexionServer.execSql("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, recargo, tiporetencion, modelos) VALUES (" & lbIdCuenta.Text & ", '" & textoSql(txtSubCuenta.Text) & "', '" & textoSql(txtConceptoSubCuenta.Text) & "', '" & textoSql(lbOrigen.Text) & "', " & lbidOrigen.Text & ", '" & textoSql(txtSubcuentaContrapartida.Text) & "', " & idTipoOperacion & ", '" & textoSql(lbtipoIva.Text) & "', " & recargo & ", '" & textoSql(lbTipoRetencion.Text) & "', '" & textoSql(txtModelos.Text) & "')", modConexionServer.bdEmpresaServer)
        Else
            ' Same columns and values as the INSERT, keyed by the id in lbId.
            modConexionServer.execSql("UPDATE cont_subcuentas SET idcuenta=" & lbIdCuenta.Text & ",  subcuenta='" & textoSql(txtSubCuenta.Text) & "', concepto='" & textoSql(txtConceptoSubCuenta.Text) & "', origen='" & textoSql(lbOrigen.Text) & "', idorigen= " & lbidOrigen.Text & ",  contrapartida='" & textoSql(txtSubcuentaContrapartida.Text) & "', idtipooperacion=" & idTipoOperacion & ",  tipoiva='" & textoSql(lbtipoIva.Text) & "', recargo=" & recargo & ", tiporetencion='" & textoSql(lbTipoRetencion.Text) & "', modelos='" & textoSql(txtModelos.Text) & "' WHERE id=" & lbId.Text & "", modConexionServer.bdEmpresaServer)
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Inserts the contra-account as a new subaccount with only account id, number and concept
    ''' filled; origin, types and models are written as empty strings and zeros. Nothing is written
    ''' when no parent account id was found for it.
    ''' </summary>
    Private Sub gravarContrapartida()
        If lbIdCuentaContrapartida.Text <> "" Then
            modConexionServer.execSql("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, tiporetencion, modelos) VALUES (" & lbIdCuentaContrapartida.Text & ", '" & textoSql(txtSubcuentaContrapartida.Text) & "', '" & textoSql(txtConceptoCuentaContrapartida.Text) & "', '" & "" & "', " & 0 & ", '" & "" & "', " & 0 & ", '" & "" & "', '" & "" & "', '" & "" & "')", modConexionServer.bdEmpresaServer)
        End If
    End Sub
    ''' <summary>
    ''' Normalises the typed subaccount through formatoCuentaContable and, for new records only,
    ''' checks it against existing subaccounts. A True answer from comprobarDuplicidadCuenta lets
    ''' the entry continue: the parent account is looked up and the form is shaped for its origin. A
    ''' False answer clears the number and concept and returns focus so another number can be typed.
    ''' </summary>
    Private Sub txtCuenta_LostFocus(sender As Object, e As System.EventArgs) Handles txtSubCuenta.LostFocus
        Dim Cta As Cuenta
        txtSubCuenta.Text = modContabilidad.formatoCuentaContable(txtSubCuenta.Text)
        If lbId.Text = "" Then
            If txtSubCuenta.Text <> "" Then
                If modContabilidad.comprobarDuplicidadCuenta(txtSubCuenta.Text) = True Then
                    Cta = modContabilidad.CuentaContable(txtSubCuenta.Text)
                    If IsNothing(Cta) = False Then
                        lbIdCuenta.Text = Cta.Id
                        lbDescripcionCuenta.Text = Cta.descripcion
                        solicitudDatos()
                    End If
                Else
                    MsgBox("La cuenta especidicado a se ha creado anteriormente", MsgBoxStyle.Information, "Aviso")
                    lbId.Text = ""
                    txtSubCuenta.Text = ""
                    txtConceptoSubCuenta.Text = ""
                    txtSubCuenta.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Chooses the origin from the first four characters of the subaccount, so the text must have
    ''' at least four characters or Substring throws. 4300 and 4400 become client, 1730, 4000 and
    ''' 4100 become supplier, 4650 staff, 5280 perceptor, and 5720 and 5201 bank account. Any other
    ''' prefix keeps the current size and only loads the operation types unfiltered.
    ''' </summary>
    Private Sub solicitudDatos()
        Select Case txtSubCuenta.Text.Trim.Substring(0, 4)
            Case "4300"
                gbSolicitudDatos.Visible = True
                lbOrigen.Text = "cliente"
                Dim w As Integer = 922
                Dim h As Integer = 200
                Me.Width = w
                Me.Height = h
                ' Keeps the form centred after widening: with centro 400 and the new width 922,
                ' Left becomes 400 - 461 = -61.
                Me.Left = centro - Me.Width / 2
                gbFactura.Visible = True
                ' Loads the operation-type combo with the issued-invoice operations, since this
                ' branch is for client subaccounts.
                operacionesFiscales(txtTipoOperacion, "Fact. Expedida", False)
                txtCifOrigen.Focus()
            Case "4400"
                gbSolicitudDatos.Visible = True
                lbOrigen.Text = "cliente"
                Dim w As Integer = 922
                Dim h As Integer = 200
                Me.Width = w
                Me.Height = h
                Me.Left = centro - Me.Width / 2
                gbFactura.Visible = True
                operacionesFiscales(txtTipoOperacion, "Fact. Expedida", False)
                txtCifOrigen.Focus()
            Case "1730"
                gbSolicitudDatos.Visible = True
                lbOrigen.Text = "proveedor"
                Dim w As Integer = 922
                Dim h As Integer = 200
                Me.Width = w
                Me.Height = h
                Me.Left = centro - Me.Width / 2
                gbFactura.Visible = True
                ' Supplier prefixes load the received-invoice operations instead of the issued
                ' ones.
                operacionesFiscales(txtTipoOperacion, "Fact. Recibida", False)
                txtCifOrigen.Focus()
            Case "4000"
                gbSolicitudDatos.Visible = True
                lbOrigen.Text = "proveedor"
                Dim w As Integer = 922
                Dim h As Integer = 200
                Me.Width = w
                Me.Height = h
                Me.Left = centro - Me.Width / 2
                gbFactura.Visible = True
                operacionesFiscales(txtTipoOperacion, "Fact. Recibida", False)
                txtCifOrigen.Focus()
            Case "4100"
                gbSolicitudDatos.Visible = True
                lbOrigen.Text = "proveedor"
                Dim w As Integer = 922
                Dim h As Integer = 200
                Me.Width = w
                Me.Height = h
                Me.Left = centro - Me.Width / 2
                gbFactura.Visible = True
                operacionesFiscales(txtTipoOperacion, "Fact. Recibida", False)
                txtCifOrigen.Focus()
            Case "4650"
                gbSolicitudDatos.Visible = True
                lbOrigen.Text = "personal"
                Dim w As Integer = 922
                Me.Width = w
                Me.Left = centro - Me.Width / 2
                txtCifOrigen.Focus()
            Case "5280"
                gbSolicitudDatos.Visible = True
                lbOrigen.Text = "perceptor"
                Dim w As Integer = 922
                Me.Width = w
                Me.Left = centro - Me.Width / 2
                txtCifOrigen.Focus()
            Case "5720"
                ' The IBAN group is moved to where the party-data group sits, so it fills the same
                ' place on the widened form.
                gbSolicitudIban.Visible = True
                gbSolicitudIban.Top = gbSolicitudDatos.Top
                lbOrigen.Text = "cuenta corriente"
                Dim w As Integer = 922
                Me.Width = w
                Me.Left = centro - Me.Width / 2
                ' Focus goes to the second block because the first block holds the check digits
                ' that ibanCcc fills in.
                txtCcc2.Focus()

            Case "5201"
                gbSolicitudIban.Visible = True
                gbSolicitudIban.Top = gbSolicitudDatos.Top
                lbOrigen.Text = "cuenta corriente"
                Dim w As Integer = 922
                Me.Width = w
                Me.Left = centro - Me.Width / 2
                txtCcc2.Focus()
            Case Else
                Me.Left = centro - Me.Width / 2
                operacionesFiscales(txtTipoOperacion, "", False)
                txtConceptoSubCuenta.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Validates and loads the contra-account typed in txtSubcuentaContrapartida. An empty box
    ''' clears the contra-account id, concept, IVA, surcharge and retention. If the contra-account
    ''' already exists as a subaccount its id and concept are taken from it; if not, only its parent
    ''' account is looked up and its id is kept in lbIdCuentaContrapartida so that gravar can create
    ''' it.
    ''' </summary>
    Private Sub cargarContrapartida()
        Dim ejer As DataTable
        Dim ctaAux As String
        Dim Cta As Cuenta
        If txtSubcuentaContrapartida.Text = "" Then
            lbIdSubcuentaContrapartida.Text = ""
            txtConceptoCuentaContrapartida.Text = ""
            txtIva.Text = ""
            txtRe.Text = ""
            txtRet.Text = ""
        Else
            ' The contra-account group is checked against the subaccount's first three digits: for
            ' 430 and 440 a contra-account starting with 6 is refused, and for 173, 400 and 410
            ' one starting with 7 is refused. Other prefixes accept any contra-account.
            Select Case txtSubCuenta.Text.Trim.Substring(0, 3)
                Case "430"
                    If txtSubcuentaContrapartida.Text.Substring(0, 1) = "6" Then
                        MsgBox("Cuenta no permitida para este tipo de documento", MsgBoxStyle.Information, "Aviso")
                        txtSubcuentaContrapartida.Focus()
                        Exit Sub
                    End If
                Case "440"
                    If txtSubcuentaContrapartida.Text.Substring(0, 1) = "6" Then
                        MsgBox("Cuenta no permitida para este tipo de documento", MsgBoxStyle.Information, "Aviso")
                        txtSubcuentaContrapartida.Focus()
                        Exit Sub
                    End If
                Case "173"
                    If txtSubcuentaContrapartida.Text.Substring(0, 1) = "7" Then
                        MsgBox("Cuenta no permitida para este tipo de documento", MsgBoxStyle.Information, "Aviso")
                        txtSubcuentaContrapartida.Focus()
                        Exit Sub
                    End If
                Case "400"
                    If txtSubcuentaContrapartida.Text.Substring(0, 1) = "7" Then
                        MsgBox("Cuenta no permitida para este tipo de documento", MsgBoxStyle.Information, "Aviso")
                        txtSubcuentaContrapartida.Focus()
                        Exit Sub
                    End If
                Case "410"
                    If txtSubcuentaContrapartida.Text.Substring(0, 1) = "7" Then
                        MsgBox("Cuenta no permitida para este tipo de documento", MsgBoxStyle.Information, "Aviso")
                        txtSubcuentaContrapartida.Focus()
                        Exit Sub
                    End If

            End Select

            ' Exact match on the formatted number; only the first matching row is used.
            ejer = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE subcuenta ='" & textoSql(txtSubcuentaContrapartida.Text) & "'", modConexionServer.bdEmpresaServer)
            If ejer.Rows.Count > 0 Then
                lbIdSubcuentaContrapartida.Text = ejer.Rows(0)("id")
                txtConceptoCuentaContrapartida.Text = ejer.Rows(0)("concepto")
                ' The IVA rate shown is the main form's default IVA type at today's date, skipped
                ' when that type is EXENTO.
                If frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
                    txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Format(Date.Now, "yyyy-MM-dd")))
                End If
                txtModelos.Text = modelosAfectados(txtTipoOperacion.Text, txtSubcuentaContrapartida.Text, lbtipoIva.Text, lbTipoRetencion.Text, "GENERAL")
            Else

                lbIdSubcuentaContrapartida.Text = ""
                ' Not found as a subaccount, so the id is cleared; gravar relies on that empty id
                ' to call gravarContrapartida.
                Cta = CuentaContable(txtSubcuentaContrapartida.Text)
                If IsNothing(Cta) = False Then
                    lbIdCuentaContrapartida.Text = Cta.Id
                    txtConceptoCuentaContrapartida.Text = Cta.descripcion
                    ' For a contra-account that does not exist yet, the IVA is taken from
                    ' ivaOperacion using the current operation type and IVA text.
                    txtIva.Text = ivaOperacion(txtTipoOperacion.Text, txtIva.Text, Date.Now)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the accept button at a fixed offset from the right and bottom edges, 47 and 70 pixels,
    ''' after each resize, including the ones made by solicitudDatos.
    ''' </summary>
    Private Sub frmEditarCuenta_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        btnAceptar.Left = Me.Width - 47
        btnAceptar.Top = Me.Height - 70
    End Sub
    ''' <summary>
    ''' Loads an existing subaccount by the id in lbId; an empty lbId does nothing. The query uses
    ''' Rows(0) directly, so the id must exist and have a matching parent account. solicitudDatos
    ''' runs before the origin fields are filled, since it is what sets lbOrigen from the number;
    ''' the origin id and the party's details are loaded afterwards.
    ''' </summary>
    Friend Sub cargarSubCuenta()
        Dim d As DataRow
        Dim lin As DataRow
        Dim x As DataTable
        Dim cta As String
        If lbId.Text <> "" Then
            d = modConexionServer.consultar("SELECT * FROM cont_subcuentas JOIN cont_cuentas ON cont_subcuentas.idcuenta=cont_cuentas.id WHERE cont_subcuentas.id=" & lbId.Text & "", modConexionServer.bdEmpresaServer).Rows(0)
            lbIdCuenta.Text = d("idcuenta")
            lbDescripcionCuenta.Text = d("descripcion")
            txtSubCuenta.Text = d("subcuenta")
            txtConceptoSubCuenta.Text = d("concepto")
            solicitudDatos()
            ' A NULL idorigen leaves lbidOrigen as it was.
            If IsDBNull(d("idorigen")) = False Then
                lbidOrigen.Text = d("idorigen")
            End If
            If lbOrigen.Text = "perceptor" Then
                RcmAsegurarTablas()
                ' The id is converted with CInt before being concatenated into this perceptor
                ' query, which needs a non-NULL idorigen.
                Dim xp As DataTable = modConexionServer.consultar("SELECT * FROM rcm_perceptores WHERE id=" & CInt(d("idorigen")) & "", modConexionServer.bdEmpresaServer)
                If xp.Rows.Count > 0 Then
                    mostrarPerceptor(xp.Rows(0))
                End If
            Else
                Select Case lbOrigen.Text
                    Case "cliente"
                        x = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE id='" & d("idorigen") & "'", modConexionServer.bdEmpresaServer)
                    Case "proveedor"
                        x = modConexionServer.consultar("SELECT * FROM gast_proveedores WHERE id='" & d("idorigen") & "'", modConexionServer.bdEmpresaServer)
                    Case "personal"
                        x = modConexionServer.consultar("SELECT * FROM rrhh_obreros WHERE id='" & d("idorigen") & "'", modConexionServer.bdEmpresaServer)
                End Select
                ' x stays Nothing when the origin is not client, supplier or staff, for example
                ' for a bank account, and then no party is shown.
                If IsNothing(x) = False Then
                    If x.Rows.Count > 0 Then
                        lbidOrigen.Text = x.Rows(0)("id")
                        txtCifOrigen.Text = x.Rows(0)("cif")
                        lbNombreOrigen.Text = x.Rows(0)("nombre") & " " & x.Rows(0)("apellido1") & " " & x.Rows(0)("apellido2")
                        ' The street type starts the address and each other part is appended with
                        ' its own separator: via "C/", direccion "Mayor", numero "5", piso "2" and
                        ' puerta "A" give "C/ Mayor, 5 - 2A".
                        If x.Rows(0)("via") <> "" Then
                            lbdireccionOrigen.Text = x.Rows(0)("via")
                        End If
                        If x.Rows(0)("direccion") <> "" Then
                            lbdireccionOrigen.Text = lbdireccionOrigen.Text & " " & x.Rows(0)("direccion")
                        End If

                        If x.Rows(0)("numero") <> "" Then
                            lbdireccionOrigen.Text = lbdireccionOrigen.Text & ", " & x.Rows(0)("numero")
                        End If
                        If x.Rows(0)("escalera") <> "" Then
                            lbdireccionOrigen.Text = lbdireccionOrigen.Text & " Esc:" & x.Rows(0)("escalera")
                        End If
                        If x.Rows(0)("piso") <> "" Then
                            lbdireccionOrigen.Text = lbdireccionOrigen.Text & " - " & x.Rows(0)("piso")
                        End If
                        If x.Rows(0)("puerta") <> "" Then
                            lbdireccionOrigen.Text = lbdireccionOrigen.Text & x.Rows(0)("puerta")
                        End If
                        If x.Rows(0)("codigopostal") <> "" Then
                            lbPoblacionOrigen.Text = x.Rows(0)("codigopostal")
                        End If
                        If x.Rows(0)("poblacion") <> "" Then
                            lbPoblacionOrigen.Text = lbPoblacionOrigen.Text & " " & x.Rows(0)("poblacion")
                        End If
                        If x.Rows(0)("provincia") <> "" Then
                            lbPoblacionOrigen.Text = lbPoblacionOrigen.Text & " (" & x.Rows(0)("provincia") & ")"
                        End If
                        ' The country is appended only when it is not ESPAÑA, for example "28001
                        ' Madrid (Madrid) FRANCIA".
                        If x.Rows(0)("pais") <> "" And x.Rows(0)("pais") <> "ESPAÑA" Then
                            lbPoblacionOrigen.Text = lbPoblacionOrigen.Text & " " & x.Rows(0)("pais")
                        End If

                        lbCifOrigen.Text = x.Rows(0)("cif")
                        ' The concept is overwritten with the party's full name, replacing the
                        ' stored concept.
                        txtConceptoSubCuenta.Text = x.Rows(0)("nombre") & " " & x.Rows(0)("apellido1") & " " & x.Rows(0)("apellido2")
                    End If
                End If
            End If
            ' cargarContrapartida runs first and fills defaults from today's types; the stored
            ' operation type, IVA type, retention type, surcharge flag and models then overwrite
            ' those defaults.
            If IsDBNull(d("contrapartida")) = False Then
                txtSubcuentaContrapartida.Text = d("contrapartida")
                cargarContrapartida()
                txtTipoOperacion.SelectedValue = d("idtipooperacion")
                txtIva.Text = ivaValor(d("tipoiva"), formatoFechaDb(Date.Now))
                txtRet.Text = retencionValor(d("tiporetencion"), formatoFechaDb(Date.Now))
                If d("recargo") Then
                    ' The surcharge is recomputed from the IVA rate just shown rather than read as
                    ' a stored amount.
                    txtRe.Text = modEjecuciones.recargoValor(txtIva.Text, formatoFechaDb(Date.Now), 0)
                End If
                txtModelos.Text = d("modelos")
            End If
        End If
    End Sub
    Private Sub txtCifOrigen_LostFocus(sender As Object, e As EventArgs) Handles txtCifOrigen.LostFocus
        cargarDatos()
    End Sub
    ''' <summary>
    ''' Resolves the party identified by txtCifOrigen for the current origin and shows its name and
    ''' address. An empty CIF sets origin id 0; perceptors go to cargarDatosPerceptor. For new
    ''' records a CIF already assigned to another subaccount is refused. When no party matches, the
    ''' user can create one in the matching edit form, after which the method calls itself again
    ''' with the same CIF, so the prompt repeats until a party is found or the user answers No.
    ''' </summary>
    Private Sub cargarDatos()
        Dim x As DataTable
        Dim c As String
        Dim cta As String
        Dim aux As Cuenta
        Dim pais As String
        If txtCifOrigen.Text = "" Then
            lbidOrigen.Text = 0
            If txtConceptoSubCuenta.Text = "" Then
                txtConceptoSubCuenta.Text = lbDescripcionCuenta.Text
            End If
            Exit Sub
        End If
        If lbOrigen.Text = "perceptor" Then
            cargarDatosPerceptor()
            If txtConceptoSubCuenta.Text = "" Then
                txtConceptoSubCuenta.Text = lbDescripcionCuenta.Text
            End If
            Exit Sub
        End If

        ' letraCif runs before the duplicate check and the lookup, so both use the same form of
        ' the CIF.
        txtCifOrigen.Text = letraCif(txtCifOrigen.Text)
        If lbId.Text = "" Then
            ' Returns the subaccount already linked to this CIF, or an empty string when there is
            ' none.
            cta = modContabilidad.comprobarDuplicidadCif(txtSubCuenta.Text, txtCifOrigen.Text)
            If cta <> "" Then
                MsgBox("El CIF que ha especificado ya tiene la cuenta " & cta & " asignada", MsgBoxStyle.Information, "Aviso")
                txtCifOrigen.Text = ""
                lbidOrigen.Text = ""
                txtCifOrigen.Focus()
                Exit Sub
            End If
        End If
        Select Case lbOrigen.Text
            Case "cliente"
                x = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE cif='" & textoSql(txtCifOrigen.Text) & "'", modConexionServer.bdEmpresaServer)
            Case "proveedor"
                x = modConexionServer.consultar("SELECT * FROM gast_proveedores WHERE cif='" & textoSql(txtCifOrigen.Text) & "'", modConexionServer.bdEmpresaServer)
            Case "personal"
                x = modConexionServer.consultar("SELECT * FROM rrhh_obreros WHERE cif='" & textoSql(txtCifOrigen.Text) & "'", modConexionServer.bdEmpresaServer)

        End Select

        If x.Rows.Count <> 0 Then
            lbidOrigen.Text = x.Rows(0)("id")
            lbNombreOrigen.Text = x.Rows(0)("nombre") & " " & x.Rows(0)("apellido1") & " " & x.Rows(0)("apellido2")
            If x.Rows(0)("via") <> "" Then
                lbdireccionOrigen.Text = x.Rows(0)("via")
            End If
            If x.Rows(0)("direccion") <> "" Then
                lbdireccionOrigen.Text = lbdireccionOrigen.Text & " " & x.Rows(0)("direccion")
            End If

            If x.Rows(0)("numero") <> "" Then
                lbdireccionOrigen.Text = lbdireccionOrigen.Text & ", " & x.Rows(0)("numero")
            End If
            If x.Rows(0)("escalera") <> "" Then
                lbdireccionOrigen.Text = lbdireccionOrigen.Text & " Esc:" & x.Rows(0)("escalera")
            End If
            If x.Rows(0)("piso") <> "" Then
                lbdireccionOrigen.Text = lbdireccionOrigen.Text & " - " & x.Rows(0)("piso")
            End If
            If x.Rows(0)("puerta") <> "" Then
                lbdireccionOrigen.Text = lbdireccionOrigen.Text & x.Rows(0)("puerta")
            End If
            If x.Rows(0)("codigopostal") <> "" Then
                lbPoblacionOrigen.Text = x.Rows(0)("codigopostal")
            End If
            If x.Rows(0)("poblacion") <> "" Then
                lbPoblacionOrigen.Text = lbPoblacionOrigen.Text & " " & x.Rows(0)("poblacion")
            End If
            If x.Rows(0)("provincia") <> "" Then
                lbPoblacionOrigen.Text = lbPoblacionOrigen.Text & " (" & x.Rows(0)("provincia") & ")"
            End If
            If x.Rows(0)("pais") <> "" And x.Rows(0)("pais") <> "ESPAÑA" Then
                lbPoblacionOrigen.Text = lbPoblacionOrigen.Text & " " & x.Rows(0)("pais")
            End If

            lbCifOrigen.Text = x.Rows(0)("cif")
            txtConceptoSubCuenta.Text = x.Rows(0)("nombre") & " " & x.Rows(0)("apellido1") & " " & x.Rows(0)("apellido2")
            pais = x.Rows(0)("pais")

            ' A party outside ESPAÑA gets its operation type from tipoOperacionExtranjero for its
            ' country and origin.
            If pais <> "ESPAÑA" Then
                txtTipoOperacion.Text = modContabilidad.tipoOperacionExtranjero(pais, lbOrigen.Text)
            End If

            ' Models depend on the contra-account, so they are only recomputed once one has been
            ' entered.
            If txtSubcuentaContrapartida.Text <> "" Then
                txtModelos.Text = modelosAfectados(txtTipoOperacion.Text, txtSubcuentaContrapartida.Text, lbtipoIva.Text, lbTipoRetencion.Text, "GENERAL")
            End If
        Else
            Select Case lbOrigen.Text
                Case "cliente"
                    c = MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
                    If c = MsgBoxResult.Yes Then
                        With frmEditarCliente
                            .cargarVias()
                            .cargarPaises()
                            .txtPais.Text = "ESPAÑA"
                            .txtCif.Text = txtCifOrigen.Text
                            ' The edit form is shown modally, so the recursive call below runs
                            ' only after it closes and reads whatever it saved under the same CIF.
                            .ShowDialog()
                            cargarDatos()
                        End With
                    End If
                Case "proveedor"
                    c = MsgBox("Proveedor no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
                    If c = MsgBoxResult.Yes Then
                        With frmEditarProveedor
                            .cargarVias()
                            .cargarPaises()
                            .txtPais.Text = "ESPAÑA"
                            .txtCif.Text = txtCifOrigen.Text
                            .ShowDialog()
                            cargarDatos()
                        End With
                    End If
                Case "personal"
                    c = MsgBox("Obrero no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
                    If c = MsgBoxResult.Yes Then
                        With frmEditarObrero
                            .cargarVias()
                            .cargarPaises()
                            .txtPais.Text = "ESPAÑA"
                            .txtCif.Text = txtCifOrigen.Text
                            .ShowDialog()
                            cargarDatos()
                        End With
                    End If
            End Select
        End If

        ' Runs in every call, after either branch; a concept still empty falls back to the parent
        ' account's description.
        If txtConceptoSubCuenta.Text = "" Then
            aux = modContabilidad.CuentaContable(txtSubCuenta.Text)
            If IsNothing(aux) = False Then
                txtConceptoSubCuenta.Text = aux.descripcion
            End If
        End If
        txtSubcuentaContrapartida.Focus()
    End Sub

    ''' <summary>
    ''' Perceptor variant of cargarDatos, reading rcm_perceptores by NIF. The NIF is compacted and
    ''' upper-cased first, so " ab-12.3 " becomes "AB123". Rows with papelera other than 0 are
    ''' ignored. A missing perceptor may be created in frmEditarPerceptor, and only an OK result
    ''' reloads it by the returned id.
    ''' </summary>
    Private Sub cargarDatosPerceptor()
        ' Called before any rcm_perceptores query, here and in cargarSubCuenta.
        RcmAsegurarTablas()

        Dim nifPerceptor As String = txtCifOrigen.Text.Replace(" ", "").Replace("-", "").Replace(".", "").Trim().ToUpperInvariant()
        txtCifOrigen.Text = nifPerceptor

        Dim xp As DataTable = modConexionServer.consultar("SELECT * FROM rcm_perceptores WHERE papelera=0 AND nif='" & textoSql(nifPerceptor.Replace("'", "")) & "'", modConexionServer.bdEmpresaServer)
        If xp.Rows.Count = 0 Then
            Dim c = MsgBox("Perceptor no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
            If c = MsgBoxResult.Yes Then
                Using f As New frmEditarPerceptor With {.NifInicial = nifPerceptor}
                    If f.ShowDialog() = DialogResult.OK Then
                        xp = modConexionServer.consultar("SELECT * FROM rcm_perceptores WHERE id=" & f.IdPerceptor & "", modConexionServer.bdEmpresaServer)
                    End If
                End Using
            End If
            ' Still no row, either because the user declined or because creation did not return
            ' OK, so the origin id is cleared and focus stays on the NIF.
            If xp.Rows.Count = 0 Then
                lbidOrigen.Text = ""
                txtCifOrigen.Focus()
                Exit Sub
            End If
        End If

        Dim r As DataRow = xp.Rows(0)

        ' When editing, the current subaccount is excluded from the duplicate check: with lbId 15
        ' the filter adds " AND id<>15".
        Dim filtroNoActual As String = If(lbId.Text <> "", " AND id<>" & lbId.Text & "", "")
        ' A perceptor may have only one subaccount per three-digit group, counting only rows whose
        ' origin is perceptor.
        Dim ctaAux As DataTable = modConexionServer.consultar("SELECT subcuenta FROM cont_subcuentas WHERE origen='perceptor' AND idorigen=" & r("id") & " AND subcuenta LIKE '" & textoSql(txtSubCuenta.Text.Substring(0, 3)) & "%'" & filtroNoActual, modConexionServer.bdEmpresaServer)
        If ctaAux.Rows.Count > 0 Then
            MsgBox("El perceptor con NIF " & nifPerceptor & " ya tiene la cuenta " & ctaAux.Rows(0)("subcuenta") & " asignada", MsgBoxStyle.Information, "Aviso")
            txtCifOrigen.Text = ""
            lbidOrigen.Text = ""
            txtCifOrigen.Focus()
            Exit Sub
        End If

        mostrarPerceptor(r)
    End Sub

    ''' <summary>
    ''' Shows a perceptor row in the same labels used for clients and suppliers, reading each field
    ''' through RcmTexto. Name and postcode-plus-town are trimmed so missing parts leave no outer
    ''' spaces, and the province is added in parentheses only when present. The full name also
    ''' becomes the concept.
    ''' </summary>
    Private Sub mostrarPerceptor(ByVal r As DataRow)
        Dim nombreCompleto As String = (RcmTexto(r, "nombre") & " " & RcmTexto(r, "apellido1") & " " & RcmTexto(r, "apellido2")).Trim()

        lbidOrigen.Text = CStr(r("id"))
        txtCifOrigen.Text = RcmTexto(r, "nif")
        lbCifOrigen.Text = txtCifOrigen.Text
        lbNombreOrigen.Text = nombreCompleto

        lbdireccionOrigen.Text = RcmTexto(r, "direccion")
        lbPoblacionOrigen.Text = (RcmTexto(r, "codigoPostal") & " " & RcmTexto(r, "poblacion")).Trim()
        If RcmTexto(r, "provincia") <> "" Then
            lbPoblacionOrigen.Text &= " (" & RcmTexto(r, "provincia") & ")"
        End If

        txtConceptoSubCuenta.Text = nombreCompleto
    End Sub

    ''' <summary>
    ''' Opens the perceptor list in selection mode and copies the chosen NIF only when the list
    ''' closes with OK.
    ''' </summary>
    Private Sub buscarPerceptor()
        Using f As New frmListadoPerceptores With {.Seleccionar = True}
            If f.ShowDialog() = DialogResult.OK Then
                txtCifOrigen.Text = f.NifSeleccionado
            End If
        End Using
    End Sub
    ''' <summary>
    ''' F4 in the CIF box opens the search for the current origin.
    ''' </summary>
    Private Sub txtCifOrigen_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCifOrigen.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarDato()
        End Select
    End Sub
    ''' <summary>
    ''' Opens the listing form for the current origin, passing a destination tag the listing form
    ''' reads, then reloads the party with cargarDatos. For the bank-account origin no list is shown
    ''' but cargarDatos still runs.
    ''' </summary>
    Private Sub buscarDato()
        Select Case lbOrigen.Text
            Case "cliente"
                With frmListadoClientes
                    .lbDestino.Text = "editarcuenta_contabilidad"
                    .ShowDialog()
                End With
            Case "proveedor"
                With frmListadoProveedores
                    .destino.Text = "editarcuenta_contabilidad"
                    .ShowDialog()
                End With
            Case "personal"
                With frmListadoObreros
                    .destino.Text = "editarcuenta_contabilidad"
                    .ShowDialog()
                End With
            Case "perceptor"
                buscarPerceptor()
            Case "cuenta corriente"

        End Select
        cargarDatos()
    End Sub
    Private Sub btnBuscarOrigen_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarOrigenDatos.Click
        buscarDato()
    End Sub
    ''' <summary>
    ''' Recomputes the first IBAN block from the other five through ibanCcc and looks up the bank
    ''' name by the code in the second block, in the common database rather than the company one.
    ''' </summary>
    Private Sub txtCcc2_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus
        txtCcc1.Text = ibanCcc(Me.txtCcc1.Text, Me.txtCcc2.Text & Me.txtCcc3.Text & Me.txtCcc4.Text & Me.txtCcc5.Text & Me.txtCcc6.Text)
        txtNombreBanco.Text = ""
        Dim r As DataTable = modConexionServer.consultar("SELECT * FROM bancos WHERE codigo='" & textoSql(Trim(txtCcc2.Text)) & "'", modConexionServer.bdComunServer)
        If r.Rows.Count > 0 Then
            txtNombreBanco.Text = r.Rows(0)("banco")
        End If
    End Sub
    Private Sub txtCcc3_LostFocus(sender As Object, e As EventArgs) Handles txtCcc3.LostFocus
        calculariban()
    End Sub
    Private Sub txtCcc4_LostFocus(sender As Object, e As EventArgs) Handles txtCcc4.LostFocus
        calculariban()
    End Sub

    Private Sub txtCcc5_LostFocus(sender As Object, e As EventArgs) Handles txtCcc5.LostFocus
        calculariban()
    End Sub
    Private Sub txtCcc6_LostFocus(sender As Object, e As EventArgs) Handles txtCcc6.LostFocus
        calculariban()
    End Sub
    ''' <summary>
    ''' Recomputes the check block and, when ibanCcc returns anything other than "ES", looks the
    ''' full 24-character account up in cuentasbancarias for the active company. A known account
    ''' becomes the origin id and is refused if another bank-account subaccount in the same
    ''' three-digit group already uses it; an unknown account sets origin id 0.
    ''' </summary>
    Private Sub calculariban()
        Dim iban As DataTable
        Dim cta As DataTable
        Dim x As String
        x = modFunciones_comunes.ibanCcc(Me.txtCcc1.Text, Me.txtCcc2.Text & Me.txtCcc3.Text & Me.txtCcc4.Text & Me.txtCcc5.Text & Me.txtCcc6.Text)
        If x <> "ES" Then
            txtCcc1.Text = x
            iban = modConexionServer.consultar("SELECT * FROM cuentasbancarias WHERE cuentabanco='" & textoSql(txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text) & "' AND idempresa=" & IDEMPRESAACTIVA & "", modConexionServer.bdComunServer)
            If iban.Rows.Count > 0 Then
                lbidOrigen.Text = iban.Rows(0)("id")
                cta = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE origen='cuenta corriente' AND idorigen=" & lbidOrigen.Text & " AND subcuenta LIKE '" & textoSql(txtSubCuenta.Text.Substring(0, 3)) & "%' ", modConexionServer.bdEmpresaServer)
            Else
                lbidOrigen.Text = 0
            End If
            ' cta is only assigned when the account was found, which is why the Nothing check
            ' comes first.
            If IsNothing(cta) = False AndAlso cta.Rows.Count > 0 Then
                MsgBox("El CIF que ha especificado ya tiene la cuenta " & cta.Rows(0)("subcuenta") & " asignada", MsgBoxStyle.Information, "Aviso")
                lbidOrigen.Text = 0
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
                txtNombreBanco.Text = ""
                txtConceptoSubCuenta.Text = ""
            Else
                ' The concept is the bank name plus the last ten characters of the 24-character
                ' account: for ES1234567890123456789012, Mid from position 15 for 10 gives
                ' 3456789012.
                txtConceptoSubCuenta.Text = txtNombreBanco.Text & " - " & Mid(Me.txtCcc1.Text & Me.txtCcc2.Text & Me.txtCcc3.Text & Me.txtCcc4.Text & Me.txtCcc5.Text & Me.txtCcc6.Text, 15, 10)
                txtConceptoSubCuenta.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each four-character IBAN block moves focus on, so the LostFocus handlers recompute the IBAN
    ''' as the user types through.
    ''' </summary>
    Private Sub txtCcc1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc1.KeyUp
        If Len(txtCcc1.Text) = 4 Then
            txtCcc2.Focus()
        End If
    End Sub
    Private Sub txtCcc2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc2.KeyUp
        If Len(txtCcc2.Text) = 4 Then
            txtCcc3.Focus()
        End If
    End Sub
    Private Sub txtCcc3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc3.KeyUp
        If Len(txtCcc3.Text) = 4 Then
            txtCcc4.Focus()
        End If
    End Sub
    Private Sub txtCcc4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc4.KeyUp
        If Len(txtCcc4.Text) = 4 Then
            txtCcc5.Focus()
        End If
    End Sub
    Private Sub txtCcc5_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc5.KeyUp
        If Len(txtCcc5.Text) = 4 Then
            txtCcc6.Focus()
        End If
    End Sub
    Private Sub txtCcc6_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyUp
        If Len(txtCcc6.Text) = 4 Then
            txtConceptoSubCuenta.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter in the concept, the contra-account, the operation type, the IVA, the retention or the
    ''' surcharge saves the form.
    ''' </summary>
    Private Sub txtConceptoCuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConceptoSubCuenta.KeyDown
        If e.KeyCode = Keys.Enter Then
            gravar()
        End If
    End Sub
    ''' <summary>
    ''' Only a non-empty contra-account is formatted and loaded; clearing the box does not reach the
    ''' clearing branch of cargarContrapartida from here.
    ''' </summary>
    Private Sub txtSubcuentaContrapartida_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuentaContrapartida.LostFocus
        If txtSubcuentaContrapartida.Text <> "" Then
            txtSubcuentaContrapartida.Text = modContabilidad.formatoCuentaContable(txtSubcuentaContrapartida.Text)
            cargarContrapartida()
        End If
    End Sub
    ''' <summary>
    ''' Refills the IVA and retention combos with the rates valid today; each helper returns the
    ''' control that is assigned back.
    ''' </summary>
    Sub cargarIvasRetenciones()
        txtIva = modFunciones_comunes.CargarComboIvas(txtIva, Date.Now, "")
        txtRet = modFunciones_comunes.CargarComboRetenciones(txtRet, Date.Now)
    End Sub
    Private Sub txtIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        ' The IVA type label, which gravar saves and modelosAfectados reads, follows the rate
        ' picked in the combo.
        lbtipoIva.Text = modEjecuciones.ivaTipo(txtIva.Text, formatoFechaDb(Date.Now))
        If txtSubcuentaContrapartida.Text <> "" Then
            txtModelos.Text = modelosAfectados(txtTipoOperacion.Text, txtSubcuentaContrapartida.Text, lbtipoIva.Text, lbTipoRetencion.Text, "GENERAL")
        End If
    End Sub
    Private Sub txtRet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRet.SelectedIndexChanged
        ' Only a change made while the combo has focus updates the retention type, so values set
        ' from code, as in cargarSubCuenta, leave lbTipoRetencion as it is.
        If txtRet.Focused Then
            lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(Date.Now))
            txtModelos.Text = modelosAfectados(txtTipoOperacion.Text, txtSubcuentaContrapartida.Text, lbtipoIva.Text, lbTipoRetencion.Text, "GENERAL")
        End If
    End Sub
    Private Sub frmEditarSubCuenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Taken once at Load, so later size changes keep the form around this centre.
        centro = Me.Left + Me.Width / 2
    End Sub
    Private Sub txtSubcuentaContrapartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubcuentaContrapartida.KeyPress
    End Sub
    ''' <summary>
    ''' A new operation type recomputes IVA and models only when a contra-account is set.
    ''' </summary>
    Private Sub txtTipoOperacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoOperacion.SelectedIndexChanged
        If txtSubcuentaContrapartida.Text <> "" Then
            txtIva.Text = modContabilidad.ivaOperacion(txtTipoOperacion.Text, txtIva.Text, Date.Now)
            txtModelos.Text = modelosAfectados(txtTipoOperacion.Text, txtSubcuentaContrapartida.Text, lbtipoIva.Text, lbTipoRetencion.Text, "GENERAL")
        End If
    End Sub
    Private Sub btnBuscarOrigenIban_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarOrigenIban.Click
        buscarCuentaBanco()
    End Sub
    ''' <summary>
    ''' Opens the bank-account list with a destination tag, then refreshes the bank name from the
    ''' second block and reruns calculariban on whatever the list left in the six boxes.
    ''' </summary>
    Private Sub buscarCuentaBanco()
        Dim r As DataTable
        With frmListadoCuentasBanco
            .lbDestino.Text = "editar_subcuenta"
            .ShowDialog()
        End With
        txtNombreBanco.Text = ""
        r = modConexionServer.consultar("SELECT * FROM bancos WHERE codigo='" & textoSql(Trim(txtCcc2.Text)) & "'", modConexionServer.bdComunServer)
        If r.Rows.Count > 0 Then
            txtNombreBanco.Text = r.Rows(0)("banco")
        End If

        calculariban()
    End Sub

    Private Sub txtCcc1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCcc1.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarCuentaBanco()
        End Select
    End Sub
    Private Sub txtCcc2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCcc2.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarCuentaBanco()
        End Select
    End Sub
    Private Sub txtCcc3_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCcc3.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarCuentaBanco()
        End Select
    End Sub
    Private Sub txtCcc4_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCcc4.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarCuentaBanco()
        End Select
    End Sub
    Private Sub txtCcc5_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCcc5.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarCuentaBanco()
        End Select
    End Sub
    Private Sub txtCcc6_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarCuentaBanco()
        End Select
    End Sub
    Private Sub txtSubcuentaContrapartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubcuentaContrapartida.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                gravar()
            Case Keys.F4
                buscarCuentaContrapartida()
        End Select
    End Sub
    Private Sub txtConceptoCuentaContrapartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConceptoCuentaContrapartida.KeyDown
        If e.KeyCode = Keys.Enter Then
            gravar()
        End If
    End Sub
    Private Sub txtTipoOperacion_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoOperacion.KeyDown
        If e.KeyCode = Keys.Enter Then
            gravar()
        End If
    End Sub
    Private Sub txtIva_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIva.KeyDown
        If e.KeyCode = Keys.Enter Then
            gravar()
        End If
    End Sub
    ''' <summary>
    ''' Digit keys fill the surcharge with the rate derived from the current IVA through
    ''' recargoValor, whatever digit was typed; Delete and any other non-digit key clear it, and Tab
    ''' is marked handled with the value left as is.
    ''' </summary>
    Private Sub txtRe_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtRe.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                gravar()
                e.Handled = True
            Case Keys.Delete
                txtRe.Text = ""
                e.Handled = True
            Case Keys.Tab
                e.Handled = True
            Case Else
                If (e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9) Or (e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9) Then
                    txtRe.Text = modEjecuciones.recargoValor(txtIva.Text, formatoFechaDb(Date.Now), 0)
                    e.Handled = True
                Else
                    txtRe.Text = ""
                End If
        End Select
    End Sub
    Private Sub txtRet_KeyDown(sender As Object, e As KeyEventArgs) Handles txtRet.KeyDown
        If e.KeyCode = Keys.Enter Then
            gravar()
        End If
    End Sub
    ''' <summary>
    ''' Entering an empty concept pre-fills it with the parent account's description.
    ''' </summary>
    Private Sub txtConceptoCuenta_GotFocus(sender As Object, e As EventArgs) Handles txtConceptoSubCuenta.GotFocus
        If txtConceptoSubCuenta.Text = "" Then
            txtConceptoSubCuenta.Text = lbDescripcionCuenta.Text
        End If
    End Sub
    Private Sub btnBuscarContrapartida_Click(sender As Object, e As EventArgs) Handles btnBuscarContrapartida.Click
        buscarCuentaContrapartida()
    End Sub
    ''' <summary>
    ''' Opens the chart-of-accounts list with a destination tag and, if a contra-account is present
    ''' afterwards, formats it, loads it and moves on to the operation type.
    ''' </summary>
    Private Sub buscarCuentaContrapartida()
        With frmListadoPlanGeneralContable
            .lbdestino.Text = "EditarSubcuenta_Contrapartida"
            .cargarListado()
            .ShowDialog()
        End With
        If txtSubcuentaContrapartida.Text <> "" Then
            txtSubcuentaContrapartida.Text = modContabilidad.formatoCuentaContable(txtSubcuentaContrapartida.Text)
            cargarContrapartida()
            txtTipoOperacion.Focus()
        End If
    End Sub

End Class
