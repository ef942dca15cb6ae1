' Drives the accounting and tax features of the ElreLix program through its own forms and modules,
' reaching private members by reflection, against a company database that each test builds with
' Preparar. A test first calls Preparar (or Facturas) to set the licence globals, create the
' company and insert its rows. It then either opens forms on an STA thread through EnSta or
' Libros, or calls module routines directly. Finally it checks the database with Consulta, or the
' files the program wrote. Dialogs that open modally are handled by AlAbrirse, which polls the
' open forms from a WinForms timer and collects any exception for the caller to rethrow once the
' modal call returns. Globals changed through the GlobalesPrevias field are passed to
' globales.Devolver in Dispose, which xUnit runs after each test.
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports OfficeOpenXml

' Contabilidad e impuestos desde los formularios del programa, tras la licencia (el estado que deja:
' licencia, conexión local y un usuario con todos los permisos), sobre una empresa que crea el
' propio programa (como en ModelosTests). Las instancias por defecto de los formularios son de cada
' hilo: lo que abre un diálogo corre entero en un hilo STA.
Public Class ContabilidadTests
    Implements IDisposable
    ''' <summary>
    ''' Binding flags that reach public and non-public, shared and instance members alike. They are
    ''' used to find the private helpers of ModelosTests and private fields of the program's forms.
    ''' </summary>
    Private Const TODO As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test has its own
    ''' GlobalesPrevias. Every Poner call in this class goes through it, so Dispose can hand all of
    ''' them to Devolver at once.
    ''' </summary>
    Private ReadOnly globales As New GlobalesPrevias

    ''' <summary>
    ''' Runs after each test through IDisposable, so the values set with Poner are passed back
    ''' before the next test starts.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        globales.Devolver()
    End Sub

    ''' <summary>
    ''' Invokes a Shared helper of ModelosTests by name, public or not. Because Invoke gets a
    ''' Nothing target, only Shared methods can be reached this way. The result comes back as Object
    ''' for the caller to cast. Used here for empresaDelPrograma, ejercicio, casilla and
    ''' ficheroConAvisos.
    ''' </summary>
    Private Shared Function DeModelos(metodo As String, ParamArray args() As Object) As Object
        Return GetType(ModelosTests).GetMethod(metodo, TODO).Invoke(Nothing, args)
    End Function

    Private Shared Function Consulta(texto As String) As DataTable
        ' Runs the SELECT through the program's own modConexionServer.consultar on its
        ' bdEmpresaServer connection. It therefore reads the same company database that the forms
        ' have just written to.
        Return DirectCast(Llamar("modConexionServer", "consultar", texto, Miembro("modConexionServer", "bdEmpresaServer")), DataTable)
    End Function

    ' La empresa «id» del programa con su actividad principal, del mismo número, el proveedor 1 y el cliente 2, y las filas dadas.
    Private Sub Preparar(nombre As String, id As Integer, ParamArray filas() As String)
        ' Sets licence 7 with local connection on and remote connection off. The company is then
        ' created under the given name and id by ModelosTests.empresaDelPrograma.
        globales.Poner("modLicencia", "IDLICENCIA", 7)
        globales.Poner("modLicencia", "PERMISO_CONEXION_LOCAL", True)
        globales.Poner("modLicencia", "PERMISO_CONEXION_REMOTA", False)
        DeModelos("empresaDelPrograma", nombre, id)
        ' The active user is a one-row table with id 1 and both permission columns filled with 25
        ' sevens. The DataRow returned by Rows.Add, not the table, is what goes into
        ' RWUSUARIOACTIVO.
        Dim u As New DataTable
        For Each c In {"id", "permisoContabilidad", "permisoObligaciones"}
            u.Columns.Add(c)
        Next
        globales.Poner("modLicencia", "RWUSUARIOACTIVO", u.Rows.Add(1, New String("7"c, 25), New String("7"c, 25)))
        ' RWCONTROL gets the first row of the app database's control table, read afresh for each
        ' test. Later tests either write into this row in place (cai55) or swap in a changed copy
        ' (buzon).
        globales.Poner("modComunes", "RWCONTROL", DirectCast(Llamar("modConexionApp", "consultar", "SELECT * FROM control"), DataTable).Rows(0))
        ' The shared schema is named after the database user with the suffix _god_comun.
        ' Activities are stored there, not in the company database.
        Dim comun = Usuario & "_god_comun"
        ' The DELETE runs first so that rerunning with the same id does not leave a second
        ' activity. The activity id equals the company id, which is why the tests set idactividad
        ' to the company id. The extra statements in filas run only after supplier 1 and client 2
        ' exist.
        For Each orden In {"DELETE FROM " & comun & ".empresa_actividades WHERE idempresa=" & id,
                           "INSERT INTO " & comun & ".empresa_actividades (id, idempresa, epigrafe, descripcion, principal, regimen) VALUES (" & id & ", " & id & ", '691.2', 'Taller', 1, 'GENERAL')",
                           "INSERT INTO gast_proveedores (id, cif, nombre, apellido1, apellido2, codigopostal) VALUES (1, 'B87654321', 'Asesores SL', '', '', '46002')",
                           "INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2, codigopostal) VALUES (2, 'FR12345678901', 'Vins de Loire', '', '', '')"}.Concat(filas)
            ' Each statement runs separately and in order, so a later row can rely on an earlier
            ' one.
            PruebasBd.Sql(orden)
        Next
        ' This runs after filas so that subcuentas inserted by the test are also linked. Each
        ' subcuenta takes the id of the cont_cuentas row whose cuenta equals its first three
        ' digits; for example, '62300000' matches '623'. Under the inner JOIN, a subcuenta with no
        ' matching cuenta is left as it was. That is why the balance and depósito tests add 593,
        ' 693 and 790 to cont_cuentas in their filas.
        PruebasBd.Sql("UPDATE cont_subcuentas s JOIN cont_cuentas c ON c.cuenta=LEFT(s.subcuenta, 3) SET s.idcuenta=c.id")
    End Sub

    Private Shared Sub EnSta(prueba As Action)
        ' Delegates to PruebasBd.EnSta and sets es-ES culture on that thread before the action
        ' runs. The expected texts depend on this: comma decimals and dot thousands, as in
        ' "121,00" and "1.060".
        PruebasBd.EnSta(Sub()
                            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
                            prueba()
                        End Sub)
    End Sub

    Private Shared Function Forms(nombre As String) As Object
        ' Reads the VB My.Forms object through the non-public Shared Forms property of
        ' ElreLix.My.MyProject in the program assembly. It then reads the default instance named
        ' nombre. Default instances are created on first access and belong to the calling thread,
        ' so callers stay inside one EnSta call.
        Dim f = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return f.GetType().GetProperty(nombre).GetValue(f)
    End Function

    ' Un formulario que aparece (por su nombre o su clase), tratado desde un tic nuevo del temporizador y cerrado después con su ventana.
    Private Shared Sub AlAbrirse(nombre As String, accion As Action(Of Form), fallos As List(Of Exception))
        ' Arms a polling timer for a dialog that a later call opens modally. A WinForms timer
        ' ticks only while the thread pumps messages, so each check runs inside the modal loop of
        ' the dialog. Ticks come every 100 ms.
        Dim t As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Matches on the form's Name or its type name, and requires
                               ' Visible. A form that exists but is still hidden is skipped until
                               ' a later tick. The first match in OpenForms wins.
                               Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) (x.Name = nombre OrElse x.GetType().Name = nombre) AndAlso x.Visible)
                               If f Is Nothing Then Return
                               ' The timer stops before the action runs. It handles only one form,
                               ' even if the action pumps messages or opens further dialogs.
                               t.Stop()
                               Try
                                   accion(f)
                               Catch ex As Exception
                                   ' Exceptions are not raised from the tick itself. They are
                                   ' stored in fallos, and the caller throws the first one after
                                   ' the modal call has returned.
                                   fallos.Add(ex)
                               End Try
                               ' Closes the form's top-level window, even when the action failed,
                               ' so the modal call that opened it can return. For a top-level
                               ' form, TopLevelControl is the form itself; for a form hosted
                               ' inside another window, it is that window.
                               DirectCast(f.TopLevelControl, Form).Close()
                           End Sub
        t.Start()
    End Sub

    ' Herramientas → Informes de la ventana principal en el ejercicio 2026, con «accion» sobre la ventana de libros.
    Private Shared Sub Libros(id As Integer, accion As Action(Of Form))
        EnSta(Sub()
                  ' Everything below runs in one STA call, so the default frmPrincipal, the book
                  ' window and the watcher share a thread. The company goes into lbId and the year
                  ' 2026 into udEjercicio before the menu handler runs.
                  Dim principal As Object = Forms("frmPrincipal")
                  Miembro(principal, "lbId").Text = id.ToString()
                  Miembro(principal, "udEjercicio").Value = 2026
                  Dim fallos As New List(Of Exception)
                  ' Registered before the handler is called, because the handler does not return
                  ' until the book window closes. The timer runs the action and then closes the
                  ' window.
                  AlAbrirse("frmListadoLibros", accion, fallos)
                  ' The menu handler is invoked by name with a Nothing sender and empty arguments,
                  ' instead of through a real menu click.
                  Llamar(principal, "ImformesToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                  ' Rethrows only the first failure, using its ToString text so that its original
                  ' stack appears in the test output. Any later failures are dropped.
                  If fallos.Count > 0 Then Throw New Exception(fallos(0).ToString())
              End Sub)
    End Sub

    Private Shared Function Controles(c As Control) As IEnumerable(Of Control)
        ' Returns every descendant of c, depth-first. Prepend places each control ahead of its own
        ' subtree, so a parent always comes before its children. It is used to find a button by
        ' its caption wherever it sits.
        Return c.Controls.Cast(Of Control).SelectMany(Function(h) Controles(h).Prepend(h))
    End Function

    Private Shared Function Pulsar(f As Form, boton As String) As ListView
        ' Clicks the named Button on the book window, then returns the lvListado of the first
        ' control in PnLibro. Reading PnLibro after the click returns the list of the book that
        ' the click put there.
        DirectCast(Miembro(f, boton), Button).PerformClick()
        Return DirectCast(Miembro(DirectCast(Miembro(f, "PnLibro"), Panel).Controls(0), "lvListado"), ListView)
    End Function

    ' Facturas recibidas de un profesional (1000 al 15 % y 500 al 7 % de retención) y una compra de
    ' 5000, todas al 21 %; una venta de 2000 y otra del ejercicio anterior. El libro lee
    ' cont_cuentas.codigo como número.
    Private Sub Facturas()
        ' Asientos 1 to 3 are invoices received from supplier 1, with positive importe; 4 and 5
        ' are invoices issued to client 2, with negative importe. Only asiento 4 is an issued
        ' invoice dated in 2026, so the issued book has one row and the received book has three.
        ' Every cont_cuentas.codigo is set to '0' before the subcuentas are added.
        Preparar("libros", 1801, "UPDATE cont_cuentas SET codigo='0'", "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '60000000', 'Compras'), (2, '62300000', 'Servicios profesionales'), (3, '70000000', 'Ventas')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, idactividad, documento) VALUES (1, '2026-02-01', 'Fact. Recibida', 1, 1801, 'R-1'), (2, '2026-03-01', 'Fact. Recibida', 1, 1801, 'R-2'), " &
                 "(3, '2026-04-01', 'Fact. Recibida', 1, 1801, 'R-3'), (4, '2026-05-01', 'Fact. Expedida', 2, 1801, 'F-1'), (5, '2025-05-01', 'Fact. Expedida', 2, 1801, 'F-0')",
                 "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, re, ret, basecalculo, modelos, idtipooperacion) VALUES (1, 2, 1000, 21, 0, 15, 1, '303,111', 10), (2, 2, 500, 21, 0, 7, 1, '303,111', 10), " &
                 "(3, 1, 5000, 21, 0, 0, 1, '303', 10), (4, 3, -2000, 21, 0, 0, 1, '303', 1), (5, 3, -999, 21, 0, 0, 1, '303', 1)")
    End Sub

    <Fact>
    Public Sub InformesAbreLosLibrosDelEjercicio()
        ' The issued count is 1 because F-0 is dated 2025 while the window runs on 2026; the
        ' received count covers R-1 to R-3. Both buttons are pressed on the same window, one after
        ' the other, so the second click replaces the book in PnLibro.
        Facturas()
        Dim filas As New List(Of Integer)
        Libros(1801, Sub(f)
                         filas.Add(Pulsar(f, "btnFacturasEmitidas").Items.Count)
                         filas.Add(Pulsar(f, "btnFacturasRecibidas").Items.Count)
                     End Sub)
        Assert.Equal({1, 3}, filas)
    End Sub

    ' Libro de gastos buscando por número: las tres compras del ejercicio, cada una con su subcuenta.
    <Fact>
    Public Sub LibroDeGastosBuscaPorNumero()
        Facturas()
        Dim filas As New List(Of String)
        Libros(1801, Sub(f)
                         Pulsar(f, "btnGastos")
                         ' The gastos book is the control that Pulsar left in PnLibro; it is read
                         ' again here to reach its search options.
                         Dim gastos = DirectCast(Miembro(f, "PnLibro"), Panel).Controls(0)
                         ' Both radio buttons are set by hand, then cargarListado is called
                         ' directly to reload. Subitems 2 and 3 hold the document and the
                         ' subcuenta name: R-1 and R-2 are on 62300000 and R-3 is on 60000000.
                         Miembro(gastos, "opNumero").Checked = True
                         Miembro(gastos, "opNombre").Checked = False
                         Llamar(gastos, "cargarListado")
                         filas.AddRange(DirectCast(Miembro(gastos, "lvListado"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & "|" & i.SubItems(3).Text))
                     End Sub)
        Assert.Equal({"R-1|Servicios profesionales", "R-2|Servicios profesionales", "R-3|Compras"}, filas)
    End Sub

    ' Libro de bienes de inversión abierto y otra actividad elegida en su desplegable: el libro se
    ' carga de nuevo con la compra de esa actividad.
    <Fact>
    Public Sub LibroDeBienesDeInversionCambiaConLaActividad()
        ' A second, non-principal activity 18060 of company 1806 holds B-2, while B-1 belongs to
        ' the principal activity 1806. Both lines use subcuenta 21300000, for 1000 and 2000.
        Preparar("bienes", 1806, "UPDATE cont_cuentas SET codigo='0'", "INSERT INTO " & Usuario & "_god_comun.empresa_actividades (id, idempresa, epigrafe, descripcion, principal, regimen) VALUES (18060, 1806, '691.3', 'Tienda', 0, 'GENERAL')",
                 "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '21300000', 'Maquinaria')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, idactividad, documento) VALUES (1, '2026-02-01', 'Fact. Recibida', 1, 1806, 'B-1'), (2, '2026-03-01', 'Fact. Recibida', 1, 18060, 'B-2')",
                 "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, re, ret, basecalculo, modelos, idtipooperacion) VALUES (1, 1, 1000, 21, 0, 0, 1, '303', 10), (2, 1, 2000, 21, 0, 0, 1, '303', 10)")
        Dim filas As New List(Of String)
        Libros(1806, Sub(f)
                         ' The asserted order, B-1 then B-2, means that before the change the book
                         ' lists only the principal activity's purchase.
                         filas.AddRange(Pulsar(f, "btnFacturasBienesInversion").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                         Dim actividad = DirectCast(Miembro(f, "txtActividad"), ComboBox)
                         ' No load method is called after the index is changed. The test expects
                         ' the focused combo's selection alone to reload the book.
                         actividad.Focus()
                         ' Picks the item whose actividad text ends with Tienda, the description
                         ' given to activity 18060. FindIndex returns -1 if there is no such item.
                         actividad.SelectedIndex = actividad.Items.Cast(Of DataRowView).ToList().FindIndex(Function(r) r("actividad").ToString().EndsWith("Tienda"))
                         ' PnLibro is read again after the change, so the rows come from the book
                         ' as it is after the reload.
                         Dim libro = DirectCast(Miembro(f, "PnLibro"), Panel).Controls(0)
                         filas.AddRange(DirectCast(Miembro(libro, "lvListado"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                     End Sub)
        Assert.Equal({"B-1", "B-2"}, filas)
    End Sub

    ' El resumen del Excel: una fila por tipo de IVA y otra por retención, y el TOTAL debajo de todas.
    <Fact>
    Public Sub ExcelDeFacturasRecibidasSumaElTotal()
        Facturas()
        ' The export is expected at Libro1.xlsx in the temp folder, the same path that the
        ' emitidas test uses. File.Delete does not fail when the file is absent, and deleting
        ' first keeps a file from an earlier run from being read.
        Dim archivo = Path.Combine(Path.GetTempPath(), "Libro1.xlsx")
        File.Delete(archivo)
        Libros(1801, Sub(f)
                         Pulsar(f, "btnFacturasRecibidas")
                         DirectCast(Miembro(f, "btnExportarExcel"), ToolStripButton).PerformClick()
                     End Sub)
        Using libro As New ExcelPackage(New FileInfo(archivo))
            Dim hoja = libro.Workbook.Worksheets(1)
            ' The TOTAL row is located by the text in column F rather than by a fixed row number,
            ' because the rows above it depend on how many VAT rates and retentions there are.
            ' First throws if no row says TOTAL.
            Dim total = Enumerable.Range(1, hoja.Dimension.End.Row).First(Function(r) "TOTAL".Equals(hoja.Cells("F" & r).Value))
            ' 6500 de base, 1365 de IVA y 185 retenidos.
            Assert.Equal({6500.0, 1365.0, -185.0, 7680.0}, {"G", "I", "M", "N"}.Select(Function(c) Math.Round(CDbl(hoja.Cells(c & total).Value), 2)))
            ' On the total row, column L must stay empty, unlike G, I, M and N.
            Assert.Null(hoja.Cells("L" & total).Value)
        End Using
    End Sub

    ' Facturas emitidas de un profesional al 21 %, con el 15 % y el 7 % de retención: en el Excel,
    ' las dos filas de retención quedan encima del TOTAL, que las suma.
    <Fact>
    Public Sub ExcelDeFacturasEmitidasSumaTodasLasRetenciones()
        ' Issued lines are negative (credit): 1000 with 15 % retention and 500 with 7 %, both at
        ' 21 % VAT, on subcuenta 70500000.
        Preparar("emitidas55", 1855, "UPDATE cont_cuentas SET codigo='0'", "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '70500000', 'Servicios')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, idactividad, documento) VALUES (1, '2026-02-01', 'Fact. Expedida', 2, 1855, 'F-1'), (2, '2026-03-01', 'Fact. Expedida', 2, 1855, 'F-2')",
                 "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, re, ret, basecalculo, modelos, idtipooperacion) VALUES (1, 1, -1000, 21, 0, 15, 1, '303', 1), (2, 1, -500, 21, 0, 7, 1, '303', 1)")
        Dim archivo = Path.Combine(Path.GetTempPath(), "Libro1.xlsx")
        File.Delete(archivo)
        Libros(1855, Sub(f)
                         Pulsar(f, "btnFacturasEmitidas")
                         DirectCast(Miembro(f, "btnExportarExcel"), ToolStripButton).PerformClick()
                     End Sub)
        Using libro As New ExcelPackage(New FileInfo(archivo))
            Dim hoja = libro.Workbook.Worksheets(1)
            Dim total = Enumerable.Range(1, hoja.Dimension.End.Row).First(Function(r) "TOTAL".Equals(hoja.Cells("F" & r).Value))
            ' Worked: base 1000 + 500 = 1500; VAT 315; retention 150 + 35 = 185; total 1500 + 315
            ' − 185 = 1630. The retention of 185 comes out only if both the 15 % row and the 7 %
            ' row are added into TOTAL.
            Assert.Equal({1500.0, 315.0, -185.0, 1630.0}, {"G", "I", "M", "N"}.Select(Function(c) Math.Round(CDbl(hoja.Cells(c & total).Value), 2)))
        End Using
    End Sub

    ' Excel CAI de facturas recibidas: una factura numerada con barra, con una base al 21 % y otra
    ' al 10 %, ocupa una sola fila con sus dos tipos y el total de la factura.
    <Fact>
    Public Sub ExcelCaiDeFacturasRecibidasUneLosTiposDeUnaFactura()
        Preparar("cai55", 1855, "UPDATE cont_cuentas SET codigo='0'", "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '60000000', 'Compras')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, idactividad, documento) VALUES (1, '2026-02-01', 'Fact. Recibida', 1, 1855, 'R/1')",
                 "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, re, ret, basecalculo, modelos, idtipooperacion) VALUES (1, 1, 1000, 21, 0, 0, 1, '303', 10), (1, 1, 500, 10, 0, 0, 1, '303', 10)")
        ' The CAI workbook is written under the storage folder held in RWCONTROL, inside
        ' archivo/emp_1855/2026/cai. The folder is deleted first so that Single finds only this
        ' run's file.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "ElreLix.cai55")
        If Directory.Exists(carpeta) Then Directory.Delete(carpeta, True)
        ' Writes into the same row that Preparar put in RWCONTROL, not into a copy.
        DirectCast(Miembro("modComunes", "RWCONTROL"), DataRow)("almacenamiento_archivos") = carpeta
        Libros(1855, Sub(f)
                         Pulsar(f, "btnFacturasRecibidas")
                         Try
                             DirectCast(Miembro(f, "btnExportarExcelCai"), ToolStripMenuItem).PerformClick()
                         Catch ex As System.ComponentModel.Win32Exception
                             ' Al final abre la carpeta con explorer.exe, que aquí no existe.
                         End Try
                     End Sub)
        ' Single throws if the export wrote no file, or more than one, into that folder.
        Using libro As New ExcelPackage(New FileInfo(Directory.GetFiles(Path.Combine(carpeta, "archivo", "emp_1855", "2026", "cai")).Single()))
            Dim hoja = libro.Workbook.Worksheets(1)
            ' Reads columns B, J, K, L, M, R, S and V of a row, joined with "|". Each cell is
            ' converted with the invariant culture, so numbers read as 1000 and 21 whatever the
            ' thread's culture is.
            Dim fila = Function(r As Integer) String.Join("|", From c In {"B", "J", "K", "L", "M", "R", "S", "V"} Select Convert.ToString(hoja.Cells(c & r).Value, Globalization.CultureInfo.InvariantCulture))
            ' Worked: R/1 appears as R1 in column B. Bases 1000 at 21 % and 500 at 10 % share row
            ' 2, with VAT of 210 and 50, and a total of 1000 + 500 + 210 + 50 = 1760. An empty A3
            ' shows that the second rate did not start another row.
            Assert.Equal("R1|1000|21|500|10|210|50|1760", fila(2))
            Assert.Null(hoja.Cells("A3").Value)
        End Using
    End Sub

    ' Soporte de ingresos: tras listar una factura emitida de 121, un periodo sin facturas deja el
    ' total a cero.
    <Fact>
    Public Sub SoporteDeIngresosSinFacturasEnElPeriodoDejaElTotalACero()
        ' A single issued invoice on 4 March, with base 100 at 21 %: 100 + 21 = 121.
        Preparar("soporte56", 1857, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '70000000', 'Ventas')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, idactividad) VALUES (1, '2026-03-04', 'Fact. Expedida', 2, 1857)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, iva, re, ret, basecalculo, idsubcuenta) VALUES (1, 0, 'F', -100, 21, 0, 0, 1, 1)")
        Dim filas As New List(Of String)
        EnSta(Sub()
                  Miembro(Forms("frmPrincipal"), "lbId").Text = "1857"
                  ' lbId of the default frmPrincipal is set first, on the same thread that then
                  ' builds this form. The form itself is a fresh instance made by Activator and is
                  ' disposed by the Using block.
                  Using frm As Form = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmSoporteIngresosFacturas")), Form)
                      Miembro(frm, "udEjercicio").Value = 2026
                      Miembro(frm, "opNumero").Checked = True
                      ' Dates are typed as day/month with no year; udEjercicio holds 2026.
                      Miembro(frm, "txtDesdeFecha").Text = "01/01"
                      Miembro(frm, "txtHastaFecha").Text = "31/12"
                      ' Activities are loaded before the first listing. cargarListado then runs
                      ' twice on the same form, so the second result shows whether the total is
                      ' recomputed rather than kept from the first load.
                      Llamar(frm, "cargarActividades")
                      Llamar(frm, "cargarListado")
                      filas.Add(Miembro(frm, "txtTotalTotales").Text)
                      Miembro(frm, "txtDesdeFecha").Text = "01/06"
                      Llamar(frm, "cargarListado")
                      filas.Add(Miembro(frm, "txtTotalTotales").Text)
                  End Using
              End Sub)
        Assert.Equal({"121,00", "0,00"}, filas)
    End Sub

    ' Una compra a un profesional (21 % de IVA y 15 % de retención) y una venta al 21 %, escritas en
    ' el formulario de impuestos desde su libro solo con el total: cuadran y llevan sus modelos.
    <Fact>
    Public Sub AsientoDeImpuestosPorElTotalCuadraYLlevaSusModelos()
        ' Subcuenta 1 is supplier 1, with counterpart 62300000, GENERAL VAT and PROFESIONALES
        ' retention. Subcuenta 3 is client 2, with counterpart 70000000. Rows 5 to 7 (472, 4751
        ' and 477) give the VAT and retention lines accounts to use.
        Preparar("impuestos", 1804, "UPDATE cont_cuentas SET codigo='0'", "INSERT INTO cont_subcuentas (id, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, tiporetencion, modelos, recargo) VALUES " &
                 "(1, '40000001', 'Asesores SL', 'proveedor', 1, '62300000', 10, 'GENERAL', 'PROFESIONALES', '347', 0), (2, '62300000', 'Servicios', '', 0, '', 0, '', '', '', 0), " &
                 "(3, '43000002', 'Vins de Loire', 'cliente', 2, '70000000', 1, 'GENERAL', '', '347', 0), (4, '70000000', 'Ventas', '', 0, '', 0, '', '', '', 0), " &
                 "(5, '47200000', 'IVA soportado', '', 0, '', 0, '', '', '', 0), (6, '47510000', 'Retenciones', '', 0, '', 0, '', '', '', 0), (7, '47700000', 'IVA repercutido', '', 0, '', 0, '', '', '', 0)")
        ' Each entry holds the book's button, the subcuenta typed in short form, and the total as
        ' es-ES text. Worked: 1.060 = 1000 + 210 VAT − 150 retention for the supplier; 1.210 =
        ' 1000 + 210 for the client.
        For Each factura In {New String() {"btnFacturasRecibidas", "400.1", "1.060"}, New String() {"btnFacturasEmitidas", "430.2", "1.210"}}
            ' Libros runs once per invoice, each time in a new STA call.
            Libros(1804, Sub(f)
                             Dim fallos As New List(Of Exception)
                             ' Registered before Añadir is clicked, because the click shows the
                             ' editor modally; the timer then fills the editor in.
                             AlAbrirse("frmEditarAsiento", Sub(e)
                                                               Dim a = DirectCast(Miembro(e, "PnAsiento"), Panel).Controls(0)
                                                               Miembro(a, "txtSubcuenta").Text = factura(1)
                                                               ' The LostFocus handlers are called by hand, because
                                                               ' setting Text moves no focus. Each call lets the
                                                               ' editor react to its field, in the order a user
                                                               ' would leave them: subcuenta, then total, then
                                                               ' number.
                                                               Llamar(a, "txtCuenta_LostFocus", Nothing, EventArgs.Empty)
                                                               Miembro(a, "txtTotal").Text = factura(2)
                                                               Llamar(a, "txtTotal_LostFocus", Nothing, EventArgs.Empty)
                                                               ' The number R'1 contains an apostrophe, so the save
                                                               ' has to carry a quote character inside its text.
                                                               Miembro(a, "txtNumero").Text = "R'1"
                                                               Llamar(a, "txtNumero_LostFocus", Nothing, EventArgs.Empty)
                                                               ' Mono deshabilita el formulario incrustado al abrirse el diálogo: Aceptar por su manejador.
                                                               Llamar(a, "btnAceptar_Click", Nothing, EventArgs.Empty)
                                                           End Sub, fallos)
                             ' The book is chosen first with Pulsar; then Añadir on the same
                             ' window opens the editor.
                             Pulsar(f, factura(0))
                             DirectCast(Miembro(f, "btnAñadir"), ToolStripButton).PerformClick()
                             If fallos.Count > 0 Then Throw New Exception(fallos(0).ToString())
                         End Sub)
        Next
        ' One row per asiento, in id order. It holds the sum of its apuntes and, through
        ' GROUP_CONCAT, the models of its base lines only, since basecalculo false yields NULL and
        ' NULLs are skipped.
        Dim asientos = Consulta("SELECT a.origen, SUM(ap.importe) saldo, GROUP_CONCAT(IF(ap.basecalculo, ap.modelos, NULL)) modelos FROM cont_asientos a JOIN cont_apuntes ap ON ap.idasiento=a.id GROUP BY a.id ORDER BY a.id")
        ' Both sums must format as 0,00, meaning that each entry, including its VAT and retention
        ' lines, balances.
        Assert.Equal({"Fact. Recibida|0,00", "Fact. Expedida|0,00"}, asientos.Rows.Cast(Of DataRow).Select(Function(r) r("origen") & "|" & FormatNumber(r("saldo"))))
        ' Bases del 21 % devengada y soportada en el 303, y la del profesional y su retención en el 111.
        For Each m In {New String() {"frmModelo303", "frmMod303_390", "07", "28", "1000", "1000"}, New String() {"frmModelo111", "frmMod111_190", "08", "09", "1000", "150"}}
            ' The year 2026 is set through ModelosTests.ejercicio before the form is built.
            DeModelos("ejercicio", m(1), 2026)
            Dim frm As Object = Activator.CreateInstance(Programa.GetType("ElreLix." & m(0)))
            SinAvisos(Sub() Llamar(frm, "cargarDatos", "4T"))
            ' casilla reads a box by its two-digit code from the form's Declaracion; both expected
            ' and actual values are compared as Decimal.
            Assert.Equal({CDec(m(4)), CDec(m(5))}, {m(2), m(3)}.Select(Function(n) CDec(DeModelos("casilla", Miembro(frm, "Declaracion"), n))))
            ' Disposed by hand, because the form was built by Activator and never shown.
            frm.Dispose()
        Next
    End Sub

    ' Rendimientos del capital mobiliario sin perceptores: el aviso, el alta del perceptor (clave B,
    ' cuenta de líquido 528 por defecto) y sus intereses de 1000 al 19 %, que van a los modelos 123 y 193.
    <Fact>
    Public Sub InteresesDeUnPerceptorNuevoVanAl123YAl193()
        ' El plan contable común se carga de nuevo desde DatosComunes/pgc2008.xml.
        PruebasBd.Sql("DROP TABLE IF EXISTS " & Usuario & "_god_comun.pgc2008")
        ' Company 1805 gets no extra rows, so it has no perceptors when RcmAbrirRendimientos
        ' starts.
        Preparar("capital", 1805)
        EnSta(Sub()
                  Dim fallos As New List(Of Exception)
                  ' Action for the returns window: it types 1.000 as the gross amount, registers a
                  ' watcher for message boxes, then clicks the save button. A message box shown
                  ' during the save is therefore recorded as a failure.
                  Dim intereses = Sub(r As Form)
                                      Miembro(r, "txtIntegro").Text = "1.000"
                                      ' Here any MessageBoxForm counts as a fault: its text
                                      ' becomes an exception in fallos.
                                      AlAbrirse("MessageBoxForm", Sub(m) fallos.Add(New Exception(CStr(Miembro(m, "msgbox_text")))), fallos)
                                      ' The button is found by its caption among all nested
                                      ' controls, so its control name does not matter. First
                                      ' throws if the caption changes.
                                      Controles(r).OfType(Of Button).First(Function(b) b.Text = "1. Guardar y contabilizar").PerformClick()
                                  End Sub
                  ' The dialogs chain together. The first message box to appear is answered by
                  ' arming a watcher for frmEditarPerceptor. That watcher fills in the perceptor
                  ' and, before clicking Aceptar, arms a watcher for frmRendimientosCapital. Each
                  ' watcher is registered from the tick of the previous one, so each timer starts
                  ' only once the earlier dialog is already up.
                  AlAbrirse("MessageBoxForm", Sub(m) AlAbrirse("frmEditarPerceptor", Sub(p)
                                                                                      Miembro(p, "txtCif").Text = "11111111H"
                                                                                      Miembro(p, "txtNombre").Text = "Luis"
                                                                                      Miembro(p, "txtApellido1").Text = "Sanz"
                                                                                      Miembro(p, "txtCp").Text = "28001"
                                                                                      AlAbrirse("frmRendimientosCapital", intereses, fallos)
                                                                                      Miembro(p, "btnAceptar").PerformClick()
                                                                                  End Sub, fallos), fallos)
                  ' Blocks until the last dialog in the chain has closed, so the fallos check
                  ' below sees the result of every watcher.
                  Llamar("modCapitalMobiliario", "RcmAbrirRendimientos", 2026, 0, 1805)
                  If fallos.Count > 0 Then Throw New Exception(fallos(0).ToString())
              End Sub)
        ' Ordered by importe: the two credits come first, then the 1000 debit.
        Dim apuntes = Consulta("SELECT s.subcuenta, ap.importe FROM cont_apuntes ap JOIN cont_subcuentas s ON s.id=ap.idsubcuenta ORDER BY ap.importe")
        ' Worked: 19 % of 1000 is 190 withheld to 4751, and the remaining 1000 − 190 = 810 goes to
        ' 528, while 662 takes the gross 1000. Subcuentas are cut to three digits, or four for
        ' 4751, so that only the accounts are compared.
        Assert.Equal({"528|-810,00", "4751|-190,00", "662|1.000,00"}, apuntes.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString().Substring(0, If(r(0).ToString().StartsWith("4751"), 4, 3)) & "|" & FormatNumber(r(1))))
        Dim m123 As Object = Activator.CreateInstance(Programa.GetType("ElreLix.frmModelo123"))
        SinAvisos(Sub() Llamar(m123, "cargarDatos", "4T"))
        ' 123 boxes 04, 05 and 06 hold one perceptor, a base of 1000, and a retention of 190.
        Assert.Equal({1D, 1000D, 190D}, {"04", "05", "06"}.Select(Function(n) CDec(DeModelos("casilla", Miembro(m123, "Declaracion"), n))))
        m123.Dispose()
        Dim m193 As Object = Activator.CreateInstance(Programa.GetType("ElreLix.frmMod193"))
        ' This cargarDatos takes no period argument, unlike the one on the 123 form.
        Llamar(m193, "cargarDatos")
        Dim perceptor = DirectCast(Miembro(m193, "tabla"), DataTable).Rows(0)
        ' Columns 0, 6 and 9 of the first row of the 193 form's tabla hold the tax id, the 1000
        ' and the 190. The format 0.## drops trailing zeros, so 1000.00 compares as "1000".
        Assert.Equal({"11111111H", "1000", "190"}, {perceptor(0), CDec(perceptor(6)).ToString("0.##"), CDec(perceptor(9)).ToString("0.##")})
        m193.Dispose()
    End Sub

    ' En la liquidación, el porcentaje escrito con punto decimal (12.5) y el íntegro con punto de
    ' miles (1.000) dan una retención de 125.
    <Fact>
    Public Sub RendimientosCapitalLeeElPuntoDecimalDelPorcentaje()
        ' No company, STA call or load method is used here: the form is only built and its text
        ' boxes set. Worked: 1.000 is a thousand and 12.5 is twelve and a half per cent, so 1000 ×
        ' 12.5 % = 125, shown as 125,00 in txtRetencion once the two texts are set.
        Using r = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmRendimientosCapital")), Form)
            Miembro(r, "txtIntegro").Text = "1.000"
            Miembro(r, "txtPorcentaje").Text = "12.5"
            Assert.Equal("125,00", Miembro(r, "txtRetencion").Text)
        End Using
    End Sub

    ' El botón del intérprete de la pestaña de contabilidad lista, con la conexión local, los
    ' documentos de gastos del buzón de la empresa y abre el primero.
    <Fact>
    Public Sub InterpreteNeoAbreUnDocumentoDelBuzonLocal()
        ' The mailbox is archivo/emp_1806/buzon under a temp folder named after the database user;
        ' the folder is wiped and recreated empty on each run.
        Preparar("buzon", 1806)
        Dim dir = Path.Combine(Path.GetTempPath(), "buzon_" & Usuario)
        Dim buzon = Path.Combine(dir, "archivo", "emp_1806", "buzon")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(buzon)
        ' An empty Ingresos file sits next to the gastos PDF, and the assertion below allows only
        ' the Gastos file to be listed.
        File.WriteAllText(Path.Combine(buzon, "Ingresos_0001.pdf"), "")
        ' A real one-page A4 PDF is written with iText, so the window has a page to show in
        ' pbInterprete. The Using block disposes the layout document, the PDF and the writer
        ' before the window opens the file.
        Using w As New iText.Kernel.Pdf.PdfWriter(Path.Combine(buzon, "Gastos_0001_1806.pdf")), pdf As New iText.Kernel.Pdf.PdfDocument(w), d As New iText.Layout.Document(pdf, iText.Kernel.Geom.PageSize.A4)
            d.Add(New iText.Layout.Element.Paragraph("Factura R-7"))
        End Using
        ' The storage folder is changed on a copy of the control row, and the copy replaces the
        ' stored row through Poner; the row Preparar stored is not written to.
        Dim control = DirectCast(Miembro("modComunes", "RWCONTROL"), DataRow).Table.Copy().Rows(0)
        control("almacenamiento_archivos") = dir
        globales.Poner("modComunes", "RWCONTROL", control)
        Dim listados As New List(Of String), imagen As Object = Nothing
        EnSta(Sub()
                  Dim principal As Object = Forms("frmPrincipal")
                  Miembro(principal, "lbId").Text = "1806"
                  Miembro(principal, "udEjercicio").Value = 2026
                  Dim fallos As New List(Of Exception)
                  ' The action only reads the list and the picture; AlAbrirse then closes the
                  ' window.
                  AlAbrirse("frmInterpreteAsientoNeo", Sub(f)
                                                           listados.AddRange(DirectCast(Miembro(f, "lvBuzon"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                                                           imagen = Miembro(f, "pbInterprete").Image
                                                       End Sub, fallos)
                  ' Invoked by handler name with a Nothing sender; it returns once the interpreter
                  ' window has closed.
                  Llamar(principal, "clicbtnContabilidadInterprete", Nothing, EventArgs.Empty)
                  If fallos.Count > 0 Then Throw New Exception(fallos(0).ToString())
              End Sub)
        ' Subitem 2 holds the file name; only the Gastos PDF may appear.
        Assert.Equal({"Gastos_0001_1806.pdf"}, listados)
        ' A picture in pbInterprete means the first listed document was opened and shown.
        Assert.NotNull(imagen)
    End Sub

    ' Una venta intracomunitaria de 1500 en el primer trimestre va a la casilla 59 y a su fichero.
    <Fact>
    Public Sub Modelo303LlevaLasEntregasIntracomunitariasALaCasilla59()
        ' A sale of 1500 on 10 February at 0 % VAT, tagged for models 303 and 349. It falls in the
        ' first quarter, so cargarDatos with "1T" picks it up.
        Preparar("m303ic", 1802, "INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '70000000')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto) VALUES (1, '2026-02-10', 'Fact. Expedida', 2)",
                 "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, basecalculo, modelos, idtipooperacion) VALUES (1, 1, -1500, 0, 1, '303,349', 5)")
        DeModelos("ejercicio", "frmMod303_390", 2026)
        Dim frm As Object = Activator.CreateInstance(Programa.GetType("ElreLix.frmModelo303"))
        SinAvisos(Sub() Llamar(frm, "cargarDatos", "1T"))
        Assert.Equal(1500D, CDec(DeModelos("casilla", Miembro(frm, "Declaracion"), "59")))
        ' The file text is built while frm is still alive; the form is disposed only afterwards.
        Dim f = CStr(DeModelos("ficheroConAvisos", "modModelo303", frm))
        frm.Dispose()
        ' After the 11-character marker <T30303000>, the next 17 characters hold the amount in
        ' hundredths, zero-padded: 1500.00 becomes 150000, preceded by eleven zeros.
        Assert.Equal("00000000000150000", f.Substring(f.IndexOf("<T30303000>") + 11, 17))
    End Sub

    ' Un cobro ya casado con dos facturas se edita (frmEditarIncidenciaCobroFacturas) y una vuelve a
    ' pendientes: al aceptar, esa factura queda otra vez sin casar y la otra sigue casada.
    <Fact>
    Public Sub CobroEditadoDevuelveAPendientesLaFacturaQueSeQuita()
        ' F1 (100) and F2 (50) are debits on client subcuenta 43000002. The collection, asiento 3,
        ' debits the bank 150 and credits the client 100 and 50. The two credits are matched to F1
        ' and F2 through idcontejo 1 and 2.
        Preparar("cobro", 1807, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '43000002', 'Vins de Loire'), (2, '57200000', 'Banco'), (3, '55500000', 'Partidas pendientes')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, documento) VALUES (1, '2026-02-10', 'Fact. Expedida', 2, 'F1'), (2, '2026-02-11', 'Fact. Expedida', 2, 'F2'), (3, '2026-03-01', 'Apunte', 0, '')",
                 "INSERT INTO cont_apuntes (id, idasiento, linea, concepto, importe, idsubcuenta, idcontejo) VALUES (1, 1, 0, 'F1', 100, 1, 1), (2, 2, 0, 'F2', 50, 1, 2), " &
                 "(3, 3, 0, 'Cobro', 150, 2, 0), (4, 3, 1, 'Cobro', -100, 1, 1), (5, 3, 2, 'Cobro', -50, 1, 2)")
        EnSta(Sub()
                  Dim f As Object = Activator.CreateInstance(Programa.GetType("ElreLix.frmEditarIncidenciaCobroFacturas"))
                  ' Shown before its labels are filled, so the handlers run on a live form.
                  f.Show()
                  Miembro(f, "lbId").Text = "3"
                  Miembro(f, "lbConcepto").Text = "Cobro"
                  Miembro(f, "lbSubcuentaOrigen").Text = "43000002"
                  ' The labels carry what the editor works from: asiento 3, its concept, the
                  ' client subcuenta and 150 = 100 + 50.
                  Miembro(f, "lbImporteOrigen").Text = FormatNumber(150)
                  Llamar(f, "cargarCobros", 3)
                  Dim lv As ListView = Miembro(f, "lvIncidencia")
                  ' The second row of the incidence list is selected, and a left mouse-up is sent
                  ' to its handler before Aceptar. The assertion shows that this releases F2's
                  ' match.
                  lv.Items(1).Selected = True
                  Llamar(f, "lvIncidencia_MouseUp", lv, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                  Llamar(f, "btnAceptar_Click", Nothing, EventArgs.Empty)
              End Sub)
        ' Apunte 1 keeps idcontejo 1 and apunte 2 drops to 0; each value is read as "id idcontejo"
        ' and joined with commas into "1 1,2 0".
        Assert.Equal("1 1,2 0", String.Join(",", Consulta("SELECT CONCAT(id, ' ', idcontejo) FROM cont_apuntes WHERE id IN (1, 2) ORDER BY id").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString())))
    End Sub

    ' Extracto del banco con incidencias a la vista y un cobro cotejado que tiene una incidencia
    ' anotada: salir de la casilla de la fecha recarga el listado y la incidencia sigue ahí.
    <Fact>
    Public Sub ExtractoConservaLaIncidenciaDeUnApunteCotejadoAlSalirDeLaFecha()
        ' On bank subcuenta 1 there is a collection of 100 on 4 March carrying an incidence and a
        ' note, matched with idcontejo 1, and a payment of −100 on 5 March. The bank extract
        ' therefore has two rows.
        Preparar("extracto", 1845, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco'), (2, '43000002', 'Vins de Loire')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-03-04', 'Apunte', 1), (2, '2026-03-05', 'Apunte', 2)",
                 "INSERT INTO cont_apuntes (id, idasiento, linea, concepto, importe, idsubcuenta, idcontejo, incidencia, notasincidencia) VALUES (1, 1, 0, 'Cobro', 100, 1, 1, 'cobro_factura', 'Falta la factura'), " &
                 "(2, 1, 1, 'Cobro', -100, 2, 0, '', ''), (3, 2, 0, 'Pago', -100, 1, 1, '', ''), (4, 2, 1, 'Pago', 100, 2, 0, '', '')")
        Dim filas As Integer
        EnSta(Sub()
                  Using frm As Form = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmExtratoCuenta")), Form)
                      ' With incidences shown, account id 1 and full dates, the extract is listed
                      ' once; the LostFocus handler of the from date then runs on top of that.
                      Miembro(frm, "chMostraIncidencias").Checked = True
                      Miembro(frm, "lbIdCuenta").Text = "1"
                      Miembro(frm, "txtDesdeFecha").Text = "01/01/2026"
                      Miembro(frm, "txtHastaFecha").Text = "31/12/2026"
                      Llamar(frm, "cargarListado")
                      Llamar(frm, "txtDesdeFecha_LostFocus", Nothing, EventArgs.Empty)
                      filas = DirectCast(Miembro(frm, "lvExtrato"), ListView).Items.Count
                  End Using
              End Sub)
        ' The check combines two things: two rows remain after the reload, and apunte 1 still
        ' holds cobro_factura with its note in the database.
        Assert.Equal("2 cobro_factura|Falta la factura", filas & " " & String.Join(",", Consulta("SELECT CONCAT(incidencia, '|', notasincidencia) FROM cont_apuntes WHERE id=1").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString())))
    End Sub

    ' Incidencias contables (frmListadoIncidenciasContables) ordenadas al pulsar la columna de la cuenta.
    <Fact>
    Public Sub IncidenciasOrdenadasPorLaCuenta()
        ' Two apuntes carry incidences: bank 57200000 comes first by id and client 43000002
        ' second.
        Preparar("incidencias", 1847, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco'), (2, '43000002', 'Vins de Loire')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-03-04', 'Apunte', 1)",
                 "INSERT INTO cont_apuntes (id, idasiento, linea, concepto, importe, idsubcuenta, incidencia, notasincidencia, solucionIncidencia) VALUES (1, 1, 0, 'Pago', 100, 1, 'pago_factura', 'Falta la factura', NULL), (2, 1, 1, 'Cobro', -100, 2, 'cobro_factura', 'Falta el recibo', NULL)")
        Dim cuentas As String = Nothing
        EnSta(Sub()
                  Using frm As Form = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmListadoIncidenciasContables")), Form)
                      ' A single click on column 2, the account column, puts 43000002 before
                      ' 57200000, reversing the order of the ids.
                      Llamar(frm, "lvListado_ColumnClick", Nothing, New ColumnClickEventArgs(2))
                      cuentas = String.Join(",", DirectCast(Miembro(frm, "lvListado"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                  End Using
              End Sub)
        Assert.Equal("(43000002) Vins de Loire,(57200000) Banco", cuentas)
    End Sub

    ' Listado de asientos con la fecha desde vaciada: lista desde el 1 de enero; una búsqueda sin
    ' resultados deja sin asiento elegido (Eliminar no tiene a cuál).
    <Fact>
    Public Sub ListadoDeAsientosSinFechaDesdeNiAsientoElegido()
        ' A single asiento dated 15 January has two apuntes, so a listing that starts on 1 January
        ' shows two rows.
        Preparar("asientos46", 1846, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco'), (2, '70000000', 'Ventas')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idactividad, orden) VALUES (1, '2026-01-15', 'Apunte', 1846, 1)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Cobro', 100, 1), (1, 1, 'Cobro', -100, 2)")
        Dim filas As Integer, elegido As String = Nothing
        EnSta(Sub()
                  Miembro(Forms("frmPrincipal"), "lbId").Text = "1846"
                  Dim f As Object = Activator.CreateInstance(Programa.GetType("ElreLix.frmListadoAsientos"))
                  ' Shown so the form is live, and disposed explicitly at the end rather than
                  ' through Using.
                  f.Show()
                  Miembro(f, "udEjercicio").Value = 2026
                  Llamar(f, "cargarActividades")
                  ' The from date is cleared; the to date has no year, which comes from
                  ' udEjercicio.
                  Miembro(f, "txtDesdeFecha").Text = ""
                  Miembro(f, "txtHastaFecha").Text = "31/12"
                  Llamar(f, "cargarListado")
                  filas = DirectCast(Miembro(f, "lvListado"), ListView).Items.Count
                  ' A search text with no match reloads an empty list; lbidAsiento must then be
                  ' empty rather than still hold the earlier asiento.
                  Miembro(f, "txtbusca").Text = "no existe"
                  Llamar(f, "cargarListado")
                  elegido = Miembro(f, "lbidAsiento").Text
                  f.Dispose()
              End Sub)
        Assert.Equal(2, filas)
        Assert.Equal("", elegido)
    End Sub

    ' Legalización en PDF: el diario y el inventario, como los escribe en Excel.
    <Fact>
    Public Sub LegalizacionEscribeLosLibrosEnPdf()
        ' The bank name contains Ñ and ú, so the PDF must keep non-ASCII letters; the amount
        ' 1234.5 must print as 1234,50.
        Preparar("legal", 1803, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco Ñandú'), (2, '70000000', 'Ventas')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-03-04', 'Apunte', 1)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Cobro F-001', 1234.5, 1), (1, 1, 'Cobro F-001', -1234.5, 2)")
        ' The company is set through modComunes.IDEMPRESAACTIVA; this test never touches
        ' frmPrincipal.
        globales.Poner("modComunes", "IDEMPRESAACTIVA", 1803)
        Dim ruta = Path.Combine(Path.GetTempPath(), "legalizacion_pdf_" & Usuario)
        If Directory.Exists(ruta) Then Directory.Delete(ruta, True)
        Directory.CreateDirectory(ruta)
        Dim frm As Object = Activator.CreateInstance(Programa.GetType("ElreLix.frmLegalicacion"))
        ' Every box but cpEcpn is ticked, so the inventory book carries the balances and profit
        ' and loss.
        For Each c In {"cbDiario", "cbBalanceSumasySaldos", "cbBalanceSituacion", "cbPerdidasyGanancias", "cpEcpn"}
            Miembro(frm, c).Checked = c <> "cpEcpn"
        Next
        Miembro(frm, "udEjercicio").Value = 2026
        Miembro(frm, "txtRutaFichero").Text = ruta
        ' generarLibrosPdf is called directly with the form's own BackgroundWorker, so it runs
        ' synchronously on the test thread and the files exist once it returns.
        Llamar(frm, "generarLibrosPdf", Miembro(frm, "bgwLegalizacion"))
        ' Joins every word of every page with single spaces, so the assertions match runs of words
        ' regardless of layout; PdfPig reads the file that the program wrote.
        Dim texto = Function(n As String)
                        Using d = UglyToad.PdfPig.PdfDocument.Open(Path.Combine(ruta, n))
                            Return String.Join(" ", d.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
                        End Using
                    End Function
        ' The diary must show the month heading and the single line: date, asiento 1, subcuenta,
        ' name, concept and amount.
        Assert.Contains("marzo Libro Diario", texto("DIARIO_2026.pdf"))
        Assert.Contains("04/03/2026 1 57200000 Banco Ñandú Cobro F-001 1234,50", texto("DIARIO_2026.pdf"))
        ' The inventory file carries both the closing balance and profit and loss.
        Dim inventario = texto("INVENT_CUENTAS_2026.pdf")
        Assert.Contains("Balance de cierre", inventario)
        Assert.Contains("Pérdidas y ganancias", inventario)
    End Sub

    ' Inventario de 2026, cambios en el patrimonio neto: el capital (100) y la reserva legal (112)
    ' de 2025 son el saldo final de 2025 (C) y el saldo ajustado al inicio de 2026 (D).
    <Fact>
    Public Sub PatrimonioNetoDelInventarioLlevaElSaldoDelEjercicioAnterior()
        ' An opening on 1 January 2025: bank 3500 debit, against capital 3000 and legal reserve
        ' 500 as credits.
        Preparar("ecpn", 1811, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco'), (2, '10000000', 'Capital'), (3, '11200000', 'Reserva legal')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2025-01-01', 'Apertura', 1)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Apertura', 3500, 1), (1, 1, 'Apertura', -3000, 2), (1, 2, 'Apertura', -500, 3)")
        ' ecpn_b writes into a new Excel sheet; see HojaDelInventario.
        Dim hoja = HojaDelInventario("modLegalizaciones", "ecpn_b")
        ' Finds a row by the start of its text in column A, searching only the first 60 rows;
        ' First throws if a heading falls outside them.
        Dim fila = Function(texto As String) Enumerable.Range(1, 60).First(Function(r) Convert.ToString(hoja.Range("A" & r).Value).StartsWith(texto))
        ' Columns B and E hold capital and reserve. The 3000 and 500 credits appear as positive
        ' values on both row C and row D.
        Assert.Equal({3000.0, 500.0, 3000.0, 500.0}, {CDbl(hoja.Range("B" & fila("C. SALDO")).Value), CDbl(hoja.Range("E" & fila("C. SALDO")).Value), CDbl(hoja.Range("B" & fila("D. SALDO")).Value), CDbl(hoja.Range("E" & fila("D. SALDO")).Value)})
    End Sub

    ' Pérdidas y ganancias del inventario: una venta (700) anulada en el mismo año deja su apartado
    ' sin líneas, a cero, y el resultado de explotación es el gasto de 40 (629).
    <Fact>
    Public Sub PerdidasYGananciasDelInventarioConUnApartadoSinLineas()
        ' A sale of 100 on 4 March is reversed on 5 March, which leaves account 700 at zero. The
        ' 40 expense on 629 is paid from the bank.
        Preparar("pyginv", 1812, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco'), (2, '70000000', 'Ventas'), (3, '62900000', 'Otros servicios')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-03-04', 'Apunte', 1), (2, '2026-03-05', 'Apunte', 2)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Venta', 100, 1), (1, 1, 'Venta', -100, 2), (2, 0, 'Anulación', -100, 1), (2, 1, 'Anulación', 100, 2), (2, 2, 'Gasto', 40, 3), (2, 3, 'Gasto', -40, 1)")
        Dim hoja = HojaDelInventario("modLegalizaciones", "cuentaPyG")
        Dim fila = Function(texto As String) Enumerable.Range(1, 60).First(Function(r) Convert.ToString(hoja.Range("A" & r).Value).StartsWith(texto))
        ' Column H holds 0 for net turnover and −40 for the operating result, which is the expense
        ' alone.
        Assert.Equal({0.0, -40.0}, {CDbl(hoja.Range("H" & fila("1. Importe neto")).Value), CDbl(hoja.Range("H" & fila("A) RESULTADO")).Value)})
    End Sub

    ' Depósito de cuentas (D2): una participación a largo plazo en una empresa del grupo (2403)
    ' entra en su línea del activo.
    <Fact>
    Public Sub DepositoDeCuentasLlevaLasCuentasDeCuatroCifras()
        ' 1000 on 24030000 (account 2403) against the bank. The company's email is set to empty.
        Preparar("d2", 1810, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '24030000', 'Participaciones'), (2, '57200000', 'Banco')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-03-04', 'Apunte', 1)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Compra', 1000, 1), (1, 1, 'Compra', -1000, 2)",
                 "UPDATE " & Usuario & "_god_comun.empresas SET email='' WHERE id=1810")
        globales.Poner("modComunes", "IDEMPRESAACTIVA", 1810)
        Dim ruta = Path.Combine(Path.GetTempPath(), "d2_" & Usuario)
        If Directory.Exists(ruta) Then Directory.Delete(ruta, True)
        Directory.CreateDirectory(ruta)
        Dim frm As Object = Activator.CreateInstance(Programa.GetType("ElreLix.frmLegalicacion"))
        ' Diario is on and Memoria is off before generating.
        Miembro(frm, "cbDiario").Checked = True
        Miembro(frm, "cbMemoria").Checked = False
        Miembro(frm, "udEjercicio").Value = 2026
        Miembro(frm, "txtRutaFichero").Text = ruta
        ' generarD2 is called directly with the form's worker and writes DEPOSITO.xbrl into ruta.
        Llamar(frm, "generarD2", Miembro(frm, "bgwLegalizacion"))
        ' The amount is written with a dot and two decimals inside the element for long-term
        ' investments in group companies.
        Assert.Contains(">1000.00</pgc-07-c-bs:ActivoNoCorrienteInversionesEmpresasGrupoEmpresasAsociadasLargoPlazo>", File.ReadAllText(Path.Combine(ruta, "DEPOSITO.xbrl")))
    End Sub

    ' Plan trimestral de un bien de 1200 al 40 % dado de alta el 15 de febrero: la primera fila
    ' amortiza los 45 días hasta el 31 de marzo y las siguientes un trimestre cada una, sin saltarse ninguno.
    <Fact>
    Public Sub PlanTrimestralDeUnInmovilizadoEmpiezaEnSuTrimestre()
        ' The form is built and filled with no company. calcular fills lvListado, and only the
        ' first five rows are compared.
        Dim filas As New List(Of String)
        EnSta(Sub()
                  Using frm As Form = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmEditarInmobilizado")), Form)
                      Miembro(frm, "txtImporte").Text = "1200"
                      Miembro(frm, "txtFecha").Text = "15/02/2026"
                      Miembro(frm, "txtPeriodicidad").Text = "TRIMESTRAL"
                      Miembro(frm, "txtPorcentaje").Text = "40"
                      Llamar(frm, "calcular")
                      ' Subitem 1 is the date of the row and subitem 3 its amount.
                      filas.AddRange(DirectCast(Miembro(frm, "lvListado"), ListView).Items.Cast(Of ListViewItem).Take(5).Select(Function(i) i.SubItems(1).Text & "|" & i.SubItems(3).Text))
                  End Using
              End Sub)
        ' Worked: 1200 at 40 % is 480 a year, or 120 a quarter. From 15 February to 31 March is 14
        ' + 31 = 45 days, half of a 90-day quarter, so the first row is 60. Each later row then
        ' ends on the next quarter end.
        Assert.Equal({"31/03/2026|60,00", "30/06/2026|120,00", "30/09/2026|120,00", "31/12/2026|120,00", "31/03/2027|120,00"}, filas)
    End Sub

    ' Balance de situación del inventario: 1000 en el banco y un deterioro de inversiones en
    ' empresas del grupo a corto plazo (593, que se añade al plan) de -200, que se escribe y resta
    ' del total del activo.
    <Fact>
    Public Sub BalanceDeSituacionRestaElDeterioroACortoPlazo()
        ' 593 is added to cont_cuentas first, so the final UPDATE in Preparar links 59300000 to
        ' it. Bank 1000 debit; deterioro −200 and sales −800 as credits.
        Preparar("balance", 1807, "INSERT INTO cont_cuentas (cuenta, grupo, subgrupo, descripcion) VALUES ('593', '5', '59', 'Deterioro de participaciones a corto plazo')", "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco'), (2, '59300000', 'Deterioro'), (3, '70000000', 'Ventas')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-03-04', 'Apunte', 1)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Cobro', 1000, 1), (1, 1, 'Deterioro', -200, 2), (1, 2, 'Ventas', -800, 3)")
        ' Besides the sheet, company and year, balanceSituacionActivo gets a BackgroundWorker with
        ' progress reports enabled.
        Dim hoja = HojaDelInventario("modRegistroLibros", "balanceSituacionActivo", New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True})
        Dim fila = Function(texto As String) Enumerable.Range(1, 200).First(Function(r) Convert.ToString(hoja.Range("A" & r).Value).Contains(texto))
        ' Worked: −200 on the 593 line, and total assets 1000 − 200 = 800.
        Assert.Equal({-200.0, 800.0}, {CDbl(hoja.Range("H" & fila("(593)")).Value), CDbl(hoja.Range("H" & fila("TOTAL ACTIVO")).Value)})
    End Sub

    ' Balance de situación del inventario: la caja (570) y el banco (572) van a la misma línea
    ' del activo, cada cuenta en su fila con su saldo.
    <Fact>
    Public Sub BalanceDeSituacionDaUnaFilaPorCuenta()
        ' Cash 300 and bank 700 are debits, against a sales credit of 1000.
        Preparar("balance_cuentas", 1811, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57000000', 'Caja'), (2, '57200000', 'Banco'), (3, '70000000', 'Ventas')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-03-04', 'Apunte', 1)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Caja', 300, 1), (1, 1, 'Banco', 700, 2), (1, 2, 'Ventas', -1000, 3)")
        Dim hoja = HojaDelInventario("modRegistroLibros", "balanceSituacionActivo", New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True})
        Dim fila = Function(texto As String) Enumerable.Range(1, 200).First(Function(r) Convert.ToString(hoja.Range("A" & r).Value).Contains(texto))
        ' Each account's row is found by its bracketed number in column A within the first 200
        ' rows. Worked total: 300 + 700 = 1000.
        Assert.Equal({300.0, 700.0, 1000.0}, {CDbl(hoja.Range("H" & fila("(570)")).Value), CDbl(hoja.Range("H" & fila("(572)")).Value), CDbl(hoja.Range("H" & fila("TOTAL ACTIVO")).Value)})
    End Sub

    ' Estado total de cambios en el patrimonio neto del inventario: el año anterior lleva su línea
    ' I del resultado tras el saldo ajustado B, y el capital escriturado (100) de 3000 de 2026 sigue
    ' en su aumento y en el saldo final E, con su total.
    <Fact>
    Public Sub CambiosEnElPatrimonioNetoLlevanElResultadoDelAnoAnterior()
        ' Capital of 3000 paid into the bank in March 2026, with no asientos in 2025.
        Preparar("ecpn", 1812, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '10000000', 'Capital'), (2, '57200000', 'Banco')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-03-04', 'Apunte', 1)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Capital', -3000, 1), (1, 1, 'Banco', 3000, 2)")
        Dim hoja = HojaDelInventario("modRegistroLibros", "ecpn_b", New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True})
        ' Fixed rows: 8 is the adjusted 2025 opening, 9 its result line I, and 10 line II.
        Assert.Equal({"B. SALDO AJUSTADO, INICIO DEL EJERCICIO 2025", "  I. Resultado de la cuenta de pérdidas y ganancias", "  II. Ingresos y gastos reconocidos en patrimonio neto"}, {8, 9, 10}.Select(Function(r) CStr(hoja.Range("A" & r).Value)))
        Assert.Equal({"    1. Aumentos de capital", "E. SALDO, FINAL DEL EJERCICIO 2026"}, {29, 35}.Select(Function(r) CStr(hoja.Range("A" & r).Value)))
        ' 3000 appears as the capital increase at B29, in the final balance E at B35, and in the
        ' total column at M35.
        Assert.Equal({3000.0, 3000.0, 3000.0}, {CDbl(hoja.Range("B29").Value), CDbl(hoja.Range("B35").Value), CDbl(hoja.Range("M35").Value)})
    End Sub

    ' Una hoja nueva del Excel del programa, escrita por la parte del inventario «funcion» para la
    ' empresa B12345678 y el ejercicio 2026; «mas» son los argumentos que siguen.
    Private Shared Function HojaDelInventario(modulo As String, funcion As String, ParamArray mas() As Object) As Object
        ' A one-row company table with tax id, name and two surnames: B12345678, Taller, and two
        ' empty surnames.
        Dim empresa As New DataTable
        For Each c In {"cif", "nombre", "apellido1", "apellido2"}
            empresa.Columns.Add(c)
        Next
        ' Creates the Excel Application type found through Programa.GetType, adds a workbook and
        ' takes its first sheet. Every use after this is late-bound through Object.
        Dim hoja As Object = Activator.CreateInstance(Programa.GetType("Microsoft.Office.Interop.Excel.Application")).Workbooks.Add().Worksheets(1)
        ' Arguments go as sheet, company row, year 2026, then the extras in order; a
        ' BackgroundWorker passed in mas arrives fourth.
        Llamar(modulo, funcion, New Object() {hoja, empresa.Rows.Add("B12345678", "Taller", "", ""), 2026}.Concat(mas).ToArray())
        Return hoja
    End Function

    ' Depósito de cuentas: las claves que escribe una parte, dentro de un Claves.
    Private Shared Function Deposito(parte As String, ParamArray args() As Object) As Xml.XmlDocument
        ' Writes into an in-memory string. The Claves root is opened, the part writes inside it,
        ' and the root is closed before the writer is disposed, so the text is one complete XML
        ' document.
        Dim texto As New StringWriter
        Using w As New Xml.XmlTextWriter(texto)
            w.WriteStartElement("Claves")
            ' The writer goes first, then args: for example, year 2026 alone, or year and worker
            ' for cuentaPyG.
            Llamar("modCuentasAnuales", parte, New Object() {w}.Concat(args).ToArray())
            w.WriteEndElement()
        End Using
        Dim d As New Xml.XmlDocument
        ' Loaded into an XmlDocument so the tests can pick Clave elements with XPath.
        d.LoadXml(texto.ToString())
        Return d
    End Function

    ' Memoria del depósito de un ejercicio sin asientos: la nota de pasivos financieros sale con sus
    ' importes vacíos (las sumas del ejercicio son nulas).
    <Fact>
    Public Sub MemoriaDelDepositoDeUnEjercicioSinAsientos()
        ' Company 1858 is given no asientos at all.
        Preparar("memoria", 1858)
        Dim d = Deposito("memoriaApartado6", 2026)
        ' Section 6 writes exactly 25 Clave elements, and key 94297 has an empty Valor rather than
        ' a number.
        Assert.Equal(25, d.SelectNodes("//Clave").Count)
        Assert.Equal("", d.SelectSingleNode("//Clave[Codigo='94297']/Valor").InnerText)
    End Sub

    ' Pérdidas y ganancias del depósito: 300 de variación de existencias en la 6930 y 200 de
    ' reversión del deterioro del inmovilizado intangible (790) llegan a sus líneas y al resultado
    ' de explotación.
    <Fact>
    Public Sub PerdidasYGananciasDelDepositoLlevanLa6930YLa790()
        ' 693 and 790 are added only where they are missing, with group and subgroup taken from
        ' their first one and two digits. This lets the final UPDATE in Preparar link the new
        ' subcuentas.
        Preparar("pyg", 1859, "INSERT INTO cont_cuentas (cuenta, grupo, subgrupo, descripcion) SELECT c, LEFT(c, 1), LEFT(c, 2), c FROM (SELECT '693' c UNION SELECT '790') n WHERE c NOT IN (SELECT cuenta FROM cont_cuentas)",
                 "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco'), (2, '69300000', 'Variación'), (3, '79000000', 'Reversión')",
                 "INSERT INTO cont_asientos (id, fecha, origen, orden) VALUES (1, '2026-06-30', 'Apunte', 1)",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Existencias', 300, 2), (1, 1, 'Reversión', -200, 3), (1, 2, 'Banco', -100, 1)")
        ' cuentaPyG gets year 2026 and a worker with progress reports.
        Dim d = Deposito("cuentaPyG", 2026, New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True})
        ' Worked: the 300 debit on 69300000 becomes −300.00 at 40200, and the 200 credit on
        ' 79000000 becomes 200.00 at 41100. The operating result at 49100 is 200 − 300 = −100.00.
        ' Values are written with a dot and two decimals.
        Assert.Equal({"-300.00", "200.00", "-100.00"}, {"40200", "41100", "49100"}.Select(Function(c) d.SelectSingleNode("//Clave[Codigo='" & c & "']/Valor").InnerText).ToArray())
    End Sub

    ' Contabilizar cobros: el cobro de un cliente que aún no tiene subcuenta contable se lista
    ' igual, con la subcuenta del cliente vacía.
    <Fact>
    Public Sub CobrosListaElDeUnClienteSinSubcuenta()
        ' Client 2 has receipt 1 on invoice F-1 for activity 1808, with a 121 cash collection. No
        ' 430 subcuenta exists for that client.
        Preparar("cobros", 1808, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57000000', 'Caja')",
                 "INSERT INTO ing_facturas (id, numero) VALUES (1, 'F-1')",
                 "INSERT INTO ing_recibos (id, idfactura, idcliente, idactividad) VALUES (1, 1, 2, 1808)",
                 "INSERT INTO ing_reciboscobros (id, idrecibo, fecha, fuente, importe) VALUES (1, 1, '2026-03-04', 'Caja', 121)")
        Dim filas As New List(Of String)
        EnSta(Sub()
                  Using frm As Form = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmContabilizarCobros")), Form)
                      Llamar(frm, "cargarListado")
                      ' The item text is the collection id, 1; subitem 10 is the client subcuenta,
                      ' which is empty here.
                      filas.AddRange(DirectCast(Miembro(frm, "lvListado"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(10).Text))
                  End Using
              End Sub)
        Assert.Equal({"1|"}, filas)
    End Sub

    ' Recibo casado en contabilidad (sincronización de recibos) con dos cobros, uno por caja y otro
    ' por el banco: cada cobro lleva la fuente de su propio asiento.
    <Fact>
    Public Sub CobrosDeUnReciboCasadoLlevanLaFuenteDeSuAsiento()
        ' An invoice of 121 on the client subcuenta is matched under idcontejo 5 with two
        ' collections: 50 through cash 57000000 in asiento 2, and 71 through bank 57200000 in
        ' asiento 3. Worked: 50 + 71 = 121.
        Preparar("fuentes46", 1846, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '43000002', 'Vins de Loire'), (2, '57000000', 'Caja'), (3, '57200000', 'Banco')",
                 "INSERT INTO cont_asientos (id, fecha, origen) VALUES (1, '2026-02-10', 'Fact. Expedida'), (2, '2026-03-01', 'Apunte'), (3, '2026-03-02', 'Apunte')",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta, idcontejo) VALUES (1, 0, 'F1', 121, 1, 5), (2, 0, 'Cobro', 50, 2, 0), (2, 1, 'Cobro', -50, 1, 5), (3, 0, 'Cobro', 71, 3, 0), (3, 1, 'Cobro', -71, 1, 5)",
                 "INSERT INTO ing_recibos (id, idcliente, importe) VALUES (1, 2, 121)")
        ' The flag is set on a copy of the company row, and the copy replaces RWEMPRESA through
        ' Poner.
        Dim empresa = DirectCast(Miembro("modComunes", "RWEMPRESA"), DataRow).Table.Copy().Rows(0)
        empresa("sincronizarRecibosContabilidad") = True
        globales.Poner("modComunes", "RWEMPRESA", empresa)
        Dim fuentes As New List(Of String)
        EnSta(Sub()
                  Using frm As Form = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmEditarRecibo")), Form)
                      ' Receipt id, matching id 5, invoice asiento and amount are placed in the
                      ' labels before cargarCobros runs.
                      Miembro(frm, "lbidRecibo").Text = "1"
                      Miembro(frm, "lbIdCotejo").Text = "5"
                      Miembro(frm, "lbIdAsiento").Text = "1"
                      Miembro(frm, "txtImporte").Text = "121"
                      Llamar(frm, "cargarCobros")
                      ' Subitem 1 is the source; each row shows the account of its own asiento,
                      ' Caja first and then Banco.
                      fuentes.AddRange(DirectCast(Miembro(frm, "lvCobros"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
                  End Using
              End Sub)
        Assert.Equal({"Caja", "Banco"}, fuentes)
    End Sub

    ' Soporte de ingresos: una factura emitida de 121 cobrada en parte por caja (50), y el cobro
    ' corregido luego a 60: sigue en el recibo al abrirlo de nuevo, y su asiento cuadra.
    <Fact>
    Public Sub CobroParcialPorCajaSigueEnElReciboYSuAsientoCuadra()
        ' Invoice F-1 of 121 on the client subcuenta. 57000000 is the cash account, named CAJA,
        ' EUROS.
        Preparar("recibo56", 1856, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '43000002', 'Vins de Loire'), (2, '57000000', 'CAJA, EUROS')",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, documento, idactividad) VALUES (1, '2026-02-10', 'Fact. Expedida', 2, 'F-1', 1856)",
                 "INSERT INTO cont_apuntes (id, idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 1, 0, 'F-1', 121, 1)")
        Dim cobros As New List(Of String)
        EnSta(Sub()
                  ' Two passes, each on a new form. The first adds a collection of 50. The second
                  ' reopens the receipt, selects that collection and changes it to 60.
                  For Each cobro In {"50", "60"}
                      Dim frm As Form = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmSoporteIngresosRecibo")), Form)
                      frm.Show()
                      Miembro(frm, "lbid").Text = "1"
                      Llamar(frm, "cargarRecibo")
                      Dim lista = DirectCast(Miembro(frm, "lvCobros"), ListView)
                      ' Read before any change is made: the first pass finds nothing, and the
                      ' second finds 50,00.
                      cobros.AddRange(lista.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text))
                      If lista.Items.Count = 0 Then
                          Llamar(frm, "btnAñadirCobro_Click", Nothing, EventArgs.Empty)
                      Else
                          lista.Items(0).Selected = True
                          Llamar(frm, "modificarCobro")
                      End If
                      Miembro(frm, "txtImporteCobro").Text = cobro
                      Llamar(frm, "gravarCobro")
                      ' The closing handler is called directly rather than through Close.
                      Llamar(frm, "frmEditarRecibo_FormClosing", Nothing, New FormClosingEventArgs(CloseReason.UserClosing, False))
                  Next
              End Sub)
        Assert.Equal({"50,00"}, cobros)
        ' Worked: there are two asientos, the invoice and one collection. The collection lines are
        ' −60 on the client, matched with 1, and 60 on cash with 0, summing to 0. A second
        ' collection asiento would have made the count 3.
        Assert.Equal("2 asientos: -60 1,60 0", Consulta("SELECT COUNT(*) FROM cont_asientos").Rows(0)(0) & " asientos: " & String.Join(",", Consulta("SELECT CONCAT(ROUND(importe), ' ', idcontejo) FROM cont_apuntes WHERE idasiento<>1 ORDER BY id").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString())))
    End Sub

    ' La compra al profesional por el total (1.060), con el total cambiado luego a 1.100 sin
    ' recalcular las líneas: el descuadre de -40 se avisa y el asiento no se guarda.
    <Fact>
    Public Sub AsientoDeImpuestosConElTotalMayorQueSusLineasNoSeGuarda()
        ' The same supplier accounts as in the taxes test, without the client rows.
        Preparar("descuadre", 1809, "UPDATE cont_cuentas SET codigo='0'", "INSERT INTO cont_subcuentas (id, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, tiporetencion, modelos, recargo) VALUES " &
                 "(1, '40000001', 'Asesores SL', 'proveedor', 1, '62300000', 10, 'GENERAL', 'PROFESIONALES', '347', 0), (2, '62300000', 'Servicios', '', 0, '', 0, '', '', '', 0), " &
                 "(5, '47200000', 'IVA soportado', '', 0, '', 0, '', '', '', 0), (6, '47510000', 'Retenciones', '', 0, '', 0, '', '', '', 0)")
        Dim avisos As New List(Of String)
        Libros(1809, Sub(f)
                         Dim fallos As New List(Of Exception)
                         AlAbrirse("frmEditarAsiento", Sub(e)
                                                           Dim a = DirectCast(Miembro(e, "PnAsiento"), Panel).Controls(0)
                                                           Miembro(a, "txtSubcuenta").Text = "400.1"
                                                           Llamar(a, "txtCuenta_LostFocus", Nothing, EventArgs.Empty)
                                                           ' 1.060 is typed and processed by LostFocus; 1.100
                                                           ' is then typed without calling LostFocus again. The
                                                           ' lines still add to 1060 against a total of 1100, a
                                                           ' difference of 1060 − 1100 = −40.
                                                           Miembro(a, "txtTotal").Text = "1.060"
                                                           Llamar(a, "txtTotal_LostFocus", Nothing, EventArgs.Empty)
                                                           Miembro(a, "txtTotal").Text = "1.100"
                                                           ' Registered from inside the editor's tick, just
                                                           ' before Aceptar; here the message box text is
                                                           ' recorded rather than treated as a failure.
                                                           AlAbrirse("MessageBoxForm", Sub(m) avisos.Add(CStr(Miembro(m, "msgbox_text"))), fallos)
                                                           Llamar(a, "btnAceptar_Click", Nothing, EventArgs.Empty)
                                                       End Sub, fallos)
                         Pulsar(f, "btnFacturasRecibidas")
                         DirectCast(Miembro(f, "btnAñadir"), ToolStripButton).PerformClick()
                         If fallos.Count > 0 Then Throw New Exception(fallos(0).ToString())
                     End Sub)
        ' No asiento at all must reach the database.
        Assert.Equal(0, Consulta("SELECT id FROM cont_asientos").Rows.Count)
        Assert.Contains(avisos, Function(t) t.Contains("descuadre"))
    End Sub

    ' Una factura recibida leída por el intérprete con su base en la segunda línea: los modelos de
    ' esa base (sin el 347) van a la segunda línea y la primera queda vacía.
    <Fact>
    Public Sub InterpreteLlevaLosModelosDeLaSegundaBaseASuLinea()
        ' Two purchase subcuentas; no asiento exists yet.
        Preparar("interprete", 1807, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '60000000', 'Compras'), (2, '62300000', 'Servicios profesionales')")
        Dim modelos As String() = Nothing
        EnSta(Sub()
                  ' Built with New from the referenced ElreLix assembly, so its controls are
                  ' reached directly instead of through Miembro.
                  Using f As New ElreLix.frmEditarAsientoInterprete
                      f.txtTipoDocumento.Text = "Fact. Recibida"
                      ' The line is loaded for subcuenta 62300000 with base 100.0 at 21.0, models
                      ' 303,347, and 2 as the line argument.
                      SinAvisos(Sub() Llamar(f, "cargarLinea", "62300000", 10, 100.0, 21.0, 0.0, 0.0, "303,347", 2, 0))
                      modelos = {f.txtModelos1.Text, f.txtModelos2.Text}
                  End Using
              End Sub)
        Assert.Equal({"", "303"}, modelos)
    End Sub

    ' El intérprete lee un total con coma de miles y coma decimal (1,234,56): queda 1.234,56.
    <Fact>
    Public Sub InterpreteLeeUnTotalConComaDeMilesYComaDecimal()
        Dim total As String = Nothing
        ' Worked: 1,234,56 uses commas for both thousands and decimals; the result shows the last
        ' comma read as the decimal one.
        EnSta(Sub() total = CStr(Llamar("modAsientosInterprete1", "depurarInterpretacion", "1,234,56", "Total")))
        Assert.Equal("1.234,56", total)
    End Sub

    ' Una factura recibida por revisar con dos bases sale una sola vez en la lista del intérprete.
    <Fact>
    Public Sub RevisionDelInterpreteListaUnaVezLaFacturaDeDosBases()
        ' Invoice R-9 is marked revisar. It has a supplier line of −300 and two base lines of 100
        ' and 200, so joining over its apuntes would give more than one row for it.
        Preparar("revision", 1808, "INSERT INTO cont_subcuentas (id, subcuenta, concepto, origen, idorigen) VALUES (1, '40000001', 'Asesores SL', 'proveedor', 1), (2, '60000000', 'Compras', '', 0), (3, '62300000', 'Servicios', '', 0)",
                 "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, idactividad, documento, revisar) VALUES (1, '2026-03-10', 'Fact. Recibida', 1, 1808, 'R-9', 1)",
                 "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, basecalculo, linea) VALUES (1, 1, -300, 0, 0), (1, 2, 100, 1, 1), (1, 3, 200, 1, 2)")
        Dim filas As Integer = -1
        EnSta(Sub()
                  Using f As New ElreLix.frmEditarAsientoInterprete
                      f.txtTipoDocumento.Text = "Fact. Recibida"
                      SinAvisos(Sub() Llamar(f, "cargarRevision"))
                      ' One row is expected for the single asiento.
                      filas = f.lvInterprete.Items.Count
                  End Using
              End Sub)
        Assert.Equal(1, filas)
    End Sub

    ' Contabilizar facturas emitidas: la factura 7A de «Cal d'Anna» se contabiliza con sus tres
    ' apuntes, que cuadran y llevan su nombre en el concepto.
    <Fact>
    Public Sub FacturaEmitidaDeUnClienteConApostrofoSeContabiliza()
        ' Client 2 is renamed Cal d'Anna, with the quote doubled for SQL. Invoice 7, series A,
        ' totals 121 and has one line of 100 at 21 % VAT.
        Preparar("contabilizar", 1860, "UPDATE ing_clientes SET nombre='Cal d''Anna' WHERE id=2",
                 "INSERT INTO ing_facturas (id, fecha, numero, serie, idcliente, idactividad, total) VALUES (1, '2026-03-02', 7, 'A', 2, 1860, 121)",
                 "INSERT INTO ing_facturaspartidas (idfactura, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (1, 100, 21, 21, 0, 0)")
        EnSta(Sub()
                  Dim frm = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmContabilizarFactura")), Form)
                  frm.Show()
                  Llamar(frm, "cargarListado")
                  ' The first row is checked so it is the one posted.
                  DirectCast(Miembro(frm, "lvListado"), ListView).Items(0).Checked = True
                  Dim hecho = False
                  ' Posting runs on bgwContabilizar. The flag set by RunWorkerCompleted tells
                  ' Esperar when to stop waiting.
                  AddHandler DirectCast(Miembro(frm, "bgwContabilizar"), System.ComponentModel.BackgroundWorker).RunWorkerCompleted, Sub() hecho = True
                  SinAvisos(Sub()
                                DirectCast(Miembro(frm, "btnContabilizar"), Button).PerformClick()
                                Esperar(Function() hecho)
                            End Sub)
                  ' The form may already be disposed by the time posting ends, so this is checked
                  ' first.
                  If Not frm.IsDisposed Then frm.Dispose()
              End Sub)
        Dim apuntes = Consulta("SELECT a.documento, COUNT(*) n, SUM(p.importe) saldo, GROUP_CONCAT(DISTINCT TRIM(p.concepto)) concepto FROM cont_asientos a JOIN cont_apuntes p ON p.idasiento=a.id GROUP BY a.id").Rows.Cast(Of DataRow)
        ' Worked: one asiento with document 7A (number plus series) and three apuntes, 121 = 100 +
        ' 21, with a balance of 0 and one distinct concept that keeps the apostrophe.
        Assert.Equal({"7A|3|0|Fact. Expedida nº 7 Cal d'Anna"}, apuntes.Select(Function(r) r("documento") & "|" & r("n") & "|" & CDec(r("saldo")).ToString("0") & "|" & r("concepto")))
    End Sub

    ' Editor de asientos: el concepto de un apunte («Comida en Cal d'Anna») queda entre los
    ' conceptos recordados de su subcuenta.
    <Fact>
    Public Sub ApunteRecuerdaElConceptoDeSuSubcuenta()
        Preparar("conceptos", 1861, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '62900000', 'Otros servicios')")
        EnSta(Sub()
                  Using a = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmAsientosApuntes")), Form)
                      ' A new line is added. Subcuenta 629 is typed short and resolved by
                      ' cargarSubCuenta, then the concept and a debit of 50 are set before the
                      ' line is accepted.
                      Llamar(a, "btnAñadirPartida_Click", Nothing, EventArgs.Empty)
                      Miembro(a, "txtSubcuenta").Text = "629"
                      Llamar(a, "cargarSubCuenta")
                      Miembro(a, "txtConcepto").Text = "Comida en Cal d'Anna"
                      Miembro(a, "txtDebe").Text = "50"
                      SinAvisos(Sub() Llamar(a, "btnAceptarPartida_Click", Nothing, EventArgs.Empty))
                  End Using
              End Sub)
        ' The remembered concept is stored against subcuenta id 1, the 62900000 row.
        Assert.Equal({"1|Comida en Cal d'Anna"}, Consulta("SELECT idsubcuenta, concepto FROM cont_subcuentas_conceptos").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & r(1)))
    End Sub

    ' Editor de asientos: al guardar un asiento nuevo con los cobros de una remesa importada (1),
    ' la remesa queda contabilizada.
    <Fact>
    Public Sub AsientoNuevoDeUnaRemesaImportadaLaContabiliza()
        ' Remesa 1 for 100 on 2 March, in the Generada state.
        Preparar("remesa", 1864, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco'), (2, '43000002', 'Vins de Loire')",
                 "INSERT INTO ing_remesas (id, fecha, total, situacion) VALUES (1, '2026-03-02', 100, 'Generada')")
        EnSta(Sub()
                  Miembro(Forms("frmPrincipal"), "lbId").Text = "1864"
                  ' The default frmEditarAsiento is shown and loaded with company 1864's
                  ' activities before the apuntes form is built.
                  Dim editor = DirectCast(Forms("frmEditarAsiento"), Form)
                  editor.Show()
                  Llamar(editor, "cargarActividades", 1864)
                  Using a = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmAsientosApuntes")), Form)
                      Miembro(a, "txtFecha").Text = "02/03"
                      Miembro(a, "lbejercicio").Text = "/2026"
                      ' Two lines are placed straight into lvAsiento: bank debit 100,00 and client
                      ' credit 100,00, which balance.
                      DirectCast(Miembro(a, "lvAsiento"), ListView).Items.AddRange({New ListViewItem({"", "1", "(57200000) Banco", "Remesa", "100,00", ""}), New ListViewItem({"", "2", "(43000002) Vins de Loire", "Cobro", "", "100,00"})})
                      ' Set just before Aceptar, so the save runs with import remesa 1.
                      globales.Poner("modContabilidad", "idRemesaImportacion", 1)
                      Llamar(a, "btnAceptar_Click", Nothing, EventArgs.Empty)
                  End Using
                  editor.Close()
              End Sub)
        ' Exactly one asiento is saved, and remesa 1 has contabilizado true.
        Assert.Equal({True, True}, {CInt(Consulta("SELECT COUNT(*) FROM cont_asientos").Rows(0)(0)) = 1, CBool(Consulta("SELECT contabilizado FROM ing_remesas WHERE id=1").Rows(0)(0))})
    End Sub

    ' Cierre del ejercicio desde el editor de asientos: la regularización de 2026 espera su cuenta
    ' atrás y, pausada en ella, no se guarda; sus dos líneas quedan en pantalla para editarlas.
    <Fact>
    Public Sub RegularizacionPausadaEnSuCuentaAtrasNoSeGuarda()
        Preparar("regularizacion", 1862, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57000000', 'Caja'), (2, '70000000', 'Ventas')",
                 "INSERT INTO cont_asientos (id, fecha, origen) VALUES (1, '2026-03-01', 'Apunte')",
                 "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Venta', 100, 1), (1, 1, 'Venta', -100, 2)")
        Dim lineas = -1
        EnSta(Sub()
                  Miembro(Forms("frmPrincipal"), "lbId").Text = "1862"
                  Dim editor = DirectCast(Forms("frmEditarAsiento"), Form)
                  ' The private ejercicio field is set by reflection before Show.
                  editor.GetType().GetField("ejercicio", TODO).SetValue(editor, 2026)
                  editor.Show()
                  Llamar(editor, "cargarActividades", 1862)
                  Llamar(editor, "CierreEjercicioToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                  Dim a = DirectCast(Miembro(editor, "PnAsiento"), Panel).Controls(0)
                  Dim reloj = Diagnostics.Stopwatch.StartNew()
                  ' Waits 300 ms into the countdown before pausing.
                  Esperar(Function() reloj.ElapsedMilliseconds >= 300)
                  Llamar(a, "btnPausarImportacion_Click", Nothing, EventArgs.Empty)
                  ' Waits for bwImportacion to stop; DoEvents then runs the messages still queued,
                  ' so the list reaches its final state.
                  Esperar(Function() Not DirectCast(Miembro(a, "bwImportacion"), System.ComponentModel.BackgroundWorker).IsBusy)
                  Application.DoEvents()
                  lineas = DirectCast(Miembro(a, "lvAsiento"), ListView).Items.Count
                  editor.Close()
              End Sub)
        ' Two lines remain on screen, and the database still holds only the March asiento.
        Assert.Equal({2, 1}, {lineas, CInt(Consulta("SELECT COUNT(*) FROM cont_asientos").Rows(0)(0))})
    End Sub
    ' Extracto del banco importado en el editor de asientos: la fila cuya contrapartida (555) no existe
    ' y no se crea se salta.
    <Fact>
    Public Sub ExtractoDelBancoSinCrearLaContrapartidaSaltaLaFila()
        ' The import map for bank subcuenta 1 says that data starts at row 2, with date, concept
        ' and amount in columns A, B and C.
        Preparar("bancos", 1863, "INSERT INTO cont_subcuentas (id, subcuenta, concepto) VALUES (1, '57200000', 'Banco')",
                 "INSERT INTO cont_importar_bancos (idsubcuenta, fila, fecha, concepto, importe) VALUES (1, '2', 'A', 'B', 'C')")
        Dim archivo = Path.Combine(Path.GetTempPath(), "Extracto1863.xlsx")
        File.Delete(archivo)
        Using libro As New ExcelPackage(New FileInfo(archivo))
            Dim hoja = libro.Workbook.Worksheets.Add("Hoja1")
            ' One data row: 2 March, an electricity bill, −50.
            hoja.Cells("A2").Value = "02/03/2026" : hoja.Cells("B2").Value = "Recibo luz" : hoja.Cells("C2").Value = -50
            libro.Save()
        End Using
        Dim lineas = -1
        EnSta(Sub()
                  Using a = DirectCast(Activator.CreateInstance(Programa.GetType("ElreLix.frmAsientosApuntes")), Form)
                      ' DialogResult.No is passed on to SinAvisos as the answer for prompts raised
                      ' during the import; with the counterpart not created, no line remains.
                      SinAvisos(Sub() Llamar(a, "iniciarImportacionExcel", archivo, "", 1), DialogResult.No)
                      lineas = DirectCast(Miembro(a, "lvAsiento"), ListView).Items.Count
                  End Using
              End Sub)
        Assert.Equal(0, lineas)
    End Sub
End Class
