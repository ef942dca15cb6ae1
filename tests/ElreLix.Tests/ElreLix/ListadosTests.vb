' Tests the listing forms and the VAT lookup against one MariaDB database that every test drops
' and builds again. PrepararBase connects the program and points its company and common database
' names at BD. Sql then runs the test's CREATE and INSERT statements through the program's own
' execSql, and only after that is a form built and its cargarListado called. Filas turns a
' ListView into pipe-joined rows for comparison. The double-click tests check where the chosen row
' goes: to an edit form opened modally, or to text boxes on the owner form.
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Listings opened from the main window and the VAT cache, on a test database in MariaDB holding
''' just the tables they read. The program's modules, controls and handlers are Friend or Private,
''' so they are reached by name. WinForms needs a display (Xvfb).
''' </summary>
Public Class ListadosTests
    Private Const BD As String = "elrelix_test_listados"
    ''' <summary>
    ''' Wide enough to reach private instance fields such as strCuenta, which GetField with its
    ''' default flags would not find.
    ''' </summary>
    Private Const TODO As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance

    ''' <summary>
    ''' Statements run in the order given, so each CREATE TABLE must come before the INSERT that
    ''' fills it, and PrepararBase must already have created BD.
    ''' </summary>
    Private Shared Sub Sql(ParamArray sentencias() As String)
        For Each s In sentencias
            Llamar("modConexionServer", "execSql", s, BD)
        Next
    End Sub

    ''' <summary>
    ''' Points the program's server connection at MariaDB and both its databases at a fresh test one.
    ''' </summary>
    Private Shared Sub PrepararBase()
        ConectarBaseApp()
        Llamar("modConexionServer", "conectar")
        Llamar("modConexionServer", "execSql", "DROP DATABASE IF EXISTS " & BD, "")
        ' utf8mb4 keeps the accented names intact, which the assertions compare character for
        ' character.
        Llamar("modConexionServer", "execSql", "CREATE DATABASE " & BD & " CHARACTER SET utf8mb4", "")
        ' Both names point at BD, so queries aimed at either the company or the common database
        ' find the tables this test just created.
        Fijar("modConexionServer", "bdEmpresaServer", BD)
        Fijar("modConexionServer", "bdComunServer", BD)
    End Sub

    ''' <summary>
    ''' SubItems(0) is the item's own Text, so Skip(1) drops it. An item whose subitems are "7",
    ''' "Ana Gil", "x" becomes "Ana Gil|x", and callers Split on "|" to pick columns by index.
    ''' </summary>
    Private Shared Function Filas(lv As ListView) As List(Of String)
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(s) s.Text))).ToList()
    End Function

    <Fact>
    Public Sub JornadasDelEjercicioYDobleClicAbreLaJornada()
        PrepararBase()
        Sql("CREATE TABLE rrhh_obreros (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(50), apellido1 VARCHAR(50), apellido2 VARCHAR(50))",
            "CREATE TABLE rrhh_jornadas (id INT AUTO_INCREMENT PRIMARY KEY, idobrero INT, fecha DATE, horaInicio VARCHAR(5), horaFin VARCHAR(5), coordenadasInicio VARCHAR(50) DEFAULT '', coordenadasFin VARCHAR(50) DEFAULT '')",
            "INSERT INTO rrhh_obreros (nombre, apellido1, apellido2) VALUES ('Íñigo', 'Peña', 'Ruiz'), ('Ana', 'Gil', '')",
            "INSERT INTO rrhh_jornadas (idobrero, fecha, horaInicio, horaFin) VALUES (1, '2024-03-04', '08:00', '14:00'), (2, '2024-03-05', '09:00', '13:00'), (1, '2023-12-29', '08:00', '15:00')")
        EnSta(Sub()
                  Dim listado As New ElreLix.frmListadoJornadasTrabajadores
                  CType(Miembro(listado, "udEjercicio"), NumericUpDown).Value = 2024
                  listado.Show()
                  Llamar(listado, "cargarListado")
                  Dim lv = CType(Miembro(listado, "lvListado"), ListView)
                  ' Worker 1 has days on 2024-03-04 and 2023-12-29, and worker 2 on 2024-03-05.
                  ' With the exercise at 2024, exactly two rows are expected. A missing second
                  ' surname is expected to leave no trailing space.
                  Assert.Equal({"Ana Gil", "Íñigo Peña Ruiz"}, Filas(lv).Select(Function(f) f.Split("|"c)(1)).ToArray())

                  ' The edit form opens modally with the chosen day; it is read and closed as it appears.
                  Dim abierto As String = Nothing
                  ' The edit form is modal, so the double-click call below does not return until
                  ' that form closes. A WinForms timer still ticks inside the modal message loop,
                  ' and each tick reads and closes any visible edit form.
                  Dim vigilante As New Windows.Forms.Timer With {.Interval = 50}
                  AddHandler vigilante.Tick, Sub()
                                                 ' ToList copies the matches first, because closing a
                                                 ' form removes it from Application.OpenForms, which
                                                 ' is still being enumerated.
                                                 For Each f In Application.OpenForms.OfType(Of ElreLix.frmEditarJornadaTrabajadores)().Where(Function(x) x.Visible).ToList()
                                                     abierto = CType(Miembro(f, "lbId"), Label).Text & "|" & CType(Miembro(f, "txtNombreTrabajador"), TextBox).Text & "|" & CType(Miembro(f, "txtEntrada"), TextBox).Text
                                                     f.Close()
                                                 Next
                                             End Sub
                  vigilante.Start()
                  lv.Items(1).Selected = True
                  Llamar(listado, "lvListado_DoubleClick", lv, EventArgs.Empty)
                  vigilante.Stop()
                  ' Row 1 is worker 1's 2024 day. lbId should show that row's first column,
                  ' together with the full name and the 08:00 start. If no form ever opened,
                  ' abierto stays Nothing and this fails.
                  Assert.Equal(lv.Items(1).Text & "|Íñigo Peña Ruiz|08:00", abierto)
                  listado.Dispose()
              End Sub)
    End Sub

    <Fact>
    Public Sub SubcuentasFiltradasConSaldoDelEjercicioVuelvenALaCajaDelFormularioQueLasPide()
        PrepararBase()
        ' Subcuenta 1 has 100 and -30.5 on the 2024 asiento, shown as 100 debit, 30.5 credit and
        ' 69.5 balance. 4400000002 has no apuntes, so its three amount cells are empty. 4000000001
        ' is absent even though it has a 2024 apunte of -70.
        Sql("CREATE TABLE cont_subcuentas (id INT AUTO_INCREMENT PRIMARY KEY, idcuenta INT, subcuenta VARCHAR(12), concepto VARCHAR(100), revisado BOOLEAN DEFAULT True)",
            "CREATE TABLE cont_asientos (id INT AUTO_INCREMENT PRIMARY KEY, fecha DATE, idactividad INT)",
            "CREATE TABLE cont_apuntes (id INT AUTO_INCREMENT PRIMARY KEY, idasiento INT, idsubcuenta INT, importe DECIMAL(12,2))",
            "INSERT INTO cont_subcuentas (subcuenta, concepto) VALUES ('4300000001', 'Cliente Ñandú'), ('4000000001', 'Proveedor'), ('4400000002', 'Deudor')",
            "INSERT INTO cont_asientos (fecha, idactividad) VALUES ('2024-02-01', 1), ('2023-05-01', 1)",
            "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe) VALUES (1, 1, 100), (1, 1, -30.5), (2, 1, 500), (1, 2, -70)")
        EnSta(Sub()
                  Dim dueño As New Form, panel As New Panel
                  Dim cajas = {New TextBox With {.Name = "txtSubcuenta"}, New TextBox With {.Name = "txtSubcuentaContrapartida3"}}
                  panel.Controls.AddRange(cajas)
                  dueño.Controls.Add(panel)
                  ' The text after the underscore in each lbdestino value matches a box name
                  ' without its "txt" prefix: subcuenta for txtSubcuenta, and
                  ' subcuentaContrapartida3 for txtSubcuentaContrapartida3.
                  For Each destino In {"AsientoApunte_subcuenta", "AsientoImpuestos_subcuentaContrapartida3"}
                      Dim listado As New ElreLix.frmListadoSubCuentas With {.Owner = dueño}
                      CType(Miembro(listado, "lbdestino"), Label).Text = destino
                      CType(Miembro(listado, "udEjercicio"), NumericUpDown).Value = 2024
                      listado.GetType().GetField("strCuenta", TODO).SetValue(listado, "430,440")
                      listado.Show()
                      Llamar(listado, "cargarListado")
                      Dim lv = CType(Miembro(listado, "lvListado"), ListView)
                      ' Only the 430/440 accounts; the 2023 entry stays out of the exercise's balance.
                      Assert.Equal({"4300000001|Cliente Ñandú|" & FormatNumber(100) & "|" & FormatNumber(30.5) & "|" & FormatNumber(69.5), "4400000002|Deudor|||"}, Filas(lv).ToArray())
                      lv.Items(0).Selected = True
                      Llamar(listado, "lvListado_DoubleClick", lv, EventArgs.Empty)
                      Assert.True(listado.IsDisposed)
                  Next
                  Assert.Equal({"4300000001", "4300000001"}, cajas.Select(Function(c) c.Text).ToArray())
              End Sub)
    End Sub

    ' With receipts kept in step with the accounts, «Pte de cobro» lists the unpaid receipt of an
    ' invoice with no entry yet, and «Cobrado» the one paid in full through its payments.
    <Fact>
    Public Sub RecibosPendientesYCobradosDeFacturasSinAsiento()
        PrepararBase()
        ' Invoice 1's receipt of 100 has no cobros. Invoice 2's receipt of 50 is covered by a
        ' single cobro of 50. cont_asientos and cont_apuntes are created empty, so neither invoice
        ' has an entry.
        Sql("CREATE TABLE ing_facturas (id INT AUTO_INCREMENT PRIMARY KEY, numero VARCHAR(20), cif VARCHAR(20), cliente VARCHAR(100))",
            "CREATE TABLE ing_recibos (id INT AUTO_INCREMENT PRIMARY KEY, idfactura INT, vencimiento DATE, importe DECIMAL(12,2), formapago VARCHAR(30), idactividad INT)",
            "CREATE TABLE ing_reciboscobros (id INT AUTO_INCREMENT PRIMARY KEY, idrecibo INT, fecha DATE, importe DECIMAL(12,2))",
            "CREATE TABLE cont_asientos (id INT AUTO_INCREMENT PRIMARY KEY, fecha DATE, origen VARCHAR(30), idorigen INT)",
            "CREATE TABLE cont_apuntes (id INT AUTO_INCREMENT PRIMARY KEY, idasiento INT, linea INT, idcontejo INT)",
            "INSERT INTO ing_facturas (numero, cif, cliente) VALUES ('1', 'B01', 'Ñandú SL'), ('2', 'B02', 'Peña SL')",
            "INSERT INTO ing_recibos (idfactura, vencimiento, importe, formapago, idactividad) VALUES (1, '2024-03-01', 100, 'EFECTIVO', 1), (2, '2024-04-01', 50, 'EFECTIVO', 1)",
            "INSERT INTO ing_reciboscobros (idrecibo, fecha, importe) VALUES (2, '2024-04-02', 50)")
        Dim empresa As New DataTable
        empresa.Columns.Add("sincronizarRecibosContabilidad", GetType(Boolean))
        Dim globales As New GlobalesPrevias
        ' The row given to Poner has one column, sincronizarRecibosContabilidad = True. Devolver
        ' sits in the Finally, so it runs even when an assertion inside throws.
        globales.Poner("modComunes", "RWEMPRESA", empresa.Rows.Add(True))
        Try
            EnSta(Sub()
                      Dim listado As New ElreLix.frmListadoRecibos
                      CType(Miembro(listado, "txtDesdeFecha"), TextBox).Text = "01/01/2024"
                      CType(Miembro(listado, "txtHastaFecha"), TextBox).Text = "31/12/2024"
                      CType(Miembro(listado, "txtFormaPago"), ComboBox).SelectedItem = "Todas"
                      Dim vistos As New List(Of String)
                      For Each situacion In {"Pte de cobro", "Cobrado"}
                          CType(Miembro(listado, "txtSituacion"), ComboBox).SelectedItem = situacion
                          Llamar(listado, "cargarListado")
                          ' After Filas, columns 1 and 5 hold the invoice number and the
                          ' situation, giving entries such as "1 Pte de cobro". The same form is
                          ' reloaded once for each situation.
                          vistos.Add(String.Join(",", Filas(CType(Miembro(listado, "lvListado"), ListView)).Select(Function(f) f.Split("|"c)(1) & " " & f.Split("|"c)(5))))
                      Next
                      Assert.Equal({"1 Pte de cobro", "2 Cobrado"}, vistos.ToArray())
                      listado.Dispose()
                  End Sub)
        Finally
            globales.Devolver()
        End Try
    End Sub

    <Fact>
    Public Sub IvaVigenteEnLaFechaYCacheVaciadaAlCambiarLosIvas()
        PrepararBase()
        Sql("CREATE TABLE ivas (id INT AUTO_INCREMENT PRIMARY KEY, desde DATE, hasta DATE, ivanormal DECIMAL(9,2), ivareducido DECIMAL(9,2))",
            "INSERT INTO ivas (desde, hasta, ivanormal, ivareducido) VALUES ('2010-07-01', '2012-08-31', 18, 8), ('2012-09-01', '2099-12-31', 21, 10)")
        ' Cleared before the lookups, so they read the ivas rows just inserted.
        Llamar("modCacheDatos", "vaciarCacheDatos")
        Dim iva = Function(tipo As String, fecha As String) CDec(Llamar("modEjecuciones", "ivaValor", tipo, fecha))
        ' 2012-08-31 is the last day of the first row, so its hasta is inclusive and the general
        ' rate is 18. 2012-09-01 is the first day of the second row, which gives the reduced 10.
        Assert.Equal(18D, iva("GENERAL", "2012-08-31"))
        Assert.Equal(10D, iva("REDUCIDO", "2012-09-01"))
        ' 2001-01-01 comes before every desde, so no row applies and Nothing comes back.
        Assert.Null(Llamar("modCacheDatos", "filaIvaVigente", "2001-01-01"))
        ' A change to the table through the program's execSql empties the cache.
        Llamar("modConexionServer", "execSql", "UPDATE ivas SET ivanormal=22 WHERE desde='2012-09-01'", BD)
        ' 2013-01-01 falls in the updated row, so a cached 21 would fail this check.
        Assert.Equal(22D, iva("GENERAL", "2013-01-01"))
    End Sub
End Class
