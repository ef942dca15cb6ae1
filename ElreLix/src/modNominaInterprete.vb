' Reads figures from a scanned payroll image by laying translucent marker panels over stored
' regions of the form's picture box, reading the text under each panel, and cleaning it by field
' type, then posts the results into the form's journal-entry list view. interpretar drives the
' process: buscarRwSubcuenta picks the matching subject row, and each field's stored region string
' goes through mapearImagenInterprete, which builds the panels, reads them through
' interpretarFagmentos and cleans them with depurarInterpretacion according to lbPatron's current
' text. Region strings are "XxYxWxH" segments joined by ";", the same format guardarInterpretado
' writes back to the database. NuevaInterpretacion and tamañoReferencia share the module-level
' pnSelector, so a new panel must be created before it can be resized.
Imports ElreLix.modConexion
Imports ElreLix.modConexionServer
Imports ElreLix.modFunciones_comunes
Imports System.Text.RegularExpressions

Module modNominaInterprete

    ''' <summary>
    ''' Most recently created marker panel, shared by mapearImagenInterprete, NuevaInterpretacion
    ''' and tamañoReferencia; tamañoReferencia resizes whichever panel was created last.
    ''' </summary>
    Dim pnSelector As Panel
    ''' <summary>
    ''' Alpha 75 of 255 keeps markers see-through so the scanned text stays visible under them; the
    ''' selected marker uses the same alpha in blue.
    ''' </summary>
    Dim colorMarcador As Color = Color.FromArgb(75, Color.Cyan)
    Dim colorMarcadorSeleccionado As Color = Color.FromArgb(75, Color.Blue)

    Friend Sub interpretar(frmEditarNominaInterprete As frmEditarNominaInterprete, tbSujetos As DataTable)
        ' Nothing comes back when the table is empty or no row matches the scanned header and
        ' footer bands, and then nothing on the form is touched.
        Dim rwSujeto As DataRow = buscarRwSubcuenta(tbSujetos, frmEditarNominaInterprete)
        If Not IsNothing(rwSujeto) Then
            ' The year label's text minus any "/" is converted to an Integer and compared with the
            ' year read from the image.
            Dim ejercicio As Integer = frmEditarNominaInterprete.lbejercicio.Text.Replace("/", "")
            Dim sujeto As String
            Dim valorRecibido As String
            Dim valorIrpf As String
            Dim valorDevengado As String
            Dim valorSegSoc As String
            Dim valorPlanPensiones As String
            Dim totalLiquido As Decimal
            Dim totalIrpf As Decimal
            Dim totalDevengo As Decimal
            Dim totalSegSOc As Decimal
            Dim totalPlanpensiones As Decimal
            Dim totalTc1 As Decimal
            ' Each field column of the subject row holds a stored region string, not a value;
            ' mapearImagenInterprete reads the image at that region.
            If Not IsDBNull(rwSujeto.Item("fecha")) Then
                frmEditarNominaInterprete.lbPatron.Text = "Fecha"
                Dim valor As String = DateTime.Now.ToShortDateString
                frmEditarNominaInterprete.pbInterprete.Controls.Clear()
                frmEditarNominaInterprete.pbInterprete.Refresh()
                valor = mapearImagenInterprete(rwSujeto.Item("fecha"), "", 0, True, frmEditarNominaInterprete)
                If valor <> "" Then
                    ' A year mismatch stops the whole interpretation here, so no subject, amounts
                    ' or TC1 are written to the list view.
                    If CDate(valor).Year <> ejercicio Then
                        MsgBox("La fecha de la factura no coincide con el ejercicio actual", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso")
                        Exit Sub
                    Else
                        frmEditarNominaInterprete.txtFecha.Text = formatoDDMM(valor, Date.Now.Year)
                    End If

                End If
            End If
            ' The list view needs at least six rows in a fixed order: 0 liquido, 1 IRPF, 2
            ' devengo, 3 company social security, 4 pension plan, 5 TC1.
            If Not IsDBNull(rwSujeto.Item("sujeto")) Then
                sujeto = rwSujeto.Item("sujeto")
                frmEditarNominaInterprete.lbIdSujeto.Text = rwSujeto.Item("idSujeto")
                Dim itemCtaSs As ListViewItem = frmEditarNominaInterprete.lvAsiento.Items.Item(0)
                itemCtaSs.SubItems.Item(1).Text = rwSujeto.Item("idSubcuenta")
                itemCtaSs.SubItems.Item(2).Text = "(" & rwSujeto.Item("codSubcuenta") & ") " & rwSujeto.Item("conceptoSubcuenta")
                ' The subject is appended rather than assigned, so running interpretar twice on
                ' the same entry adds the name twice to every concept.
                itemCtaSs.SubItems.Item(3).Text &= " " & sujeto
                For i As Integer = 1 To frmEditarNominaInterprete.lvAsiento.Items.Count - 1 Step 1
                    With frmEditarNominaInterprete.lvAsiento.Items.Item(i).SubItems.Item(3)
                        .Text &= " " & sujeto
                    End With
                Next
                valorRecibido = ""
                If Not IsDBNull(rwSujeto.Item("liquido")) Then
                    ' Panels from the previous field are cleared first because
                    ' interpretarFagmentos reads every panel on the picture box; lbPatron is set
                    ' before each read because it selects the cleaning rules in
                    ' depurarInterpretacion.
                    frmEditarNominaInterprete.pbInterprete.Controls.Clear()
                    frmEditarNominaInterprete.pbInterprete.Refresh()
                    frmEditarNominaInterprete.lbPatron.Text = "LIQUIDO"
                    valorRecibido = mapearImagenInterprete(rwSujeto.Item("liquido"), "", 0, True, frmEditarNominaInterprete)
                    frmEditarNominaInterprete.lvAsiento.Items.Item(0).SubItems.Item(5).Text = valorRecibido
                End If
                valorIrpf = ""
                If Not IsDBNull(rwSujeto.Item("irpf")) Then
                    frmEditarNominaInterprete.pbInterprete.Controls.Clear()
                    frmEditarNominaInterprete.pbInterprete.Refresh()
                    frmEditarNominaInterprete.lbPatron.Text = "IRPF"
                    valorIrpf = mapearImagenInterprete(rwSujeto.Item("irpf"), "", 0, True, frmEditarNominaInterprete)
                    frmEditarNominaInterprete.lvAsiento.Items.Item(1).SubItems.Item(5).Text = valorIrpf
                End If
                valorDevengado = ""
                If Not IsDBNull(rwSujeto.Item("devengo")) Then
                    frmEditarNominaInterprete.pbInterprete.Controls.Clear()
                    frmEditarNominaInterprete.pbInterprete.Refresh()
                    frmEditarNominaInterprete.lbPatron.Text = "DEVENGADO"
                    valorDevengado = mapearImagenInterprete(rwSujeto.Item("devengo"), "", 0, True, frmEditarNominaInterprete)
                    ' Devengo and company social security go into column 4 while the other amounts
                    ' go into column 5.
                    frmEditarNominaInterprete.lvAsiento.Items.Item(2).SubItems.Item(4).Text = valorDevengado
                End If
                valorSegSoc = ""
                If Not IsDBNull(rwSujeto.Item("segSocEmpresa")) Then
                    frmEditarNominaInterprete.pbInterprete.Controls.Clear()
                    frmEditarNominaInterprete.pbInterprete.Refresh()
                    frmEditarNominaInterprete.lbPatron.Text = "SEG. SOC. EMPRESA"
                    valorSegSoc = mapearImagenInterprete(rwSujeto.Item("segSocEmpresa"), "", 0, True, frmEditarNominaInterprete)
                    frmEditarNominaInterprete.lvAsiento.Items.Item(3).SubItems.Item(4).Text = valorSegSoc
                End If
                valorPlanPensiones = ""
                If Not IsDBNull(rwSujeto.Item("planPensiones")) Then
                    frmEditarNominaInterprete.pbInterprete.Controls.Clear()
                    frmEditarNominaInterprete.pbInterprete.Refresh()
                    frmEditarNominaInterprete.lbPatron.Text = "PLAN PENSIONES"
                    valorPlanPensiones = mapearImagenInterprete(rwSujeto.Item("planPensiones"), "", 0, True, frmEditarNominaInterprete)
                    frmEditarNominaInterprete.lvAsiento.Items.Item(4).SubItems.Item(5).Text = valorPlanPensiones

                End If

                'calcular tc1
                frmEditarNominaInterprete.pbInterprete.Controls.Clear()
                frmEditarNominaInterprete.pbInterprete.Refresh()
                frmEditarNominaInterprete.lbPatron.Text = "TC1"
                ' A field that was not read, or was read as empty, counts as 0 in the TC1
                ' calculation.
                If valorRecibido <> "" Then
                    totalLiquido = valorRecibido
                Else
                    totalLiquido = 0
                End If
                If valorIrpf <> "" Then
                    totalIrpf = valorIrpf
                Else
                    totalIrpf = 0
                End If
                If valorDevengado <> "" Then
                    totalDevengo = valorDevengado
                Else
                    totalDevengo = 0
                End If
                If valorSegSoc <> "" Then
                    totalSegSOc = valorSegSoc
                Else
                    totalSegSOc = 0
                End If
                If valorPlanPensiones <> "" Then
                    totalPlanpensiones = valorPlanPensiones
                Else
                    totalPlanpensiones = 0
                End If

                ' TC1 is what makes column 5 equal column 4; for example, devengo 1500 and social
                ' security 450 against liquido 1200, IRPF 150 and plan 0 give 1950 - 1350 = 600,
                ' so both columns total 1950.
                totalTc1 = (totalDevengo + totalSegSOc) - (totalLiquido + totalIrpf + totalPlanpensiones)
                frmEditarNominaInterprete.lvAsiento.Items.Item(5).SubItems.Item(5).Text = FormatNumber(totalTc1)

                ' Runs only after every amount, including TC1, is in place.
                frmEditarNominaInterprete.calcularDescuadre()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Identifies the payroll's subject by reading two bands of the image and looking for a row
    ''' whose normalized name, CIF or NSS appears as a substring of the text read.
    ''' </summary>
    Private Function buscarRwSubcuenta(tbSujetos As DataTable, frmEditarNominaInterprete As frmEditarNominaInterprete) As DataRow
        Dim encontrada As Boolean
        Dim rwSujeto As DataRow
        ' The header band spans the full width from the top, with height one third of the
        ' reference height plus 20; for a 600x900 reference this gives "0x0x600x320".
        Dim altura As Double = FormatNumber((frmEditarNominaInterprete.PBORIGEN_H / 3) + 20)
        Dim anchura As Double = frmEditarNominaInterprete.PBORIGEN_W
        Dim yStringAltura As String = "0x0x" & anchura & "x" & altura
        ' The footer band is the bottom fifth; with the same 600x900 reference it is
        ' "0x720x600x180", and both bands are read in one call joined by ";".
        altura = FormatNumber(frmEditarNominaInterprete.PBORIGEN_H / 5)
        anchura = frmEditarNominaInterprete.PBORIGEN_W
        Dim yString = "0x" & frmEditarNominaInterprete.PBORIGEN_H - altura & "x" & anchura & "x" & altura
        Dim cifInterpretado = mapearImagenInterprete(yStringAltura & ";" & yString, "", 0, True, frmEditarNominaInterprete).Trim
        ' When the text contains "#", the piece between the first and second "#" is dropped and
        ' the pieces on either side are joined.
        Dim cifSplit = cifInterpretado.Split({"#"}, StringSplitOptions.None)
        If cifSplit.Length > 1 Then
            cifInterpretado = cifSplit(0)
            Dim densidad As String = cifSplit(1)
            If cifSplit.Length > 2 Then
                cifInterpretado &= cifSplit(2)
            End If
        End If

        ' Separators, spaces and the ";" between the two bands are stripped and the text is
        ' uppercased, so row values normalized the same way match even if they were split by
        ' spacing or punctuation.
        cifInterpretado = Regex.Replace(cifInterpretado, "[^0-9a-zA-Z#]", "", RegexOptions.None).ToUpper

        If tbSujetos.Rows.Count = 0 Then
            Return Nothing
        End If

        If encontrada Then
            rwSujeto = tbSujetos.Rows.Item(0)
        Else
            ' Rows are tried in table order and each row checks name, then CIF, then NSS; the
            ' first substring hit wins. Empty normalized values are skipped because an empty
            ' string would match any text.
            For f As Integer = 0 To tbSujetos.Rows.Count - 1 Step 1
                Dim val = Regex.Replace(tbSujetos.Rows.Item(f).Item("sujeto").ToString.Trim, "[^0-9a-zA-Z]", "", RegexOptions.None).ToUpper
                If val <> "" Then
                    If cifInterpretado.IndexOf(val) > -1 Then
                        rwSujeto = tbSujetos.Rows.Item(f)
                        encontrada = True
                        Exit For
                    End If
                End If
                val = Regex.Replace(tbSujetos.Rows.Item(f).Item("cif").ToString.Trim, "[^0-9a-zA-Z]", "", RegexOptions.None).ToUpper
                If val <> "" Then
                    If cifInterpretado.IndexOf(val) > -1 Then
                        rwSujeto = tbSujetos.Rows.Item(f)
                        encontrada = True
                        Exit For
                    End If
                End If
                val = Regex.Replace(tbSujetos.Rows.Item(f).Item("NSS").ToString.Trim, "[^0-9a-zA-Z]", "", RegexOptions.None).ToUpper
                If val <> "" Then
                    If cifInterpretado.IndexOf(val) > -1 Then
                        rwSujeto = tbSujetos.Rows.Item(f)
                        encontrada = True
                        Exit For
                    End If
                End If
                If encontrada Then
                    Exit For
                End If
            Next
        End If

        Return rwSujeto

    End Function

    ''' <summary>
    ''' Places one marker panel per ";"-separated "XxYxWxH" segment, reads all panels together and
    ''' returns their cleaned texts joined by ";"; an empty coordinate string returns "" without
    ''' touching the picture box.
    ''' </summary>
    Friend Function mapearImagenInterprete(coordenadas As String, coordenadasComplementarias As String, desplazamientoY As Integer, limpiarControles As Boolean, frmEditarNominaInterprete As frmEditarNominaInterprete) As String
        If coordenadas = "" Then
            Return ""
        End If
        Dim resultadoListas = ""
        Dim pb As PictureBox
        Try
            pb = frmEditarNominaInterprete.pbInterprete
        Catch ex As Exception
            Return resultadoListas
        End Try
        ' Each segment must have at least four numeric parts, or CDbl or the indexing throws;
        ' stored numbers are converted against PBORIGEN_W and PBORIGEN_H, the width and height of
        ' the reference image.
        Dim SplitPuntoYComa = coordenadas.ToString.Split({";"}, StringSplitOptions.None)

        For cx = 0 To SplitPuntoYComa.Length - 1 Step 1
            Dim SplitEquix = SplitPuntoYComa(cx).Split({"x"}, StringSplitOptions.None)
            pnSelector = New Panel
            ' Panels are named by their position among the picture box's children, so names are
            ' unique only while the box is not cleared in between.
            pnSelector.Name = pb.Controls.Count
            Dim x As Double = calcularProporcionesInterpretar(frmEditarNominaInterprete.pbInterprete, frmEditarNominaInterprete.PBORIGEN_W, CDbl(SplitEquix(0)), "x")
            Dim y As Double = calcularProporcionesInterpretar(frmEditarNominaInterprete.pbInterprete, frmEditarNominaInterprete.PBORIGEN_H, CDbl(SplitEquix(1)), "y")
            pnSelector.Location = New Point(x, y)
            Dim w As Double = calcularProporcionesInterpretar(frmEditarNominaInterprete.pbInterprete, frmEditarNominaInterprete.PBORIGEN_W, CDbl(SplitEquix(2)), "x")
            Dim h As Double = calcularProporcionesInterpretar(frmEditarNominaInterprete.pbInterprete, frmEditarNominaInterprete.PBORIGEN_H, CDbl(SplitEquix(3)), "y")
            pnSelector.Size = New Size(w, h)
            pnSelector.BackColor = colorMarcador
            AddHandler pnSelector.Click, AddressOf clickSeleccionarMarecador
            pb.Controls.Add(pnSelector)
        Next

        ' Any panels already on the picture box are read as well, which is why callers clear it
        ' before each field.
        resultadoListas = interpretarFagmentos(frmEditarNominaInterprete)

        ' Passing False leaves the markers on screen so they can be clicked, adjusted or saved
        ' with guardarInterpretado.
        If limpiarControles Then
            pb.Controls.Clear()
        End If
        pb.Refresh()

        'devolver
        Return resultadoListas

    End Function

    ''' <summary>
    ''' Uses the form's default instance, not a form passed in; it resets every marker to the normal
    ''' color, highlights the clicked one and stores it in pnMarcadorSeleccionado.
    ''' </summary>
    Private Sub clickSeleccionarMarecador(sender As Object, e As EventArgs)

        Dim s As Panel = sender
        'pasar todas a gris
        For Each pn As Control In frmEditarNominaInterprete.pbInterprete.Controls
            pn.BackColor = colorMarcador
        Next
        frmEditarNominaInterprete.pnMarcadorSeleccionado = s
        frmEditarNominaInterprete.pnMarcadorSeleccionado.BackColor = colorMarcadorSeleccionado
        ' Moves focus back to the picture box so it receives the following input instead of the
        ' clicked panel.
        frmEditarNominaInterprete.pbInterprete.Select()
    End Sub

    ''' <summary>
    ''' Every child of the picture box must be a Panel for this loop's cast; fragments that clean to
    ''' "" are left out, so the joined result can have fewer pieces than there are panels.
    ''' </summary>
    Friend Function interpretarFagmentos(frmEditarNominaInterprete As frmEditarNominaInterprete)
        Dim resultadoListas = ""
        For Each c As Panel In frmEditarNominaInterprete.pbInterprete.Controls
            Dim s As String = interpretarFragmento(frmEditarNominaInterprete.pbInterprete, c)
            ' The cleaning rules follow lbPatron's current text, so that label must be set before
            ' the read.
            s = depurarInterpretacion(s, frmEditarNominaInterprete.lbPatron.Text)
            If s <> "" Then
                If resultadoListas <> "" Then
                    resultadoListas &= ";"
                End If
                resultadoListas &= s
            End If
        Next

        Return resultadoListas

    End Function

    ''' <summary>
    ''' "Subcuenta" is only trimmed and "Fecha" is reduced to digits before formatting; every other
    ''' label, such as "LIQUIDO" or "TC1", goes through the numeric cleanup below.
    ''' </summary>
    Private Function depurarInterpretacion(interpretacion As String, campo As String)
        Dim foo As String = campo
        Select Case foo
            Case "Subcuenta"
                Return interpretacion.Trim
            Case "Fecha"
                interpretacion = ReemplazarMesesPorNumeros(interpretacion) ' prevenir que esté en letras
                ' The letter S is read as 5 before the non-digits are stripped, so that digit is
                ' not lost.
                interpretacion = interpretacion.Replace("S", "5") 'a veces confunde la s con 5
                interpretacion = Regex.Replace(interpretacion, "[^0-9]", "", RegexOptions.None)
                If interpretacion = "" Then
                Else
                    interpretacion = formatoCortoFecha(interpretacion, Date.Now.Year)
                End If
            Case Else

                Dim intento As Integer = 0
                ' Each pass strips at most one bad leading character and one trailing non-digit,
                ' so up to eleven passes let a string such as "--12,5-" settle into a number.
                While intento <= 10
                    interpretacion = Regex.Replace(interpretacion, "[^0-9.,-]", "", RegexOptions.None)
                    If interpretacion = "" Then
                        Exit While
                    End If
                    'comprobar primer digito
                    Dim p As New System.Text.RegularExpressions.Regex("[0-9]")
                    ' A leading minus is kept so negative amounts survive; any other leading
                    ' non-digit, such as "." in ".5", is removed.
                    If Not p.IsMatch(interpretacion.Substring(0, 1)) Then
                        If interpretacion.Substring(0, 1) <> "-" Then
                            'el primer digito no es ni un numero ni un signo <0. eliminar
                            interpretacion = interpretacion.Remove(0, 1)
                        End If
                    End If
                    If interpretacion = "" Then
                        Exit While
                    End If
                    'comprobar último digito
                    If Not p.IsMatch(interpretacion.Substring(interpretacion.Length - 1, 1)) Then
                        interpretacion = interpretacion.Remove(interpretacion.Length - 1, 1)
                    End If

                    'comporbar que no hay mas dde una coma, si hay. eliminarla y 
                    If interpretacion.Contains(".") And interpretacion.Contains(",") Then ' no puede haber , y punto. es un 1000 eliminar p.
                        interpretacion = interpretacion.Replace(".", "")
                    End If

                    Dim comas = (From c As Char In interpretacion Where CStr(c) = ",").Select(Function(c As Char) c).Count
                    ' Commas are removed from the left until one remains, so "1,234,56" becomes
                    ' "1234,56" and the last comma stays as the decimal separator.
                    If comas > 1 Then
                        Dim registro As Integer = 0
                        For x As Integer = 0 To Len(interpretacion) - 1 Step 1
                            Try
                                If CStr(interpretacion(x)) = "," Then
                                    interpretacion = interpretacion.Remove(x, 1)
                                    registro += 1
                                    If comas - 1 = registro Then
                                        Exit For
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    End If
                    Dim puntos = interpretacion.Split({"."}, StringSplitOptions.None).Length - 1
                    ' A single dot with no comma is taken as the decimal separator: "12.50"
                    ' becomes "12,50".
                    If puntos = 1 Then
                        Dim comas2 = interpretacion.Split({","}, StringSplitOptions.None).Length - 1
                        If comas2 = 0 Then
                            interpretacion = interpretacion.Replace(".", ",")
                        Else
                            interpretacion = interpretacion.Replace(".", "")
                        End If
                    End If

                    ' IsNumeric and FormatNumber use the current culture, so the comma-decimal
                    ' form produced above parses as intended only where the comma is the decimal
                    ' separator.
                    If IsNumeric(interpretacion) Then
                        interpretacion = FormatNumber(interpretacion)
                    End If
                    If interpretacion = "" Then
                        Exit While
                    Else
                        If IsNumeric(interpretacion) Then
                            Exit While
                        End If
                    End If

                    intento += 1
                End While

        End Select
        Return interpretacion.Trim
    End Function

    ''' <summary>
    ''' Starts a new region with its corner at (x, y) in picture-box coordinates, first removing all
    ''' existing markers, so one new region replaces any earlier ones.
    ''' </summary>
    Friend Sub NuevaInterpretacion(frmEditarNominaInterprete As frmEditarNominaInterprete, x As Integer, y As Integer)


        frmEditarNominaInterprete.pbInterprete.Controls.Clear()
        pnSelector = New Panel
        pnSelector.Name = frmEditarNominaInterprete.pbInterprete.Controls.Count
        pnSelector.Location = New Point(x, y)
        pnSelector.BackColor = colorMarcador
        AddHandler pnSelector.Click, AddressOf clickSeleccionarMarecador
        frmEditarNominaInterprete.pbInterprete.Controls.Add(pnSelector)

    End Sub
    ''' <summary>
    ''' Resizes the last created marker so its bottom-right corner lands at (x, y); for example, a
    ''' panel at (50,40) with (150,90) becomes 100x50. Errors are swallowed, including when no panel
    ''' has been created yet.
    ''' </summary>
    Friend Sub tamañoReferencia(x As Integer, y As Integer)

        Try
            pnSelector.Size = New Size(x - pnSelector.Left, y - pnSelector.Top)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Turns every marker on the picture box back into the "XxYxWxH;..." format read by
    ''' mapearImagenInterprete and stores it in the campo column of cont_nominas_ocr.
    ''' </summary>
    Friend Sub guardarInterpretado(frmEditarNominaInterprete As frmEditarNominaInterprete, campo As String)

        Dim resultado As String = ""

        For Each c As Control In frmEditarNominaInterprete.pbInterprete.Controls

            If resultado <> "" Then
                resultado &= ";"
            End If
            ' Position and size go through calcularProporcionesGuardar with the same PBORIGEN
            ' reference width and height that mapearImagenInterprete uses when it reads the string
            ' back.
            Dim x As Double = calcularProporcionesGuardar(frmEditarNominaInterprete.pbInterprete, frmEditarNominaInterprete.PBORIGEN_W, c.Left, "x")
            Dim y As Double = calcularProporcionesGuardar(frmEditarNominaInterprete.pbInterprete, frmEditarNominaInterprete.PBORIGEN_H, c.Top, "y")
            Dim w As Double = calcularProporcionesGuardar(frmEditarNominaInterprete.pbInterprete, frmEditarNominaInterprete.PBORIGEN_W, c.Width, "x")
            Dim h As Double = calcularProporcionesGuardar(frmEditarNominaInterprete.pbInterprete, frmEditarNominaInterprete.PBORIGEN_H, c.Height, "y")

            resultado &= CStr(x) & "x" & CStr(y) & "x" & CStr(w) & "x" & CStr(h)

        Next

        'guardar
        execSql("UPDATE cont_nominas_ocr SET " & campo & "='" & resultado & "'", bdEmpresaServer)

    End Sub

End Module
