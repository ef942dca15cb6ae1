Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

' Compras, almacén y comerciales desde los listados de sus pestañas, sobre una empresa creada por el
' programa con almacén y albarán extendido: dos materiales, un proveedor y un cliente.
Public Class ComprasAlmacenTests
    Implements IDisposable
    Private Const ID As Integer = 916
    Private Shared ReadOnly Globales As String() = {"modComunes.RWEMPRESA", "modComunes.IDEMPRESAACTIVA", "modLicencia.RWUSUARIOACTIVO", "modConexionServer.bdEmpresaServer", "modComunes.RWCONTROL", "modLicencia.PERMISO_CONEXION_REMOTA"}
    Private ReadOnly previos As New Dictionary(Of String, Object)
    Private Shared comunCreada As Boolean

    Public Sub New()
        For Each g In Globales
            previos(g) = Miembro(g.Split("."c)(0), g.Split("."c)(1))
        Next
        PruebasBd.Empresa("almacen")
        Dim comun = Usuario & "_god_comun", bd = Usuario & "_god_emp_pruebas_almacen"
        If Not comunCreada Then Llamar("modBaseServerComun", "actualizaBaseComunServer", 0.0) : comunCreada = True
        Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", bd, 0.0, Nothing, True)
        Fijar("modConexionServer", "bdEmpresaServer", bd)
        Fijar("modComunes", "IDEMPRESAACTIVA", ID)
        For Each orden In {"DELETE FROM " & comun & ".empresas WHERE id=" & ID, "DELETE FROM " & comun & ".empresa_actividades WHERE idempresa=" & ID,
                           "INSERT INTO " & comun & ".empresas (id, cif, nombre, modIngAlbaranExt, actualizarProductos) VALUES (" & ID & ", 'B12345678', 'Talleres Ñandú SL', 1, 1)",
                           "INSERT INTO " & comun & ".empresa_actividades (idempresa, epigrafe, descripcion, principal) VALUES (" & ID & ", '691', 'Taller', 1)",
                           "INSERT INTO alm_productos (id, referencia, concepto, tipo, precio, tipoiva) VALUES (1, 'T1', 'Tornillo', 'Material', 10, 21), (2, 'T2', 'Tuerca', 'Material', 4, 21)",
                           "INSERT INTO gast_proveedores (id, cif, nombre, apellido1, apellido2) VALUES (1, 'B22222222', 'Suministros', 'Gil', 'Sanz')",
                           "INSERT INTO cont_subcuentas (subcuenta, concepto, idorigen) VALUES ('4000000001', 'Suministros', 1)",
                           "INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2) VALUES (2, 'B33333333', 'Obras', 'Ruiz', 'Mora')",
                           "INSERT INTO ing_clientes_locales (id, idcliente, nombrecomercial) VALUES (2, 2, 'Obras Ruiz')"}
            PruebasBd.Sql(orden)
        Next
        Fijar("modComunes", "RWEMPRESA", Tabla("SELECT * FROM empresas WHERE id=" & ID, comun).Rows(0))
        Dim usuarios = Tabla("SELECT * FROM usuarios WHERE id=0", comun)
        Dim activo = usuarios.Rows.Add(0)
        For Each c In usuarios.Columns.Cast(Of DataColumn).Where(Function(x) x.ColumnName.StartsWith("permiso"))
            activo(c) = New String("7"c, 25)
        Next
        Fijar("modLicencia", "RWUSUARIOACTIVO", activo)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In previos
            Fijar(p.Key.Split("."c)(0), p.Key.Split("."c)(1), p.Value)
        Next
    End Sub

    Private Shared Function Tabla(sql As String, Optional bd As String = Nothing) As DataTable
        Return Llamar("modConexionServer", "consultar", sql, If(bd, Miembro("modConexionServer", "bdEmpresaServer")))
    End Function

    Private Shared Function Principal() As Form
        Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return formularios.GetType().GetProperty("frmPrincipal").GetValue(formularios)
    End Function

    ' WinForms en un hilo STA, como corre el programa, con la empresa activa en la ventana principal
    ' de ese hilo (las instancias por defecto de My.Forms son de cada hilo).
    Private Shared Sub EnSta(prueba As Action)
        PruebasBd.EnSta(Sub()
                            Control(Of Label)(Principal, "lbId").Text = ID
                            prueba()
                        End Sub)
    End Sub

    ' Pulsa lo que abre el diálogo T; en un tic nuevo del reloj, en cuanto se ve, «dentro» lo rellena y lo cierra.
    Private Shared Sub EnDialogo(Of T As Form)(abrir As Action, dentro As Action(Of T))
        Dim fallo As Exception = Nothing
        Dim reloj As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   Dim aviso = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name.Contains("MessageBox"))
                                   If aviso IsNot Nothing Then fallo = New Exception("Aviso: " & Miembro(aviso, "msgbox_text")) : aviso.Close() : Return
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                   If f Is Nothing Then Return
                                   reloj.Stop()
                                   Try
                                       dentro(f)
                                   Catch ex As Exception
                                       fallo = ex
                                       f.Dispose()
                                   End Try
                               End Sub
        reloj.Start()
        abrir()
        reloj.Stop()
        If fallo IsNot Nothing Then Throw New Exception("En " & GetType(T).Name, fallo)
    End Sub

    Private Shared Function Control(Of T)(f As Object, nombre As String) As T
        Return CType(Miembro(f, nombre), T)
    End Function

    Private Shared Function Filas(lv As ListView, columna As Integer) As String()
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(columna).Text).ToArray()
    End Function

    ' El almacén (clicbtnAlmacenStock): existencias de cada material por su concepto.
    Private Shared Function Existencias() As String()
        Dim listado As New ElreLix.frmListadoAlmacen
        Control(Of Label)(listado, "lbDestino").Text = ""
        Control(Of ComboBox)(listado, "txtEscasos").Text = "Todos"
        Llamar("modAlmacen", "cargarComboAlmacenes", Control(Of ComboBox)(listado, "txtAlmacen"))
        Llamar(listado, "cargarGrupos")
        Llamar(listado, "cargarListado")
        Dim lv = Control(Of ListView)(listado, "lvListado")
        Dim r = lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(3).Text & " " & i.SubItems(8).Text).ToArray()
        listado.Dispose()
        Return r
    End Function

    ' Una compra nueva desde las compras de la pestaña Mecánica (frmEditarCompraMecanica), con sus
    ' líneas {idproducto, referencia, concepto, cantidad, precio}; se guarda al cerrarla.
    Private Shared Sub CompraMecanica(ParamArray lineas()() As Object)
        Dim listado As New ElreLix.frmListadoCompras
        Control(Of Label)(listado, "lbDestino").Text = "mecanica"
        listado.Show()
        EnDialogo(Of ElreLix.frmEditarCompraMecanica)(Sub() Llamar(listado, "btnAñadir_Click", listado, EventArgs.Empty),
            Sub(f)
                Control(Of TextBox)(f, "txtCif").Text = "B22222222"
                Llamar(f, "cargarProveedor")
                For Each l In lineas
                    Llamar(f, "mostarFila", "", l(1), l(2), l(3), l(4), l(3) * l(4), 0, l(3) * l(4), 21, l(0))
                Next
                f.Close()
            End Sub)
        listado.Dispose()
    End Sub

    ' Un albarán nuevo desde el listado de albaranes, que abre frmEditarAlbaranExt con modIngAlbaranExt:
    ' una línea por cantidad del material 1 vendido a 15.
    Private Shared Sub AlbaranExt(ParamArray cantidades() As Double)
        Dim listado As New ElreLix.frmListadoAlbaranes
        listado.Show()
        Control(Of NumericUpDown)(listado, "udEjercicio").Value = Now.Year
        Llamar(listado, "fechasMes")
        Llamar(listado, "cargarActividades")
        EnDialogo(Of ElreLix.frmEditarAlbaranExt)(Sub() Llamar(listado, "btnAñadir_Click", listado, EventArgs.Empty),
            Sub(f)
                Control(Of TextBox)(f, "txtCif").Text = "B33333333"
                Llamar(f, "cargarCliente")
                For Each c In cantidades
                    Llamar(f, "mostarFila", "", "T1", "Tornillo", "", c, 15, c * 15, 0, c * 15, 21, 0, 1)
                Next
                f.Close()
            End Sub)
        listado.Dispose()
    End Sub

    ' Un albarán del editor extendido con dos líneas del material baja sus existencias y deja su
    ' precio; la referencia queda además como un servicio.
    <Fact>
    Public Sub AlbaranExtendidoBajaElAlmacenSinTocarElPrecio()
        EnSta(Sub()
                  AlbaranExt(4, 1)
                  Assert.Equal({"Tornillo " & FormatNumber(-5), "Tuerca " & FormatNumber(0)}, Existencias())
              End Sub)
        Assert.Equal("10.0000 Material,15.0000 Servicio", Tabla("SELECT GROUP_CONCAT(precio, ' ', tipo ORDER BY id) FROM alm_productos WHERE referencia='T1'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ComprasDeUnMaterialYDeDosSeSumanEnElAlmacen()
        EnSta(Sub()
                  CompraMecanica({1, "T1", "Tornillo", 10, 2})
                  CompraMecanica({1, "T1", "Tornillo", 5, 2})
                  CompraMecanica({1, "T1", "Tornillo", 1, 2}, {2, "T2", "Tuerca", 3, 1})
                  Assert.Equal({"Tornillo " & FormatNumber(16), "Tuerca " & FormatNumber(3)}, Existencias())
              End Sub)
    End Sub

    ' Regularizar un material desde su historial (frmRegularizarProductoAlmacen): una cantidad que se
    ' empieza a teclear por la coma, como ",5", cuenta como 0 hasta que llega la cifra.
    <Fact>
    Public Sub RegularizarConCantidadQueEmpiezaPorLaComa()
        EnSta(Sub()
                  Dim f As New ElreLix.frmRegularizarProductoAlmacen
                  Control(Of TextBox)(f, "txtStock").Text = FormatNumber(5)
                  Control(Of TextBox)(f, "txtCantidad").Text = ","
                  Assert.Equal(FormatNumber(-5), Control(Of TextBox)(f, "txtRegularizacion").Text)
                  f.Dispose()
              End Sub)
    End Sub
    ' Una factura de proveedor nueva desde las facturas de la pestaña Gastos (frmEditarGasto): 121 con
    ' el 21 % y un solo vencimiento.
    Private Shared Sub FacturaProveedor(numero As String)
        Dim listado As New ElreLix.frmListadoGastos
        listado.Show()
        EnDialogo(Of ElreLix.frmEditarGasto)(Sub() Llamar(listado, "btnAñadir_Click", listado, EventArgs.Empty),
            Sub(f)
                Control(Of TextBox)(f, "txtCif").Text = "B22222222"
                Llamar(f, "cargarProveedor")
                Control(Of TextBox)(f, "txtNumero").Text = numero
                Control(Of TextBox)(f, "txtTipoIva1").Text = "21"
                Control(Of TextBox)(f, "txtTotal").Text = "121"
                Llamar(f, "txtTotal_KeyUp", Nothing, New KeyEventArgs(Keys.D1))
                Control(Of Button)(f, "btnAceptar").PerformClick()
            End Sub)
        listado.Dispose()
    End Sub

    ' Los recibos de dos facturas de proveedor salen en los recibos de la pestaña Gastos, y uno se paga
    ' desde su ficha (frmEditarReciboCompra).
    <Fact>
    Public Sub RecibosDeFacturasDeProveedorSeListanYSePagan()
        EnSta(Sub()
                  FacturaProveedor("F-1")
                  FacturaProveedor("F-2")
                  Dim listado As New ElreLix.frmListadoRecibosCompra
                  listado.Show()
                  Dim lv = Control(Of ListView)(listado, "lvListado")
                  Assert.Equal({"F-1", "F-2"}, Filas(lv, 2).OrderBy(Function(n) n))
                  lv.Items(0).Selected = True
                  Llamar(listado, "lvListado_Click", lv, EventArgs.Empty)
                  EnDialogo(Of ElreLix.frmEditarReciboCompra)(Sub() Llamar(listado, "modificarRecibo"),
                      Sub(f)
                          Control(Of Button)(f, "btnAñadirPago").PerformClick()
                          Control(Of Button)(f, "btnAceptarPago").PerformClick()
                          f.Close()
                      End Sub)
                  Assert.Equal({"Pagado", "Pte de pago"}, Filas(lv, 6).OrderBy(Function(n) n))
                  listado.Dispose()
                  ' El asiento del pago lo escribe un hilo del recibo: la prueba lo espera antes de acabar.
                  Dim limite = Date.Now.AddSeconds(30)
                  Do While Tabla("SELECT a.id FROM cont_asientos a JOIN cont_apuntes p ON p.idasiento=a.id WHERE a.origen='Pago recibo'").Rows.Count < 2 AndAlso Date.Now < limite
                      Threading.Thread.Sleep(200)
                  Loop
                  Assert.Equal(2, Tabla("SELECT a.id FROM cont_asientos a JOIN cont_apuntes p ON p.idasiento=a.id WHERE a.origen='Pago recibo'").Rows.Count)
              End Sub)
    End Sub
    ' Un recibo de proveedor pulsado y la lista vuelta a cargar: «eliminar», sin recibo elegido,
    ' no lo borra aunque se responda que sí.
    <Fact>
    Public Sub EliminarSinReciboElegidoNoBorraElPulsadoAntes()
        EnSta(Sub()
                  FacturaProveedor("F-1")
                  Dim listado As New ElreLix.frmListadoRecibosCompra
                  listado.Show()
                  Dim lv = Control(Of ListView)(listado, "lvListado")
                  lv.Items(0).Selected = True
                  Llamar(listado, "lvListado_Click", lv, EventArgs.Empty)
                  Llamar(listado, "cargarListado")
                  SinAvisos(Sub() Llamar(listado, "btnEliminar_Click", listado, EventArgs.Empty), DialogResult.Yes)
                  listado.Dispose()
              End Sub)
        Assert.Equal(1, Tabla("SELECT id FROM gast_recibos").Rows.Count)
    End Sub
    ' En la ficha de un recibo de proveedor, aceptar un pago sin fecha avisa y deja abierto el panel
    ' del pago para ponerla.
    <Fact>
    Public Sub PagoSinFechaDejaAbiertoSuPanel()
        EnSta(Sub()
                  FacturaProveedor("F-1")
                  Dim listado As New ElreLix.frmListadoRecibosCompra
                  listado.Show()
                  Dim lv = Control(Of ListView)(listado, "lvListado")
                  lv.Items(0).Selected = True
                  Llamar(listado, "lvListado_Click", lv, EventArgs.Empty)
                  Dim abierto As Boolean
                  EnDialogo(Of ElreLix.frmEditarReciboCompra)(Sub() Llamar(listado, "modificarRecibo"),
                      Sub(f)
                          Control(Of Button)(f, "btnAñadirPago").PerformClick()
                          Control(Of TextBox)(f, "txtFechaPago").Text = ""
                          SinAvisos(Sub() Control(Of Button)(f, "btnAceptarPago").PerformClick())
                          abierto = Control(Of GroupBox)(f, "pnEditarPago").Visible
                          f.Close()
                      End Sub)
                  listado.Dispose()
                  Assert.True(abierto)
              End Sub)
    End Sub
    ' Con una retención puesta, teclear de nuevo la base la deja restando, como al teclear su tipo:
    ' base 100, IVA 21 y retención 15 dan -15 de retención y 106 de total.
    <Fact>
    Public Sub RetencionDeUnGastoRestaAlTeclearLaBase()
        EnSta(Sub()
                  Dim f As New ElreLix.frmEditarGasto
                  Control(Of TextBox)(f, "txtTipoIva1").Text = "21"
                  Control(Of TextBox)(f, "txtTipoRet1").Text = "15"
                  Control(Of TextBox)(f, "txtBase1").Text = "100"
                  Llamar(f, "txtBase1_KeyUp", Nothing, New KeyEventArgs(Keys.D0))
                  Assert.Equal(FormatNumber(-15), Control(Of TextBox)(f, "txtCuotaRet1").Text)
                  Assert.Equal(FormatNumber(106), Control(Of TextBox)(f, "txtTotal").Text)
                  f.Dispose()
              End Sub)
    End Sub
    ' Las facturas de proveedor de la pestaña Gastos con la fecha desde vaciada: el listado va desde
    ' el 1 de enero.
    <Fact>
    Public Sub FacturasDeProveedorSinFechaDesde()
        EnSta(Sub()
                  FacturaProveedor("F-1")
                  Dim listado As New ElreLix.frmListadoGastos
                  listado.Show()
                  Control(Of TextBox)(listado, "txtDesdeFecha").Text = ""
                  Llamar(listado, "cargarListado")
                  Assert.Equal({"F-1"}, Filas(Control(Of ListView)(listado, "lvListado"), 2))
                  listado.Dispose()
              End Sub)
    End Sub
    ' Un comercial nuevo de la pestaña Comerciales con el 10 % sobre sus ventas; su cliente tiene una
    ' factura de 200. La liquidación nueva lo calcula, el listado lo muestra y se le hace su factura.
    <Fact>
    Public Sub ComisionDeUnComercialSobreLaFacturaDeSuClienteYSuFactura()
        EnSta(Sub()
                  Dim comerciales As New ElreLix.frmListadoComerciales
                  Control(Of Label)(comerciales, "destino").Text = "principal"
                  comerciales.Show()
                  EnDialogo(Of ElreLix.frmEditarComercial)(Sub() Llamar(comerciales, "btnAñadir_Click", comerciales, EventArgs.Empty),
                      Sub(f)
                          Control(Of TextBox)(f, "txtCif").Text = "44444444A"
                          Control(Of TextBox)(f, "txtNombre").Text = "Eva"
                          Control(Of TextBox)(f, "txtSerie").Text = "C"
                          CType(Control(Of DataGridView)(f, "dgComisiones").DataSource, DataTable).Rows.Add(0, "Venta directa", 10)
                          Control(Of Button)(f, "btnAceptar").PerformClick()
                      End Sub)
                  comerciales.Dispose()
                  PruebasBd.Sql("UPDATE ing_clientes SET idComercial=(SELECT MAX(id) FROM rrhh_comerciales) WHERE id=2")
                  PruebasBd.Sql("INSERT INTO ing_facturas (fecha, numero, serie, idcliente, base, total) VALUES (CURDATE(), 1, 'A', 2, 200, 242)")
                  Dim listado As New ElreLix.frmListadoComisionesComerciales
                  Control(Of ComboBox)(listado, "txtSituacion").Text = "Todos"
                  Control(Of Label)(listado, "lbDesdeEjercicio").Text = "/" & Now.Year
                  Control(Of Label)(listado, "lbHastaEjercicio").Text = "/" & Now.Year
                  listado.Show()
                  EnDialogo(Of ElreLix.frmEditarComisionesComerciales)(Sub() Llamar(listado, "btnAñadir_Click", listado, EventArgs.Empty),
                      Sub(f) Control(Of Button)(f, "btnAceptar").PerformClick())
                  Dim lv = Control(Of ListView)(listado, "lvListado")
                  Assert.Equal({"Eva " & FormatNumber(20)}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text.Trim & " " & i.SubItems(4).Text).ToArray())
                  lv.Items(0).Selected = True
                  EnDialogo(Of ElreLix.frmEditarComisionesComerciales)(Sub() Llamar(listado, "modificar"),
                      Sub(f)
                          Control(Of ListView)(f, "lvComerciales").Items(0).Selected = True
                          EnDialogo(Of ElreLix.frmEditarFacturaComercial)(Sub() Control(Of ToolStripButton)(f, "btnAutofactura").PerformClick(), Sub(factura) factura.Close())
                          f.Close()
                      End Sub)
                  listado.Dispose()
              End Sub)
        Assert.Equal("C 20.00 24.20", Tabla("SELECT CONCAT(serie, ' ', base, ' ', total) FROM rrhh_Comercialesfacturas").Rows(0)(0))
    End Sub
    ' Dos liquidaciones del mismo comercial facturadas una tras otra: sus autofacturas van seguidas.
    <Fact>
    Public Sub DosAutofacturasDeUnComercialVanSeguidas()
        PruebasBd.Sql("INSERT INTO rrhh_comerciales (id, nombre, serie) VALUES (5, 'Eva', 'C')")
        PruebasBd.Sql("INSERT INTO rrhh_comisionesComercialespartidas (idComisionComercial, idComercial, cliente, comision) VALUES (1, 5, 'Obras Ruiz', 20), (2, 5, 'Obras Ruiz', 30)")
        Llamar("modComerciales", "generarAutofactura", 1, 5)
        Llamar("modComerciales", "generarAutofactura", 2, 5)
        Assert.Equal("C1 C2", Tabla("SELECT GROUP_CONCAT(CONCAT(serie, numero) ORDER BY id SEPARATOR ' ') FROM rrhh_Comercialesfacturas").Rows(0)(0))
    End Sub
    ' Una factura guardada de un comercial en la serie B, que no es la suya por defecto (C), abierta
    ' desde el listado de facturas de comerciales, desbloqueada y cerrada, se guarda con su serie;
    ' una línea añadida tras modificar la suya se guarda aparte.
    <Fact>
    Public Sub FacturaDeComercialEnOtraSerieLaConservaAlGuardarse()
        PruebasBd.Sql("INSERT INTO rrhh_comerciales (id, cif, nombre, serie) VALUES (5, '44444444A', 'Eva', 'C')")
        PruebasBd.Sql("INSERT INTO rrhh_Comercialesfacturas (id, fecha, numero, serie, idComercial, base, total) VALUES (1, CURDATE(), 1, 'B', 5, 20, 20)")
        PruebasBd.Sql("INSERT INTO rrhh_Comercialesfacturaspartidas (idfactura, concepto, cantidad, precio, subtotal, total) VALUES (1, 'Comisión', 1, 20, 20, 20)")
        EnSta(Sub()
                  Dim listado As New ElreLix.frmListadoFacturaComerciales
                  Control(Of NumericUpDown)(listado, "udEjercicio").Value = Now.Year
                  listado.Show()
                  Llamar(listado, "cargarListado")
                  Control(Of ListView)(listado, "lvListado").Items(0).Selected = True
                  EnDialogo(Of ElreLix.frmEditarFacturaComercial)(Sub() Llamar(listado, "modificar"),
                      Sub(f)
                          Control(Of CheckBox)(f, "chBloqueo").Checked = False
                          Control(Of ListView)(f, "lvPartidas").Items(0).Selected = True
                          Llamar(f, "modificarPartida")
                          Llamar(f, "gravarPartida")
                          Llamar(f, "btnAñadirPartida_Click", Nothing, EventArgs.Empty)
                          Control(Of Control)(f, "txtConceptoPartida").Text = "Bono"
                          Llamar(f, "gravarPartida")
                          f.Close()
                      End Sub)
                  listado.Dispose()
              End Sub)
        Assert.Equal("B1", Tabla("SELECT CONCAT(serie, numero) FROM rrhh_Comercialesfacturas").Rows(0)(0))
        Assert.Equal("Comisión,Bono", Tabla("SELECT GROUP_CONCAT(concepto ORDER BY orden) FROM rrhh_Comercialesfacturaspartidas").Rows(0)(0))
    End Sub
    ' Una compra nueva desde las compras de la pestaña Gastos (frmEditarCompraProductos) con una factura
    ' escaneada en el buzón del servicio web: el OCR halla al proveedor por su CIF, y la compra de dos
    ' materiales se guarda al cerrarla y sube el almacén.
    <Fact>
    Public Sub CompraDelBuzonHallaAlProveedorYSubeElAlmacen()
        Dim carpeta = Path.Combine(Path.GetTempPath(), "ElreLix.ComprasAlmacenTests." & Guid.NewGuid().ToString("N"))
        Using servicio As New ServicioWeb.Servicio(carpeta)
            EnSta(Sub()
                      Dim fila = CType(Llamar("modConexionApp", "consultar", "SELECT * FROM control"), DataTable).Rows(0)
                      fila("webservice") = servicio.Direccion
                      Fijar("modComunes", "RWCONTROL", fila)
                      Fijar("modLicencia", "PERMISO_CONEXION_REMOTA", True)
                      Using img As New Drawing.Bitmap(1240, 1754), g = Drawing.Graphics.FromImage(img)
                          g.Clear(Drawing.Color.White)
                          g.DrawString("Suministros Gil Sanz" & vbLf & "CIF: B22222222" & vbLf & "FACTURA 77", New Drawing.Font("DejaVu Sans", 40), Drawing.Brushes.Black, 100, 100)
                          Directory.CreateDirectory(Path.Combine(carpeta, "emp_" & ID, "buzon"))
                          File.Copy(Llamar("modComunes", "imagen_pdf", img), Path.Combine(carpeta, "emp_" & ID, "buzon", "Compras_77.pdf"))
                      End Using
                      Dim listado As New ElreLix.frmListadoCompras
                      Control(Of NumericUpDown)(listado, "udEjercicio").Value = Now.Year
                      listado.Show()
                      EnDialogo(Of ElreLix.frmEditarCompraProductos)(Sub() Llamar(listado, "btnAñadir_Click", listado, EventArgs.Empty),
                          Sub(f)
                              Llamar(f, "lvInterprete_DoubleClick", Nothing, EventArgs.Empty)
                              Assert.Equal("B22222222", Control(Of TextBox)(f, "txtCif").Text)
                              Llamar(f, "mostarFila", "", "T1", "Tornillo", "", "", 6, 2, 12, 0, 12, 21, 1, "", Drawing.Color.White, 1)
                              Llamar(f, "mostarFila", "", "T2", "Tuerca", "", "", 8, 1, 8, 0, 8, 21, 2, "", Drawing.Color.White, 1)
                              f.Close()
                          End Sub)
                      listado.Dispose()
                      Assert.Equal({"Tornillo " & FormatNumber(6), "Tuerca " & FormatNumber(8)}, Existencias())
                  End Sub)
        End Using
        Directory.Delete(carpeta, True)
    End Sub
    ' Una compra guardada con dos líneas del mismo material, precio y descuento, pero de lotes
    ' distintos, se abre desde su listado con sus dos líneas, cada una con su lote y su cantidad.
    <Fact>
    Public Sub CompraGuardadaConDosLotesDelMismoMaterialLosMuestraAparte()
        PruebasBd.Sql("INSERT INTO gast_compras (id, idtipocompra, fecha, numero, idproveedor) VALUES (5, 600, CURDATE(), 'F5', 1)")
        PruebasBd.Sql("INSERT INTO gast_compras_productos (orden, idcompra, idproducto, lote, cantidad, precio, subtotal, dto, total, iva, uds_conversion, revisar) VALUES (0, 5, 1, 'A', 2, 3, 6, 0, 6, 21, 1, 0), (1, 5, 1, 'B', 4, 3, 12, 0, 12, 21, 1, 0)")
        Dim lineas As String() = Nothing
        EnSta(Sub()
                  Dim compra As New ElreLix.frmEditarCompraProductos
                  compra.cargarActividades(0)
                  Control(Of Label)(compra, "lbId").Text = "5"
                  Control(Of CheckBox)(compra, "chBloqueo").Checked = True
                  Llamar(compra, "cargarCompra")
                  lineas = Control(Of ListView)(compra, "lvListado").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(3).Text & " " & i.SubItems(4).Text).ToArray()
                  compra.Dispose()
              End Sub)
        Assert.Equal({"A " & FormatNumber(2), "B " & FormatNumber(4)}, lineas)
    End Sub
    ' Un material nuevo y otro modificado desde la lista de productos (frmEditarMaterial), con una
    ' barra invertida en el concepto, se guardan con ese concepto entero.
    <Fact>
    Public Sub MaterialConBarraInvertidaEnElConceptoSeGuarda()
        EnSta(Sub()
                  Dim lista As New ElreLix.frmListaProductos
                  Llamar(lista, "tabActivos", "tpMateriales")
                  EnDialogo(Of ElreLix.frmEditarMaterial)(Sub() Llamar(lista, "btnAñadir_Click", lista, EventArgs.Empty),
                      Sub(f)
                          Control(Of Control)(f, "txtReferencia").Text = "B1"
                          Control(Of Control)(f, "txtConcepto").Text = "Bisagra izq.\dcha."
                          Control(Of Control)(f, "txtPrecio").Text = "2"
                          Control(Of Button)(f, "btnAceptar").PerformClick()
                          f.Close()
                      End Sub)
                  Control(Of Label)(lista, "lbid").Text = "1"
                  EnDialogo(Of ElreLix.frmEditarMaterial)(Sub() Llamar(lista, "modificar"),
                      Sub(f)
                          Control(Of Control)(f, "txtConcepto").Text = "Tornillo M6\M8"
                          Control(Of Button)(f, "btnAceptar").PerformClick()
                      End Sub)
                  lista.Dispose()
              End Sub)
        Assert.Equal("Tornillo M6\M8,Bisagra izq.\dcha.", Tabla("SELECT GROUP_CONCAT(concepto ORDER BY id) FROM alm_productos WHERE referencia IN ('T1', 'B1')").Rows(0)(0))
    End Sub

    ' En un material, un precio que se empieza por el signo menos y un descuento por la coma se
    ' escriben sin error: el subtotal sale al completar el precio.
    <Fact>
    Public Sub MaterialConPrecioEmpezadoPorElSignoMenos()
        Dim subtotal = ""
        EnSta(Sub()
                  Dim f As New ElreLix.frmEditarMaterial
                  Control(Of Control)(f, "txtDto").Text = ","
                  Control(Of Control)(f, "txtPrecio").Text = "-"
                  Control(Of Control)(f, "txtPrecio").Text = "-5"
                  subtotal = Control(Of Control)(f, "txtSubTotalPartida").Text
                  f.Dispose()
              End Sub)
        Assert.Equal(FormatNumber(-5, -1), subtotal)
    End Sub

    ' Un cliente nuevo desde el listado de clientes (frmEditarCliente), con apóstrofos en el nombre y
    ' la dirección, se guarda con su primer local; al modificarlo desde el listado se guarda también.
    <Fact>
    Public Sub ClienteConApostrofoSeGuardaYSeModifica()
        EnSta(Sub()
                  Dim listado As New ElreLix.frmListadoClientes
                  Control(Of Label)(listado, "lbDestino").Text = "principal"
                  listado.Show()
                  EnDialogo(Of ElreLix.frmEditarCliente)(Sub() Llamar(listado, "btnAñadir_Click", listado, EventArgs.Empty),
                      Sub(f)
                          Control(Of Control)(f, "txtCif").Text = "B44444444"
                          Control(Of Control)(f, "txtNombre").Text = "Sean"
                          Control(Of Control)(f, "txtApellido1").Text = "O'Brien"
                          Control(Of Control)(f, "txtNombreComercial").Text = "Casa O'Brien"
                          Control(Of Control)(f, "txtDireccion").Text = "Camí de l'Horta"
                          Control(Of Button)(f, "btnAceptar").PerformClick()
                      End Sub)
                  Dim fila = Control(Of ListView)(listado, "lvListado").Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(4).Text = "B44444444")
                  fila.Selected = True
                  Control(Of Label)(listado, "lbid").Text = fila.Text
                  EnDialogo(Of ElreLix.frmEditarCliente)(Sub() Llamar(listado, "modificar"),
                      Sub(f)
                          Control(Of Control)(f, "txtApellido2").Text = "D'Ors"
                          Control(Of Button)(f, "btnAceptar").PerformClick()
                      End Sub)
                  listado.Dispose()
              End Sub)
        Assert.Equal("Casa O'Brien|O'Brien|D'Ors|Camí de l'Horta|Casa O'Brien|Camí de l'Horta", Tabla("SELECT CONCAT_WS('|', c.nombrecomercial, c.apellido1, c.apellido2, c.direccion, l.nombrecomercial, l.direccion) FROM ing_clientes c JOIN ing_clientes_locales l ON l.idcliente=c.id WHERE c.cif='B44444444'").Rows(0)(0))
    End Sub
End Class
