' Fills the 349 form for one quarter and writes its filing file. cargarDatos queries
' intra-community totals from the company's entries, keeps only rows for the chosen year and
' quarter, and lists each operator with country prefix, rest of the tax id, name, key and base. It
' then sets the summary boxes. The presentation button builds the file path from the company cif,
' period and year, and opens the filing page only when modModelo349.presentacionTelematica returns
' True.
Imports System.IO

''' <summary>
''' Modelo 349 - Declaración recapitulativa de operaciones intracomunitarias.
''' </summary>
Public Class frmMod349

    Protected Overrides Sub OnLoad(e As EventArgs)
        AplicarTemaModelo(Me, "Modelo 349", My.Resources.mod349_64, "Declaración recapitulativa de operaciones intracomunitarias", 7)
        MyBase.OnLoad(e)
    End Sub

    Friend Sub cargarDatos(periodo As String)
        txtPeriodo.Text = periodo
        lvListado.Items.Clear()
        ' Entregas (E) a clientes y adquisiciones de bienes (A) y de servicios (I) a proveedores,
        ' sumadas por operador, clave y trimestre; el ejercicio y el trimestre se eligen después.
        Dim sql As String = "SELECT s.cif, CONCAT_WS(' ', s.nombre, s.apellido1, s.apellido2) sujeto, {0} clave, YEAR(a.fecha) anio, QUARTER(a.fecha) trimestre, ABS(SUM(ap.importe)) base " &
            "FROM cont_asientos a JOIN cont_apuntes ap ON a.id=ap.idasiento JOIN {1} s ON a.idsujeto=s.id JOIN " & bdComunServer & ".operaciones_fiscales o ON ap.idtipooperacion=o.id " &
            "WHERE ap.basecalculo=1 AND a.origen='{2}' AND o.descripcion IN ({3}) GROUP BY s.cif, clave, anio, trimestre"
        ' One query template serves both halves: issued invoices to customers give key 'E', and
        ' received invoices from suppliers give 'A' for goods or 'I' for services. UNION ALL keeps
        ' both sets.
        Dim tb As DataTable = consultar(String.Format(sql, "'E'", "ing_clientes", "Fact. Expedida", "'Entregas intracomunitarias'") & " UNION ALL " &
            String.Format(sql, "IF(o.descripcion='Adquisiciones Intracomunitarias de bienes', 'A', 'I')", "gast_proveedores", "Fact. Recibida", "'Adquisiciones Intracomunitarias de bienes', 'Adquisiciones Intracomunitaria de servicios'") &
            " ORDER BY clave, sujeto", bdEmpresaServer)
        Dim total As Decimal = 0
        For Each r As DataRow In tb.Rows
            ' periodo must look like "2T": quarter 2 gives "2T", so rows from other quarters or
            ' other years are skipped.
            If CInt(r("anio")) <> udEjercicio.Value OrElse CInt(r("trimestre")).ToString & "T" <> periodo Then Continue For
            Dim cif As String = r("cif").ToString.Trim.ToUpper
            With lvListado.Items.Add(r("cif").ToString)
                ' The first two characters of the normalised tax id are shown as the country
                ' prefix and the rest, from the third character, as the number.
                .SubItems.Add(Strings.Left(cif, 2))
                .SubItems.Add(Mid(cif, 3))
                .SubItems.Add(r("sujeto").ToString.Trim.ToUpper)
                .SubItems.Add(r("clave").ToString)
                .SubItems.Add(FormatNumber(r("base")))
            End With
            total += CDec(r("base"))
        Next
        ' Box 01 counts listed operators and box 02 adds up their bases; boxes 03 and 04 are set
        ' to zero.
        txtCasilla01.Text = lvListado.Items.Count
        txtCasilla02.Text = FormatNumber(total)
        txtCasilla03.Text = "0"
        txtCasilla04.Text = FormatNumber(0)
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' A year change reloads only after a period has been loaded and only when the user made
        ' the change.
        If udEjercicio.Focused AndAlso txtPeriodo.Text <> "" Then cargarDatos(txtPeriodo.Text)
    End Sub

    Private Sub btnPresentacionTemenatica_Click(sender As Object, e As EventArgs) Handles btnPresentacionTemenatica.Click
        Dim carpeta As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
        If Not Directory.Exists(carpeta) Then Directory.CreateDirectory(carpeta)
        ' The file name joins cif, period and year, giving for example "<cif>_2T_<year>.349" in
        ' the ficheros_impuestos folder.
        Dim nombreArchivo As String = RWEMPRESA("cif").ToString.Trim & "_" & txtPeriodo.Text & "_" & udEjercicio.Value & ".349"
        If modModelo349.presentacionTelematica(Path.Combine(carpeta, nombreArchivo), Me) Then
            AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/PAIN-M349/E" & udEjercicio.Value & "/index.zul")
        End If
    End Sub

    Private Sub frmMod349_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

End Class
