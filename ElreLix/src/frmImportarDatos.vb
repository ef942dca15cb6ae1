' Adds the people in an Excel workbook to the common datos table, reading it with the
' OfficeOpenXml library. btnExaminar only fills in the path; btnImportar checks that the file
' exists and shows the count that importar returns. importar maps header names to columns and then
' inserts one row at a time with parameters, skipping rows whose CIF is blank or already stored.
Imports OfficeOpenXml

Public Class frmImportarDatos
    ' Campos de la tabla común datos que puede traer el libro; la primera fila de la hoja los nombra.
    Private ReadOnly campos() As String = {"cif", "nombre", "apellido1", "apellido2", "via", "direccion", "numero", "escalera", "piso", "puerta", "codigopostal",
        "codigoMunicipio", "poblacion", "provincia", "pais", "NSS", "telefono", "telefono2", "fax", "email"}

    Private Sub btnExaminar_Click(sender As Object, e As EventArgs) Handles btnExaminar.Click
        ofdExcel.Filter = "Libros Excel (*.xlsx)|*.xlsx"
        If ofdExcel.ShowDialog() = DialogResult.OK Then txtFichero.Text = ofdExcel.FileName
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        If Not IO.File.Exists(txtFichero.Text) Then MsgBox("Seleccione el fichero Excel", MsgBoxStyle.Information, "Aviso") : Exit Sub
        lbResultado.Text = importar(txtFichero.Text) & " datos importados"
    End Sub

    ''' <summary>
    ''' Añade a datos cada fila de la primera hoja cuyo CIF aún no está; devuelve cuántas añadió.
    ''' </summary>
    Friend Function importar(ruta As String) As Integer
        Dim importados As Integer = 0
        Using libro As New ExcelPackage(New IO.FileInfo(ruta))
            Dim hoja As ExcelWorksheet = libro.Workbook.Worksheets(1)
            ' A sheet with no cells has no Dimension and imports nothing.
            If hoja.Dimension Is Nothing Then Return 0
            Dim columnas As New Dictionary(Of String, Integer)
            For c As Integer = 1 To hoja.Dimension.End.Column
                Dim titulo As String = hoja.Cells(1, c).Text.Trim
                ' Headers match case-insensitively after trimming, so " Email " fills email.
                ' Unknown headers are ignored, and if a name repeats, the rightmost column wins.
                Dim campo As String = campos.FirstOrDefault(Function(x) String.Equals(x, titulo, StringComparison.OrdinalIgnoreCase))
                If campo IsNot Nothing Then columnas(campo) = c
            Next
            If Not columnas.ContainsKey("cif") Then MsgBox("La primera fila debe nombrar las columnas, al menos cif", MsgBoxStyle.Information, "Aviso") : Return 0
            ' Las columnas que la hoja no nombra se guardan vacías, como las guardan los formularios.
            Dim sql As String = "INSERT INTO datos (" & String.Join(", ", campos) & ") VALUES (" & String.Join(", ", campos.Select(Function(k, i) "@p" & i)) & ")"
            ' Row 1 holds the headers, so data starts at row 2.
            For f As Integer = 2 To hoja.Dimension.End.Row
                Dim cif As String = hoja.Cells(f, columnas("cif")).Text.Trim
                ' Each row is checked against the table after the earlier inserts, so a CIF
                ' repeated inside the sheet is imported only once.
                If cif = "" OrElse consultar("SELECT id FROM datos WHERE cif=@p0", bdComunServer, cif).Rows.Count > 0 Then Continue For
                ' Values are built in campos order so that value i fills @pi; for example nombre
                ' is index 1 and fills @p1.
                execSql(sql, bdComunServer, campos.Select(Function(k) CObj(If(columnas.ContainsKey(k), hoja.Cells(f, columnas(k)).Text.Trim, ""))).ToArray)
                importados += 1
            Next
        End Using
        Return importados
    End Function

    Private Sub frmImportarDatos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
