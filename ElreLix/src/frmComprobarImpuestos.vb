' Cross-checks the tax returns that companies were required to file for a chosen year and period
' against a spreadsheet exported from the tax agency, then optionally writes each filed return's
' CSV code into that company's own database. iniciarComprobacion loads active companies and their
' model columns, reads the Excel sheet into an index keyed by CIF, model and year, and fills
' lvListado with one row per company showing filed models, pending models and CSV codes.
' btnAceptar_Click reads those rows back, packs them into a SolicitudGuardar and hands it to
' bgwGuardar, whose worker calls GuardarCsvModelo once per model. The list's column layout from
' insertarFila is the contract between the two halves: the save step relies on it.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmComprobarImpuestos

    ''' <summary>
    ''' One usable row of the imported spreadsheet, holding the CIF taken from the holder text, the
    ''' model number, the year, the normalized period and the CSV extracted from the row's URL.
    ''' </summary>
    Private Class RegistroImpuesto

        Public Property Cif As String

        Public Property Modelo As Integer

        Public Property Ejercicio As Integer

        Public Property Periodo As String

        Public Property Csv As String

        Public Property LineaOriginal As String

    End Class

    ''' <summary>
    ''' One company to save. Modelos and Codigos are parallel arrays, so position i of each belongs
    ''' to the same return; btnAceptar_Click rejects rows where their lengths differ.
    ''' </summary>
    Private Class EmpresaGuardar

        Public Property IdEmpresa As Integer

        Public Property Modelos As String()

        Public Property Codigos As String()

    End Class

    ''' <summary>
    ''' Snapshot of the year, period and companies built on the UI thread and passed to the
    ''' background worker as its argument, so the worker never reads form controls.
    ''' </summary>
    Private Class SolicitudGuardar

        Public Property Ejercicio As Integer

        Public Property Periodo As String

        Public Property Empresas As New List(Of EmpresaGuardar)()

    End Class

    ''' <summary>
    ''' Column names in empresa_obligaciones that mark which models a company must file; this order
    ''' sets the order of models and CSVs in each list row.
    ''' </summary>
    Private ReadOnly columnasModelos As String() = {
        "mod_111",
        "mod_115",
        "mod_130",
        "mod_123",
        "mod_131",
        "mod_303",
        "mod_349"}


