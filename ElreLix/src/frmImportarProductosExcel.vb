' Lets the user pick an Excel workbook, map spreadsheet column letters and a starting row to
' product fields, preview that row in text boxes, and then import each row into the alm_productos
' table on a background worker. Excel is started on first use through xlApp, and the opened
' workbook and its first worksheet are kept in fields shared by the preview, the import and the
' closing handler. Browsing opens the file and fills the preview, and every key release in the row
' or column boxes refreshes it. Accepting locks the inputs, shows frmProgreso and starts
' bgwImportar, which walks down the sheet until the concept cell is empty and inserts or updates
' one product per row. When the worker finishes, both forms close, and FormClosing then closes the
' workbook and quits Excel.
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.IO.Compression
Public Class frmImportarProductosExcel

    ''' <summary>
    ''' Backing field for xlApp. It stays Nothing until the first workbook is opened, and
    ''' FormClosing checks it so that Excel is only quit if it was started.
    ''' </summary>
    Private _xlApp As Excel.Application
    ''' <summary>
    ''' Creates Excel through CrearExcel on the first read only. Later reads reuse the same
    ''' application, so every workbook opened by this form lives in one Excel instance.
    ''' </summary>
    Private ReadOnly Property xlApp As Excel.Application
        Get
            If _xlApp Is Nothing Then _xlApp = CrearExcel()
            Return _xlApp
        End Get
    End Property

    'I N S T A N C I A   D E   E X C E L
    Dim xlWorkBook As Excel.Workbook
    ''' <summary>
    ''' Set only in btnBuscarRuta_Click. rellenarColumnas, btnAceptar_Click and the worker all read
    ''' it, so they depend on a workbook having been opened first.
    ''' </summary>
    Dim xlWorkSheet As Excel.Worksheet

    Private Sub btnBuscarRuta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarRuta.Click
        Dim ruta As String

        With ofdBuscarRuta
            .Title = "Seleccionar ruta excel"
            ' Clearing FileName before showing the dialog lets the check below tell a cancelled
            ' dialog (empty name) from a chosen file. On cancel, txtRuta keeps its previous text.
            .FileName = ""
            .ShowDialog()
            If .FileName <> "" Then
                txtRuta.Text = ofdBuscarRuta.FileName
            End If
        End With


        ' The path comes from the text box, not the dialog, so cancelling while an earlier path is
        ' present opens that earlier workbook again.
        ruta = txtRuta.Text
        If ruta <> "" Then
            xlWorkBook = xlApp.Workbooks.Open(ruta)
            ' Only the first worksheet is used for both preview and import, since Excel
            ' collections start at index 1.
            xlWorkSheet = xlWorkBook.Worksheets.Item(1)

            rellenarColumnas()
        End If
    End Sub


    ''' <summary>
    ''' Copies the cells of the row in txtFila into the preview boxes, one mapped column at a time.
    ''' Each cell address is the column text followed by the row number, e.g. column "C" and row 5
    ''' give "C5". Because limpiar runs first, any field whose column box is empty or whose cell is
    ''' empty ends up blank.
    ''' </summary>
    Private Sub rellenarColumnas()
        If txtRuta.Text <> "" Then
            limpiar()
            'Comprobamos que haya fila
            If txtFila.Text <> "" Then
                Dim fila As Integer = txtFila.Text

                If txtColReferencia.Text <> "" Then
                    ' A reference can join several columns separated by ";". For example, "A;B" on
                    ' row 3 shows A3 and B3 as "valueA;valueB".
                    If txtColReferencia.Text.Contains(";") Then
                        Dim consulta As String = ""

                        Dim campos() As String
                        campos = txtColReferencia.Text.Split(";")
                        For i As Integer = 0 To campos.Length - 1
                            If campos(i) <> "" Then
                                ' The separator is added for every non-empty column letter after
                                ' the first, even when that column's cell is empty. So an empty B3
                                ' shows "valueA;", whereas the import skips separators around
                                ' empty cells.
                                If i > 0 Then
                                    consulta &= ";"
                                End If

                                If Not IsNothing(xlWorkSheet(campos(i) & fila).Value) Then
                                    consulta &= xlWorkSheet(campos(i) & fila).Value.ToString()
                                End If
                            End If
                        Next
                        txtReferencia.Text = consulta

                    Else
                        If Not IsNothing(xlWorkSheet(txtColReferencia.Text & fila).Value) Then
                            txtReferencia.Text = xlWorkSheet(txtColReferencia.Text & fila).Value.ToString()
                        End If
                    End If
                End If


                If txtColConcepto.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColConcepto.Text & fila).Value) Then
                        txtConcepto.Text = xlWorkSheet(txtColConcepto.Text & fila).Value.ToString()
                    End If
                End If

                If txtColMargen.Text <> "" Then
                    ' Margins and prices are shown only when the cell text is numeric, formatted
                    ' by FormatNumber using the regional settings. Non-numeric cells leave the box
                    ' blank.
                    If Not IsNothing(xlWorkSheet(txtColMargen.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColMargen.Text & fila).Value.ToString()) Then
                        txtMargenPrecio.Text = FormatNumber(xlWorkSheet(txtColMargen.Text & fila).Value.ToString())
                    End If
                End If

                If txtColPrecio.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColPrecio.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColPrecio.Text & fila).Value.ToString()) Then
                        txtPrecio.Text = FormatNumber(xlWorkSheet(txtColPrecio.Text & fila).Value.ToString())
                    End If
                End If

                If txtColMargenTarifa1.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColMargenTarifa1.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColMargenTarifa1.Text & fila).Value.ToString()) Then
                        txtMargenPrecio1.Text = FormatNumber(xlWorkSheet(txtColMargenTarifa1.Text & fila).Value.ToString())
                    End If
                End If

                If txtColPrecio1.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColPrecio1.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColPrecio1.Text & fila).Value.ToString()) Then
                        txtPrecio1.Text = FormatNumber(xlWorkSheet(txtColPrecio1.Text & fila).Value.ToString())
                    End If
                End If

                If txtColMargenTarifa2.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColMargenTarifa2.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColMargenTarifa2.Text & fila).Value.ToString()) Then
                        txtMargenPrecio2.Text = FormatNumber(xlWorkSheet(txtColMargenTarifa2.Text & fila).Value.ToString())
                    End If
                End If

                If txtColPrecio2.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColPrecio2.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColPrecio2.Text & fila).Value.ToString()) Then
                        txtPrecio2.Text = FormatNumber(xlWorkSheet(txtColPrecio2.Text & fila).Value.ToString())
                    End If
                End If

                If txtColMargenTarifa3.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColMargenTarifa3.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColMargenTarifa3.Text & fila).Value.ToString()) Then
                        txtMargenPrecio3.Text = FormatNumber(xlWorkSheet(txtColMargenTarifa3.Text & fila).Value.ToString())
                    End If
                End If

                If txtColPrecio3.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColPrecio3.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColPrecio3.Text & fila).Value.ToString()) Then
                        txtPrecio3.Text = FormatNumber(xlWorkSheet(txtColPrecio3.Text & fila).Value.ToString())
                    End If
                End If

                If txtColMargenTarifa4.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColMargenTarifa4.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColMargenTarifa4.Text & fila).Value.ToString()) Then
                        txtMargenPrecio4.Text = FormatNumber(xlWorkSheet(txtColMargenTarifa4.Text & fila).Value.ToString())
                    End If
                End If

                If txtColPrecio4.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColPrecio4.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColPrecio4.Text & fila).Value.ToString()) Then
                        txtPrecio4.Text = FormatNumber(xlWorkSheet(txtColPrecio4.Text & fila).Value.ToString())
                    End If
                End If

                If txtColMargenTarifa5.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColMargenTarifa5.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColMargenTarifa5.Text & fila).Value.ToString()) Then
                        txtMargenPrecio5.Text = FormatNumber(xlWorkSheet(txtColMargenTarifa5.Text & fila).Value.ToString())
                    End If
                End If

                If txtColPrecio5.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColPrecio5.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColPrecio5.Text & fila).Value.ToString()) Then
                        txtPrecio5.Text = FormatNumber(xlWorkSheet(txtColPrecio5.Text & fila).Value.ToString())
                    End If
                End If

                If txtColDto.Text <> "" Then
                    If Not IsNothing(xlWorkSheet(txtColDto.Text & fila).Value) AndAlso IsNumeric(xlWorkSheet(txtColDto.Text & fila).Value.ToString()) Then
                        ' The discount is checked for being numeric but is shown as the raw cell
                        ' text, not through FormatNumber.
                        txtDto.Text = xlWorkSheet(txtColDto.Text & fila).Value.ToString()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets every preview box before a row is re-read. IVA is not blanked: it is set to the value
    ''' for the main form's current VAT type at today's date.
    ''' </summary>
    Private Sub limpiar()
        txtReferencia.Text = ""
        txtConcepto.Text = ""
        txtPrecio.Text = ""
        txtMargenPrecio.Text = ""
        txtPrecio1.Text = ""
        txtMargenPrecio1.Text = ""
        txtPrecio2.Text = ""
        txtMargenPrecio2.Text = ""
        txtPrecio3.Text = ""
        txtMargenPrecio3.Text = ""
        txtPrecio4.Text = ""
        txtMargenPrecio4.Text = ""
        txtPrecio5.Text = ""
        txtMargenPrecio5.Text = ""
        txtDto.Text = ""
        txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
        txtRet.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the IVA and retention combo boxes with the entries for today's date. It is Friend so
    ''' it can be called from outside this form.
    ''' </summary>
    Friend Sub cargarIvasRetenciones()
        CargarComboIvas(txtIva, Date.Now, "")
        CargarComboRetenciones(txtRet, Date.Now)
    End Sub

    ''' <summary>
    ''' Each cleanup step has its own Try, so a failure to close the workbook still lets Excel quit.
    ''' Errors in both steps are swallowed, so closing the form never fails here.
    ''' </summary>
    Private Sub frmImportarProductosExcel_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If xlWorkBook IsNot Nothing Then xlWorkBook.Close()
        Catch ex As System.Exception

        End Try
        Try
            If _xlApp IsNot Nothing Then
                ' Set on the Excel application just before Quit.
                _xlApp.UserControl = True
                _xlApp.Quit()
            End If

        Catch ex As System.Exception

        End Try
        ' The form is disposed after cleanup, so it needs a new instance to be shown again.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' One handler serves the row box and every column box, so the preview follows each keystroke.
    ''' txtColIva and txtColRet also trigger it, although rellenarColumnas does not read them.
    ''' </summary>
    Private Sub txtFila_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFila.KeyUp, txtColReferencia.KeyUp, txtColConcepto.KeyUp, txtColMargen.KeyUp, txtColPrecio.KeyUp, txtColMargenTarifa1.KeyUp, txtColPrecio1.KeyUp, txtColMargenTarifa2.KeyUp, txtColPrecio2.KeyUp, txtColMargenTarifa3.KeyUp, txtColPrecio3.KeyUp, txtColMargenTarifa4.KeyUp, txtColPrecio4.KeyUp, txtColMargenTarifa5.KeyUp, txtColPrecio5.KeyUp, txtColDto.KeyUp, txtColIva.KeyUp, txtColRet.KeyUp
        rellenarColumnas()
    End Sub

    ''' <summary>
    ''' Needs a path, a start row and a concept column. A missing path shows a message, but a
    ''' missing row or concept column returns silently.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If txtRuta.Text = "" Then
            MsgBox("Debe informar la ruta del archivo de excel", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        If txtFila.Text = "" Or txtColConcepto.Text = "" Then
            Exit Sub
        End If

        ' Disables the input groups and hides Accept so the mapping cannot change, and a second
        ' run cannot start, while the worker reads these controls.
        gb1.Enabled = False
        gb2.Enabled = False
        gb3.Enabled = False
        btnAceptar.Visible = False

        frmProgreso.Show()
        ' The worker reports row numbers rather than percentages, so the bar's scale is the number
        ' of rows in the sheet's used range.
        frmProgreso.pbProceso.Maximum = xlWorkSheet.UsedRange.Rows.Count
        bgwImportar.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Shows the type for the selected VAT entry. The import reads this label, not the combo box.
    ''' </summary>
    Private Sub txtIva_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIva.SelectedIndexChanged
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(Date.Now))
    End Sub

    ''' <summary>
    ''' Shows the type for the selected retention entry. The import reads this label for every row.
    ''' </summary>
    Private Sub txtRet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRet.SelectedIndexChanged
        lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(Date.Now))
    End Sub

    Private Sub txtColPrecio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtColPrecio.TextChanged

    End Sub

    Private Sub gb2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb2.Enter

    End Sub

    Private Sub txtFila_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFila.TextChanged

    End Sub

    Private Sub txtFila_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFila.KeyPress
        ' Lets only digits and backspace (Chr(8)) through. Any other character is replaced so that
        ' it is not typed.
        If InStr(1, "0123456789" & Chr(8), (e.KeyChar)) = 0 Then
            e.KeyChar = ""
        End If
    End Sub


    Private Sub txtColReferencia_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtColReferencia.TextChanged

    End Sub

    Private Sub txtColReferencia_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtColReferencia.KeyPress
        ' Lets through only letters, ";" and backspace, which is enough for single columns like
        ' "C" or lists like "A;C".
        If InStr(1, "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ;" & Chr(8), (e.KeyChar)) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Starts at the row in txtFila and moves down one row at a time while the concept cell has a
    ''' value, so the first blank concept ends the import. Each row builds a reference, reads
    ''' numeric columns into Doubles (0 when a column is unmapped or its cell is empty), and then
    ''' inserts or updates a product matched by concept.
    ''' </summary>
    Private Sub bgwImportar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwImportar.DoWork
        Dim fila As Integer = txtFila.Text
        Dim hojaTmp As Excel.Worksheet = xlWorkSheet

        While Not IsNothing(hojaTmp(txtColConcepto.Text & fila).Value)
            Dim referencia As String = ""
            If txtColReferencia.Text <> "" Then
                If txtColReferencia.Text.Contains(";") Then
                    Dim campos() As String
                    campos = txtColReferencia.Text.Split(";")
                    For i As Integer = 0 To campos.Length - 1
                        ' Here a separator goes only between non-empty values. For example, A="X",
                        ' B empty and C="Z" give "X;Z".
                        If campos(i) <> "" AndAlso Not IsNothing(hojaTmp(campos(i) & fila).Value) Then
                            If referencia <> "" AndAlso hojaTmp(campos(i) & fila).Value.ToString() <> "" Then
                                referencia &= ";"
                            End If
                            ' Single quotes are removed from text values because they are placed
                            ' inside quoted SQL literals.
                            referencia &= hojaTmp(campos(i) & fila).Value.ToString().Replace("'", "")
                        End If
                    Next
                Else
                    If Not IsNothing(hojaTmp(txtColReferencia.Text & fila).Value) Then
                        referencia = hojaTmp(txtColReferencia.Text & fila).Value.ToString().Replace("'", "")
                    End If
                End If
            End If

            ' Written as an empty string in both the insert and the update, so updating an
            ' existing product clears its group.
            Dim grupo As String = ""
            Dim concepto As String = hojaTmp(txtColConcepto.Text & fila).Value.ToString().Trim().Replace("'", "")
            Dim precio As Double = 0.0
            If txtColPrecio.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColPrecio.Text & fila).Value) Then
                ' Assigning the cell text to a Double uses VB's culture-aware string conversion,
                ' with no IsNumeric check as in the preview. A non-numeric cell throws, which ends
                ' DoWork and passes the error on to RunWorkerCompleted.
                precio = hojaTmp(txtColPrecio.Text & fila).Value.ToString()
            End If
            Dim margen As Double = 0.0
            If txtColMargen.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColMargen.Text & fila).Value) Then
                margen = hojaTmp(txtColMargen.Text & fila).Value.ToString()
            End If
            Dim precio1 As Double = 0.0
            If txtColPrecio1.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColPrecio1.Text & fila).Value) Then
                precio1 = hojaTmp(txtColPrecio1.Text & fila).Value.ToString()
            End If
            Dim margen1 As Double = 0.0
            If txtColMargenTarifa1.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColMargenTarifa1.Text & fila).Value) Then
                margen1 = hojaTmp(txtColMargenTarifa1.Text & fila).Value.ToString()
            End If
            Dim precio2 As Double = 0.0
            If txtColPrecio2.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColPrecio2.Text & fila).Value) Then
                precio2 = hojaTmp(txtColPrecio2.Text & fila).Value.ToString()
            End If
            Dim margen2 As Double = 0.0
            If txtColMargenTarifa2.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColMargenTarifa2.Text & fila).Value) Then
                margen2 = hojaTmp(txtColMargenTarifa2.Text & fila).Value.ToString()
            End If
            Dim precio3 As Double = 0.0
            If txtColPrecio3.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColPrecio3.Text & fila).Value) Then
                precio3 = hojaTmp(txtColPrecio3.Text & fila).Value.ToString()
            End If
            Dim margen3 As Double = 0.0
            If txtColMargenTarifa3.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColMargenTarifa3.Text & fila).Value) Then
                margen3 = hojaTmp(txtColMargenTarifa3.Text & fila).Value.ToString()
            End If
            Dim precio4 As Double = 0.0
            If txtColPrecio4.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColPrecio4.Text & fila).Value) Then
                precio4 = hojaTmp(txtColPrecio4.Text & fila).Value.ToString()
            End If
            Dim margen4 As Double = 0.0
            If txtColMargenTarifa4.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColMargenTarifa4.Text & fila).Value) Then
                margen4 = hojaTmp(txtColMargenTarifa4.Text & fila).Value.ToString()
            End If
            Dim precio5 As Double = 0.0
            If txtColPrecio5.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColPrecio5.Text & fila).Value) Then
                precio5 = hojaTmp(txtColPrecio5.Text & fila).Value.ToString()
            End If
            Dim margen5 As Double = 0.0
            If txtColMargenTarifa5.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColMargenTarifa5.Text & fila).Value) Then
                margen5 = hojaTmp(txtColMargenTarifa5.Text & fila).Value.ToString()
            End If
            Dim dto As Double = 0.0
            If txtColDto.Text <> "" AndAlso Not IsNothing(hojaTmp(txtColDto.Text & fila).Value) Then
                dto = hojaTmp(txtColDto.Text & fila).Value.ToString()
            End If
            Dim tipoIva As String = ""
            ' The VAT and retention types come from the labels set by the combo handlers, so the
            ' same values apply to every imported row.
            If lbtipoIva.Text <> "" Then
                tipoIva = lbtipoIva.Text
            End If
            Dim tipoRet As String = ""
            If lbTipoRetencion.Text <> "" Then
                tipoRet = lbTipoRetencion.Text
            End If

            'Comprobamos que el producto no esté ya registrado, si es así actualizamos
            Dim tabla As DataTable = consultar("SELECT * FROM alm_productos WHERE concepto='" & concepto & "'", bdEmpresaServer)
            ' Products are matched by concept only. A concept already in the table updates the
            ' first matching row, and a concept repeated within the sheet updates the product
            ' inserted for its earlier row.
            If tabla.Rows.Count = 0 Then
                ' New products get type 'Material', unit 'Uds.', avisoEscaso 10 and the current
                ' timestamp in sincronizado. Decimals go through formatoDecimalDb before being
                ' placed in the SQL text.
                execSql("INSERT INTO alm_productos (referencia, grupo, concepto, tipo, unidad, precio, margen, precio1, margen1, precio2, margen2, precio3, margen3, precio4, margen4, precio5, margen5, dto, tipoiva, tiporetencion, avisoEscaso, sincronizado) VALUES ('" & referencia & "', '" & grupo & "', '" & concepto & "',  'Material', 'Uds.', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(margen) & "', '" & formatoDecimalDb(precio1) & "', '" & formatoDecimalDb(margen1) & "', '" & formatoDecimalDb(precio2) & "', '" & formatoDecimalDb(margen2) & "', '" & formatoDecimalDb(precio3) & "', '" & formatoDecimalDb(margen3) & "', '" & formatoDecimalDb(precio4) & "', '" & formatoDecimalDb(margen4) & "', '" & formatoDecimalDb(precio5) & "', '" & formatoDecimalDb(margen5) & "', '" & formatoDecimalDb(dto) & "', '" & tipoIva & "', '" & tipoRet & "', '10', '" & formatoFechaHoraDb(Now()) & "')", bdEmpresaServer)
            Else
                ' The update overwrites every imported field and the timestamp but leaves
                ' referencia and avisoEscaso untouched. It targets the id of the first row found
                ' by the concept lookup.
                execSql("UPDATE alm_productos SET grupo='" & grupo & "', " & _
                        " concepto='" & concepto & "', " & _
                        " tipo='Material', " & _
                        " unidad='Uds.', " & _
                        " precio='" & formatoDecimalDb(precio) & "', " & _
                        " margen='" & formatoDecimalDb(margen) & "', " & _
                        " precio1='" & formatoDecimalDb(precio1) & "', " & _
                        " margen1='" & formatoDecimalDb(margen1) & "', " & _
                        " precio2='" & formatoDecimalDb(precio2) & "', " & _
                        " margen2='" & formatoDecimalDb(margen2) & "', " & _
                        " precio3='" & formatoDecimalDb(precio3) & "', " & _
                        " margen3='" & formatoDecimalDb(margen3) & "', " & _
                        " precio4='" & formatoDecimalDb(precio4) & "', " & _
                        " margen4='" & formatoDecimalDb(margen4) & "', " & _
                        " precio5='" & formatoDecimalDb(precio5) & "', " & _
                        " margen5='" & formatoDecimalDb(margen5) & "', " & _
                        " dto='" & formatoDecimalDb(dto) & "', " & _
                        " tipoiva='" & tipoIva & "', " & _
                        " tiporetencion='" & tipoRet & "', " & _
                        " sincronizado='" & formatoFechaHoraDb(Now()) & "' " & _
                        " WHERE id=" & tabla.Rows(0).Item("id") & "", bdEmpresaServer)
            End If

            ' Progress is the next row number. For example, starting at row 2 with five products
            ' reports 3, 4, 5, 6 and 7.
            fila += 1
            bgwImportar.ReportProgress(fila)
        End While

        ' Only this local reference is cleared. The workbook stays open until FormClosing closes
        ' it.
        hojaTmp = Nothing
    End Sub

    Private Sub bgwImportar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwImportar.ProgressChanged
        ' The reported value is a row number, not a percentage, and it is passed straight to
        ' frmProgreso.
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Runs after either success or an exception in DoWork. It closes the progress form and then
    ''' this form, whose FormClosing closes the workbook and quits Excel.
    ''' </summary>
    Private Sub bgwImportar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwImportar.RunWorkerCompleted
        frmProgreso.Close()
        Me.Close()
    End Sub

    Private Sub txtColConcepto_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtColConcepto.TextChanged

    End Sub
End Class
