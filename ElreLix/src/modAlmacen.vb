' Warehouse helpers. They print the product list report, or export it to PDF, with the company
' logo, name and tax id as parameters. They insert or update products matched by reference and
' type among active rows. They fill a warehouse selector and derive sale prices from a cost and
' margin percentages. The only module state is a printer settings object, which is read when
' printing.
Imports System.Drawing.Printing
Imports ElreLix.InformesCrystal

Module modAlmacen

    ''' <summary>
    ''' Created once, when the module loads. The printer name is read from it at print time.
    ''' </summary>
    Private impresorapredeterminada As New PrinterSettings

    Friend Sub listadoProductosPrint(tabla As DataTable)
        Dim rpt As New rptListadoProductos
        rpt.SetDataSource(tabla)
        rpt.SetParameterValue("img", obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Prints one uncollated copy, with both page bounds set to 0.
        rpt.PrintToPrinter(1, False, 0, 0)
    End Sub
    ''' <summary>
    ''' Builds the same report with the same parameters as `listadoProductosPrint`. It then writes
    ''' the report as a PDF to `ruta` and closes it.
    ''' </summary>
    Friend Sub listadoProductosPdf(ByVal tabla As DataTable, ruta As String)
        Dim diskOpts As New DiskFileDestinationOptions()
        Dim formatOpts As New PdfRtfWordFormatOptions()
        Dim rpt As New rptListadoProductos
        rpt.SetDataSource(tabla)
        rpt.SetParameterValue("img", obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        diskOpts.DiskFileName = ruta

        Dim expOpts As ExportOptions = rpt.ExportOptions

        With expOpts
            .DestinationOptions = diskOpts
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With

        rpt.Export()
        rpt.Close()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a SQL literal. For example, O'Neil becomes
    ''' O''Neil. `Nothing` is returned unchanged.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    Public Sub guardarProducto(referencia As String, concepto As String, detalle As String, precio As String, iva As String, retencion As String, fecha As Date, tipo As String, unidad As String)
        ' An empty reference ends the call without touching the database.
        If referencia = "" Then Exit Sub
        Dim ivastr As String = iva
        Dim retencionstr As String = retencion
        ' A numeric retention is replaced by what `retencionTipo` returns for that value and the
        ' date in database format. Non-numeric text is stored as given.
        If IsNumeric(retencionstr) Then retencionstr = retencionTipo(retencion, formatoFechaDb(fecha))
        ' comprobación de nuevo producto o actualización
        Dim tablaCP As DataTable = consultar("SELECT * FROM alm_productos WHERE referencia='" & textoSql(referencia) & "'AND tipo='" & textoSql(tipo) & "' AND papelera=0", bdEmpresaServer)
        ' If no active row has this reference and type, a new product is inserted. Otherwise the
        ' row found is rewritten only when the company allows updating products.
        If tablaCP.Rows.Count = 0 Then
            execSql("INSERT INTO alm_productos (referencia, concepto, detalle, precio, tipoiva, tiporetencion, tipo, unidad) VALUES " &
                        "('" & textoSql(referencia) & "', '" & textoSql(concepto) & "', '" & textoSql(detalle) & "', '" & textoSql(precio) & "', '" & textoSql(ivastr) & "', '" & textoSql(retencionstr) & "', '" & textoSql(tipo) & "', '" & textoSql(unidad) & "')", bdEmpresaServer)
        ElseIf RWEMPRESA("actualizarProductos") Then
            ' Only the first matching row is rewritten. Type and unit keep their stored values.
            execSql("UPDATE alm_productos SET referencia='" & textoSql(referencia) & "', concepto='" & textoSql(concepto) & "', detalle='" & textoSql(detalle) & "', precio='" & textoSql(precio) & "', tipoiva='" & textoSql(ivastr) & "', tiporetencion='" & textoSql(retencionstr) & "' " &
            "WHERE id=" & tablaCP.Rows(0)("id"), bdEmpresaServer)
        End If
    End Sub

    Friend Sub cargarComboAlmacenes(txtAlmacen As ComboBox)
        With txtAlmacen
            .Items.Clear()
            .Items.Add("Todos")
            Dim datosTabla As DataTable = consultar("SELECT * FROM empresa_locales WHERE idempresa=" & IDEMPRESAACTIVA & " AND destino='Almacén'", bdComunServer)
            For i = 0 To datosTabla.Rows.Count - 1
                .Items.Add(datosTabla.Rows(i)("nombrecomercial"))
            Next
            .Text = "Todos"
        End With
    End Sub
    ''' <summary>
    ''' A missing column or a null value counts as 0. Example: price 10 with margin 12.345 gives
    ''' 11.2345, which rounds to 11.23.
    ''' </summary>
    Friend Function PrecioVenta(producto As DataRow) As Double
        Dim precio As Double = 0
        If producto.Table.Columns.Contains("precio") AndAlso Not IsDBNull(producto("precio")) Then
            precio = Convert.ToDouble(producto("precio"))
        End If
        Dim margen As Double = 0
        If producto.Table.Columns.Contains("margen") AndAlso Not IsDBNull(producto("margen")) Then
            margen = Convert.ToDouble(producto("margen"))
        End If
        Return Math.Round(precio * (1 + margen / 100), 2, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Recomputes the base price and prices 1 to 6 from one purchase cost, each using its own
    ''' stored margin column, rounded to 2 decimals. Example: cost 8 with `margen2` 50 sets
    ''' `precio2` to 12.
    ''' </summary>
    Friend Sub actualizarPreciosVenta(idProducto As Integer, precioCompra As Double)
        Dim precio As String = formatoDecimalDb(precioCompra) ' es el precio de compra
        execSql("UPDATE alm_productos SET precio = ROUND(" & precio & " + (" & precio & " * (margen / 100)), 2), " &
                "precio1 = ROUND(" & precio & " + (" & precio & " * (margen1 / 100)), 2), " &
                "precio2 = ROUND(" & precio & " + (" & precio & " * (margen2 / 100)), 2), " &
                "precio3 = ROUND(" & precio & " + (" & precio & " * (margen3 / 100)), 2), " &
                "precio4 = ROUND(" & precio & " + (" & precio & " * (margen4 / 100)), 2), " &
                "precio5 = ROUND(" & precio & " + (" & precio & " * (margen5 / 100)), 2), " &
                "precio6 = ROUND(" & precio & " + (" & precio & " * (margen6 / 100)), 2) WHERE id=" & idProducto & "", bdEmpresaServer)
    End Sub
End Module