#Region "Eventos clic"

    ''' <summary>
    ''' Passes the fixed consultation page address to AbrirConShell so the user can download the
    ''' spreadsheet this form imports.
    ''' </summary>
    Private Sub linkDescargaFichero_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkDescargaFichero.LinkClicked

        AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?EJERCICIO=0")

    End Sub

    ''' <summary>
    ''' Picking a file immediately runs the check, using the year and period already selected.
    ''' </summary>
    Private Sub btnBuscarRuta_Click(sender As Object, e As EventArgs) Handles btnBuscarRuta.Click

        ' Buscar ruta

        With ofdBuscarRuta

            .Title = "Seleccionar ruta excel"
            ' Cleared first so that a cancelled dialog leaves FileName empty and the check below
            ' is skipped.
            .FileName = ""
            .ShowDialog()

            ' Comprobar que ha seleccionado algun fichero
            If .FileName <> "" Then

                txtRuta.Text = .FileName

                ' Iniciar la consulta de datos

                iniciarComprobacion()

            End If

        End With

    End Sub

    Private Sub txtPeriodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtPeriodo.SelectedIndexChanged

        'hay que poner el focused para poder gestionar del ctr+v
        If txtPeriodo.Focused = True Then

            iniciarComprobacion()

        End If

    End Sub

    ''' <summary>
    ''' Same rule as the period selector: only changes made while the control has focus start a new
    ''' check.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged

        If udEjercicio.Focused = True Then

            iniciarComprobacion()

        End If

    End Sub

    ''' <summary>
    ''' Builds the whole result list from scratch: loads companies from the common database, indexes
    ''' the spreadsheet, then for each company looks up every model it must file and adds one row
    ''' with its filed and pending models.
    ''' </summary>
    Private Sub iniciarComprobacion()

        ' Both a file and a period are needed; without them nothing is cleared or reloaded.
        If txtRuta.Text.Trim() = "" OrElse txtPeriodo.Text.Trim() = "" Then

            Return

        End If

        Dim dtEmpresas As DataTable

        Try

            ' Only 0A and 1T to 4T map to a date; any other period makes obtenerFechaPeriodo throw,
            ' and the error is shown below as the file's errors are.
            ' For example, 2T of 2024 uses 30 June 2024 as the cut-off date for active activities.
            Dim fechaDbPeriodo As String =
            formatoFechaDb(obtenerFechaPeriodo())

            ' Cargar las empresas activas a la fecha del periodo.
            ' No se filtra por modelo, porque cada empresa tiene un conjunto distinto de modelos.

            dtEmpresas =
            consultar("
SELECT 
    empresas.id, 
    empresas.cif, 
    CONCAT(empresas.nombre, ' ', empresas.apellido1, ' ', empresas.apellido2) nombreEmpresa,  
    empresa_obligaciones.*  
FROM empresas 
JOIN empresa_obligaciones 
    ON empresas.id = empresa_obligaciones.idempresa
WHERE empresas.inactiva = 0
AND EXISTS (
    SELECT 1
    FROM empresa_actividades ea
    WHERE ea.idempresa = empresas.id
      AND ea.baja IS NULL
      AND ea.alta <= '" & fechaDbPeriodo & "'
)
ORDER BY empresas.nombre, empresas.apellido1, empresas.apellido2
", bdComunServer)

        Catch ex As Exception

            MessageBox.Show(
                "Error al cargar el fichero: " & ex.Message,
                "Importación",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error
            )

            Return

        End Try

        Dim ruta As String =
        txtRuta.Text.Trim()

        Dim periodo As String =
        txtPeriodo.Text.Trim().ToUpper()

        Dim ejercicio As Integer =
        Convert.ToInt32(udEjercicio.Value)

        Dim obj As Excel.Application =
        Nothing

        Dim libro As Excel.Workbook =
        Nothing

        Dim hoja As Excel.Worksheet =
        Nothing

        Dim rngDatos As Excel.Range =
        Nothing

        ' The progress bar counts companies, not spreadsheet rows, since the loop below advances
        ' once per company.
        frmProgreso.Show()
        frmProgreso.pbProceso.Minimum = 0

        frmProgreso.pbProceso.Maximum =
        dtEmpresas.Rows.Count

        frmProgreso.pbProceso.Value = 0

        ' Repainting is suspended while rows are added; BeginUpdate runs before the Try so the
        ' Finally block can always pair it with EndUpdate.
        lvListado.BeginUpdate()

        Try

            obj = CrearExcel()

            ' Excel runs hidden with alerts off so opening the file cannot block on dialogs the
            ' user never sees.
            obj.ScreenUpdating = False

            obj.DisplayAlerts = False

            obj.Visible = False

            ' Opened read-only, and the Finally block closes it without saving, so the source file
            ' is never modified.
            libro = obj.Workbooks.Open(
                ruta,
                ReadOnly:=True
            )

            ' Only the first worksheet is read.
            hoja = libro.Worksheets(1)

            Dim numRegistros As Integer

            ' Obtener el numero de celdas con datos

            numRegistros = hoja.Cells(hoja.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row

            ' numRegistros comes from the last filled cell of column A searching upward; Exit Sub
            ' here still runs the Finally cleanup.
            If numRegistros < 1 Then

                MessageBox.Show(
                    "El fichero no contiene datos.",
                    "Importación",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information
                )

                Exit Sub

            End If

            ' Columns A to H are read in one call; Value2 returns a 1-based two-dimensional array,
            ' which is much faster than reading cells one by one.
            rngDatos =
            hoja.Range("A1:H" & numRegistros.ToString)

            Dim datosExcel As Object =
            rngDatos.Value2

            Dim datos(,) As Object

            If TypeOf datosExcel Is Object(,) Then

                datos =
                DirectCast(datosExcel, Object(,))

            Else

                ' Value2 returns a bare value instead of an array when the range is a single cell;
                ' wrapping it at index (1,1) keeps the 1-based indexing used by
                ' CrearIndiceImpuestos.
                Dim datosAux(1, 1) As Object

                datosAux(1, 1) =
                datosExcel

                datos = datosAux

            End If

            ' The index is built once so each company lookup below is a dictionary hit rather than
            ' a scan of the whole sheet.
            Dim indiceImpuestos As Dictionary(Of String, List(Of RegistroImpuesto)) =
            CrearIndiceImpuestos(datos)

            lvListado.Items.Clear()

            ' For each company, every model column present with any non-blank value counts as an
            ' obligation; found models go to the filed list with their CSV, missing ones to the
            ' pending list.
            For i = 0 To dtEmpresas.Rows.Count - 1

                Dim row As DataRow =
                dtEmpresas.Rows(i)

                Dim idEmpresa As Integer =
                CInt(row("id"))

                ' Normalized the same way as the spreadsheet CIFs so the keys built in
                ' BuscarImpuestoFlexible match.
                Dim cifEmpresa As String =
                NormalizarTexto(row("cif"))

                Dim nombreEmpresa As String =
                row("nombreEmpresa").ToString().Trim()

                Dim impuestosPresentados As New List(Of String)

                Dim vcs As String =
                ""
                Dim impuestosPendientes As String =
                ""
                ' ======================================
                ' Buscamos los impuestos
                ' ======================================

                For Each columnaModelo As String In columnasModelos

                    If row.Table.Columns.Contains(columnaModelo) Then

                        Dim valorModelo As String =
                        ""

                        If Not IsDBNull(row(columnaModelo)) Then

                            valorModelo =
                            row(columnaModelo).ToString().Trim()

                        End If
                        If valorModelo <> "" Then

                            Dim modelo As Integer =
                            0

                            ' The model number comes from the column name, e.g. "mod_303" becomes
                            ' 303.
                            If Integer.TryParse(columnaModelo.Replace("mod_", ""), modelo) Then

                                Dim impuestoLocalizado As RegistroImpuesto =
                                BuscarImpuestoFlexible(
                                    indiceImpuestos,
                                    cifEmpresa,
                                    modelo,
                                    ejercicio,
                                    periodo
                                )

                                If impuestoLocalizado IsNot Nothing Then

                                    If vcs <> "" Then
                                        vcs = vcs & ", "
                                    End If

                                    vcs = vcs & modelo.ToString()

                                    ' A CSV entry is added for every found model, empty or not, so
                                    ' the CSV list keeps the same positions as the model list in
                                    ' vcs; the save step pairs them by index.
                                    impuestosPresentados.Add(
                                    If(impuestoLocalizado.Csv, "")
                                    )

                                Else

                                    If impuestosPendientes <> "" Then
                                        impuestosPendientes = impuestosPendientes & ", "
                                    End If

                                    impuestosPendientes = impuestosPendientes & modelo.ToString()
                                End If

                            End If

                        End If

                    End If

                Next
                ' vcs fills the filed models column; each list is comma-and-space separated, e.g.
                ' "111, 303" with CSVs "ABC, XYZ".
                insertarFila(
                idEmpresa,
                cifEmpresa,
                nombreEmpresa,
                vcs,
                impuestosPendientes,
                String.Join(", ", impuestosPresentados)
                )
                frmProgreso.progreso(i + 1)

                ' Every 25 companies, starting with the first, pending window messages are
                ' processed so the form and the progress window can repaint during a long run.
                If i Mod 25 = 0 Then

                    Application.DoEvents()

                End If

            Next

        Catch ex As Exception

            MessageBox.Show(
                "Error al cargar el fichero: " & ex.Message,
                "Importación",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error
            )

        Finally

            ' The COM objects are released in reverse order of creation, range, sheet, workbook
            ' then application, so that no reference keeps the hidden Excel process alive.
            lvListado.EndUpdate()
            If rngDatos IsNot Nothing Then

                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rngDatos)

                rngDatos = Nothing

            End If

            If hoja IsNot Nothing Then

                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(hoja)

                hoja = Nothing

            End If

            If libro IsNot Nothing Then

                Try

                    ' Close and Quit are wrapped so a failure there still lets the COM object be
                    ' released afterwards.
                    libro.Close(False)

                Catch

                End Try

                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(libro)

                libro = Nothing

            End If

            If obj IsNot Nothing Then

                Try

                    obj.Quit()

                Catch

                End Try

                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(obj)

                obj = Nothing

            End If

            ' Two collect and wait rounds let the runtime finalize any remaining COM wrappers,
            ' including ones created implicitly by chained calls like hoja.Cells(...).End(...).
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            frmProgreso.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Returns the last day of the selected period in the selected year, used as the cut-off date
    ''' when choosing companies with active activities.
    ''' </summary>
    Private Function obtenerFechaPeriodo() As Date

        Dim ejercicio As Integer =
        Convert.ToInt32(udEjercicio.Value)

        Dim periodo As String =
        txtPeriodo.Text.Trim().ToUpper()

        Select Case periodo

            Case "1T"
                Return New Date(ejercicio, 3, 31)

            Case "2T"
                Return New Date(ejercicio, 6, 30)

            Case "3T"
                Return New Date(ejercicio, 9, 30)

            Case "4T"
                Return New Date(ejercicio, 12, 31)

            ' The annual period "0A" uses the same year-end date as the fourth quarter.
            Case "0A"
                Return New Date(ejercicio, 12, 31)

            Case Else
                Throw New Exception("Periodo no válido: " & txtPeriodo.Text)

        End Select

    End Function

    ''' <summary>
    ''' Column layout: item text is the company id, then CIF with name, filed models, pending models
    ''' and CSV codes; btnAceptar_Click reads SubItems 0, 2 and 4 by these positions.
    ''' </summary>
    Private Sub insertarFila(idEmpresa As Integer, cifEmpresa As String, nombreEmpresa As String, impuestosPresentados As String, impuestosPendientes As String, csvPresentados As String)

        Dim fila As Integer =
        lvListado.Items.Count

        lvListado.Items.Add(idEmpresa.ToString())

        lvListado.Items(fila).SubItems.Add(cifEmpresa & "  " & nombreEmpresa)
        lvListado.Items(fila).SubItems.Add(impuestosPresentados)
        lvListado.Items(fila).SubItems.Add(impuestosPendientes)
        lvListado.Items(fila).SubItems.Add(csvPresentados)

        ' Pintar el registro completo de rojo si tiene impuestos sin presentar.
        If impuestosPendientes <> "" Then

            ' The comment above says red, but the colour applied is MistyRose, a pale pink.
            lvListado.Items(fila).BackColor = Color.MistyRose

        End If

    End Sub

    ''' <summary>
    ''' Builds a lookup from "CIF|model|year" to every spreadsheet row with that key; the periods
    ''' are kept in the list and matched later. Rows missing a CIF, model or year are skipped.
    ''' </summary>
    Private Function CrearIndiceImpuestos(datos(,) As Object) As Dictionary(Of String, List(Of RegistroImpuesto))

        Dim indice As New Dictionary(Of String, List(Of RegistroImpuesto))(
        StringComparer.OrdinalIgnoreCase)

        ' Upper bounds of a 1-based Value2 array equal the row and column counts; reading A:H
        ' gives 8 columns.
        Dim numFilas As Integer = datos.GetUpperBound(0)
        Dim numColumnas As Integer = datos.GetUpperBound(1)

        For x As Integer = 1 To numFilas

            ' Each row is read one of two ways: as separate cells in A, D, E, F and H when there
            ' are at least 8 columns and D has a value or A has no semicolon, otherwise as a
            ' semicolon-separated line held entirely in column A.
            Dim titular As String = ""
            Dim modeloTexto As String = ""
            Dim ejercicioTexto As String = ""
            Dim periodoTexto As String = ""
            Dim urlTexto As String = ""
            Dim linea As String = ""

            ' Columnas ya separadas; una fila sin modelo en D y con punto y coma en A va entera en A
            If numColumnas >= 8 AndAlso (datos(x, 4) IsNot Nothing OrElse Not Convert.ToString(datos(x, 1)).Contains(";")) Then

                If datos(x, 1) Is Nothing Then
                    Continue For
                End If

                titular = datos(x, 1).ToString().Trim()
                linea = titular

                If datos(x, 4) IsNot Nothing Then
                    modeloTexto = datos(x, 4).ToString().Trim()
                End If

                If datos(x, 5) IsNot Nothing Then
                    ejercicioTexto = datos(x, 5).ToString().Trim()
                End If

                If datos(x, 6) IsNot Nothing Then
                    periodoTexto = datos(x, 6).ToString().Trim()
                End If

                If datos(x, 8) IsNot Nothing Then
                    urlTexto = datos(x, 8).ToString().Trim()
                End If

                ' Skips the header row, whose first cell reads TITULAR in any case or spacing.
                If NormalizarTexto(titular) = "TITULAR" Then
                    Continue For
                End If

            Else

                ' Línea completa en la columna A separada por punto y coma

                If datos(x, 1) Is Nothing Then
                    Continue For
                End If

                linea = datos(x, 1).ToString().Trim()

                If linea = "" Then
                    Continue For
                End If

                ' Fields keep the same positions as the cell layout: 0 holder, 3 model, 4 year, 5
                ' period, 7 URL. A line with fewer than 8 fields is skipped, and a header line
                ' drops out later when its model fails to parse.
                Dim columnas() As String =
                linea.Split(";"c)

                If columnas.Length < 8 Then
                    Continue For
                End If

                titular = columnas(0)
                modeloTexto = columnas(3)
                ejercicioTexto = columnas(4)
                periodoTexto = columnas(5)
                urlTexto = columnas(7)

            End If

            ' Example: holder "A123  NOMBRE SL" gives CIF "A123", and a URL ending in
            ' "CSV=XYZ&x=1" gives Csv "XYZ".
            Dim cifEmpresa As String =
            ObtenerCifDesdeTitular(titular)

            If cifEmpresa = "" Then
                Continue For
            End If

            Dim modelo As Integer = 0
            Dim ejercicio As Integer = 0

            ' Both values are normalized before parsing so stray spaces, tabs or Excel's
            ' non-breaking space do not make a valid number fail.
            If Not Integer.TryParse(NormalizarTexto(modeloTexto), modelo) Then
                Continue For
            End If

            If Not Integer.TryParse(NormalizarTexto(ejercicioTexto), ejercicio) Then
                Continue For
            End If

            Dim registro As New RegistroImpuesto With {
            .Cif = cifEmpresa,
            .Modelo = modelo,
            .Ejercicio = ejercicio,
            .Periodo = NormalizarTexto(periodoTexto),
            .Csv = ObtenerCSVDesdeURL(urlTexto),
            .LineaOriginal = linea
        }

            Dim clave As String =
            ConstruirClaveBase(
                registro.Cif,
                registro.Modelo,
                registro.Ejercicio
            )

            ' Several periods of the same model and year share one key, so each key holds a list
            ' in file order.
            If Not indice.ContainsKey(clave) Then

                indice.Add(clave, New List(Of RegistroImpuesto))

            End If

            indice(clave).Add(registro)

        Next

        Return indice

    End Function

    ''' <summary>
    ''' Returns the first indexed row for this CIF, model and year whose normalized period equals
    ''' the requested one, e.g. "2t " matches "2T"; returns Nothing when the key or the period is
    ''' absent, so a duplicate row later in the file is never chosen.
    ''' </summary>
    Private Function BuscarImpuestoFlexible(indice As Dictionary(Of String, List(Of RegistroImpuesto)), cifEmpresa As String, modelo As Integer, ejercicio As Integer, periodo As String) As RegistroImpuesto

        Dim clave As String =
        ConstruirClaveBase(
            cifEmpresa,
            modelo,
            ejercicio
        )

        If Not indice.ContainsKey(clave) Then

            Return Nothing

        End If

        Dim lista As List(Of RegistroImpuesto) =
        indice(clave)

        For Each impuesto In lista

            If NormalizarTexto(impuesto.Periodo) = NormalizarTexto(periodo) Then

                Return impuesto

            End If

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Both the index and the lookup build keys here, so the CIF must be normalized the same way on
    ''' both sides; the dictionary also compares keys ignoring case.
    ''' </summary>
    Private Function ConstruirClaveBase(cifEmpresa As String, modelo As Integer, ejercicio As Integer) As String

        Return NormalizarTexto(cifEmpresa) & "|" &
               modelo.ToString().Trim() & "|" &
               ejercicio.ToString().Trim()

    End Function

    ''' <summary>
    ''' Returns the first space-delimited token of the holder text, upper-cased, or an empty string
    ''' for blank input, which makes the row be skipped.
    ''' </summary>
    Private Function ObtenerCifDesdeTitular(titular As String) As String

        If String.IsNullOrWhiteSpace(titular) Then
            Return ""
        End If

        ' Quitamos posibles tabulaciones y espacios raros.
        titular = titular.Trim().ToUpper().Replace(vbTab, " ")

        ' Reducimos espacios dobles.
        Do While titular.Contains("  ")

            ' Repeated until no double spaces remain, since one Replace pass turns four spaces
            ' into two.
            titular = titular.Replace("  ", " ")

        Loop

        ' El CIF/DNI siempre va al principio y termina con el primer espacio.
        Dim posicionEspacio As Integer =
        titular.IndexOf(" "c)

        ' A position of 0 cannot occur after the trim above, so any space found ends the CIF
        ' token.
        If posicionEspacio > 0 Then

            Return titular.Substring(0, posicionEspacio).Trim()

        End If

        Return titular.Trim()

    End Function


    ''' <summary>
    ''' Returns the value after "CSV=" (any case) up to the next ampersand, with semicolons removed,
    ''' or an empty string when the URL is blank or has no CSV parameter.
    ''' </summary>
    Private Function ObtenerCSVDesdeURL(url As String) As String

        If String.IsNullOrWhiteSpace(url) Then
            Return ""
        End If

        Dim posicionCsv As Integer =
        url.IndexOf("CSV=", StringComparison.OrdinalIgnoreCase)

        If posicionCsv < 0 Then
            Return ""
        End If

        ' 4 is the length of "CSV=", so the substring starts right after the equals sign.
        Dim textoCsv As String =
        url.Substring(posicionCsv + 4)

        Dim posicionAmpersand As Integer =
        textoCsv.IndexOf("&"c)

        If posicionAmpersand >= 0 Then

            textoCsv = textoCsv.Substring(0, posicionAmpersand)

        End If

        ' Semicolons are stripped because in the single-column layout a trailing field separator
        ' can stay attached to the value.
        textoCsv = textoCsv.Replace(";", "").Trim()

        Return textoCsv

    End Function

    ''' <summary>
    ''' Shared canonical form for CIFs, models, years and periods: trimmed, upper-cased,
    ''' non-breaking spaces and tabs turned into spaces, runs of spaces collapsed. Nothing gives an
    ''' empty string.
    ''' </summary>
    Private Function NormalizarTexto(valor As Object) As String

        If valor Is Nothing Then

            Return ""

        End If

        Dim texto As String =
        valor.ToString().Trim().ToUpper()

        ' Espacio especial de Excel
        texto = texto.Replace(Chr(160), " ")

        ' Tabulaciones por espacios
        texto = texto.Replace(vbTab, " ")

        ' Reducción de espacios múltiples
        Do While texto.Contains("  ")

            texto = texto.Replace("  ", " ")

        Loop

        Return texto.Trim()

    End Function

    Private Sub frmComprobarImpuestos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Validates every listed row before anything is written; any invalid row aborts the whole save
    ''' with a warning and nothing is sent to the worker.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        ' A second click while a save is running is ignored, as is a click with an empty list.
        If bgwGuardar.IsBusy _
        OrElse lvListado.Items.Count = 0 Then
            Return
        End If

        ' Year and period are read from the controls now, not from the values used when the list
        ' was built.
        Dim solicitud As New SolicitudGuardar With {
        .Ejercicio = Convert.ToInt32(udEjercicio.Value),
        .Periodo = txtPeriodo.Text.Trim().ToUpperInvariant()
        }

        If solicitud.Periodo = "" Then

            MessageBox.Show("Selecciona un periodo.")
            Return

        End If

        Try

            For Each item As ListViewItem In lvListado.Items

                ' Five subitems are expected: the id and the four columns added by insertarFila.
                If item.SubItems.Count < 5 Then
                    Throw New Exception(
                    "Falta la columna CSV en una de las filas."
                )
                End If

                Dim idEmpresa As Integer
                ' id
                If Not Integer.TryParse(item.SubItems(0).Text, idEmpresa) _
                OrElse idEmpresa <= 0 Then

                    Throw New Exception(
                        "ID de empresa no válido: " & item.SubItems(0).Text
                    )

                End If

                ' Companies with no filed models have nothing to save and are left out of the
                ' request.
                If item.SubItems(2).Text.Trim() = "" Then Continue For

                Dim modelos() As String =
                item.SubItems(2).Text.Split(","c)

                Dim codigos() As String =
                item.SubItems(4).Text.Split(","c)

                ' Pairs models with CSVs by position; "111, 303" with "ABC, " splits into two and
                ' two, and the blank second code is reported by the worker rather than rejected
                ' here.
                If modelos.Length <> codigos.Length Then

                    Throw New Exception(
                        "Los modelos y CSV no coinciden en la empresa " & idEmpresa.ToString() & "."
                    )

                End If

                ' Every model is checked here so that Integer.Parse in the worker cannot fail on
                ' these values.
                For Each m In modelos
                    Dim modeloNumero As Integer
                    If Not Integer.TryParse(m.Trim(), modeloNumero) Then
                        Throw New Exception("Modelo no válido: " & m)
                    End If
                Next

                solicitud.Empresas.Add(
                    New EmpresaGuardar With {
                        .IdEmpresa = idEmpresa,
                        .Modelos = modelos,
                        .Codigos = codigos
                    }
                )

            Next

        Catch ex As Exception

            MessageBox.Show(
            ex.Message,
            "Guardar CSV",
            MessageBoxButtons.OK,
            MessageBoxIcon.Warning
        )

            Exit Sub

        End Try

        ' Si todo ha ido bien, mandamos la solicitud al proceso en segundo plano.
        If solicitud.Empresas.Count > 0 Then
            ' If no company qualifies, nothing is started and no message is shown.
            bgwGuardar.WorkerReportsProgress = True
            btnAceptar.Enabled = False

            frmProgreso.pbProceso.Minimum = 0
            frmProgreso.pbProceso.Maximum = solicitud.Empresas.Count
            frmProgreso.pbProceso.Value = 0

            frmProgreso.Show()
            bgwGuardar.RunWorkerAsync(solicitud)

        End If

    End Sub

    ''' <summary>
    ''' Runs on a worker thread: saves each supported model per company and collects problems as
    ''' text instead of stopping, so one failing company database does not block the others.
    ''' </summary>
    Private Sub BgwGuardar_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwGuardar.DoWork

        Dim worker As BackgroundWorker = DirectCast(sender, BackgroundWorker)
        Dim solicitud As SolicitudGuardar = DirectCast(e.Argument, SolicitudGuardar)
        Dim incidencias As New List(Of String)
        Dim empresasProcesadas As Integer = 0

        For Each empresaInfo In solicitud.Empresas

            For i = 0 To empresaInfo.Modelos.Length - 1

                Dim modelo As Integer =
                Integer.Parse(empresaInfo.Modelos(i).Trim())

                ' Solo procesamos modelos concretos
                Select Case modelo

                    ' Only these four models have a destination table; other filed models, such as
                    ' 349, are passed over without any incidence.
                    Case 111, 115, 130, 303

                        Dim codigo As String =
                    empresaInfo.Codigos(i).Trim()

                        If codigo = "" Then

                            incidencias.Add(
                            "Empresa " & empresaInfo.IdEmpresa.ToString() &
                            ", modelo " & modelo.ToString() &
                            ": CSV vacío."
                            )

                            ' Continue For moves to the next model of the same company; the
                            ' company still counts as processed.
                            Continue For

                        End If

                        Try

                            Dim filasActualizadas As Integer =
                            GuardarCsvModelo(
                                empresaInfo.IdEmpresa,
                                modelo,
                                solicitud.Ejercicio,
                                solicitud.Periodo,
                                codigo
                                )

                            ' Zero affected rows means the UPDATE matched nothing for that year
                            ' and period, which is reported but not treated as an error.
                            If filasActualizadas = 0 Then

                                incidencias.Add(
                                    "Empresa " & empresaInfo.IdEmpresa.ToString() &
                                    ", modelo " & modelo.ToString() &
                                    ": ninguna fila afectada; comprueba ejercicio, periodo y si ya tenía ese CSV."
                                    )

                            End If

                        Catch ex As Exception

                            incidencias.Add(
                                "Empresa " & empresaInfo.IdEmpresa.ToString() &
                                ", modelo " & modelo.ToString() &
                                ": " & ex.Message
                                )

                        End Try

                End Select

            Next

            empresasProcesadas += 1

            ' The percentage argument is unused; the processed count travels in UserState and
            ' drives the progress bar.
            worker.ReportProgress(0, empresasProcesadas)

        Next

        ' Any exception not caught per model ends the run and reaches RunWorkerCompleted through
        ' e.Error instead of e.Result.
        e.Result = incidencias

    End Sub

    Private Sub bgwGuardar_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwGuardar.ProgressChanged
        ' Estado de avance
        frmProgreso.progreso(CInt(e.UserState))


    End Sub

    ''' <summary>
    ''' Runs back on the UI thread; the progress window and button are reset before any message box.
    ''' </summary>
    Private Sub bgwGuardar_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwGuardar.RunWorkerCompleted
        frmProgreso.Close()
        btnAceptar.Enabled = True

        If e.Error IsNot Nothing Then

            MessageBox.Show(
            e.Error.Message,
            "Error al guardar",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error
        )

            Exit Sub

        End If

        ' The form closes only when every model saved without incidences; otherwise it stays open
        ' so the list can be reviewed and saved again.
        Dim incidencias As List(Of String) =
        DirectCast(e.Result, List(Of String))

        If incidencias.Count > 0 Then

            MessageBox.Show(
            String.Join(Environment.NewLine, incidencias),
            "Guardado terminado con incidencias",
            MessageBoxButtons.OK,
            MessageBoxIcon.Warning
        )

            Exit Sub

        End If

        MessageBox.Show(
        "CSV guardados correctamente.",
        "Guardar CSV",
        MessageBoxButtons.OK,
        MessageBoxIcon.Information
    )

        Me.Close()

    End Sub

    ''' <summary>
    ''' Writes one CSV into the company's table for the model, updating every row with the given
    ''' year and period, and returns the affected row count; unsupported models and blank CSVs
    ''' return 0 without connecting.
    ''' </summary>
    Private Function GuardarCsvModelo(ByVal idEmpresa As Integer, ByVal modelo As Integer, ByVal ejercicio As Integer, ByVal periodo As String, ByVal csv As String) As Integer

        Dim tablaModelo As String

        ' The table name is concatenated into the SQL, so it is only ever built from these four
        ' fixed model numbers.
        Select Case modelo

            Case 111, 115, 130, 303

                tablaModelo = "modelo" & modelo.ToString()

            Case Else
                Return 0

        End Select

        ' An invalid id throws, which the worker's per-model handler records as an incidence.
        If idEmpresa <= 0 Then
            Throw New ArgumentException("Empresa no válida.")
        End If

        If String.IsNullOrWhiteSpace(csv) Then Return 0


        ' Each company has its own database. For example, idEmpresa 42 connects to
        ' {server user}_god_emp42. A new connection is opened and closed for every model saved.
        Dim csbComunGOD As New MySqlConnectionStringBuilder With {
        .Server = SERVIDORSERVIDOR,
        .UserID = USUARIOSERVIDOR,
        .Password = CONTRASEÑASERVIDOR,
        .Port = UInt32.Parse(PUERTODB),
        .Database = USUARIOSERVIDOR & "_god_emp" & idEmpresa.ToString(),
        .CharacterSet = "utf8mb4",
        .ConnectionTimeout = 120
        }

        ' Abrimos la conexión
        Using conTest As New MySqlConnection(csbComunGOD.ConnectionString)

            conTest.Open()

            ' Actualizamos el CSV correspondiente a ese modelo, ejercicio y periodo.
            Using cmd As New MySqlCommand(
                "UPDATE `" & tablaModelo & "` SET csv = @csv WHERE ejercicio = @ejercicio AND periodo = @periodo",
                conTest
            )

                ' Command timeout is shorter than the 120-second connection timeout set above.
                cmd.CommandTimeout = 60

                cmd.Parameters.AddWithValue("@csv", csv.Trim())
                cmd.Parameters.AddWithValue("@ejercicio", ejercicio)
                cmd.Parameters.AddWithValue("@periodo", periodo)

                ' All three values are bound as parameters; period is compared as text such as
                ' "2T", and year as an integer.
                Return cmd.ExecuteNonQuery()

            End Using

        End Using

    End Function

#End Region

End Class
