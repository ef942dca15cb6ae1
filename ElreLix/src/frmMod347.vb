' Builds the annual third-party operations declaration for the active company and the year chosen
' in udEjercicio. cargarDatos reads the company header from the common database and the
' per-counterparty yearly totals from the company database. It keeps those totals in tbModelo,
' fills lvListado and sets the summary boxes. The print, PDF and electronic-filing buttons reuse
' tbModelo and rwEmpresa from the last load, so cargarDatos must run first. The check-letter
' export reads lvListado instead of tbModelo.
Imports System.IO

Public Class frmMod347
    ''' <summary>
    ''' Result of the last cargarDatos query, one row per counterparty CIF, including any rows the
    ''' list filters out.
    ''' </summary>
    Dim tbModelo As DataTable
    ''' <summary>
    ''' Company header row from the last load, passed whole to presentacionTelematica.
    ''' </summary>
    Friend rwEmpresa As DataRow
    ''' <summary>
    ''' The theme is applied before the base OnLoad call, so Load handlers see the themed form.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        AplicarTemaModelo(Me, "Modelo 347", My.Resources.mod347_64, "Declaración anual de operaciones con terceras personas", 7)
        MyBase.OnLoad(e)
    End Sub
    ''' <summary>
    ''' Friend so the opener can load data. The year control only reloads on a user edit, so the
    ''' first load has to come from outside.
    ''' </summary>
    Friend Sub cargarDatos()


        limpiar()
        Dim ejercicio As String = udEjercicio.Value
        txtEjercicio.Text = ejercicio
        Dim consulta As String

        ' Rows(0) needs one company row with a matching empresa_obligaciones row. The joined
        ' contact columns are renamed so they do not collide with empresas columns.
        rwEmpresa = consultar("SELECT empresas.*, empresa_obligaciones.nombreContacto nombreContactoObligaciones, empresa_obligaciones.apellido1Contacto apellido1ContactoObligaciones, empresa_obligaciones.apellido2Contacto apellido2ContactoObligaciones, empresa_obligaciones.telefono_contacto telefonoContactoObligaciones, empresa_obligaciones.email_contacto emailContactoObligaciones FROM empresas JOIN empresa_obligaciones ON empresas.id=empresa_obligaciones.idempresa WHERE empresas.id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)
        txtCifEmpresa.Text = rwEmpresa("cif")
        Dim apellidos As String
        Dim apellido1 As String = rwEmpresa("apellido1")
        Dim apellido2 As String = rwEmpresa("apellido2")
        Dim nombre As String = rwEmpresa("nombre")
        ' Builds "surnames, name". For apellido1 "X", apellido2 "Y" and nombre "Z" the result is
        ' "X Y, Z". With only a name it is " Z", with a leading space.
        If apellido1 <> "" Then
            apellidos = apellido1
        End If
        If apellido2 <> "" Then
            apellidos = apellidos & " " & apellido2
        End If
        If apellidos <> "" Then
            apellidos = apellidos & ","
        End If
        If nombre <> "" Then
            apellidos = apellidos & " " & nombre
        End If

        txtNombreEmpresa.Text = apellidos
        lvListado.Items.Clear()
        ' Two grouped selects joined by UNION ALL. Suppliers from received invoices get clave 'A'
        ' and positive amounts. Customers from issued invoices get clave 'B' and negated amounts.
        ' Each quarter column sums only lines dated in that quarter of the chosen year. Types
        ' 10/18 (suppliers) and 1/3 (customers) add VAT and surcharge to the base. For importe
        ' 100, iva 21 and re 5.2 that gives 100 + 21 + 5.2 = 126.2. Other allowed types add the
        ' base alone. Groups whose total is under 3005.06 are dropped, and the result is sorted by
        ' clave and then sujeto.
        consulta = "SELECT 
    gast_proveedores.id,
    gast_proveedores.cif, 
    CONCAT(gast_proveedores.nombre, ' ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2) AS sujeto, 
    gast_proveedores.nombre, 
    gast_proveedores.apellido1, 
    gast_proveedores.apellido2, 
    SUBSTRING(gast_proveedores.codigopostal, 1, 2) AS provincia, 
    'A' AS clave, 
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-03-31' 
                 AND (cont_apuntes.idtipooperacion = 10 OR  cont_apuntes.idtipooperacion = 18)
            THEN (cont_apuntes.importe * cont_apuntes.iva / 100) 
               + (cont_apuntes.importe * cont_apuntes.re / 100) 
               + cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-03-31'
            THEN cont_apuntes.importe
            ELSE 0 
        END
    ) AS 1t,
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-04-01' AND '" & ejercicio & "-06-30' 
                 AND (cont_apuntes.idtipooperacion = 10 OR  cont_apuntes.idtipooperacion = 18) 
            THEN (cont_apuntes.importe * cont_apuntes.iva / 100) 
               + (cont_apuntes.importe * cont_apuntes.re / 100) 
               + cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-04-01' AND '" & ejercicio & "-06-30'
            THEN cont_apuntes.importe
            ELSE 0 
        END
    ) AS 2t,
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-07-01' AND '" & ejercicio & "-09-30' 
                 AND (cont_apuntes.idtipooperacion = 10 OR  cont_apuntes.idtipooperacion = 18)
            THEN (cont_apuntes.importe * cont_apuntes.iva / 100) 
               + (cont_apuntes.importe * cont_apuntes.re / 100) 
               + cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-07-01' AND '" & ejercicio & "-09-30'
            THEN cont_apuntes.importe
            ELSE 0 
        END
    ) AS 3t,
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-10-01' AND '" & ejercicio & "-12-31' 
                 AND (cont_apuntes.idtipooperacion = 10 OR  cont_apuntes.idtipooperacion = 18) 
            THEN (cont_apuntes.importe * cont_apuntes.iva / 100) 
               + (cont_apuntes.importe * cont_apuntes.re / 100) 
               + cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-10-01' AND '" & ejercicio & "-12-31'
            THEN cont_apuntes.importe
            ELSE 0 
        END
    ) AS 4t,
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' 
                 AND (cont_apuntes.idtipooperacion = 10 OR  cont_apuntes.idtipooperacion = 18)
            THEN (cont_apuntes.importe * cont_apuntes.iva / 100) 
               + (cont_apuntes.importe * cont_apuntes.re / 100) 
               + cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31'
            THEN cont_apuntes.importe
            ELSE 0 
        END
    ) AS total
FROM cont_asientos 
LEFT JOIN cont_apuntes ON cont_asientos.id = cont_apuntes.idasiento 
LEFT JOIN gast_proveedores ON cont_asientos.idsujeto = gast_proveedores.id 
JOIN cont_subcuentas ON cont_apuntes.idsubcuenta = cont_subcuentas.id 
WHERE 
    cont_apuntes.basecalculo = true 
    AND cont_apuntes.ret = 0  
    AND gast_proveedores.cif IS NOT NULL 
    AND cont_asientos.origen = 'Fact. Recibida' 
    AND cont_apuntes.idtipooperacion IN (10, 14, 16, 18)
    AND cont_apuntes.modelos LIKE '%347%'  
GROUP BY gast_proveedores.cif 
HAVING total >= 3005.06
UNION ALL
SELECT 
    ing_clientes.id,
    ing_clientes.cif, 
    CONCAT(ing_clientes.nombre, ' ', ing_clientes.apellido1, ' ', ing_clientes.apellido2) AS sujeto, 
    ing_clientes.nombre, 
    ing_clientes.apellido1, 
    ing_clientes.apellido2, 
    SUBSTRING(ing_clientes.codigopostal, 1, 2) AS provincia, 
    'B' AS clave, 
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-03-31' 
                 AND (cont_apuntes.idtipooperacion = 1 OR  cont_apuntes.idtipooperacion = 3)  
            THEN (-cont_apuntes.importe * cont_apuntes.iva / 100) 
               - (cont_apuntes.importe * cont_apuntes.re / 100) 
               - cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-03-31'
            THEN -cont_apuntes.importe
            ELSE 0 
        END
    ) AS 1t,
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-04-01' AND '" & ejercicio & "-06-30' 
                 AND (cont_apuntes.idtipooperacion = 1 OR  cont_apuntes.idtipooperacion = 3) 
            THEN (-cont_apuntes.importe * cont_apuntes.iva / 100) 
               - (cont_apuntes.importe * cont_apuntes.re / 100) 
               - cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-04-01' AND '" & ejercicio & "-06-30'
            THEN -cont_apuntes.importe
            ELSE 0 
        END
    ) AS 2t,
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-07-01' AND '" & ejercicio & "-09-30' 
                 AND (cont_apuntes.idtipooperacion = 1 OR  cont_apuntes.idtipooperacion = 3) 
            THEN (-cont_apuntes.importe * cont_apuntes.iva / 100) 
               - (cont_apuntes.importe * cont_apuntes.re / 100) 
               - cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-07-01' AND '" & ejercicio & "-09-30'
            THEN -cont_apuntes.importe
            ELSE 0 
        END
    ) AS 3t,
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-10-01' AND '" & ejercicio & "-12-31' 
                 AND (cont_apuntes.idtipooperacion = 1 OR  cont_apuntes.idtipooperacion = 3)  
            THEN (-cont_apuntes.importe * cont_apuntes.iva / 100) 
               - (cont_apuntes.importe * cont_apuntes.re / 100) 
               - cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-10-01' AND '" & ejercicio & "-12-31'
            THEN -cont_apuntes.importe
            ELSE 0 
        END
    ) AS 4t,
    SUM(
        CASE 
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' 
                 AND (cont_apuntes.idtipooperacion = 1 OR  cont_apuntes.idtipooperacion = 3) 
            THEN (-cont_apuntes.importe * cont_apuntes.iva / 100) 
               - (cont_apuntes.importe * cont_apuntes.re / 100) 
               - cont_apuntes.importe
            WHEN cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31'
            THEN -cont_apuntes.importe
            ELSE 0 
        END
    ) AS total
FROM cont_asientos 
LEFT JOIN cont_apuntes ON cont_asientos.id = cont_apuntes.idasiento 
LEFT JOIN ing_clientes ON cont_asientos.idsujeto = ing_clientes.id 
JOIN cont_subcuentas ON cont_apuntes.idsubcuenta = cont_subcuentas.id 
WHERE 
    cont_apuntes.basecalculo = true 
    AND cont_apuntes.ret = 0  
    AND ing_clientes.cif IS NOT NULL 
    AND cont_asientos.origen = 'Fact. Expedida' 
    AND cont_apuntes.idtipooperacion IN (1, 3, 7, 8)
    AND cont_apuntes.modelos LIKE '%347%'  
GROUP BY ing_clientes.cif 
HAVING total >= 3005.06
ORDER BY clave, sujeto"
        ' Counts and sums only the rows that reach the list, so the summary matches lvListado
        ' rather than tbModelo.
        Dim contador As Integer = 0
        ' The year is inserted straight into the date literals, so ejercicio must be a plain
        ' four-digit year for the BETWEEN ranges to work.
        tbModelo = consultar(consulta, bdEmpresaServer)
        Dim total As Double
        For i As Integer = 0 To tbModelo.Rows.Count - 1
            ' A row whose CIF is "0T" is left out of the list, the count and the total. It stays
            ' in tbModelo, so print, PDF and filing still receive it.
            If tbModelo.Rows(i)("cif") <> "0T" Then
                With lvListado
                    ' The item text is the counterparty id. The subitems follow the query's column
                    ' order, and the amounts are formatted with the current culture.
                    .Items.Add(tbModelo.Rows(i)("id"))
                    .Items(.Items.Count - 1).SubItems.Add(tbModelo.Rows(i)("cif"))
                    .Items(.Items.Count - 1).SubItems.Add(tbModelo.Rows(i)("sujeto"))
                    .Items(.Items.Count - 1).SubItems.Add(tbModelo.Rows(i)("provincia"))
                    .Items(.Items.Count - 1).SubItems.Add(tbModelo.Rows(i)("clave"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tbModelo.Rows(i)("1t")))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tbModelo.Rows(i)("2t")))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tbModelo.Rows(i)("3t")))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tbModelo.Rows(i)("4t")))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(tbModelo.Rows(i)("total")))
                End With
                contador += 1
                ' Adds the raw numeric total, not the formatted text, so rounding in the display
                ' does not build up in casilla 02.
                total += tbModelo.Rows(i)("total")
            End If
        Next
        ' The summary boxes stay blank, not "0", when nothing qualifies, because limpiar cleared
        ' them first.
        If contador <> 0 Then
            txtCasilla01.Text = contador
        End If
        If total <> 0 Then
            txtCasilla02.Text = FormatNumber(total)
        End If

    End Sub
    ''' <summary>
    ''' Resets the three summary boxes. cargarDatos refills only 01 and 02, so 03 stays empty after
    ''' every load.
    ''' </summary>
    Private Sub limpiar()
        txtCasilla01.Text = ""
        txtCasilla02.Text = ""
        txtCasilla03.Text = ""
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' The Focused check limits reloads to user changes. Setting udEjercicio.Value from code
        ' does not requery.
        If udEjercicio.Focused Then
            cargarDatos()
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Prints from the cached tbModelo. If the year was changed without a reload, the printed
        ' year and the data can differ.
        modModelo347.imprimir(tbModelo, udEjercicio.Value)
    End Sub

    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click
        Dim archivo As String = ""
        ' A cancelled dialog exits before any PDF is made. On OK, archivo takes the chosen path,
        ' and an empty name leaves archivo as "".
        With sfdPdf
            .Title = "Seleccionar una archivo"
            .FileName = "Mod.347"
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                archivo = sfdPdf.FileName
            End If
        End With
        modModelo347.pdf(tbModelo, udEjercicio.Value, archivo)

    End Sub

    Private Sub btnPresentacionTemenatica_Click(sender As Object, e As EventArgs) Handles btnPresentacionTemenatica.Click
        ' The output file is named after the CIF shown on the form and the year, for example
        ' CIF_2023.347. It goes in a ficheros_impuestos folder under the user's Documents, which
        ' is created if missing.
        Dim ejercicio As String = udEjercicio.Value
        Dim nombreArchivo As String = txtCifEmpresa.Text & "_" & ejercicio & ".347"
        Dim carpeta As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ficheros_impuestos")
        If Not Directory.Exists(carpeta) Then
            Directory.CreateDirectory(carpeta)
        End If
        ' The Agencia Tributaria filing page for that year is opened, and the CIF copied to the
        ' clipboard, only if presentacionTelematica reports success.
        If modModelo347.presentacionTelematica(rwEmpresa, ejercicio, tbModelo, carpeta & "\" & nombreArchivo) Then
            AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/PAIN-M347/E" & ejercicio & "/index.zul")
            My.Computer.Clipboard.SetText(txtCifEmpresa.Text.Trim)
        End If

    End Sub

    ''' <summary>
    ''' Disposing on close releases the form, so a new instance is needed to open it again.
    ''' </summary>
    Private Sub frmMod347_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub CartaDeComprobacionEnPdfToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CartaDeComprobacionEnPdfToolStripMenuItem.Click
        ' The folder picker starts at the application's startup folder. The letters are built from
        ' the visible list rows and the currently selected year.
        Dim frm As New FolderBrowserDialog
        frm.SelectedPath = Application.StartupPath
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim ejercicio As String = udEjercicio.Value
            cartaComprobacion(lvListado, ejercicio, frm.SelectedPath)
        End If
    End Sub

    ''' <summary>
    ''' The year comes from txtEjercicio, which is set only by cargarDatos. The query therefore uses
    ''' the last loaded year, not a value that was changed in udEjercicio without reloading.
    ''' </summary>
    Private Sub btnConsultaAEAT_Click(sender As Object, e As EventArgs) Handles btnConsultaAEAT.Click
        Dim modelo As String = "347"
        Dim ejercicio As String = txtEjercicio.Text
        Dim nif As String = txtCifEmpresa.Text
        ' Passes the model number, year and company NIF as query parameters to the Agencia
        ' Tributaria lookup page.
        AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?MODELO=" & modelo & "&EJERCICIO=" & ejercicio & "&NIFOBLIGADO=" & nif & "")
    End Sub

End Class
