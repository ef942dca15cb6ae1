' Builds and saves a payroll journal entry in the grid lvAsiento, with one row per line and
' columns 0 to 6 holding blank, subaccount id, "(code) description", concept, debit, credit and
' affected models. A new payroll starts from the ten template rows of cargarNuevaNomina; an
' existing entry is read by cargarAsiento. The user fills the rows one at a time in the edit panel
' pnEditarPartida, and agregarApunte writes each one back to the grid. After each change
' calcularDescuadre recomputes the totals, and lbSaldoDescuadre is empty exactly when debits equal
' credits. That empty label both ends the row-by-row editing loop and allows btnAceptar_Click to
' write cont_asientos and cont_apuntes, while lbAccionApunte ("nuevo" or "modificar") tells
' agregarApunte whether to append a row or overwrite the selected one.
Imports MySql.Data.MySqlClient

Public Class frmAsientoNominas

    ''' <summary>
    ''' Concept prefixes for in-kind salary rows; the text after the slash is later filled with the
    ''' worker's name.
    ''' </summary>
    Friend Const CONCEPTO_ESPECIE As String = "SALARIO EN ESPECIE/"
    Friend Const CONCEPTO_INGRESO_CUENTA As String = "INGRESO A CUENTA ESPECIE REPERCUTIDO/"

    ''' <summary>
    ''' Returns the models list for a line by account prefix and concept prefix. Accounts starting
    ''' "640" or "4751" get "111,190", plus ",ESP" when the upper-cased concept starts with either
    ''' in-kind prefix; every other account gets "". For example, a 4751 account with concept
    ''' "ingreso a cuenta especie repercutido/ X" gives "111,190,ESP", while a 642 account gives "".
    ''' </summary>
    Friend Shared Function ModelosAfectados(subcuenta As String, concepto As String) As String
        ' A null concept is treated as empty, so only the account decides the result.
        Dim conceptoSimple = (If(concepto, "")).ToUpperInvariant()
        Dim esEspecie As Boolean = conceptoSimple.StartsWith("SALARIO EN ESPECIE") OrElse
                                   conceptoSimple.StartsWith("INGRESO A CUENTA ESPECIE")
        If subcuenta.StartsWith("640") OrElse subcuenta.StartsWith("4751") Then
            Return If(esEspecie, "111,190,ESP", "111,190")
        End If
        Return ""
    End Function

    ''' <summary>
    ''' The add button acts differently by mode: with no saved entry id (a payroll built from the
    ''' template), it reopens the selected template row instead of adding one.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirApunte.Click
        If lbidAsiento.Text = "" Then
            If lvAsiento.SelectedItems.Count <> 0 Then
                ' Rows whose id column is 0 have no subaccount found in the database, so they are
                ' opened from the grid text by añadirApunte; rows with an id go to
                ' modificarApunte, which looks the id up.
                If CDbl(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text) = 0 Then
                    añadirApunte("modificar")
                Else
                    modificarApunte()
                End If
            End If
        Else
            ' The edit panel sits above the grid, so the grid is moved down, shortened and
            ' disabled while a row is edited; the cancel and close paths restore Top 41 and Height
            ' 189.
            pnEditarPartida.Top = 0
            pnEditarPartida.Visible = True
            lvAsiento.Top = 52
            lvAsiento.Height = 178
            lvAsiento.Enabled = False
            lbAccionApunte.Text = "nuevo"
            limpiarPartida()
            ' When the entry is unbalanced, the new row copies the last row's concept and gets the
            ' balancing amount on the short side. For example, debit 1.000,00 and credit 800,00
            ' give 200, which goes to the credit box.
            If lbSaldoDescuadre.Text <> "" Then
                txtConcepto.Text = lvAsiento.Items(lvAsiento.Items.Count - 1).SubItems(3).Text
                Dim saldoDebe As Double
                Dim saldoHaber As Double
                If lbSaldoDebe.Text <> "" Then
                    saldoDebe = CDbl(lbSaldoDebe.Text)
                End If
                If lbSaldoHaber.Text <> "" Then
                    saldoHaber = CDbl(lbSaldoHaber.Text)
                End If
                Dim saldoDescuadre As Double = saldoDebe - saldoHaber

                If saldoDescuadre < 0 Then
                    txtDebe.Text = FormatNumber(Math.Abs(saldoDescuadre))
                Else
                    txtHaber.Text = FormatNumber(Math.Abs(saldoDescuadre))
                End If
            End If
            txtSubcuenta.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the edit panel in the given mode, prefilled from the selected row's grid text. The
    ''' account code is cut from the "(code) description" column as DIGITOSCUENTACONTABLE characters
    ''' after the "(".
    ''' </summary>
    Private Sub añadirApunte(accion As String)
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvAsiento.Top = 52
        lvAsiento.Height = 178
        lvAsiento.Enabled = False
        ' agregarApunte reads this label to choose between appending and overwriting.
        lbAccionApunte.Text = accion
        limpiarPartida()
        ' Any exception here, such as no selected row when called from agregarApunte after
        ' deselecting, is swallowed, so the panel opens with cleared fields. lbIdSubCuenta is not
        ' set here; it is filled when cargarSubCuenta runs on the account box.
        Try
            Dim itmSubcuenta As String = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(2).Text
            itmSubcuenta = itmSubcuenta.Substring(itmSubcuenta.IndexOf("(") + 1, DIGITOSCUENTACONTABLE)
            txtSubcuenta.Text = itmSubcuenta
            txtConcepto.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text
            txtDebe.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text
            txtHaber.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text
        Catch ex As Exception

        End Try
        txtSubcuenta.Focus()
    End Sub

    ''' <summary>
    ''' Clears every editor field, including the hidden subaccount id, which agregarApunte requires
    ''' before it accepts a line.
    ''' </summary>
    Private Sub limpiarPartida()
        lbIdSubCuenta.Text = ""
        txtSubcuenta.Text = ""
        txtDescripcionCuenta.Text = ""
        txtConcepto.Text = ""
        txtDebe.Text = ""
        txtHaber.Text = ""
        txtModelosAfectados.Text = ""
    End Sub

    ''' <summary>
    ''' Closes the editor without touching the grid and restores the grid's normal layout.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvAsiento.Top = 41
        lvAsiento.Height = 189
        lvAsiento.Enabled = True
        pnEditarPartida.Visible = False
        limpiarPartida()
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        agregarApunte()
    End Sub

    ''' <summary>
    ''' Checks the editor, fills an empty amount with the balancing value, then appends or
    ''' overwrites a grid row as lbAccionApunte says. While the entry stays unbalanced, it chains
    ''' straight into the next line.
    ''' </summary>
    Private Sub agregarApunte()
        ' Both the looked-up id and the typed code must be present. An id alone can remain from a
        ' previous lookup, and a code alone means the account was not found.
        If lbIdSubCuenta.Text = "" Then
            MsgBox("Debe poner la cuenta", vbInformation, "Aviso")
            txtSubcuenta.Focus()
            Exit Sub
        End If
        If txtSubcuenta.Text = "" Then
            MsgBox("Debe poner la cuenta", vbInformation, "Aviso")
            txtSubcuenta.Focus()
            Exit Sub
        End If
        If txtConcepto.Text = "" Then
            MsgBox("Debe poner la concepto", vbInformation, "Aviso")
            txtConcepto.Focus()
            Exit Sub
        End If
        Dim debe As Double
        If txtDebe.Text <> "" Then
            debe = CDbl(txtDebe.Text)
        End If
        Dim haber As Double
        If txtHaber.Text <> "" Then
            haber = CDbl(txtHaber.Text)
        End If
        ' With both amounts zero, the current imbalance is copied into the editor: negative
        ' (credits larger) goes to debit, otherwise to credit. A balanced entry puts the formatted
        ' zero into credit.
        If debe = 0 And haber = 0 Then
            Dim saldoDescuadre As Double
            If lbSaldoDescuadre.Text <> "" Then
                saldoDescuadre = CDbl(lbSaldoDescuadre.Text)
            End If

            If saldoDescuadre < 0 Then
                txtDebe.Text = FormatNumber(Math.Abs(saldoDescuadre))
            Else
                txtHaber.Text = FormatNumber(Math.Abs(saldoDescuadre))
            End If
        End If
        ' The part after the first "/" is the worker text; actualizarConceptos copies it to the
        ' other rows when a 465 line is edited.
        Dim concepto As String() = txtConcepto.Text.ToString.Split("/")
        Dim personal As String = ""
        If concepto.Length > 1 Then
            personal = concepto(1)
        End If
        Select Case lbAccionApunte.Text.ToString
            Case "nuevo"
                With lvAsiento
                    ' The new row gets the same seven columns, in the same order, that
                    ' calcularDescuadre and btnAceptar_Click read by index.
                    .Items.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(lbIdSubCuenta.Text)
                    .Items(.Items.Count - 1).SubItems.Add("(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text)
                    .Items(.Items.Count - 1).SubItems.Add(txtConcepto.Text)
                    If txtDebe.Text <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtDebe.Text))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If
                    If txtHaber.Text <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtHaber.Text))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(txtModelosAfectados.Text)
                End With
                calcularDescuadre()
                If lbSaldoDescuadre.Text <> "" Then
                    ' While unbalanced, asistente's result is split on "|" into account, concept,
                    ' debit and credit for the next line. cargarSubCuenta runs between the concept
                    ' and the amounts so the lookup can complete the concept first.
                    Dim arr As String() = asistente(lvAsiento).Split("|")
                    txtSubcuenta.Text = arr(0)
                    txtConcepto.Text = arr(1)
                    cargarSubCuenta()
                    txtDebe.Text = arr(2)
                    txtHaber.Text = arr(3)
                    txtSubcuenta.Focus()
                Else
                    lvAsiento.Top = 41
                    lvAsiento.Height = 189
                    lvAsiento.Enabled = True
                    pnEditarPartida.Visible = False
                    limpiarPartida()
                    btnAceptar.Focus()
                End If
            Case "modificar"
                ' Editing the last row ends the chain: if it stays unbalanced, a blank "nuevo"
                ' line is opened instead of moving on.
                Dim Seleccionado As Integer = lvAsiento.SelectedIndices(0)
                If Seleccionado = lvAsiento.Items.Count - 1 Then
                    lvAsiento.Top = 41
                    lvAsiento.Height = 189
                    lvAsiento.Enabled = True
                    pnEditarPartida.Visible = False
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text = lbIdSubCuenta.Text
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(2).Text = "(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text = txtConcepto.Text
                    If txtDebe.Text <> "" Then
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = FormatNumber(txtDebe.Text)
                    Else
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = ""
                    End If
                    If txtHaber.Text <> "" Then
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = FormatNumber(txtHaber.Text)
                    Else
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = ""
                    End If

                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(6).Text = txtModelosAfectados.Text

                    calcularDescuadre()
                    If lbSaldoDescuadre.Text <> "" Then
                        ' Deselecting first makes añadirApunte's read of the selection fail, so
                        ' the next line starts empty.
                        lvAsiento.Items(Seleccionado).Selected = False
                        limpiarPartida()
                        añadirApunte("nuevo")
                    Else
                        lvAsiento.Top = 41
                        lvAsiento.Height = 189
                        lvAsiento.Enabled = True
                        pnEditarPartida.Visible = False
                        limpiarPartida()
                        btnAceptar.Focus()
                    End If
                Else
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text = lbIdSubCuenta.Text
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(2).Text = "(" & txtSubcuenta.Text & ") " & txtDescripcionCuenta.Text
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text = txtConcepto.Text
                    If txtDebe.Text <> "" Then
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = FormatNumber(txtDebe.Text)
                    Else
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text = ""
                    End If
                    If txtHaber.Text <> "" Then
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = FormatNumber(txtHaber.Text)
                    Else
                        lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text = ""
                    End If
                    lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(6).Text = txtModelosAfectados.Text

                    calcularDescuadre()
                    ' The first three characters of the account must exist here. A 465 line
                    ' spreads its worker text to every row with a slash.
                    If txtSubcuenta.Text.Substring(0, 3) = "465" Then
                        actualizarConceptos(personal)
                    End If
                    ' While unbalanced, the selection moves to the next row and reopens it, so
                    ' Enter walks the user through the template rows in order.
                    If lbSaldoDescuadre.Text <> "" Then
                        lvAsiento.Items(Seleccionado).Selected = False
                        limpiarPartida()
                        lvAsiento.Items(Seleccionado + 1).Selected = True
                        añadirApunte("modificar")
                    Else
                        lvAsiento.Top = 41
                        lvAsiento.Height = 189
                        lvAsiento.Enabled = True
                        pnEditarPartida.Visible = False
                        limpiarPartida()
                        btnAceptar.Focus()
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Replaces everything after the first "/" in each row's concept with the given text. For
    ''' example, "IRPF/ old" and the text " X" give "IRPF/ X"; any further "/" segments are dropped.
    ''' Empty text changes nothing, and rows without a slash are left alone.
    ''' </summary>
    Private Sub actualizarConceptos(personal As String)
        If personal <> "" Then
            For i = 0 To lvAsiento.Items.Count - 1
                If lvAsiento.Items(i).SubItems(3).Text.Contains("/") Then
                    Dim arrConcepto As String() = lvAsiento.Items(i).SubItems(3).Text.Split("/")
                    lvAsiento.Items(i).SubItems(3).Text = arrConcepto(0) & "/" & personal
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends the ten payroll template rows. The four arrays are parallel and indexed together, so
    ''' all of them must keep the same length and order.
    ''' </summary>
    Friend Sub cargarNuevaNomina()
        Dim arrCuentas As String() = {"465", "4751", "640", "642", "476", "466", "643", "6400", "755", "4751"}
        Dim arrConceptos As String() = {"REMUNERACIONES PENDIENTES DE PAGO", "HACIENDA PÚBLICA, ACREEDORA POR RETENCIONES PRACTICADAS", "SUELDOS Y SALARIOS", "SEGURIDAD SOCIAL A CARGO DE LA EMPRESA", "ORGANISMOS DE LA SEGURIDAD SOCIAL, ACREEDORES", "REMUNERACIONES MEDIANTE SISTEMAS DE APORTACIÓN DEFINIDA PENDIENTES DE PAGO", "RETRIBUCIONES A LARGO PLAZO MEDIANTE SISTEMAS DE APORTACIÓN DEFINIDA", "SUELDOS Y SALARIOS", "INGRESOS POR SERVICIOS AL PERSONAL", "HACIENDA PÚBLICA, ACREEDORA POR RETENCIONES PRACTICADAS"}
        Dim arrPersonal As String() = {"LIQUIDO/", "IRPF/", "DEVENGADO/", "SEG. SOC. EMPRESA/", "TC1/", "PLAN PENSIONES/", "PLAN PENSIONES EMPRESA/", CONCEPTO_ESPECIE, CONCEPTO_ESPECIE, CONCEPTO_INGRESO_CUENTA}
        Dim arrDebeHaber As String() = {"HABER", "HABER", "DEBE", "DEBE", "HABER", "HABER", "DEBE", "DEBE", "HABER", "HABER"}
        For i As Integer = 0 To arrCuentas.Length - 1

            Dim id As Integer = 0
            Dim concepto As String = arrConceptos(i)
            Dim cuenta As String = formatoCuentaContable(arrCuentas(i))
            Dim personal As String = arrPersonal(i)
            ' If the formatted account exists, its id and stored description replace the fallback;
            ' otherwise the row keeps id 0 and the built-in description.
            Dim dtConcepto As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & MySqlHelper.EscapeString(cuenta) & "'", bdEmpresaServer)
            If dtConcepto.Rows.Count > 0 Then
                id = CInt(dtConcepto.Rows(0)("id"))
                concepto = CStr(dtConcepto.Rows(0)("concepto"))
            End If
            With lvAsiento
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(id)
                .Items(.Items.Count - 1).SubItems.Add("(" & cuenta & ") " & concepto)
                .Items(.Items.Count - 1).SubItems.Add(personal)
                ' The side gets a zero placeholder, so the template starts balanced.
                ' btnAceptar_Click skips rows whose debit and credit are both zero, so template
                ' rows left untouched are not saved.
                Select Case arrDebeHaber(i)
                    Case "DEBE"
                        .Items(.Items.Count - 1).SubItems.Add("0,00")
                        .Items(.Items.Count - 1).SubItems.Add("")
                    Case "HABER"
                        .Items(.Items.Count - 1).SubItems.Add("")
                        .Items(.Items.Count - 1).SubItems.Add("0,00")
                End Select
                ' The models are computed from the template prefix alone, before any worker name
                ' is added.
                .Items(.Items.Count - 1).SubItems.Add(ModelosAfectados(cuenta, personal))
            End With

        Next
        ' Selecting the first row lets the add button or Enter start the walk through the
        ' template.
        lvAsiento.Items(0).Selected = True
        txtSubcuenta.Focus()
    End Sub

    ''' <summary>
    ''' Sums the debit and credit columns over all rows and writes the totals and their difference,
    ''' leaving a label empty when its value is zero.
    ''' </summary>
    Private Sub calcularDescuadre()
        Dim debe As Double = 0
        Dim haber As Double = 0
        Dim descuadre As Double = 0
        For j As Integer = 0 To lvAsiento.Items.Count - 1
            If lvAsiento.Items(j).SubItems(4).Text <> "" Then
                debe += CDbl(lvAsiento.Items(j).SubItems(4).Text)
            End If
            If lvAsiento.Items(j).SubItems(5).Text <> "" Then
                haber += CDbl(lvAsiento.Items(j).SubItems(5).Text)
            End If
        Next
        ' Each total is rounded to two decimals through FormatNumber before subtracting, so
        ' floating leftovers such as 0.1 + 0.2 do not leave a false imbalance. For example,
        ' 1.500,00 debit and 1.200,00 credit give "300,00"; when credits are larger the value is
        ' negative.
        descuadre = CDbl(FormatNumber(debe)) - CDbl(FormatNumber(haber))
        If debe <> 0 Then
            lbSaldoDebe.Text = FormatNumber(debe)
        Else
            lbSaldoDebe.Text = ""
        End If
        If haber <> 0 Then
            lbSaldoHaber.Text = FormatNumber(haber)
        Else
            lbSaldoHaber.Text = ""
        End If
        ' An empty lbSaldoDescuadre is the balanced signal tested by the editor and by the save
        ' button.
        If descuadre <> 0 Then
            lbSaldoDescuadre.Text = FormatNumber(descuadre)
        Else
            lbSaldoDescuadre.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the saved lines of the entry in lbidAsiento into the grid. The sign of importe picks
    ''' the column: positive goes to debit, and zero or negative goes to credit as an absolute
    ''' value, so 0 shows as credit "0,00".
    ''' </summary>
    Friend Sub cargarAsiento()
        Dim dt As DataTable = consultar("SELECT cont_apuntes.idsubcuenta, " _
                                                           & "CONCAT('(',cont_subcuentas.subcuenta,') ',cont_subcuentas.concepto) conceptoSubcuenta, " _
                                                           & "cont_apuntes.concepto, " _
                                                           & "cont_apuntes.importe, " _
                                                           & "cont_apuntes.modelos, " _
                                                           & "cont_apuntes.idcontejo " _
                                                           & "FROM cont_apuntes " _
                                                           & "JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id " _
                                                           & "WHERE idasiento=" & CInt(lbidAsiento.Text) & " ", bdEmpresaServer)
        For i As Integer = 0 To dt.Rows.Count - 1
            With lvAsiento
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(i)!idsubcuenta)
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(i)!conceptoSubcuenta)
                .Items(.Items.Count - 1).SubItems.Add(dt.Rows(i)!concepto)
                Dim importe As Double = CDbl(dt.Rows(i)!importe)
                If importe > 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(importe)))
                    .Items(.Items.Count - 1).SubItems.Add("")
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(importe)))
                End If
                If Not IsDBNull(dt.Rows(i)!modelos) Then
                    .Items(.Items.Count - 1).SubItems.Add(dt.Rows(i)!modelos)
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If
            End With
            ' When the company blocks matched lines and any line has a non-zero match id, the
            ' editor form's lock checkbox is hidden.
            If CBool(RWEMPRESA("bloquearCotejados")) AndAlso dt.Rows(i)!idcontejo <> 0 Then
                frmEditarAsiento.chBloqueo.Visible = False
            End If
        Next
        calcularDescuadre()
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarApunte()
    End Sub

    ''' <summary>
    ''' Opens the selected row in "modificar" mode. The code and description come from the database
    ''' by the row's id, and the concept and amounts from the grid.
    ''' </summary>
    Private Sub modificarApunte()
        If lvAsiento.SelectedItems.Count <> 0 Then
            pnEditarPartida.Top = 0
            pnEditarPartida.Visible = True
            lbAccionApunte.Text = "modificar"
            lvAsiento.Top = 52
            lvAsiento.Height = 178
            lvAsiento.Enabled = False
            lbIdSubCuenta.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(1).Text
            ' With id 0 the account box stays empty, so the user must type it. The modelos box is
            ' not loaded from the grid; cargarSubCuenta refills it.
            If CDbl(lbIdSubCuenta.Text) <> 0 Then
                Dim rwSubcuenta As DataRow = consultar("SELECT * FROM cont_subcuentas WHERE id=" & CInt(lbIdSubCuenta.Text) & "", bdEmpresaServer).Rows(0)
                txtSubcuenta.Text = rwSubcuenta!subcuenta
                txtDescripcionCuenta.Text = rwSubcuenta!concepto
            End If
            txtConcepto.Text = lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(3).Text
            If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text <> "" Then
                txtDebe.Text = FormatNumber(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(4).Text)
            End If
            If lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text <> "" Then
                txtHaber.Text = FormatNumber(lvAsiento.Items(lvAsiento.SelectedIndices(0)).SubItems(5).Text)
            End If
            txtSubcuenta.Focus()
        End If
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarApunte()
    End Sub

    ''' <summary>
    ''' Removes the selected row after a yes answer (6 is vbYes) and recomputes the totals; nothing
    ''' is written to the database until the entry is saved.
    ''' </summary>
    Private Sub eliminarApunte()
        If lvAsiento.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim Resp As Integer = MsgBox("Seguro que desea eliminar el apunte seleccionado", vbQuestion + vbYesNo, "Pregunta")
        If Resp = 6 Then
            lvAsiento.Items.RemoveAt(lvAsiento.SelectedIndices(0))
            calcularDescuadre()
        End If
    End Sub

    ''' <summary>
    ''' On leaving the account box, the code is normalised and looked up. An unknown code offers to
    ''' create it in frmEditarSubCuenta and is then looked up again; declining clears the box and
    ''' keeps focus there.
    ''' </summary>
    Private Sub txtCuenta_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuenta.LostFocus
        If txtSubcuenta.Text <> "" Then
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            cargarSubCuenta()
            If txtDescripcionCuenta.Text = "" Then
                Dim Resp As Integer = MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso")
                If Resp = 6 Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuenta.Text
                        .ShowDialog()
                        cargarSubCuenta()
                    End With
                Else
                    txtSubcuenta.Text = ""
                    txtSubcuenta.Focus()
                    Exit Sub
                End If

            End If
            ' Focus jumps to whichever amount already has a value. The TextChanged handlers keep
            ' at most one of them filled.
            If txtDebe.Text <> "" Then
                txtDebe.Focus()
            End If
            If txtHaber.Text <> "" Then
                txtHaber.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up the typed account and fills the hidden id, the description and the models. A LEFT
    ''' JOIN to rrhh_obreros through idorigen brings the linked worker's name when there is one.
    ''' </summary>
    Private Sub cargarSubCuenta()
        Dim strCuenta As String = formatoCuentaContable(txtSubcuenta.Text)
        Dim dt As DataTable = consultar("SELECT * FROM cont_subcuentas " _
                                        & "LEFT JOIN rrhh_obreros ON cont_subcuentas.idorigen=rrhh_obreros.id " _
                                        & "WHERE cont_subcuentas.subcuenta='" & MySqlHelper.EscapeString(strCuenta) & "'", bdEmpresaServer)
        If dt.Rows.Count > 0 Then
            lbIdSubCuenta.Text = dt.Rows(0)!id
            ' lbIdSujeto is only set here, never cleared, so btnAceptar_Click saves the last
            ' worker found as the entry's subject.
            If dt.Rows(0)!idorigen <> 0 Then
                lbIdSujeto.Text = dt.Rows(0)!idorigen
            End If
            txtDescripcionCuenta.Text = dt.Rows(0)!concepto
            ' A concept that ends in an empty slash segment gets the worker's name parts appended.
            ' For example, "LIQUIDO/" becomes "LIQUIDO/ name surname1 surname2", skipping any part
            ' that is null.
            Dim concepto As String() = txtConcepto.Text.ToString.Trim.Split("/")
            If concepto.Length > 1 AndAlso concepto(1) = "" Then
                Dim nuevoConcepto As String = concepto(0) & "/"
                If Not IsDBNull(dt.Rows(0)!nombre) Then
                    nuevoConcepto &= " " & dt.Rows(0)!nombre
                End If
                If Not IsDBNull(dt.Rows(0)!apellido1) Then
                    nuevoConcepto &= " " & dt.Rows(0)!apellido1
                End If
                If Not IsDBNull(dt.Rows(0)!apellido2) Then
                    nuevoConcepto &= " " & dt.Rows(0)!apellido2
                End If
                txtConcepto.Text = nuevoConcepto
            End If
            ' The models are computed after the name is added; only the concept prefix matters.
            txtModelosAfectados.Text = ModelosAfectados(strCuenta, txtConcepto.Text)
        Else
            lbIdSubCuenta.Text = ""
            txtDescripcionCuenta.Text = ""
            txtModelosAfectados.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter normalises and looks up the account, then tries to accept the line. This is checked
    ''' before the filter below, which would otherwise also blank Enter.
    ''' </summary>
    Private Sub txtCuenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubcuenta.KeyPress
        If e.KeyChar = Chr(13) Then
            If txtSubcuenta.Text <> "" Then
                txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
                cargarSubCuenta()
                agregarApunte()
            End If
            e.Handled = True
        End If
        ' Only digits, "." and backspace pass; for any other key the typed character is
        ' overwritten.
        If InStr(1, "0123456789." & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Debit and credit are exclusive: a value in one clears the other. Clearing to empty makes the
    ''' other handler do nothing, so they do not loop.
    ''' </summary>
    Private Sub txtDebe_TextChanged(sender As Object, e As EventArgs) Handles txtDebe.TextChanged
        If txtDebe.Text <> "" Then
            txtHaber.Text = ""
        End If
    End Sub

    Private Sub txtHaber_TextChanged(sender As Object, e As EventArgs) Handles txtHaber.TextChanged
        If txtHaber.Text <> "" Then
            txtDebe.Text = ""
        End If
    End Sub

    Private Sub frmEditarApunte_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Enter accepts the line. A typed "." is swallowed and re-sent as ",", so the decimal comma
    ''' that CDbl and FormatNumber work with here is what reaches the box.
    ''' </summary>
    Private Sub txtDebe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDebe.KeyPress
        If e.KeyChar = Chr(13) Then
            agregarApunte()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Also handles the models box, so it accepts only digits, separators, "-" and backspace there
    ''' too, and Enter in it accepts the line.
    ''' </summary>
    Private Sub txtHaber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHaber.KeyPress, txtModelosAfectados.KeyPress
        If e.KeyChar = Chr(13) Then
            agregarApunte()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves only a balanced, non-empty entry. A new entry inserts its header and lines and then
    ''' resets for the next payroll; an existing entry updates the header and replaces all its
    ''' lines.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If lbSaldoDescuadre.Text <> "" Then
            MsgBox("El asiento no se puede gravar existiento descuadre", vbInformation, "Aviso")
            Exit Sub
        End If
        If Not (lbSaldoDebe.Text = "" And lbSaldoHaber.Text = "") Then
            ' The stored date is the day and month in txtFecha joined with the fiscal year label.
            Dim fecha As String = formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text))
            Dim idSujeto As Integer = 0
            If lbIdSujeto.Text <> "" Then
                idSujeto = CInt(lbIdSujeto.Text)
            End If
            If lbidAsiento.Text = "" Then
                execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, idactividad, orden, idusuario, registro) " _
                        & "VALUES ( '" & fecha & "', 'Nomina', 0, " & idSujeto & ", " _
                        & frmEditarAsiento.txtActividad.SelectedValue & ", 1, " _
                        & RWUSUARIOACTIVO("id") & ", '" & formatoFechaHoraDb(Date.Now) & "') ", bdEmpresaServer)
                ' The new header's id is read back as the highest cont_asientos id for the current
                ' user.
                lbidAsiento.Text = consultar("SELECT Max(cont_asientos.id) AS MaxDeid FROM cont_asientos WHERE idusuario=" & RWUSUARIOACTIVO("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeid")
                For i As Integer = 0 To lvAsiento.Items.Count - 1
                    Dim debe As Double = 0
                    Dim haber As Double = 0
                    If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                        debe = CDbl(lvAsiento.Items(i).SubItems(4).Text)
                    End If
                    If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                        haber = CDbl(lvAsiento.Items(i).SubItems(5).Text)
                    End If

                    ' Rows with both amounts zero, such as untouched template rows, are not
                    ' stored.
                    If debe <> 0 Or haber <> 0 Then
                        Dim idSubCuenta As Integer = CInt(lvAsiento.Items(i).SubItems(1).Text)
                        Dim subcuenta As String = lvAsiento.Items(i).SubItems(2).Text
                        Dim concepto As String = lvAsiento.Items(i).SubItems(3).Text
                        ' Debit is stored as a positive importe and credit as a negative one. For
                        ' example, credit 250,00 is stored as -250; cargarAsiento reverses this by
                        ' sign.
                        Dim debeHaber As String = "0"
                        If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                            debeHaber = formatoDecimalDb(lvAsiento.Items(i).SubItems(4).Text)
                        End If
                        If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                            debeHaber = formatoDecimalDb(-CDbl(lvAsiento.Items(i).SubItems(5).Text))
                        End If
                        Dim modelos As String = lvAsiento.Items(i).SubItems(6).Text
                        execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe, modelos) VALUES (" & CInt(lbidAsiento.Text) & ", " & idSubCuenta _
                                                                    & ",  '" & MySqlHelper.EscapeString(concepto) _
                                                                    & "', '" & debeHaber & "', '" & MySqlHelper.EscapeString(modelos) & "') ", bdEmpresaServer)


                        ' Character 1 of "(code) description" is the first digit of the code, so
                        ' every group 4 account used here is flagged as not reviewed.
                        If CDbl(subcuenta.Substring(1, 1)) = 4 Then
                            execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & idSubCuenta & "", bdEmpresaServer)
                        End If
                    End If

                Next
                ' The grid and totals are reset, then the listing named by the editor's
                ' destination is refreshed.
                lvAsiento.Items.Clear()
                lvAsiento.Top = 41
                lvAsiento.Height = 189
                lvAsiento.Enabled = True
                pnEditarPartida.Visible = False
                limpiarPartida()
                lbidAsiento.Text = ""
                lbSaldoDebe.Text = ""
                lbSaldoHaber.Text = ""
                Select Case frmEditarAsiento.lbDestino.Text
                    Case "asientos"
                        frmListadoAsientos.cargarListado()
                    Case "extrato_cuenta"
                        frmExtratoCuenta.cargarListado()
                    Case "ListadoLibros_Nominas"
                        CType(frmEditarAsiento.formularioDestino, frmLibroNominas).cargarListado()
                End Select
                ' From an account statement the editor closes. Otherwise a fresh template is
                ' loaded for the next payroll with the same form, and the date gets focus.
                If frmEditarAsiento.lbDestino.Text = "extrato_cuenta" Then
                    frmEditarAsiento.Dispose()
                Else
                    cargarNuevaNomina()
                    enviarDatos()
                    txtFecha.Focus()
                End If

            Else
                execSql("UPDATE cont_asientos " _
                                    & "SET fecha='" & fecha & "', " _
                                    & "idsujeto=" & idSujeto & ", " _
                                    & "idactividad=" & frmEditarAsiento.txtActividad.SelectedValue & ", " _
                                    & "orden=1, idusuario=" & RWUSUARIOACTIVO("id") & ", " _
                                    & "registro= '" & formatoFechaHoraDb(Date.Now) & "' " _
                                    & "WHERE id=" & CInt(lbidAsiento.Text) & "", bdEmpresaServer)
                ' Existing lines are deleted and inserted again from the grid, with the same
                ' zero-skip and sign rules as a new entry.
                execSql("DELETE FROM cont_apuntes WHERE idasiento=" & CInt(lbidAsiento.Text) & "", bdEmpresaServer)

                For i As Integer = 0 To lvAsiento.Items.Count - 1
                    If (lvAsiento.Items(i).SubItems(4).Text <> "" AndAlso CDbl(lvAsiento.Items(i).SubItems(4).Text) <> 0) _
                        OrElse (lvAsiento.Items(i).SubItems(5).Text <> "" AndAlso CDbl(lvAsiento.Items(i).SubItems(5).Text) <> 0) Then
                        Dim idSubCuenta As Integer = CInt(lvAsiento.Items(i).SubItems(1).Text)
                        Dim subcuenta As String = lvAsiento.Items(i).SubItems(2).Text
                        Dim concepto As String = lvAsiento.Items(i).SubItems(3).Text
                        Dim debeHaber As String = "0"
                        If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                            debeHaber = formatoDecimalDb(lvAsiento.Items(i).SubItems(4).Text)
                        End If
                        If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                            debeHaber = formatoDecimalDb(-CDbl(lvAsiento.Items(i).SubItems(5).Text))
                        End If
                        Dim modelos As String = lvAsiento.Items(i).SubItems(6).Text

                        execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe, modelos) VALUES (" & CInt(lbidAsiento.Text) & ", " & idSubCuenta _
                                                                    & ",  '" & MySqlHelper.EscapeString(concepto) _
                                                                    & "', '" & debeHaber & "', '" & MySqlHelper.EscapeString(modelos) & "') ", bdEmpresaServer)
                        If CDbl(subcuenta.Substring(1, 1)) = 4 Then
                            execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & idSubCuenta & "", bdEmpresaServer)
                        End If
                    End If
                Next
                frmEditarAsiento.Dispose()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Refreshes the asientos or account statement listing named by the editor's destination; any
    ''' other destination is ignored.
    ''' </summary>
    Private Sub enviarDatos()
        Select Case frmEditarAsiento.lbDestino.Text
            Case "asientos"
                frmListadoAsientos.cargarListado()
            Case "extrato_cuenta"
                frmExtratoCuenta.cargarListado()
        End Select
    End Sub

    Private Sub txtDescripcionCuenta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescripcionCuenta.KeyPress
        If e.KeyChar = Chr(13) Then
            agregarApunte()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' formatoDDMM normalises the typed date using the editor's fiscal year.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            txtFecha.Text = formatoDDMM(txtFecha.Text, frmEditarAsiento.ejercicio)
        End If
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        buscarSubCuenta()
    End Sub

    ''' <summary>
    ''' Opens the subaccount search, filtered by the first three characters typed (only if more than
    ''' three were typed) and by the entry's year.
    ''' </summary>
    Private Sub buscarSubCuenta()
        Dim precuenta As String = ""
        If txtSubcuenta.Text.Length > 3 Then
            precuenta = txtSubcuenta.Text.Substring(0, 3)
        End If
        ' The box is cleared before the dialog, so any text it holds after ShowDialog returns is
        ' taken as the user's choice; an empty box means nothing was chosen.
        txtSubcuenta.Text = ""
        Dim formularioBusqueda As New frmListadoSubCuentas
        With formularioBusqueda
            .lbdestino.Text = "AsientoNomina_subcuenta"
            .udEjercicio.Value = Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy")
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = precuenta
            .cargarListado()
            AddOwnedForm(formularioBusqueda)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
            ' A chosen code goes through the same lookup and create offer as typing it. A found
            ' account moves focus to the concept.
            If txtSubcuenta.Text <> "" Then
                txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
                cargarSubCuenta()
                If txtDescripcionCuenta.Text = "" Then
                    Dim Resp As Integer = MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbYesNo + vbInformation, "Aviso")
                    If Resp = 6 Then
                        With frmEditarSubCuenta
                            .txtSubCuenta.Text = txtSubcuenta.Text
                            .ShowDialog()
                            cargarSubCuenta()
                        End With
                    End If
                Else
                    txtConcepto.Focus()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' F4 opens the search and then jumps to whichever amount box has a value.
    ''' </summary>
    Private Sub txtSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubcuenta.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarSubCuenta()
                If txtSubcuenta.Text <> "" Then
                    If txtDebe.Text <> "" Then
                        txtDebe.Focus()
                    End If
                    If txtHaber.Text <> "" Then
                        txtHaber.Focus()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' On entering an empty concept for a known account, the account's stored concepts are loaded
    ''' as autocomplete entries in prioridad order, and the first one is prefilled.
    ''' </summary>
    Private Sub txtConcepto_GotFocus(sender As Object, e As EventArgs) Handles txtConcepto.GotFocus
        If txtConcepto.Text = "" And lbIdSubCuenta.Text <> "" Then
            txtConcepto.AutoCompleteCustomSource.Clear()
            Dim dt As DataTable = consultar("SELECT * FROM cont_subcuentas_conceptos WHERE idsubcuenta = " & CInt(lbIdSubCuenta.Text) & " ORDER BY prioridad", bdEmpresaServer)

            For Each row In dt.Rows
                txtConcepto.AutoCompleteCustomSource.Add(CStr(row("concepto")))
            Next
            If dt.Rows.Count Then
                txtConcepto.Text = CStr(dt.Rows(0)!concepto)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the concept accepts the line; this is the concept's only key handler.
    ''' </summary>
    Private Sub txtConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                agregarApunte()
        End Select
    End Sub

    Private Sub lvAsiento_DoubleClick(sender As Object, e As EventArgs) Handles lvAsiento.DoubleClick
        modificarApunte()
    End Sub

    Private Sub lvAsiento_KeyDown(sender As Object, e As KeyEventArgs) Handles lvAsiento.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarApunte()
        End Select
    End Sub

    Private Sub txtSubcuenta_TextChanged(sender As Object, e As EventArgs) Handles txtSubcuenta.TextChanged

    End Sub

    Private Sub frmAsientoNominas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
