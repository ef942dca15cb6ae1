' Builds the current-liabilities part of a balance sheet in lvListadoPasivo and exports the asset
' and liability lists for printing or to a PDF file. Each leaf section function asks sqlSituacion
' for the balances of a fixed list of accounts between the two dates. It adds a bold header row
' and one italic row per account, negating each "total" so that credit balances show as positive.
' It then writes the subtotal into the header's amount column. deudasCp and acreedoresComerciales
' add their own header first and call their child sections in order, so child rows land beneath
' it. The export handlers copy both lists, with total rows read from labels, into a two-column
' DataTable handed to modLibros.
Partial Public Class frmInformBs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The header row is added before the three child sections run, so their rows appear beneath
    ''' it. Its amount is filled only after they return. The header appears even when every child
    ''' finds no rows, and then it shows zero. For example, children returning 1000, 0 and 250 give
    ''' a header and return value of 1250.
    ''' </summary>
    Private Function deudasCp(ByVal fechadesde As String, ByVal fechahasta As String) As Double

        Dim fila As Integer
        With lvListadoPasivo
            ' Column 0 holds a running 1-based row number, SubItems(1) the concept text and
            ' SubItems(2) the amount text. Every row added in this file follows that three-column
            ' layout, which the export handlers rely on.
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).Font = _negrita
            .Items(.Items.Count - 1).SubItems.Add("III. Deudas a corto plazo.")
            .Items(.Items.Count - 1).SubItems.Add("")
            ' The header's index stays valid after the children run because they only append rows
            ' after it.
            fila = .Items.Count - 1
        End With

        ' Call order fixes the order of subsections 1, 2 and 3 in the list, since each call
        ' appends its rows at the end.
        Dim Bf1 As Double = deudasEntidadesCreditoCp(fechadesde, fechahasta)
        Dim Bf2 As Double = acreedoreArradFinancieroCp(fechadesde, fechahasta)
        Dim Bf3 As Double = otrasDeudasCp(fechadesde, fechahasta)

        Dim Bf As Double = Bf1 + Bf2 + Bf3

        lvListadoPasivo.Items(fila).SubItems(2).Text = FormatNumber(Bf)
        Return Bf

    End Function

    ''' <summary>
    ''' If sqlSituacion returns no rows, nothing is added and the Double default of 0 is returned. A
    ''' row with total -500 is shown as 500 and adds 500 to the subtotal, so a credit balance counts
    ''' as a positive liability.
    ''' </summary>
    Private Function deudasEntidadesCreditoCp(ByVal fechadesde As String, ByVal fechahasta As String) As Double
        Dim strcuentas As String = "5105,520,527"
        Dim tablaentidadescp As DataTable = sqlSituacion(strcuentas, fechadesde, fechahasta)
        Dim importeentidadescp As Double
        Dim fila As Integer
        With lvListadoPasivo
            If tablaentidadescp.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    1. Deudas con entidades de crédito.")
                .Items(.Items.Count - 1).SubItems.Add("")
                fila = .Items.Count - 1
                For j As Integer = 0 To tablaentidadescp.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaentidadescp.Rows(j).Item("cuenta") & ") " & tablaentidadescp.Rows(j).Item("descripcion"))
                    ' total is read from the DataRow as Object, so the negation and the running
                    ' sum below depend on late-bound numeric conversion of that value.
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-tablaentidadescp.Rows(j).Item("total"), , , , ))
                    importeentidadescp += -tablaentidadescp.Rows(j).Item("total")
                Next
                ' The subtotal is written into the header row only after all detail rows exist,
                ' using the index saved in fila.
                .Items(fila).SubItems(2).Text = FormatNumber(importeentidadescp, , , , )
            End If
        End With
        Return importeentidadescp
    End Function

    ''' <summary>
    ''' Same pattern as deudasEntidadesCreditoCp, applied to a smaller account list. The result
    ''' feeds subsection 2 of deudasCp.
    ''' </summary>
    Private Function acreedoreArradFinancieroCp(ByVal fechadesde As String, ByVal fechahasta As String) As Double
        Dim strcuentas As String = "5125,524"
        Dim tablaacreedoresArrendamiento As DataTable = sqlSituacion(strcuentas, fechadesde, fechahasta)
        Dim importeacreedoresArrendamiento As Double
        Dim fila As Integer
        With lvListadoPasivo
            If tablaacreedoresArrendamiento.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    2. Acreedores por arrendamiento financiero.")
                .Items(.Items.Count - 1).SubItems.Add("")
                fila = .Items.Count - 1
                For j As Integer = 0 To tablaacreedoresArrendamiento.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaacreedoresArrendamiento.Rows(j).Item("cuenta") & ") " & tablaacreedoresArrendamiento.Rows(j).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-tablaacreedoresArrendamiento.Rows(j).Item("total"), , , , ))
                    importeacreedoresArrendamiento += -tablaacreedoresArrendamiento.Rows(j).Item("total")
                Next
                .Items(fila).SubItems(2).Text = FormatNumber(importeacreedoresArrendamiento, , , , )
            End If
        End With
        Return importeacreedoresArrendamiento
    End Function

    ''' <summary>
    ''' Same pattern with a long account list. Any account here that also appears in another
    ''' section's list would be counted twice in the liability totals.
    ''' </summary>
    Private Function otrasDeudasCp(ByVal fechadesde As String, ByVal fechahasta As String) As Double
        Dim strcuenta As String = "1034,1044,190,192,194,500,501,505,506,509,5115,5135,5145,521,522,523,525,526,528,551,5520,5521,5525,5530,5532,555,5565,5566,5595,5598,560,561,569"
        Dim tablaotrasDeudasCp As DataTable = sqlSituacion(strcuenta, fechadesde, fechahasta)
        Dim importeotrasDeudas As Double
        Dim fila As Integer
        With lvListadoPasivo
            If tablaotrasDeudasCp.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    3. Otras deudas a corto plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")
                fila = .Items.Count - 1
                For j As Integer = 0 To tablaotrasDeudasCp.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaotrasDeudasCp.Rows(j).Item("cuenta") & ") " & tablaotrasDeudasCp.Rows(j).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-tablaotrasDeudasCp.Rows(j).Item("total"), , , , ))
                    importeotrasDeudas += -tablaotrasDeudasCp.Rows(j).Item("total")
                Next
                .Items(fila).SubItems(2).Text = FormatNumber(importeotrasDeudas, , , , )
            End If
        End With
        Return importeotrasDeudas
    End Function

    ''' <summary>
    ''' Unlike the other sections, only rows whose total is below zero are listed and summed. Rows
    ''' with a zero or positive balance are skipped. For totals -300 and 200, only the first row is
    ''' shown and the subtotal is 300. The header is still added whenever the query returns any row,
    ''' so it can show 0 if no row is negative.
    ''' </summary>
    Private Function deudasEmpresasGrupoCp(ByVal fechadesde As String, ByVal fechahasta As String) As Double
        Dim strcuentas As String = "5103,5104,5113,5114,5123,5124,5133,5134,5143,5144,5523,5524,5563,5564"
        Dim tablaEmpresaGrupoCp As DataTable = sqlSituacion(strcuentas, fechadesde, fechahasta)
        Dim importeEmpresasGrupoCp As Double
        Dim fila As Integer
        With lvListadoPasivo
            If tablaEmpresaGrupoCp.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("IV. Deudas con empresas del grupo a corto plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")
                fila = .Items.Count - 1
                For j As Integer = 0 To tablaEmpresaGrupoCp.Rows.Count - 1
                    ' The comparison works on the Object value from the DataRow, using late-bound
                    ' conversion.
                    If tablaEmpresaGrupoCp.Rows(j).Item("total") < 0 Then
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).Font = _cursiva
                        .Items(.Items.Count - 1).SubItems.Add("        (" & tablaEmpresaGrupoCp.Rows(j).Item("cuenta") & ") " & tablaEmpresaGrupoCp.Rows(j).Item("descripcion"))
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-tablaEmpresaGrupoCp.Rows(j).Item("total"), , , , ))
                        importeEmpresasGrupoCp += -tablaEmpresaGrupoCp.Rows(j).Item("total")
                    End If
                Next
                .Items(fila).SubItems(2).Text = FormatNumber(importeEmpresasGrupoCp, , , , )
            End If
        End With
        Return importeEmpresasGrupoCp
    End Function

    ''' <summary>
    ''' Works like deudasCp with two children. The header is added first, proveedores and acreedores
    ''' append their rows beneath it, and the header then shows their sum. For example, 800 from
    ''' suppliers plus 150 from other creditors gives 950.
    ''' </summary>
    Private Function acreedoresComerciales(ByVal fechadesde As String, ByVal fechahasta As String) As Double
        Dim fila As Integer
        With lvListadoPasivo
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).Font = _negrita
            .Items(.Items.Count - 1).SubItems.Add("V. Acreedores comerciales y otras cuentas a pagar.")
            .Items(.Items.Count - 1).SubItems.Add("")
            fila = .Items.Count - 1
        End With

        ' proveedores runs before acreedores so that subsection 1 is listed above subsection 2.
        Dim c1 As Double = proveedores(fechadesde, fechahasta)
        Dim c2 As Double = acreedores(fechadesde, fechahasta)
        Dim c As Double = c1 + c2
        lvListadoPasivo.Items(fila).SubItems(2).Text = FormatNumber(c)
        Return c
    End Function

    ''' <summary>
    ''' Leaf section for subsection 1 of acreedoresComerciales. It returns 0 and adds no rows when
    ''' the query is empty.
    ''' </summary>
    Private Function proveedores(ByVal fechadesde As String, ByVal fechahasta As String) As Double
        Dim strcuentas1 As String = "400,401,403,404,405,406"
        Dim tablaProveedores As DataTable = sqlSituacion(strcuentas1, fechadesde, fechahasta)
        Dim c1 As Double
        Dim fila As Integer
        With lvListadoPasivo
            If tablaProveedores.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    1. Proveedores.")
                .Items(.Items.Count - 1).SubItems.Add("")
                fila = .Items.Count - 1
                For j As Integer = 0 To tablaProveedores.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaProveedores.Rows(j).Item("cuenta") & ") " & tablaProveedores.Rows(j).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-tablaProveedores.Rows(j).Item("total"), , , , ))
                    c1 += -tablaProveedores.Rows(j).Item("total")
                Next
                .Items(fila).SubItems(2).Text = FormatNumber(c1, , , , )
            End If
        End With
        Return c1
    End Function

    ''' <summary>
    ''' Leaf section for subsection 2 of acreedoresComerciales, using the same negate-and-sum rule
    ''' as proveedores.
    ''' </summary>
    Private Function acreedores(ByVal fechadesde As String, ByVal fechahasta As String) As Double
        Dim strcuentas1 As String = "41,438,465,466,475,476,477"
        Dim tablaAcreedores As DataTable = sqlSituacion(strcuentas1, fechadesde, fechahasta)
        Dim c1 As Double
        Dim fila As Integer
        With lvListadoPasivo
            If tablaAcreedores.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("    2. Otros acreedores.")
                .Items(.Items.Count - 1).SubItems.Add("")
                fila = .Items.Count - 1
                For j As Integer = 0 To tablaAcreedores.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaAcreedores.Rows(j).Item("cuenta") & ") " & tablaAcreedores.Rows(j).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-tablaAcreedores.Rows(j).Item("total"), , , , ))
                    c1 += -tablaAcreedores.Rows(j).Item("total")
                Next
                .Items(fila).SubItems(2).Text = FormatNumber(c1, , , , )
            End If
        End With
        Return c1
    End Function

    ''' <summary>
    ''' A top-level section with no parent header. Its bold row carries its own subtotal, and the
    ''' whole section is omitted when the query returns no rows.
    ''' </summary>
    Private Function periodificacionesPasivoCp(ByVal fechadesde As String, ByVal fechahasta As String) As Double
        Dim strcuentas As String = "485,568"
        Dim tablaperiodificacionescp As DataTable = sqlSituacion(strcuentas, fechadesde, fechahasta)
        Dim importeperiodificacionesCp As Double
        Dim fila As Integer
        With lvListadoPasivo
            If tablaperiodificacionescp.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add("VI. Periodificaciones a corto plazo.")
                .Items(.Items.Count - 1).SubItems.Add("")
                fila = .Items.Count - 1
                For j As Integer = 0 To tablaperiodificacionescp.Rows.Count - 1
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("        (" & tablaperiodificacionescp.Rows(j).Item("cuenta") & ") " & tablaperiodificacionescp.Rows(j).Item("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(-tablaperiodificacionescp.Rows(j).Item("total"), , , , ))
                    importeperiodificacionesCp += -tablaperiodificacionescp.Rows(j).Item("total")
                Next
                .Items(fila).SubItems(2).Text = FormatNumber(importeperiodificacionesCp, , , , )
            End If
        End With
        Return importeperiodificacionesCp
    End Function

    ''' <summary>
    ''' Every row of both lists must hold numeric text in its amount column when this runs, because
    ''' CDbl would throw on non-numeric text. The section functions in this file meet that rule by
    ''' filling each header's amount after its detail rows.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        Dim tabla As New DataTable("registros")
        tabla.Columns.Add("concepto")
        tabla.Columns.Add("importe")
        Dim fila As DataRow = tabla.NewRow

        With lvListadoActivo
            For i As Integer = 0 To .Items.Count - 1
                fila = tabla.NewRow
                fila("concepto") = .Items(i).SubItems(1).Text
                ' The amount text is parsed back into a number and formatted again, so the printed
                ' value follows the same FormatNumber defaults as the list.
                fila("importe") = FormatNumber(CDbl(.Items(i).SubItems(2).Text), , , , )
                tabla.Rows.Add(fila)
            Next
        End With
        ' A blank separator row is followed by the asset total taken from lbTotalActivo rather
        ' than recomputed from the rows. The label must therefore already hold a numeric value.
        fila = tabla.NewRow
        fila("concepto") = ""
        fila("importe") = ""
        tabla.Rows.Add(fila)
        fila = tabla.NewRow
        fila("concepto") = "TOTAL ACTIVO (A+B)"
        fila("importe") = FormatNumber(CDbl(lbTotalActivo.Text), , , , )
        tabla.Rows.Add(fila)

        ' Liability rows follow the asset block in the same table, so the printed report runs in
        ' list order: assets, asset total, then liabilities.
        With lvListadoPasivo
            For i As Integer = 0 To .Items.Count - 1
                fila = tabla.NewRow
                fila("concepto") = .Items(i).SubItems(1).Text
                fila("importe") = FormatNumber(CDbl(.Items(i).SubItems(2).Text), , , , )
                tabla.Rows.Add(fila)
            Next
        End With
        fila = tabla.NewRow
        fila("concepto") = ""
        fila("importe") = ""
        tabla.Rows.Add(fila)
        fila = tabla.NewRow
        fila("concepto") = "TOTAL PASIVO (A+B+C)"
        fila("importe") = FormatNumber(CDbl(lbTotalPasivo.Text), , , , )
        tabla.Rows.Add(fila)

        ' The date arguments use the same text concatenation that the LostFocus handlers validate
        ' with IsDate.
        modLibros.ImprimirBS(tabla, txtDesdeFecha.Text + lbDesdeEjercicio.Text, txtHastaFecha.Text + lbHastaEjercicio.Text)

    End Sub

    ''' <summary>
    ''' An empty box is left alone and nothing is reloaded. If the text plus the year label is not a
    ''' date, the text is reshaped as if typed without a separator. For example, "0503" becomes
    ''' "05/03" through Mid(…,1,2) &amp; "/" &amp; Mid(…,3,2). If it is still invalid, a message is
    ''' shown and the box resets to "01/01", and the list is not reloaded for that reset.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            If IsDate(txtDesdeFecha.Text + lbDesdeEjercicio.Text) Then
                cargarListado()
            Else
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text + lbDesdeEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the start-date handler, but an invalid entry resets to "31/12". The list is reloaded
    ''' only when the entered text forms a valid date.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            If IsDate(txtHastaFecha.Text + lbHastaEjercicio.Text) Then
                cargarListado()
            Else
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text + lbHastaEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtHastaFecha.Text = "31/12"
                End If
            End If
        End If
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' The Focused check limits reloading to selections made while the control has focus.
        ' Changes made in code, such as binding the DataSource in cargarActividades, do not
        ' trigger cargarListado.
        If txtActividad.Focused Then
            cargarListado()
        End If
    End Sub


    ''' <summary>
    ''' Binds the activity table to the combo box, using column "id" as the value and "actividad" as
    ''' the shown text. It then sets the displayed text to the all-activities label.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim actividad As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = actividad
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.Text = "Todas las Actividades"
    End Sub

    ''' <summary>
    ''' Does nothing if the dialog is cancelled or the file name is empty. Otherwise it builds the
    ''' same concept/amount table as the print handler. The progress form is shown while the table
    ''' is built and closed before modLibros.ImprimirBSPdf writes the file.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim NombreArchivo As String = ""
        With sfdPdf
            .Filter = "Archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            ' The suggested file name is the form's caption.
            .FileName = Me.Text
            Dim resultado As DialogResult = .ShowDialog()
            If resultado = DialogResult.OK AndAlso .FileName <> "" Then
                NombreArchivo = sfdPdf.FileName
                frmProgreso.Show()
                ' The bar's maximum is sized from both list counts plus 4, while cPb advances once
                ' before the form closes.
                frmProgreso.pbProceso.Maximum = lvListadoActivo.Items.Count + lvListadoPasivo.Items.Count + 4
                Dim cPb As Integer = 0
                Dim tabla As New DataTable("registros")
                tabla.Columns.Add("concepto")
                tabla.Columns.Add("importe")
                Dim fila As DataRow = tabla.NewRow

                With lvListadoActivo
                    For i = 0 To .Items.Count - 1
                        fila = tabla.NewRow
                        fila("concepto") = .Items(i).SubItems(1).Text
                        fila("importe") = FormatNumber(CDbl(.Items(i).SubItems(2).Text), , , , )
                        tabla.Rows.Add(fila)
                    Next
                End With
                fila = tabla.NewRow
                fila("concepto") = ""
                fila("importe") = ""
                tabla.Rows.Add(fila)
                fila = tabla.NewRow
                fila("concepto") = "TOTAL ACTIVO (A+B)"
                fila("importe") = FormatNumber(CDbl(lbTotalActivo.Text), , , , )
                tabla.Rows.Add(fila)

                With lvListadoPasivo
                    For i = 0 To .Items.Count - 1
                        fila = tabla.NewRow
                        fila("concepto") = .Items(i).SubItems(1).Text
                        fila("importe") = FormatNumber(CDbl(.Items(i).SubItems(2).Text), , , , )
                        tabla.Rows.Add(fila)
                    Next
                End With
                fila = tabla.NewRow
                fila("concepto") = ""
                fila("importe") = ""
                tabla.Rows.Add(fila)
                fila = tabla.NewRow
                fila("concepto") = "TOTAL PASIVO (A+B+C)"
                fila("importe") = FormatNumber(CDbl(lbTotalPasivo.Text), , , , )
                tabla.Rows.Add(fila)
                ' The progress update happens once, after the whole table is built.
                cPb += 1
                frmProgreso.Progreso(cPb)
                frmProgreso.Close()
                modLibros.ImprimirBSPdf(tabla, txtDesdeFecha.Text + lbDesdeEjercicio.Text, txtHastaFecha.Text + lbHastaEjercicio.Text, NombreArchivo)
            End If
        End With
    End Sub

    Private Sub frmInformBs_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing during FormClosing means this instance cannot be shown again after it closes,
        ' so a caller must create a new one.
        Me.Dispose()
    End Sub

End Class
