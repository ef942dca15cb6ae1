''' <summary>
''' A dialog that adds or overwrites one bank account row in frmEditarEmpresa.lvCuentas, using
''' lbFila as the switch: empty means append a new row, otherwise it holds the index of the row to
''' replace. The account is typed into six four-character boxes. Each full box moves focus on to the
''' next box. Leaving boxes 2–6 rewrites box 1 through ibanCcc, and leaving box 2 also looks up the
''' bank name. Accept writes columns 1–6 of the row and disposes the form. A separate button opens
''' an external authorization page in the browser for the same account.
''' </summary>
Public Class frmEditarCuentaBancaria
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim uid As String = txtUid.Text
        If lbFila.Text = "" Then
            ' When this account is marked preferred, column 4 of every existing row is reset
            ' first, so that only this row stays flagged.
            If cbPreferente.Checked = True Then
                For i = 0 To frmEditarEmpresa.lvCuentas.Items.Count - 1
                    frmEditarEmpresa.lvCuentas.Items(i).SubItems(4).Text = "false"
                Next
            End If
            With frmEditarEmpresa.lvCuentas
                .Items.Add("")
                ' SubItems.Add appends after the empty item text, so the account lands at index 1
                ' and the later fields at 2–6, matching the indexes used in the edit branch. Boxes
                ' "ES00","1234" join as "ES00 1234 …", and an empty box leaves a double space.
                .Items(.Items.Count - 1).SubItems.Add(txtCcc1.Text & " " & txtCcc2.Text & " " & txtCcc3.Text & " " & txtCcc4.Text & " " & txtCcc5.Text & " " & txtCcc6.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtSufijo.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtNombreBanco.Text)
                ' The Boolean becomes "True" or "False", while the reset loop writes lowercase
                ' "false".
                .Items(.Items.Count - 1).SubItems.Add(cbPreferente.Checked)
                .Items(.Items.Count - 1).SubItems.Add(uid)
                If uid <> "" Then
                    .Items(.Items.Count - 1).SubItems.Add("x")
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If

            End With
        Else
            ' lbFila is converted implicitly to Integer, and must be a valid index into
            ' lvCuentas.Items.
            Dim fila As Integer = lbFila.Text
            If cbPreferente.Checked = True Then
                ' The reset also covers the row being edited, which the assignment to column 4
                ' below then overwrites.
                For i = 0 To frmEditarEmpresa.lvCuentas.Items.Count - 1
                    frmEditarEmpresa.lvCuentas.Items(i).SubItems(4).Text = "false"
                Next
            End If
            With frmEditarEmpresa.lvCuentas
                .Items(fila).SubItems(1).Text = txtCcc1.Text & " " & txtCcc2.Text & " " & txtCcc3.Text & " " & txtCcc4.Text & " " & txtCcc5.Text & " " & txtCcc6.Text
                .Items(fila).SubItems(2).Text = txtSufijo.Text
                .Items(fila).SubItems(3).Text = txtNombreBanco.Text
                .Items(fila).SubItems(4).Text = cbPreferente.Checked
                .Items(fila).SubItems(5).Text = uid
                ' Rows with a uid are shown blue and marked "x" in column 6, and rows without one
                ' are shown red.
                If uid <> "" Then
                    .Items(fila).ForeColor = Color.Blue
                    .Items(fila).SubItems(6).Text = "x"
                Else
                    .Items(fila).ForeColor = Color.Red
                    .Items(fila).SubItems(6).Text = ""
                End If
            End With
        End If
        Dispose()
    End Sub

    Private Sub txtCcc2_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus
        ' Boxes 2–6 are joined without spaces, and ibanCcc's result replaces whatever box 1 held.
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)

        ' Cleared first so that a failed lookup leaves the name blank rather than stale.
        txtNombreBanco.Text = ""
        Try
            ' Backslashes and quotes are doubled before the code is embedded in the SQL. If there
            ' is no match, Rows(0) throws and the empty Catch swallows it.
            txtNombreBanco.Text = consultar("SELECT * FROM bancos WHERE codigo='" & Replace(Replace(Trim(txtCcc2.Text), "\", "\\"), "'", "''") & "'", bdComunServer).Rows(0).Item("banco")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtCcc3_LostFocus(sender As Object, e As EventArgs) Handles txtCcc3.LostFocus

        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc4_LostFocus(sender As Object, e As EventArgs) Handles txtCcc4.LostFocus

        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc5_LostFocus(sender As Object, e As EventArgs) Handles txtCcc5.LostFocus

        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc6_LostFocus(sender As Object, e As EventArgs) Handles txtCcc6.LostFocus

        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc1.KeyUp
        ' The jump happens only when the length is exactly 4, so a longer paste keeps the focus
        ' here.
        If Len(txtCcc1.Text) = 4 Then txtCcc2.Focus()
    End Sub

    Private Sub txtCcc2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc2.KeyUp
        If Len(txtCcc2.Text) = 4 Then txtCcc3.Focus()
    End Sub

    Private Sub txtCcc3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc3.KeyUp
        If Len(txtCcc3.Text) = 4 Then txtCcc4.Focus()
    End Sub
    Private Sub txtCcc4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc4.KeyUp
        If Len(txtCcc4.Text) = 4 Then txtCcc5.Focus()
    End Sub
    Private Sub txtCcc5_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc5.KeyUp
        If Len(txtCcc5.Text) = 4 Then txtCcc6.Focus()
    End Sub
    Private Sub txtCcc6_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyUp
        ' The last account box hands focus to the suffix field.
        If Len(txtCcc6.Text) = 4 Then txtSufijo.Focus()
    End Sub

    Private Sub frmEditarCuentaBancaria_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub

    Private Sub btnUidSincronizacion_Click(sender As Object, e As EventArgs) Handles btnUidSincronizacion.Click
        Try
            ' All six boxes are joined, spaces are stripped, and the result is upper-cased with
            ' invariant culture.
            Dim iban As String = (txtCcc1.Text & txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text).Replace(" ", "").Trim().ToUpperInvariant()

            If String.IsNullOrWhiteSpace(iban) Then
                MessageBox.Show("No se ha indicado la cuenta bancaria.", "Sincronización bancaria", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim banco As String = ""
            Dim url As String
            Dim codigoBanco As String = txtCcc2.Text

            ' Only these two codes set a bank name; any other code sends an empty bank parameter.
            Select Case codigoBanco
                Case "2080"
                    banco = "Abanca"
                Case "2100"
                    banco = "CaixaBank"
            End Select

            ' EscapeDataString percent-encodes the bank and IBAN values so they cannot break the
            ' query string.
            url = "https://sync.example/archivo/api_neo/modelos/contabilidad/enablebanking/authorize.php" _
                              & "?bank=" & Uri.EscapeDataString(banco) _
                              & "&psu_type=business" _
                              & "&iban=" & Uri.EscapeDataString(iban)

            ' UseShellExecute lets the shell open the URL with its default handler instead of
            ' treating it as an executable.
            Process.Start(New ProcessStartInfo() With {
                              .FileName = url,
                              .UseShellExecute = True})

        Catch ex As Exception
            ' Any failure, including a shell launch error, is reported in a message box rather
            ' than propagated.
            MessageBox.Show(ex.Message, "Sincronización bancaria", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
