' Drives the program's hospitality, fire-extinguisher, workshop, parts and project screens the way
' a user would, then checks with SQL what they left in the database or in printed output. Every
' test first calls empresa, which rebuilds company 19 and its two premises in the common database
' and points the program's shared state at a per-test company database. Forms run on an STA thread
' through EnSta. Modal dialogs are handled by Dialogo, whose WinForms timer finds the dialog once
' its message loop is running and acts on it there. Nested Dialogo and Nuevo calls walk the chain
' main window, list, editor. Filas and Tabla read the result through the program's own query
' method.
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

' Hospedaje, extinción, taller y proyectos desde los listados de sus pestañas, sobre una empresa
' creada por el programa (la 19, con dos locales) y sus formularios, pulsados como un usuario.
Public Class HospedajeTallerTests
    ''' <summary>
    ''' Name of the company database chosen by the latest empresa call. Tabla and Filas query it, so
    ''' empresa must run before either of them.
    ''' </summary>
    Private Shared bd As String

    ''' <summary>
    ''' Prepares a clean company for one test. The steps run in order: the common and company
    ''' schemas are updated, the connection is opened and the company database is selected. Company
    ''' 19's rows are then deleted and inserted again, so a test starts the same way whatever an
    ''' earlier test left behind.
    ''' </summary>
    Private Shared Sub empresa(nombre As String)
        PruebasBd.Empresa(nombre)
        ' The database name is derived from the connection user and the test's own name, so each
        ' test that passes a different name works on its own database.
        bd = PruebasBd.Usuario & "_god_emp_pruebas_" & nombre
        Dim comun = PruebasBd.Usuario & "_god_comun"
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 1.0)
        Llamar("modConexionServer", "conectar")
        Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", bd, 0.0, Nothing, True)
        Fijar("modConexionServer", "bdEmpresaServer", bd)
        ' Deleting before inserting keeps fixed ids such as company 19 and activity 19 from
        ' clashing with rows left by an earlier run. The two premises are inserted in order, so
        ' the later one, 'Playa', gets the larger id. Tests rely on that when they pick index 1 or
        ' MAX(id).
        For Each orden In {"DELETE FROM " & comun & ".empresas WHERE id=19", "DELETE FROM " & comun & ".empresa_locales WHERE idempresa=19", "DELETE FROM " & comun & ".empresa_actividades WHERE idempresa=19",
                           "INSERT INTO " & comun & ".empresas (id, cif, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email, modHospedaje) VALUES (19, 'B19191919', 'Hostal Ñandú SL', '', '', 'CL', 'Mayor', '1', '', '', '', '28001', 'Madrid', 'Madrid', '', '', '', '', '', 1)",
                           "INSERT INTO " & comun & ".empresa_actividades (id, idempresa, epigrafe, descripcion, seriefactura, digitosNumFactura, principal) VALUES (19, 19, '1', 'Hostal', '', 1, 1)",
                           "INSERT INTO " & comun & ".empresa_locales (idempresa, nombrecomercial) VALUES (19, 'Centro'), (19, 'Playa')"}
            PruebasBd.Sql(orden)
        Next
        ' The program reads the company from this row. It is loaded back from the table rather
        ' than built by hand, so it carries every column the schema has.
        Fijar("modComunes", "RWEMPRESA", Tabla("SELECT * FROM " & comun & ".empresas WHERE id=19").Rows(0))
        ' A minimal signed-in user row. Its columns are only those the tested screens read here.
        ' Tests that need more add columns to this same table later, such as the computed "id"
        ' column.
        Dim usuario As New DataTable
        usuario.Columns.Add("permisoContabilidad")
        usuario.Columns.Add("permisoAlmacen", GetType(Boolean))
        Fijar("modLicencia", "RWUSUARIOACTIVO", usuario.Rows.Add("0", False))
    End Sub

    ''' <summary>
    ''' Runs a query against the current test's company database and returns the DataTable from the
    ''' program's own query method.
    ''' </summary>
    Private Shared Function Tabla(sql As String) As DataTable
        Return CType(Llamar("modConexionServer", "consultar", sql, bd), DataTable)
    End Function

    ''' <summary>
    ''' Turns every row into one string with columns joined by "|". This lets assertions compare
    ''' whole rows as short arrays. A NULL column becomes empty text, because DBNull prints as an
    ''' empty string.
    ''' </summary>
    Private Shared Function Filas(sql As String) As String()
        Return Tabla(sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ''' <summary>
    ''' Reaches the default instance of the main window through the non-public My.Forms property.
    ''' Handlers that tests call by name live on this instance, so list windows open just as they
    ''' would from its buttons.
    ''' </summary>
    Private Shared Function Principal() As Form
        Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(formularios.GetType().GetProperty("frmPrincipal").GetValue(formularios), Form)
    End Function

    ''' <summary>
    ''' Fetches a named member of a form, usually a control, and casts it to T. An invalid cast
    ''' fails the test at once instead of returning Nothing.
    ''' </summary>
    Private Shared Function C(Of T)(f As Object, nombre As String) As T
        Return CType(Miembro(f, nombre), T)
    End Function

    ' Formularios en un hilo STA, como los corre el programa, con la empresa abierta en la ventana
    ' principal (la instancia por defecto es de cada hilo).
    Private Shared Sub EnSta(prueba As Action)
        ' The main window's company id label is set to 19 and its year to the current one before
        ' the test body runs. Code that reads the active company or financial year from the main
        ' window then sees the test company.
        PruebasBd.EnSta(Sub()
                            CType(Miembro(Principal(), "lbId"), Label).Text = "19"
                            CType(Miembro(Principal(), "udEjercicio"), NumericUpDown).Value = Date.Today.Year
                            prueba()
                        End Sub)
    End Sub

    ' Abre un diálogo modal con abrir y, cuando se muestra, hace en él lo que haría el usuario
    ' desde un tic nuevo del temporizador (los botones que cierran el diálogo así le devuelven).
    Private Shared Sub Dialogo(nombre As String, usuario As Action(Of Form), abrir As Action)
        ' The timer only fires while a message loop runs. The ShowDialog started inside abrir runs
        ' one, so the tick sees the dialog once it is visible. Polling every 50 ms waits for the
        ' form without blocking that loop.
        Dim reloj As New Windows.Forms.Timer With {.Interval = 50}, fallo As Exception = Nothing
        AddHandler reloj.Tick, Sub()
                                   ' Only a visible form of the given type name counts. A hidden
                                   ' or still-loading instance of the same form is not acted on
                                   ' too early.
                                   Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = nombre AndAlso x.Visible)
                                   If f Is Nothing Then Exit Sub
                                   ' Stopping before acting makes the user action run once, even
                                   ' if it pumps messages itself or opens nested dialogs.
                                   reloj.Stop()
                                   Try
                                       usuario(f)
                                   Catch ex As Exception
                                       ' The exception is kept and the dialog closed, so
                                       ' ShowDialog returns and the error can be thrown on the
                                       ' test thread instead of inside the message loop.
                                       fallo = ex
                                       f.Close()
                                   End Try
                               End Sub
        reloj.Start()
        abrir()
        ' If the dialog never appeared, the timer is stopped here so it cannot act on a later form
        ' of the same name.
        reloj.Stop()
        ' The new exception's message carries the whole original text, including its stack trace.
        ' A failure inside a nested dialog still shows where it happened.
        If fallo IsNot Nothing Then Throw New Exception(fallo.ToString())
    End Sub

    ''' <summary>
    ''' PerformClick is called late-bound by name, so the same helper presses any control that has
    ''' that method, whatever its declared type.
    ''' </summary>
    Private Shared Sub Pulsar(f As Form, boton As String)
        CallByName(Miembro(f, boton), "PerformClick", CallType.Method)
    End Sub

    ' Desde el botón de la pestaña (un manejador de la ventana principal), su listado, y en él
    ' «Nuevo», que abre el editor en que trabaja el usuario.
    Private Shared Sub Nuevo(manejador As String, editor As String, usuario As Action(Of Form))
        ' The editor text holds two form names split on "|". The first is the list, which the main
        ' window's handler opens. The second is the editor, which the list's "btnAñadir" opens.
        ' With "frmListadoOrdenesTrabajo|frmEditarOrdenTrabajoMecanica", for example, the outer
        ' Dialogo waits for the list and the inner one for the editor.
        Dialogo(editor.Split("|"c)(0), Sub(l)
                                           Dialogo(editor.Split("|"c)(1), usuario, Sub() Pulsar(l, "btnAñadir"))
                                           ' The list is closed only after the editor dialog has
                                           ' returned, so the outer ShowDialog ends and the main
                                           ' window's handler can finish.
                                           l.Close()
                                       End Sub, Sub() Llamar(Principal(), manejador, Nothing, EventArgs.Empty))
    End Sub

    ' El texto de la última impresión de la plantilla (sin impresora, el informe la deja en la
    ' carpeta de sus trabajos).
    Private Shared Function Impreso(plantilla As String) As String
        ' Takes the newest file matching the template prefix by last write time, so an older print
        ' left by an earlier test is ignored. If no such file exists, Last throws and the test
        ' fails.
        Return File.ReadAllText(New DirectoryInfo(Path.Combine(Path.GetTempPath(), "ElreLix.Informes")).GetFiles(plantilla & "*.impresion.txt").OrderBy(Function(a) a.LastWriteTime).Last().FullName)
    End Function

    ''' <summary>
    ''' Client 7 with CIF B07070707 and a single premises, plus worker 3. Later tests refer to these
    ''' fixed ids and to the premises name 'Nave Norte'.
    ''' </summary>
    Private Shared Sub ClienteYTecnico()
        PruebasBd.Sql("INSERT INTO ing_clientes (id, cif, nombre, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais) VALUES (7, 'B07070707', 'Naves Ñandú SL', '', 'Mayor', '1', '', '', '', '28001', 'Madrid', 'Madrid', '')")
        PruebasBd.Sql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial) VALUES (7, 'Nave Norte')")
        PruebasBd.Sql("INSERT INTO rrhh_obreros (id, nombre, apellido1, apellido2, cif) VALUES (3, 'Íñigo', 'Peña', 'Ruiz', '22222222J')")
    End Sub

    ' Dos habitaciones nuevas desde su listado, cada una con su tipo y su local.
    <Fact>
    Public Sub HabitacionesNuevasConTipoYLocal()
        ' Two room types are inserted in order. The assertion expects 'Doble', the first one, on
        ' both rooms, and the test never picks a type.
        empresa("hpd_habitaciones")
        PruebasBd.Sql("INSERT INTO hpd_tipos (tipo) VALUES ('Doble'), ('Individual')")
        EnSta(Sub()
                  ' The list is shown non-modally, so its "btnAñadir" can open the editor as a
                  ' modal dialog that Dialogo then catches.
                  Dim listado As New ElreLix.frmListaHabitaciones
                  listado.Show()
                  Dialogo("frmEditarHabitacion", Sub(f)
                                                     ' Both rooms are saved from the same open editor.
                                                     ' After each accept the name is rewritten and the
                                                     ' premises chosen again, so the second save does not
                                                     ' reuse anything left from the first.
                                                     For Each n In {"101", "102"}
                                                         C(Of TextBox)(f, "txtNombre").Text = n
                                                         ' Index 1 is the second premises of company 19,
                                                         ' 'Playa', which the final assertion expects on both
                                                         ' rooms.
                                                         C(Of ComboBox)(f, "txtLocal").SelectedIndex = 1
                                                         Pulsar(f, "btnAceptar")
                                                     Next
                                                     ' The editor is closed by hand because accepting in
                                                     ' the loop leaves it open for the next room. The
                                                     ' list's ShowDialog then returns.
                                                     f.Close()
                                                 End Sub, Sub() Pulsar(listado, "btnAñadir"))
                  listado.Dispose()
              End Sub)
        ' The join to the common database's premises table checks the premises id actually stored.
        ' Ordering by name gives a fixed order for the two rows.
        Assert.Equal({"101|Doble|Playa", "102|Doble|Playa"}, Filas("SELECT h.nombre, t.tipo, l.nombrecomercial FROM hpd_habitaciones h JOIN hpd_tipos t ON t.id=h.idtipo JOIN " & PruebasBd.Usuario & "_god_comun.empresa_locales l ON l.id=h.idLocal ORDER BY 1"))
    End Sub

    ' Una reserva nueva desde un hueco del planning, con su fecha y su número; otra sobre la misma
    ' habitación, ya ocupada esas noches por otra reserva que el planning aún no pinta, no la
    ' deja elegida.
    <Fact>
    Public Sub ReservaDesdeElPlaningYOtraEncimaRechazada()
        ' Room '101' of type 1 at premises 1 gives the planning exactly one row, so row 0 in the
        ' double clicks below is that room.
        empresa("hpd_reservas")
        PruebasBd.Sql("INSERT INTO hpd_tipos (id, tipo) VALUES (1, 'Doble')")
        PruebasBd.Sql("INSERT INTO hpd_habitaciones (nombre, idtipo, adultos, idLocal) VALUES ('101', 1, 2, 1)")
        Dim habitacion = ""
        EnSta(Sub()
                  Dim planing As New ElreLix.frmHospedajePlaning
                  ' The planning is loaded from today before it is shown, so its day columns are
                  ' counted from today.
                  Llamar(planing, "cargardias", Date.Today)
                  planing.Show()
                  Dim dg = C(Of DataGridView)(planing, "dgPlaning")
                  ' DataGridView.OnCellDoubleClick is protected and is reached by reflection. That
                  ' raises the same CellDoubleClick event a user's double click would, on row 0
                  ' and the given column.
                  Dim doble = Sub(columna As Integer) dg.GetType().GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dg, {New DataGridViewCellEventArgs(columna, 0)})
                  Dialogo("frmEditarReserva", Sub(f)
                                                  C(Of Label)(f, "txtCliente").Text = "Ana Gil"
                                                  ' One guest fits the room's two adults, so the room
                                                  ' stays a valid choice when the reservation is
                                                  ' accepted.
                                                  C(Of NumericUpDown)(f, "udHuespedes").Value = 1
                                                  Pulsar(f, "btnAceptar")
                                              End Sub, Sub() doble(2))
                  ' This reservation is written straight to the table after the planning was
                  ' drawn, so the planning does not show it. It occupies the room from three to
                  ' five days ahead.
                  PruebasBd.Sql("INSERT INTO hpd_reservas (fecha, numero, entrada, salida, idhabitacion, cliente, idcliente, papelera, idVinculo) VALUES (CURDATE(), 2, CURDATE() + INTERVAL 3 DAY, CURDATE() + INTERVAL 5 DAY, 1, 'Luis', 1, 0, 0)")
                  Dialogo("frmEditarReserva", Sub(f)
                                                  ' The room id label and the room text box are read
                                                  ' together. The assertion expects the id to be empty
                                                  ' and the text to be the "no rooms available"
                                                  ' message.
                                                  habitacion = C(Of Label)(f, "lbIdHabitacion").Text & C(Of TextBox)(f, "txtHabitacion").Text
                                                  f.Close()
                                              End Sub, Sub() doble(4))
                  planing.Dispose()
              End Sub)
        ' Each field is compared as 1 or 0 or as a day offset, so the row does not depend on
        ' today's date. It expects today's date, number 1, entry two days ahead, exit three days
        ' ahead and room 1.
        Assert.Equal({"1|1|2|3|1"}, Filas("SELECT fecha=CURDATE(), numero, DATEDIFF(entrada, CURDATE()), DATEDIFF(salida, CURDATE()), idhabitacion FROM hpd_reservas WHERE cliente='Ana Gil'"))
        Assert.Equal("Hay 0 habitaciones disponibles", habitacion)
    End Sub

    ' Una reserva nueva desde el planning para un cliente con apóstrofo en el nombre se guarda.
    <Fact>
    Public Sub ReservaDeClienteConApostrofoSeGuarda()
        empresa("hpd_apostrofo")
        PruebasBd.Sql("INSERT INTO hpd_tipos (id, tipo) VALUES (1, 'Doble')")
        PruebasBd.Sql("INSERT INTO hpd_habitaciones (nombre, idtipo, adultos, idLocal) VALUES ('101', 1, 2, 1)")
        EnSta(Sub()
                  Dim planing As New ElreLix.frmHospedajePlaning
                  Llamar(planing, "cargardias", Date.Today)
                  planing.Show()
                  Dim dg = C(Of DataGridView)(planing, "dgPlaning")
                  Dialogo("frmEditarReserva", Sub(f)
                                                  ' The apostrophe goes into the client name that ends
                                                  ' up in the SQL that saves the reservation.
                                                  C(Of Label)(f, "txtCliente").Text = "Ana O'Neil"
                                                  C(Of NumericUpDown)(f, "udHuespedes").Value = 1
                                                  Pulsar(f, "btnAceptar")
                                              End Sub, Sub() dg.GetType().GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dg, {New DataGridViewCellEventArgs(2, 0)}))
                  planing.Dispose()
              End Sub)
        ' Both the name with its apostrophe and the two-day offset from column 2 must come back
        ' unchanged.
        Assert.Equal({"Ana O'Neil|2"}, Filas("SELECT cliente, DATEDIFF(entrada, CURDATE()) FROM hpd_reservas"))
    End Sub

    ' Lo que se importa de Jalravio (las tablas que leería de su base): una habitación, un
    ' huésped sin CIF y su reserva, con apóstrofos en sus textos; el local va con su cliente.
    <Fact>
    Public Sub ImportacionDeJalravioConApostrofos()
        empresa("hpd_jalravio")
        PruebasBd.Sql("INSERT INTO hpd_tipos (id, tipo) VALUES (1, 'Doble')")
        ' The three DataTables stand for the tables the import module reads. Columns are typed as
        ' Object so that DBNull and mixed values can be stored as they come.
        Dim habitaciones As New DataTable, personal As New DataTable, reservas As New DataTable
        For Each columna In {"nombre", "adultos", "niños", "tipo"} : habitaciones.Columns.Add(columna, GetType(Object)) : Next
        ' The children count is DBNull, which checks that a room with a NULL field is still
        ' imported.
        habitaciones.Rows.Add("Suite d'Or", 2, DBNull.Value, "Doble")
        For Each columna In {"id", "nombre", "apellido1", "apellido2", "via", "direccion", "numero", "escalera", "piso", "puerta", "codigopostal", "poblacion", "Provincia", "Pais", "tipoDocumento", "cif", "expedicioncif", "fechanacimiento", "sexo", "telefono", "telefono2", "fax", "email"}
            personal.Columns.Add(columna, GetType(Object))
        Next
        ' Only the first six columns get values. Rows.Add leaves every later column, CIF included,
        ' as DBNull, which is the guest without a CIF.
        personal.Rows.Add(2, "Seán", "O'Brien", DBNull.Value, "PL", "Plaza d'Or")
        For Each columna In {"entrada", "salida", "habitacion", "regimen", "cliente", "adultos", "otras", "checkin", "checkout"} : reservas.Columns.Add(columna, GetType(Object)) : Next
        ' The reservation refers to its room by the name 'Suite d'Or' and to its client by full
        ' name. The import has to match both against the rows imported just before.
        reservas.Rows.Add(#2024-05-01#, #2024-05-03#, "Suite d'Or", "Desayuno", "Seán O'Brien", "2", "Cuna", #2024-05-01#, #2024-05-03#)
        EnSta(Sub()
                  ' Rooms and clients are imported before the reservations, because a
                  ' reservation's room and guest are looked up among them.
                  Llamar("modImportarJalravio", "importarHabitaciones", habitaciones)
                  Llamar("modImportarJalravio", "importarClientes", personal)
                  Llamar("modImportarJalravio", "importarReservas", reservas)
              End Sub)
        ' Rows named 'CLIENTES' are left out, so only the imported client is compared. Its trade
        ' name joins first name and first surname with the NULL second surname left out, and its
        ' premises copies the client's address.
        Assert.Equal({"Seán O'Brien|Plaza d'Or|Plaza d'Or"}, Filas("SELECT c.nombrecomercial, c.direccion, l.direccion FROM ing_clientes c JOIN ing_clientes_locales l ON l.idcliente=c.id WHERE c.nombre<>'CLIENTES'"))
        ' Joining reservation, room and guest checks that the reservation points at the imported
        ' room and that its guest row was created with the same name.
        Assert.Equal({"Suite d'Or|Seán O'Brien|Seán O'Brien"}, Filas("SELECT h.nombre, r.cliente, g.nombre FROM hpd_reservas r JOIN hpd_habitaciones h ON h.id=r.idhabitacion JOIN hpd_huespedes g ON g.idreserva=r.id"))
    End Sub

    ' En la ordenanza del día, el doble clic en la entrada de una reserva abre su habitación.
    <Fact>
    Public Sub OrdenanzaAbreLaHabitacionDeLaReserva()
        empresa("hpd_ordenanza")
        PruebasBd.Sql("INSERT INTO hpd_tipos (id, tipo) VALUES (1, 'Doble')")
        ' Room id 5 is fixed so that the opened editor can be told apart by its name '105'.
        PruebasBd.Sql("INSERT INTO hpd_habitaciones (id, nombre, idtipo, adultos, idLocal) VALUES (5, '105', 1, 2, 1)")
        PruebasBd.Sql("INSERT INTO hpd_reservas (fecha, numero, entrada, salida, idhabitacion, cliente, idcliente, papelera, idVinculo) VALUES (CURDATE(), 1, CURDATE(), CURDATE() + INTERVAL 2 DAY, 5, 'Ana Gil', 1, 0, 0)")
        Dim abierta = ""
        EnSta(Sub()
                  Dim listado As New ElreLix.frmListadoServicios
                  ' The destination label is set to the main-window value before loading, since
                  ' the list reads it when it fills.
                  C(Of Label)(listado, "lbDestino").Text = "principal"
                  listado.Show()
                  Llamar(listado, "cargarListado")
                  Dim lv = C(Of ListView)(listado, "lvListado")
                  ' The row is selected and its click handler is called before the double click,
                  ' the same order as a user's two clicks.
                  lv.Items(0).Selected = True
                  Llamar(listado, "lvListado_Click", lv, EventArgs.Empty)
                  Dialogo("frmEditarHabitacion", Sub(f)
                                                     abierta = C(Of TextBox)(f, "txtNombre").Text
                                                     f.Close()
                                                 End Sub, Sub() Llamar(listado, "lvListado_DoubleClick", lv, EventArgs.Empty))
              End Sub)
        Assert.Equal("105", abierta)
    End Sub

    ' Una estancia del 30 de diciembre al 2 de enero cobra sus tres noches con la temporada de
    ' todo el año.
    <Fact>
    Public Sub EstanciaQueCruzaElAñoCobraSusNoches()
        empresa("hpd_fin_de_anio")
        PruebasBd.Sql("INSERT INTO hpd_tipos (id, tipo) VALUES (1, 'Doble')")
        PruebasBd.Sql("INSERT INTO hpd_habitaciones (nombre, idtipo, adultos, idLocal) VALUES ('101', 1, 2, 1)")
        ' The season runs for the whole year 2000 at 50 a night. The test's own dates are in
        ' another year, so the season has to apply by day and month for the nights to be priced.
        PruebasBd.Sql("INSERT INTO hpd_temporadas (idtipo, temporada, inicio, fin, precio, tipoiva) VALUES (1, 'Anual', '2000-01-01', '2000-12-31', 50, '')")
        Dim noches As New List(Of String)
        EnSta(Sub()
                  Dim planing As New ElreLix.frmHospedajePlaning
                  Llamar(planing, "cargardias", Date.Today)
                  planing.Show()
                  Dim dg = C(Of DataGridView)(planing, "dgPlaning")
                  Dialogo("frmEditarReserva", Sub(f)
                                                  ' The 30th of December to the 2nd of January spans
                                                  ' three nights. Two of them, the 30th and 31st, fall
                                                  ' in the first year and one falls in the next.
                                                  C(Of DateTimePicker)(f, "dtpFechaEntrada").Value = New Date(Date.Today.Year, 12, 30)
                                                  C(Of DateTimePicker)(f, "dtpFechaSalida").Value = New Date(Date.Today.Year + 1, 1, 2)
                                                  ' Only setting Value does not fire the close-up
                                                  ' handler that recalculates charges, so it is called
                                                  ' by hand.
                                                  Llamar(f, "dtpFechaSalida_CloseUp", Nothing, EventArgs.Empty)
                                                  For Each i As ListViewItem In C(Of ListView)(f, "lvListadoCargos").Items
                                                      noches.Add(i.SubItems(2).Text)
                                                  Next
                                                  f.Close()
                                              End Sub, Sub() dg.GetType().GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dg, {New DataGridViewCellEventArgs(2, 0)}))
                  planing.Dispose()
              End Sub)
        ' The third column of each charge line gives the nights. Two lines with 2 and 1 add up to
        ' the three nights of the stay.
        Assert.Equal({"2", "1"}, noches.ToArray())
    End Sub

    ' En las temporadas, «añadir tipo» y luego «cancelar» dejan elegido un tipo, y la temporada
    ' nueva se guarda en él.
    <Fact>
    Public Sub TemporadaNuevaTrasCancelarUnTipo()
        empresa("hpd_temporadas")
        PruebasBd.Sql("INSERT INTO hpd_tipos (id, tipo) VALUES (1, 'Doble')")
        EnSta(Sub()
                  Dim listado As New ElreLix.frmListaTemporadasPrecios
                  listado.Show()
                  ' Adding a type and then cancelling is the sequence that must still leave a type
                  ' selected, so the season dialog below has a type to save into.
                  Pulsar(listado, "btnAñadirTipo")
                  Pulsar(listado, "btnCancelarPartida")
                  Dialogo("frmEditarTemporadasPrecios", Sub(f)
                                                            C(Of ComboBox)(f, "txtTemporada").Text = "Verano"
                                                            ' The start and end are typed with the current year.
                                                            ' The assertion then compares the start with
                                                            ' 2000-07-01, so the saved date is expected on year
                                                            ' 2000, like the season in the year-crossing test.
                                                            C(Of TextBox)(f, "txtFechaInicio").Text = "01/07/" & Date.Today.Year
                                                            C(Of TextBox)(f, "txtFechaFin").Text = "31/08/" & Date.Today.Year
                                                            C(Of TextBox)(f, "txtPrecio").Text = "60"
                                                            Pulsar(f, "btnAceptar")
                                                        End Sub, Sub() Pulsar(listado, "btnAñadirTemporada"))
                  listado.Dispose()
              End Sub)
        ' Type 1 is the only one inserted, so idtipo 1 confirms that the cancelled addition left
        ' 'Doble' selected.
        Assert.Equal({"1|Verano|1"}, Filas("SELECT idtipo, temporada, inicio='2000-07-01' FROM hpd_temporadas"))
    End Sub

    ' Un huésped entrado y no comunicado: las avisos de la ventana principal traen el parte de
    ' viajeros al ministerio, que se abre con las entradas de su local, y el de frmEditarParteViajeros.
    <Fact>
    Public Sub PartesDeViajerosDesdeSusAvisos()
        empresa("hpd_partes")
        PruebasBd.Sql("INSERT INTO hpd_tipos (id, tipo) VALUES (1, 'Doble')")
        ' The room's premises is MAX(id) among company 19's premises, which is 'Playa'. The
        ' assertion expects that name in the ministry report editor.
        PruebasBd.Sql("INSERT INTO hpd_habitaciones (id, nombre, idtipo, adultos, idLocal) SELECT 1, '101', 1, 2, MAX(id) FROM " & PruebasBd.Usuario & "_god_comun.empresa_locales WHERE idempresa=19")
        ' A check-in now, the zero check-out date and empty communication batches describe a guest
        ' who has entered and was not reported. The notification worker is expected to list this
        ' stay.
        PruebasBd.Sql("INSERT INTO hpd_reservas (id, fecha, numero, entrada, salida, idhabitacion, cliente, idcliente, checkin, checkout, papelera, idVinculo, loteComunicacionReserva, loteComunicacionParteViajeros) VALUES (1, CURDATE(), 1, CURDATE(), CURDATE() + INTERVAL 2 DAY, 1, 'Ana Gil', 1, NOW(), '0001-01-01 00:00:00', 0, 0, '', '')")
        PruebasBd.Sql("INSERT INTO hpd_huespedes (idreserva, idcliente, nombre) VALUES (1, 1, 'Ana')")
        ' The notification queries and the report forms read the active company id from module
        ' state.
        Fijar("modComunes", "IDEMPRESAACTIVA", 19)
        Dim vistos As New List(Of String)
        EnSta(Sub()
                  Dim ventana = Principal()
                  Dim avisos As New System.ComponentModel.DoWorkEventArgs(Nothing)
                  ' The BackgroundWorker's DoWork and RunWorkerCompleted handlers are called in
                  ' order on this thread. The result from the first is passed to the second, so
                  ' the notification list is filled without a worker thread.
                  Llamar(ventana, "bgwNotificaciones_DoWork", Nothing, avisos)
                  Llamar(ventana, "bgwNotificaciones_RunWorkerCompleted", Nothing, New System.ComponentModel.RunWorkerCompletedEventArgs(avisos.Result, Nothing, False))
                  Dim lv = C(Of ListView)(ventana, "lvNotificaciones")
                  ' La lista se ve (sin la ventana entera, que pediría el inicio de sesión).
                  Dim vista As New Form
                  ' Adding the ListView to another form reparents it away from the main window. It
                  ' can then be shown and double-clicked while the main window stays hidden.
                  vista.Controls.Add(lv)
                  vista.Show()
                  For Each aviso In {"hpdMinisterioParteViajero|frmEditarParteMinisterio", "hpdGuardiacivil|frmEditarParteViajeros"}
                      Dim p = aviso.Split("|"c)
                      ' Exactly one item, the one whose text matches the notification key, is left
                      ' selected. The double click then opens that notification.
                      For Each i As ListViewItem In lv.Items
                          i.Selected = i.Text = p(0)
                      Next
                      ' El parte enviado (sin certificado de la empresa, con su aviso) lleva al listado de partes.
                      Dialogo(p(1), Sub(f)
                                        ' For the ministry report the premises and the number of
                                        ' listed entries are recorded. For the other report only
                                        ' the count is recorded, giving the third value "1".
                                        vistos.Add(If(p(0) = "hpdGuardiacivil", "", C(Of ComboBox)(f, "txtLocal").Text & " ") & C(Of ListView)(f, "lvListado").Items.Count)
                                        If p(0) = "hpdGuardiacivil" Then f.Close() Else Pulsar(f, "btnEnviar")
                                    End Sub, Sub() Dialogo("frmListadoPartesViajeros", Sub(l)
                                                                                           vistos.Add(C(Of ComboBox)(l, "txtTipoComunicacion").Text)
                                                                                           l.Close()
                                                                                       End Sub, Sub() SinAvisos(Sub() Llamar(ventana, "lvNotificaciones_DoubleClick", lv, EventArgs.Empty))))
                  Next
              End Sub)
        ' In order, these are the ministry editor's premises and count, the type shown by the
        ' parts list, and the count in the second report editor.
        Assert.Equal({"Playa 1", "Parte de viajeros", "1"}, vistos.ToArray())
    End Sub

    ' El autocheck-in de una reserva enviado por WhatsApp al servicio web de «webservice»: los
    ' avisos que salen (cerrados) y que el envío acaba, sin romperse.
    Private Shared Function EnviarAutocheckin(webservice As String) As List(Of String)
        ' The reservation has a phone number and no email, and the company row gets a value in
        ' "idWhatsapp". Sending through that channel is what the form is then expected to attempt.
        empresa("hpd_autocheckin")
        PruebasBd.Sql("INSERT INTO hpd_reservas (id, fecha, numero, entrada, salida, cliente, telefono, email) VALUES (1, CURDATE(), 1, CURDATE(), CURDATE() + INTERVAL 2 DAY, 'Ana Gil', '612 345 678', '')")
        CType(Miembro("modComunes", "RWEMPRESA"), DataRow)("idWhatsapp") = "1"
        ' The control row is swapped for one whose only field is the web service address. The
        ' previous row is kept so Finally can put it back even when the send or an assertion
        ' fails.
        Dim control As New DataTable, previo = Miembro("modComunes", "RWCONTROL"), avisos As New List(Of String)
        control.Columns.Add("webservice")
        Fijar("modComunes", "RWCONTROL", control.Rows.Add(webservice))
        Try
            EnSta(Sub()
                      Dim f As New ElreLix.frmEnviarAutochekin
                      C(Of Label)(f, "lbIdReserva").Text = "1"
                      Llamar(f, "cargaDatos")
                      f.Show()
                      Dim reloj As New Windows.Forms.Timer With {.Interval = 50}
                      AddHandler reloj.Tick, Sub()
                                                 ' Every visible message box is recorded and closed
                                                 ' on each tick. The timer is not stopped, so several
                                                 ' messages in one send are all collected. Their text
                                                 ' is taken from the form's private string fields.
                                                 For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible).ToArray()
                                                     avisos.Add(String.Join(" ", m.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) c.GetValue(m))))
                                                     m.Close()
                                                 Next
                                             End Sub
                      reloj.Start()
                      ' Pressing send runs the whole request inside the click, while message boxes
                      ' raised by it keep being closed by the timer.
                      Pulsar(f, "btnEnviar")
                      reloj.Stop()
                      ' The send form must have closed itself, which shows the send reached its
                      ' end rather than stopping halfway.
                      Assert.True(f.IsDisposed)
                  End Sub)
        Finally
            Fijar("modComunes", "RWCONTROL", previo)
        End Try
        Return avisos
    End Function

    ' Cuando nadie atiende en la dirección del servicio web, avisa del fallo y la reserva sigue
    ' pendiente de precheck-in.
    <Fact>
    Public Sub AutocheckinSinRespuestaDelServicioAvisa()
        ' Port 0 makes the system pick a free port. The listener is stopped right after, so a
        ' connection to that port is expected to be refused.
        Dim libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        libre.Start()
        Dim puerto = CType(libre.LocalEndpoint, Net.IPEndPoint).Port
        libre.Stop()
        ' The first collected message must carry the refused-connection error text.
        Assert.Contains("refused", EnviarAutocheckin("http://127.0.0.1:" & puerto)(0))
        ' A failed send must leave the pre-check-in date NULL, so the reservation remains pending.
        Assert.Equal({"1"}, Filas("SELECT fechaPrechekin IS NULL FROM hpd_reservas"))
    End Sub

    ' Cuando el servicio web responde con un error 500, avisa del fallo con lo que responde y la
    ' reserva sigue pendiente de precheck-in.
    <Fact>
    Public Sub AutocheckinConErrorDelServicioAvisa()
        ' A one-shot local HTTP server answers the first request with a 500 error. It runs on a
        ' task so the send on the test thread can connect to it.
        Dim servidor As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        servidor.Start()
        Tasks.Task.Run(Sub()
                                         Using cliente = servidor.AcceptTcpClient(), flujo = cliente.GetStream()
                                             Dim leido = "", bloque(4095) As Byte
                                             ' The request is read until the header block ends
                                             ' with a blank line and the body has at least
                                             ' Content-Length bytes. The reply is then sent only
                                             ' after the whole request has arrived. A request
                                             ' without Content-Length is read until the client
                                             ' closes.
                                             Do
                                                 Dim n = flujo.Read(bloque, 0, bloque.Length)
                                                 If n = 0 Then Exit Do
                                                 leido &= Text.Encoding.UTF8.GetString(bloque, 0, n)
                                                 Dim fin = leido.IndexOf(vbCrLf & vbCrLf)
                                                 Dim largo = Text.RegularExpressions.Regex.Match(leido, "Content-Length: *(\d+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
                                                 ' Body bytes are counted in UTF-8, since
                                                 ' Content-Length is in bytes and the body may hold
                                                 ' non-ASCII characters.
                                                 If fin >= 0 AndAlso largo.Success AndAlso Text.Encoding.UTF8.GetByteCount(leido.Substring(fin + 4)) >= CInt(largo.Groups(1).Value) Then Exit Do
                                             Loop
                                             ' Content-Length 14 matches the byte length of the
                                             ' body "token caducado". Connection: close tells the
                                             ' client that nothing else follows on this
                                             ' connection.
                                             Dim respuesta = Text.Encoding.UTF8.GetBytes("HTTP/1.1 500 Internal Server Error" & vbCrLf & "Content-Type: text/plain" & vbCrLf & "Content-Length: 14" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & "token caducado")
                                             flujo.Write(respuesta, 0, respuesta.Length)
                                         End Using
                                     End Sub)
        Dim avisos = EnviarAutocheckin("http://127.0.0.1:" & CType(servidor.LocalEndpoint, Net.IPEndPoint).Port)
        servidor.Stop()
        ' The messages are joined because the error text may appear in any of them, not only the
        ' first.
        Assert.Contains("token caducado", String.Join(" | ", avisos))
        Assert.Equal({"1"}, Filas("SELECT fechaPrechekin IS NULL FROM hpd_reservas"))
    End Sub

    ' Un certificado de operaciones nuevo desde su listado, guardado e impreso con su técnico.
    <Fact>
    Public Sub CertificadoDeOperacionesConSuTecnico()
        empresa("ext_certificados")
        ClienteYTecnico()
        EnSta(Sub() Nuevo("clicbtnCertificadoOperaciones", "frmListadoCertificadoOperaciones|frmExtintoresEditarCertificadoOperaciones",
                          Sub(f)
                              ' Typing the CIF and then calling cargarCliente loads client 7 and
                              ' its only premises, as leaving the field would.
                              C(Of TextBox)(f, "txtCif").Text = "B07070707"
                              Llamar(f, "cargarCliente")
                              C(Of Label)(f, "lbIdTecnico").Text = "3"
                              ' Printing the certificate first saves it, which is why the row
                              ' checked below exists.
                              Pulsar(f, "btmImprimir")
                              f.Close()
                          End Sub))
        ' The certificate must have today's date, number 1, technician 3 and client 7's premises
        ' 'Nave Norte'.
        Assert.Equal({"1|1|3|Nave Norte"}, Filas("SELECT c.fecha=CURDATE(), c.numero, c.idtecnico, l.nombrecomercial FROM extintor_certificadoOperaciones c JOIN ing_clientes_locales l ON l.id=c.idclientelocal"))
        ' The printed text must hold worker 3's full name and document number, which shows the
        ' technician was resolved from its id.
        Assert.Contains("Íñigo Peña Ruiz 22222222J", Impreso("rptCertificadoOperaciones"))
    End Sub

    ' Con «Todas las Actividades» elegida, el listado de partes de extintores trae los partes de
    ' cada actividad de la empresa.
    <Fact>
    Public Sub PartesDeExtintoresDeTodasLasActividades()
        empresa("ext_partes")
        ClienteYTecnico()
        ' A second activity of company 19 is added, so the two work reports below can belong to
        ' different activities.
        PruebasBd.Sql("INSERT INTO " & PruebasBd.Usuario & "_god_comun.empresa_actividades (idempresa, epigrafe, descripcion, seriefactura, digitosNumFactura, principal) VALUES (19, '2', 'Extintores', '', 1, 0)")
        ' The first report takes the smaller activity id and the second the larger. Each activity
        ' then has one report.
        PruebasBd.Sql("INSERT INTO extintor_partestrabajo (fecha, numero, serie, idclientelocal, idactividad, papelera) SELECT CURDATE(), '1', '', MAX(l.id), MIN(a.id), 0 FROM ing_clientes_locales l, " & PruebasBd.Usuario & "_god_comun.empresa_actividades a WHERE a.idempresa=19")
        PruebasBd.Sql("INSERT INTO extintor_partestrabajo (fecha, numero, serie, idclientelocal, idactividad, papelera) SELECT CURDATE(), '2', '', MAX(l.id), MAX(a.id), 0 FROM ing_clientes_locales l, " & PruebasBd.Usuario & "_god_comun.empresa_actividades a WHERE a.idempresa=19")
        Dim listados = -1
        EnSta(Sub()
                  Dim f As New ElreLix.frmExtintoresListadoPartesTrabajo
                  f.Show()
                  ' SelectedValue 0 is the "all activities" choice. The list is then reloaded with
                  ' that filter.
                  C(Of ComboBox)(f, "txtActividad").SelectedValue = 0
                  Llamar(f, "cargarListado")
                  listados = C(Of ListView)(f, "lvListado").Items.Count
                  f.Dispose()
              End Sub)
        ' Two rows, one per activity, show that the filter did not narrow the list to a single
        ' activity.
        Assert.Equal(2, listados)
    End Sub

    ' Una inspección de BIE, una de señalización y una de alarmas, cada una desde su listado con
    ' la lista de comprobaciones que trae el programa, guardadas e impresas.
    <Fact>
    Public Sub InspeccionesGuardadasEImpresas()
        empresa("ext_inspecciones")
        ClienteYTecnico()
        ' The inspection checklists are loaded only when the configuration table is empty, so a
        ' database that already has them is left alone.
        If Tabla("SELECT id FROM extintor_conf_informeinspeccion").Rows.Count = 0 Then Llamar("modBaseServerEmpresa", "cargarTablas", "extintor_conf_informeinspeccion")
        Dim impresos As New List(Of String)
        ' Each entry holds four "|"-separated parts. They are the suffix of the main window's
        ' handler and the list form, the editor's suffix, the table name suffix, and a word
        ' expected in the print.
        For Each i In {"Bies|Bies|bies|manómetro", "Señalizacion|Señalizacion|senalizacion|fotoluminiscentes", "Alarmas|Alarmas|alarmas|pulsadores"}
            Dim p = i.Split("|"c)
            EnSta(Sub() Nuevo("clicbtnInspeccion" & p(0), "frmListadoInspeccion" & p(0) & "|frmEditarInspeccion" & p(1),
                              Sub(f)
                                  C(Of TextBox)(f, "txtCif").Text = "B07070707"
                                  Llamar(f, "cargarCliente")
                                  Pulsar(f, "btmImprimir")
                                  f.Close()
                              End Sub))
            ' The expected number of inspection lines is the number of checklist entries
            ' configured for the document 'informe_' plus the table suffix. The inspection must
            ' copy the whole checklist and belong to client 7's premises.
            Assert.Equal({"Nave Norte|" & Tabla("SELECT COUNT(*) FROM extintor_conf_informeinspeccionpartidas p JOIN extintor_conf_informeinspeccion i ON i.id=p.idinforme WHERE i.documento='informe_" & p(2) & "'").Rows(0)(0)},
                         Filas("SELECT l.nombrecomercial, (SELECT COUNT(*) FROM extintor_inspeccion" & p(2) & "partidas) FROM extintor_inspeccion" & p(2) & " x JOIN ing_clientes_locales l ON l.id=x.idclientelocal"))
            Assert.Contains(p(3), Impreso("rptInspeccion" & p(1)))
        Next
    End Sub

    ' Una inspección de señalización del segundo local de un cliente, abierta desde su listado,
    ' muestra ese local y, desbloqueada y cerrada, lo guarda sin cambiarlo.
    <Fact>
    Public Sub InspeccionDeSeñalizacionConSuLocal()
        empresa("ext_senal_local")
        ClienteYTecnico()
        ' A second premises is added, so MAX(id) below picks 'Nave Sur' rather than the client's
        ' first premises.
        PruebasBd.Sql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial) VALUES (7, 'Nave Sur')")
        ' The inspection is inserted directly with the second premises, so the editor has to load
        ' it from the stored id rather than default to the client's first premises.
        PruebasBd.Sql("INSERT INTO extintor_inspeccionsenalizacion (idclientelocal, fecharevision, observaciones, idtarea, idactividad) SELECT MAX(id), CURDATE(), '', 0, 19 FROM ing_clientes_locales")
        Dim local = ""
        EnSta(Sub() Dialogo("frmListadoInspeccionSeñalizacion", Sub(l)
                                                                     Dialogo("frmEditarInspeccionSeñalizacion", Sub(f)
                                                                                                                    local = C(Of ComboBox)(f, "txtNombreComercial").Text
                                                                                                                    ' Unlocking the form and closing it is the path that
                                                                                                                    ' saves it again. The assertion below checks that
                                                                                                                    ' this save keeps the premises.
                                                                                                                    C(Of CheckBox)(f, "chBloqueo").Checked = False
                                                                                                                    f.Close()
                                                                                                                End Sub, Sub() Llamar(l, "modificar"))
                                                                     l.Close()
                                                                 End Sub, Sub() Llamar(Principal(), "clicbtnInspeccionSeñalizacion", Nothing, EventArgs.Empty)))
        Assert.Equal("Nave Sur", local)
        Assert.Equal({"Nave Sur"}, Filas("SELECT l.nombrecomercial FROM extintor_inspeccionsenalizacion x JOIN ing_clientes_locales l ON l.id=x.idclientelocal"))
    End Sub

    ' El PDF de una inspección de alarmas sale, como su impresión, con la plantilla de alarmas.
    <Fact>
    Public Sub InspeccionDeAlarmasEnPdfConSuPlantilla()
        empresa("ext_alarmas_pdf")
        ClienteYTecnico()
        ' The checklist configuration is needed so that the saved inspection has lines to print.
        If Tabla("SELECT id FROM extintor_conf_informeinspeccion").Rows.Count = 0 Then Llamar("modBaseServerEmpresa", "cargarTablas", "extintor_conf_informeinspeccion")
        ' A random file name in the temp folder keeps parallel or repeated runs from reading each
        ' other's PDF.
        Dim ruta = Path.Combine(Path.GetTempPath(), "ElreLix.Tests." & Guid.NewGuid().ToString("N") & ".pdf")
        EnSta(Sub() Nuevo("clicbtnInspeccionAlarmas", "frmListadoInspeccionAlarmas|frmEditarInspeccionAlarmas",
                          Sub(f)
                              C(Of TextBox)(f, "txtCif").Text = "B07070707"
                              Llamar(f, "cargarCliente")
                              ' The inspection is saved first, so its id in "lbid" exists when the
                              ' PDF is made from it.
                              Llamar(f, "gravar")
                              Llamar("modInspeccionAlarmas", "imprimirInformePdf", C(Of Label)(f, "lbid").Text, ruta)
                              f.Close()
                          End Sub))
        Dim texto = ProgramaTests.TextoPdf(ruta)
        ' The PDF is deleted right after its text is read, before the assertion, so a failing
        ' check leaves no file behind.
        File.Delete(ruta)
        Assert.Contains("rptInspeccionAlarmas.rpt", texto)
    End Sub

    ' Una orden de trabajo nueva desde su listado, para el segundo vehículo del cliente, con mano
    ' de obra y una pieza con su IVA; el albarán que se genera de ella y la factura de este llevan
    ' ese vehículo, aunque el CIF del albarán pierda el foco.
    <Fact>
    Public Sub OrdenDeTrabajoYSuAlbaranEnElVehiculoDeLaOrden()
        empresa("mec_ordenes")
        ClienteYTecnico()
        ' A computed column with expression "1" gives the signed-in user an id of 1 without adding
        ' a row value.
        CType(Miembro("modLicencia", "RWUSUARIOACTIVO"), DataRow).Table.Columns.Add("id", GetType(Integer), "1")
        Fijar("modComunes", "IDEMPRESAACTIVA", 19)
        ' Two vehicles for client 7 with fixed ids 1 and 2. Choosing index 1 below picks vehicle
        ' 2, and every document must end up with that id.
        PruebasBd.Sql("INSERT INTO ing_clientes_vehiculos (id, idcliente, matricula, marca, modelo, papelera) VALUES (1, 7, '1111AAA', 'Seat', 'Ibiza', 0), (2, 7, '2222BBB', 'Seat', 'León', 0)")
        ' Writes several text boxes from a "name=value;name=value" string, splitting first on ";"
        ' and then on "=".
        Dim escribir = Sub(f As Form, valores As String)
                           For Each v In valores.Split(";"c)
                               C(Of TextBox)(f, v.Split("="c)(0)).Text = v.Split("="c)(1)
                           Next
                       End Sub
        EnSta(Sub()
                  ' The main window's VAT label set to GENERAL is the VAT type that the new lines
                  ' are expected to take, 21 %.
                  C(Of Label)(Principal(), "lbTipoIva").Text = "GENERAL"
                  Nuevo("clicbtnMecanicaOrdenesTrabajo", "frmListadoOrdenesTrabajo|frmEditarOrdenTrabajoMecanica",
                        Sub(f)
                            C(Of TextBox)(f, "txtCif").Text = "B07070707"
                            Llamar(f, "cargarDatosCliente", "cif")
                            C(Of ComboBox)(f, "txtVehiculo").SelectedIndex = 1
                            Pulsar(f, "btnAñadirOrden")
                            escribir(f, "txtConceptoOrden=Mano de obra;txtCantidadOrden=2;txtPrecioOrden=30")
                            Pulsar(f, "btnAceptarOrden")
                            Dim piezas = C(Of TabPage)(f, "TabPage2")
                            CType(piezas.Parent, TabControl).SelectedTab = piezas
                            Pulsar(f, "btnAñadirMaterial")
                            ' The price "12,5" uses a comma, the decimal separator the program's
                            ' text boxes are typed with. calcularMaterial is called because typing
                            ' alone does not recompute the line.
                            escribir(f, "txtConceptoMaterial=Filtro de aceite;txtCantidadMaterial=1;txtPrecioMaterial=12,5")
                            Llamar(f, "calcularMaterial")
                            Pulsar(f, "btnAceptarMaterial")
                            Dialogo("frmEditarAlbaranMecanica", Sub(a)
                                                                    ' Focusing the CIF box and then the kilometres box
                                                                    ' makes the CIF lose focus. Its handler then runs,
                                                                    ' and it must not change the vehicle taken from the
                                                                    ' order.
                                                                    C(Of TextBox)(a, "txtCif").Focus()
                                                                    C(Of TextBox)(a, "txtKms").Focus()
                                                                    ' The invoice is generated from the delivery note
                                                                    ' after a confirmation box answered Yes. Setting
                                                                    ' DialogResult on the message box closes it with
                                                                    ' that answer.
                                                                    Dialogo("frmEditarFactura", Sub(fa) fa.Close(), Sub() Dialogo("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes, Sub() Pulsar(a, "btnGenerarFactura")))
                                                                    a.Close()
                                                                End Sub, Sub() Dialogo("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes, Sub() Pulsar(f, "btnGenerarAlbaran")))
                            f.Close()
                        End Sub)
              End Sub)
        ' Labour is 2 × 30 = 60 and the filter is 1 × 12.50, giving 72.50 of base. With 21 % VAT
        ' that is 72.50 × 1.21 = 87.725, shown with two decimals as 87.73.
        Assert.Equal({"2|1|87.73"}, Filas("SELECT idVehiculo, numero, CAST(CAST(total AS DECIMAL(15,2)) AS CHAR) FROM ing_ordenestrabajo"))
        Assert.Equal({"Mano de obra 21.00", "Filtro de aceite 21.00"}, Filas("SELECT CONCAT(concepto, ' ', CAST(iva AS DECIMAL(5,2))) FROM ing_ordenestrabajoOrden UNION ALL SELECT CONCAT(concepto, ' ', CAST(iva AS DECIMAL(5,2))) FROM ing_ordenestrabajoMateriales"))
        Assert.Equal({"2", "2"}, Filas("SELECT idVehiculo FROM ing_albaranes UNION ALL SELECT idVehiculo FROM ing_facturas"))
    End Sub

    ' La orden de trabajo de un cliente sin país guardado se imprime con su población.
    <Fact>
    Public Sub OrdenDeTrabajoDeClienteSinPaisImpresa()
        empresa("mec_sinpais")
        ClienteYTecnico()
        ' The company's registration province is emptied and the module row reloaded, so the print
        ' works with this field blank as well.
        PruebasBd.Sql("UPDATE " & PruebasBd.Usuario & "_god_comun.empresas SET provinciaregistro='' WHERE id=19")
        Fijar("modComunes", "RWEMPRESA", Tabla("SELECT * FROM " & PruebasBd.Usuario & "_god_comun.empresas WHERE id=19").Rows(0))
        ' A NULL country is the case where the printed town and province must still come out as
        ' "28001 Madrid (Madrid)".
        PruebasBd.Sql("UPDATE ing_clientes SET pais=NULL WHERE id=7")
        PruebasBd.Sql("INSERT INTO ing_ordenestrabajo (id, fecha, numero, idcliente, idactividad) VALUES (1, CURDATE(), '1', 7, 19)")
        EnSta(Sub() Llamar("modOrdenTrabajoMecanica", "imprimirOrdenTrabajo", 1))
        Assert.Contains("28001 Madrid (Madrid)", Impreso("rptOrdenTrabajoMecanica"))
    End Sub

    ' El albarán generado de una orden y cerrado sin guardarse (sin líneas) no completa la orden;
    ' generado otra vez y guardado, sí, y su línea de mano de obra guarda su tipo de IVA.
    <Fact>
    Public Sub OrdenDeTrabajoCompletadaSoloConSuAlbaranGuardado()
        empresa("mec_completado")
        ClienteYTecnico()
        CType(Miembro("modLicencia", "RWUSUARIOACTIVO"), DataRow).Table.Columns.Add("id", GetType(Integer), "1")
        Fijar("modComunes", "IDEMPRESAACTIVA", 19)
        PruebasBd.Sql("INSERT INTO ing_clientes_vehiculos (idcliente, matricula, marca, modelo, papelera) VALUES (7, '1111AAA', 'Seat', 'Ibiza', 0)")
        Dim tras = ""
        EnSta(Sub()
                  C(Of Label)(Principal(), "lbTipoIva").Text = "GENERAL"
                  Nuevo("clicbtnMecanicaOrdenesTrabajo", "frmListadoOrdenesTrabajo|frmEditarOrdenTrabajoMecanica",
                        Sub(f)
                            C(Of TextBox)(f, "txtCif").Text = "B07070707"
                            Llamar(f, "cargarDatosCliente", "cif")
                            Pulsar(f, "btnAñadirOrden")
                            C(Of TextBox)(f, "txtConceptoOrden").Text = "Mano de obra"
                            C(Of TextBox)(f, "txtCantidadOrden").Text = "1"
                            Pulsar(f, "btnAceptarOrden")
                            ' Each call generates a delivery note from the order, answers Yes to
                            ' the confirmation and hands the note's editor to the given action.
                            Dim generar = Sub(usuario As Action(Of Form)) Dialogo("frmEditarAlbaranMecanica", usuario, Sub() Dialogo("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes, Sub() Pulsar(f, "btnGenerarAlbaran")))
                            generar(Sub(a)
                                        ' Emptying the lines before closing is how a delivery note
                                        ' is abandoned without being saved.
                                        C(Of ListView)(a, "lvPartidas").Items.Clear()
                                        a.Close()
                                    End Sub)
                            ' The order's completed flag is read between the two attempts, so the
                            ' assertion sees the state after the unsaved note only.
                            tras = String.Join(" ", Filas("SELECT completado+0 FROM ing_ordenestrabajo"))
                            generar(Sub(a) a.Close())
                            f.Close()
                        End Sub)
              End Sub)
        Assert.Equal("0", tras)
        ' After the second, saved note the order is completed and exactly one delivery note
        ' exists. The abandoned attempt left no row.
        Assert.Equal({"1|1"}, Filas("SELECT completado+0, (SELECT COUNT(*) FROM ing_albaranes) FROM ing_ordenestrabajo"))
        ' The labour line was added with no price, and its stored VAT type is expected to be
        ' EXENTO.
        Assert.Equal({"EXENTO"}, Filas("SELECT tipoiva FROM ing_albaranespartidas WHERE concepto='>> MANO DE OBRA'"))
    End Sub

    ' Un albarán de taller guardado, abierto desde su listado: un «-» en el descuento de una línea
    ' no rompe su cálculo, y marcar «facturado» y desmarcarlo lo deja pendiente de facturar.
    <Fact>
    Public Sub AlbaranDeTallerDesmarcadoQuedaPendiente()
        empresa("mec_facturado")
        ClienteYTecnico()
        ' A single pending delivery note of the workshop destination, on client 7's premises, is
        ' what the workshop list loads.
        PruebasBd.Sql("INSERT INTO ing_albaranes (fecha, numero, serie, idcliente, idclientelocal, idVehiculo, kms, estado, destino, idactividad, papelera) SELECT CURDATE(), '1', '', 7, MAX(id), 0, '', 'PTE DE FACTURAR', 'mecanica', 19, 0 FROM ing_clientes_locales")
        Dim total = ""
        EnSta(Sub() Dialogo("frmListadoAlbaranesMecanica", Sub(l)
                                                               C(Of ListView)(l, "lvListado").Items(0).Selected = True
                                                               Dialogo("frmEditarAlbaranMecanica", Sub(a)
                                                                                                       C(Of TextBox)(a, "txtCantidadPartida").Text = "2"
                                                                                                       C(Of TextBox)(a, "txtPrecioPartida").Text = "10"
                                                                                                       ' "-" alone in the discount box is text that does
                                                                                                       ' not parse as a number. The key-up handler has to
                                                                                                       ' cope with it, and the total box is expected to
                                                                                                       ' stay empty.
                                                                                                       C(Of TextBox)(a, "txtDtoPartida").Text = "-"
                                                                                                       Llamar(a, "txtDtoPartida_KeyUp", Nothing, Nothing)
                                                                                                       total = C(Of TextBox)(a, "txtTotalPartida").Text
                                                                                                       ' CheckBox.OnClick is protected and is invoked by
                                                                                                       ' reflection. Each call toggles the box as a click
                                                                                                       ' would, so two calls tick it and untick it again.
                                                                                                       Dim marcar = GetType(CheckBox).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
                                                                                                       marcar.Invoke(Miembro(a, "chFacturado"), {EventArgs.Empty})
                                                                                                       marcar.Invoke(Miembro(a, "chFacturado"), {EventArgs.Empty})
                                                                                                       a.Close()
                                                                                                   End Sub, Sub() Llamar(l, "modificar"))
                                                               l.Close()
                                                           End Sub, Sub() Llamar(Principal(), "clicbtnMecanicaAlbaranes", Nothing, EventArgs.Empty)))
        Assert.Equal("", total)
        ' After ticking and unticking "invoiced", the stored status must be pending again.
        Assert.Equal({"PTE DE FACTURAR"}, Filas("SELECT estado FROM ing_albaranes"))
    End Sub

    ' Del estudio de un proyecto con una tarea de 83 de coste, su presupuesto con el 50 % de margen:
    ' 124,50 de base más el 21 % de IVA.
    <Fact>
    Public Sub PresupuestoDelProyecto()
        empresa("pyt_presupuesto")
        ClienteYTecnico()
        ' The project takes company 19's only activity, activity 19, through MAX(id).
        ' idPresupuesto 0 means it has no quote yet.
        PruebasBd.Sql("INSERT INTO pyt_proyectos (id, fecha, numero, nombre, inicio, fin, idactividad, idPresupuesto, papelera) SELECT 1, CURDATE(), 1, 'Reforma', CURDATE(), CURDATE(), MAX(id), 0, 0 FROM " & PruebasBd.Usuario & "_god_comun.empresa_actividades WHERE idempresa=19")
        PruebasBd.Sql("INSERT INTO pyt_proyectos_tareas (idProyecto, nombre, inicio, fin, costeTotal) VALUES (1, 'Tabiques', CURDATE(), CURDATE(), 83)")
        ' Desde el listado de estudios, el estudio y su botón «Presupuestar»; el presupuesto lo hace
        ' el trabajo en segundo plano del formulario, aquí en su hilo.
        EnSta(Sub() Dialogo("frmListadoProyectos", Sub(l)
                                                        Dim lv = C(Of ListView)(l, "lvListado")
                                                        lv.Items(0).Selected = True
                                                        Dialogo("frmEditarProyecto", Sub(p)
                                                                                         Dialogo("frmProyectoPresupuesto", Sub(f)
                                                                                                                               ' The client's premises and name are filled in
                                                                                                                               ' directly, since the quote form needs a client
                                                                                                                               ' before it builds the quote.
                                                                                                                               C(Of Label)(f, "lbIdClienteLocal").Text = Tabla("SELECT MAX(id) FROM ing_clientes_locales").Rows(0)(0).ToString()
                                                                                                                               C(Of TextBox)(f, "txtNombreCliente").Text = "Naves Ñandú SL"
                                                                                                                               ' The worker's DoWork handler is called on this
                                                                                                                               ' thread with its own BackgroundWorker as sender, so
                                                                                                                               ' the quote is built before the form closes.
                                                                                                                               Llamar(f, "bgwPresupuesto_DoWork", Miembro(f, "bgwPresupuesto"), New System.ComponentModel.DoWorkEventArgs(Nothing))
                                                                                                                               f.Close()
                                                                                                                           End Sub, Sub() Pulsar(p, "btnPresupuestar"))
                                                                                         p.Close()
                                                                                     End Sub, Sub() Llamar(l, "lvListado_DoubleClick", lv, EventArgs.Empty))
                                                        l.Close()
                                                    End Sub, Sub() Llamar(Principal(), "clicbtnProyectosProyectos", Nothing, EventArgs.Empty)))
        ' A task cost of 83 with a 50 % margin gives 83 × 1.5 = 124.50 of base. VAT at 21 % is
        ' 26.145, and 124.50 + 26.145 = 150.645, stored as 150.65.
        Assert.Equal({"124.50|21.00|150.65"}, Filas("SELECT CAST(CAST(base AS DECIMAL(15,2)) AS CHAR), CAST(CAST(iva AS DECIMAL(5,2)) AS CHAR), CAST(CAST(total AS DECIMAL(15,2)) AS CHAR) FROM ing_presupuestos"))
    End Sub

    ' El presupuesto de un estudio con gastos indirectos y aún sin tareas se hace, sin líneas, sin
    ' repartir esos gastos entre cero tareas.
    <Fact>
    Public Sub PresupuestoDeProyectoSinTareasConGastosIndirectos()
        empresa("pyt_presupuesto_sin_tareas")
        ClienteYTecnico()
        PruebasBd.Sql("INSERT INTO pyt_proyectos (id, fecha, numero, nombre, inicio, fin, idactividad, idPresupuesto, papelera) VALUES (1, CURDATE(), 1, 'Reforma', CURDATE(), CURDATE(), 19, 0, 0)")
        ' 50 of indirect costs with no tasks is the case where sharing them out per task would
        ' divide by zero tasks.
        PruebasBd.Sql("INSERT INTO pyt_proyectos_GastosIndirectos (idProyecto, tipo, concepto, coste) VALUES (1, 'Alquiler', 'Nave', 50)")
        EnSta(Sub()
                  Dim f As New ElreLix.frmProyectoPresupuesto
                  ' Activities are loaded for company 19 first, since the quote is written with a
                  ' chosen activity.
                  Llamar(f, "cargarActividades", 19)
                  C(Of Label)(f, "lbIdProyecto").Text = "1"
                  C(Of Label)(f, "lbIdClienteLocal").Text = Tabla("SELECT MAX(id) FROM ing_clientes_locales").Rows(0)(0).ToString()
                  C(Of TextBox)(f, "txtNombreCliente").Text = "Naves Ñandú SL"
                  Llamar(f, "bgwPresupuesto_DoWork", Miembro(f, "bgwPresupuesto"), New System.ComponentModel.DoWorkEventArgs(Nothing))
                  f.Dispose()
              End Sub)
        ' The LEFT JOIN keeps a quote with no lines, and COUNT(l.id) then gives 0 for it.
        Assert.Equal({"Reforma|0"}, Filas("SELECT p.obra, COUNT(l.id) FROM ing_presupuestos p LEFT JOIN ing_presupuestospartidas l ON l.idpresupuesto=p.id GROUP BY p.id"))
    End Sub

    ' En un estudio nuevo, aún sin tareas ni fecha de inicio, cambiar sus días no lo rompe: la fecha
    ' de fin espera a que haya inicio.
    <Fact>
    Public Sub ProyectoNuevoSinTareasCambiaSusDias()
        empresa("pyt_dias")
        Dim fin As String = Nothing
        EnSta(Sub()
                  Dim p As New ElreLix.frmEditarProyecto
                  ' Five days are set on a new project that has no start date. The search timer's
                  ' tick handler is called by hand because it is what recalculates the end date.
                  C(Of NumericUpDown)(p, "udDias").Value = 5
                  Llamar(p, "tmBusqueda_Tick", Nothing, EventArgs.Empty)
                  fin = C(Of TextBox)(p, "txtFechaFin").Text
                  p.Dispose()
              End Sub)
        Assert.Equal("", fin)
    End Sub

    ' Una ejecución nueva cerrada sin cliente no se guarda; el balance de otra, desde los informes
    ' de proyectos, lleva su mano de obra (120) aparte de sus compras (40).
    <Fact>
    Public Sub EjecucionSinClienteYBalanceConSuManoDeObra()
        empresa("pyt_ejecucion")
        ClienteYTecnico()
        ' Quote 1 exists so that execution 1, which refers to it, has a quote to compare against
        ' in the report.
        PruebasBd.Sql("INSERT INTO ing_presupuestos (id, fecha, numero) VALUES (1, CURDATE(), 1)")
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos (id, fecha, numero, inicio, fin, nombre, idCliente, idactividad, idFactura, idPresupuesto) SELECT 1, CURDATE(), 1, CURDATE(), CURDATE(), 'Reforma', 7, MAX(id), 0, 1 FROM " & PruebasBd.Usuario & "_god_comun.empresa_actividades WHERE idempresa=19")
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos_tareas (id, idproyectoejecucion, nombre, inicio, fin, costeManoObra, costeMateriales, costeExternos, costeTotal) VALUES (1, 1, 'Tabiques', CURDATE(), CURDATE(), 120, 40, 0, 160)")
        ' Eight units at 15 give 120 of labour, and 40 of materials is stored separately. The
        ' balance must keep these two amounts apart.
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos_tareas_manoObra (idproyectoejecucionTarea, idObrero, uds, precio, total) VALUES (1, 3, 8, 15, 120)")
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos_tareas_Materiales (idproyectoejecucionTarea, total) VALUES (1, 40)")
        Dim balance As String() = Nothing, actividad = ""
        EnSta(Sub()
                  ' The new execution editor is closed at once with no client. The count check
                  ' below expects only the row inserted above.
                  Nuevo("clicbtnGestionEjecucion", "frmListadoEjecucionProyectos|frmEditarEjecucionProyecto", Sub(f) f.Close())
                  Dialogo("frmInformesProyectos", Sub(l)
                                                      Dim lv = C(Of ListView)(l, "lvListado")
                                                      lv.Items(0).Selected = True
                                                      Dialogo("frmInformeProyecto", Sub(i)
                                                                                        balance = C(Of ListView)(i, "lvBalance").Items.Cast(Of ListViewItem)().Select(Function(x) x.SubItems(1).Text & " " & x.SubItems(2).Text).ToArray()
                                                                                        actividad = C(Of Label)(i, "lbActividad").Text
                                                                                        i.Close()
                                                                                    End Sub, Sub() Llamar(l, "lvListado_DoubleClick", lv, EventArgs.Empty))
                                                      l.Close()
                                                  End Sub, Sub() Llamar(Principal(), "clicbtnProyectosInformes", Nothing, EventArgs.Empty))
              End Sub)
        Assert.Equal({"1"}, Filas("SELECT COUNT(*) FROM pyt_ejecucion_proyectos"))
        ' Both amounts are expected as negatives, costs shown as outgoings, and are formatted the
        ' way the program formats numbers.
        Assert.Equal({"COMPRAS " & FormatNumber(-40), "LABORAL " & FormatNumber(-120)}, balance)
        ' Activity 19 has heading '1' and description 'Hostal', and the report shows them as "(1)
        ' Hostal".
        Assert.Equal("(1) Hostal", actividad)
    End Sub

    ' En el informe de una ejecución con dos tareas «Tabiques» (160 y 50) y una estimada de 200, la
    ' comparativa la lleva una vez: 200 de estudio, 210 ejecutados, -10 de desfase. El de otra
    ' ejecución aún sin tareas se abre con la comparativa vacía.
    <Fact>
    Public Sub InformeDeEjecucionConDosTareasDelMismoNombre()
        empresa("pyt_informe")
        ClienteYTecnico()
        PruebasBd.Sql("INSERT INTO pyt_proyectos (id, fecha, numero, nombre, idactividad, idPresupuesto) VALUES (1, CURDATE(), 1, 'Reforma', 19, 1)")
        ' The study task costs 150 + 50 + 0 = 200.
        PruebasBd.Sql("INSERT INTO pyt_proyectos_tareas (idProyecto, nombre, costeManoObra, costeMateriales, costeExternos) VALUES (1, 'Tabiques', 150, 50, 0)")
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos (id, fecha, numero, nombre, idCliente, idactividad, idFactura, idPresupuesto) VALUES (1, CURDATE(), 1, 'Reforma', 7, 19, 0, 1), (2, CURDATE(), 2, 'Cocina', 7, 19, 0, 0)")
        ' The two executed tasks with the same name cost 120 + 40 = 160 and 50. Their 210 must be
        ' set against the single study task of 200 in one row, giving -10.
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos_tareas (idproyectoejecucion, nombre, inicio, costeManoObra, costeMateriales, costeExternos) VALUES (1, 'Tabiques', CURDATE(), 120, 40, 0), (1, 'Tabiques', CURDATE(), 0, 0, 50)")
        PruebasBd.Sql("INSERT INTO ing_presupuestos (id, fecha, numero) VALUES (1, CURDATE(), 1)")
        Dim filas As New List(Of String)
        EnSta(Sub()
                  ' Execution 2 has no tasks and no quote. Loading it must add no comparison row
                  ' and must not fail.
                  For Each id In {"1", "2"}
                      Dim f As New ElreLix.frmInformeProyecto
                      C(Of Label)(f, "lbId").Text = id
                      Llamar(f, "cargarDatos")
                      ' The first column of each row is skipped. The rest, name, study, executed
                      ' and deviation, are joined with spaces.
                      filas.AddRange(C(Of ListView)(f, "lvComparativa").Items.Cast(Of ListViewItem)().Select(Function(x) String.Join(" ", x.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(y) y.Text))))
                      f.Dispose()
                  Next
              End Sub)
        Assert.Equal({"Tabiques " & FormatNumber(200) & " " & FormatNumber(210) & " " & FormatNumber(-10)}, filas)
    End Sub

    ' En la mano de obra de una tarea en ejecución, «modificar» con una línea elegida la cambia al
    ' aceptar, sin añadir otra.
    <Fact>
    Public Sub ManoDeObraCambiadaDesdeElBotonModificar()
        Dim lineas = ""
        EnSta(Sub()
                  Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
                  ' The task editor is taken from its default instance because the module handlers
                  ' called below work through it.
                  Dim t = CType(formularios.GetType().GetProperty("frmEjecucionProyectoEditarTarea").GetValue(formularios), Form)
                  t.Show()
                  C(Of TextBox)(t, "txtFechaIncio").Text = Date.Today.ToShortDateString()
                  Dim lv = C(Of ListView)(t, "lvManoObra")
                  ' Worker 3 is given 8 units at 15 for a total of 120, in the column order the
                  ' list uses.
                  lv.Items.Add("3").SubItems.AddRange({"Íñigo Peña", FormatNumber(8), FormatNumber(15), FormatNumber(120)})
                  lv.Items(0).Selected = True
                  Llamar("modEjecucionTareaTrabajador", "btnModificarTrabajador_Click")
                  C(Of TextBox)(t, "txtUdsTrabajador").Text = FormatNumber(4)
                  ' Changing the units to 4 and accepting must update the selected line, giving 4
                  ' × 15 = 60, instead of adding a second line.
                  SinAvisos(Sub() Llamar("modEjecucionTareaTrabajador", "btnAceptarTrabajdor_Click"))
                  lineas = String.Join(";", lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(4).Text))
                  t.Dispose()
              End Sub)
        ' A single line holding the new total shows that the chosen line was changed and no line
        ' was added.
        Assert.Equal("Íñigo Peña " & FormatNumber(60), lineas)
    End Sub

    ' La autofacturación de piezas de la actividad elegida, con la serie «A»: una factura por cada
    ' cliente con albaranes de esa actividad, numeradas 1 y 2 en la serie; el albarán de otra
    ' actividad no se lista ni se factura.
    <Fact>
    Public Sub AutofacturacionDePiezasNumeraLasFacturasDeLaSerie()
        empresa("ing_autofacturacionpiezas")
        ClienteYTecnico()
        CType(Miembro("modLicencia", "RWUSUARIOACTIVO"), DataRow).Table.Columns.Add("id", GetType(Integer), "1")
        ' Activity 19's invoice series is set to 'A'. The generated invoices must take this series
        ' and number from 1 within it.
        PruebasBd.Sql("UPDATE " & PruebasBd.Usuario & "_god_comun.empresa_actividades SET seriefactura='A' WHERE id=19")
        PruebasBd.Sql("INSERT INTO ing_clientes (id, cif, nombre) VALUES (8, 'B08080808', 'Talleres Peña SL'), (9, 'B09090909', 'Grúas Ñandú SL')")
        PruebasBd.Sql("INSERT INTO alm_productos (id, concepto) VALUES (1, 'Filtro de aceite')")
        ' Delivery notes 1 and 2 belong to activity 19 and note 3 to activity 20. Only the first
        ' two may be listed and invoiced.
        PruebasBd.Sql("INSERT INTO ing_albaranesPiezas (id, fecha, numero, idcliente, total, estado, idactividad) VALUES (1, CURDATE(), '1', 7, 10, 'PREPARADO FACTURAR', 19), (2, CURDATE(), '2', 8, 20, 'PREPARADO FACTURAR', 19), (3, CURDATE(), '3', 9, 30, 'PREPARADO FACTURAR', 20)")
        PruebasBd.Sql("INSERT INTO ing_albaranespartidasPiezas (idalbaran, idproducto, cantidad, precio, subtotal, total, iva, cuotaiva) VALUES (1, 1, 1, 10, 10, 10, 21, 2.1), (2, 1, 2, 10, 20, 20, 21, 4.2), (3, 1, 3, 10, 30, 30, 21, 6.3)")
        EnSta(Sub() SinAvisos(Sub()
                                  Dim f As New ElreLix.frmAutoFacturacionPiezas
                                  C(Of TextBox)(f, "txtFecha").Text = Format(Date.Today, "dd/MM/yyyy")
                                  Llamar(f, "cargarActividades", 19)
                                  C(Of CheckBox)(f, "chTodos").Checked = True
                                  Llamar(f, "cargarListado")
                                  f.Show()
                                  Llamar(f, "btnAceptar_Click", Nothing, EventArgs.Empty)
                                  ' The accept handler may keep working through messages. Events
                                  ' are pumped until the form disposes itself, with a 60-second
                                  ' limit so a form that never closes cannot hang the test.
                                  Dim hasta = Date.Now.AddSeconds(60)
                                  While Not f.IsDisposed AndAlso Date.Now < hasta
                                      Application.DoEvents()
                                      Thread.Sleep(20)
                                  End While
                              End Sub))
        ' One invoice for each client of activity 19, numbered 1 and 2 in series A. The totals are
        ' 10 × 1.21 = 12.10 and 20 × 1.21 = 24.20.
        Assert.Equal({"7|1|A|12.10", "8|2|A|24.20"}, Filas("SELECT idcliente, numero, serie, CAST(total AS CHAR) FROM ing_facturasPiezas ORDER BY idcliente"))
    End Sub

    ' Una factura de piezas nueva, preparada como la abre su listado, con la serie «O'Brien», una
    ' línea y unas especificaciones con apóstrofo: se guardan tal como se escriben.
    <Fact>
    Public Sub FacturaDePiezasConApostrofoSeGuarda()
        empresa("ing_facturapiezas")
        ClienteYTecnico()
        CType(Miembro("modLicencia", "RWUSUARIOACTIVO"), DataRow).Table.Columns.Add("id", GetType(Integer), "1")
        EnSta(Sub()
                  Dim f As New ElreLix.frmEditarFacturaPiezas
                  ' The year label, date and series are prepared in the same order the invoice
                  ' list uses before it opens the editor, so numbering has what it needs.
                  C(Of Label)(f, "lbejercicio").Text = "/" & Date.Today.Year
                  C(Of TextBox)(f, "txtFecha").Text = Format(Date.Today, "dd/MM")
                  Llamar(f, "cargarActividades", 19)
                  Llamar(f, "cargarSeries")
                  Llamar(f, "numeroFactura")
                  f.Show()
                  C(Of Label)(f, "lbidcliente").Text = "7"
                  Llamar(f, "cargarCliente", True)
                  ' The apostrophes in the series and the specifications reach the SQL that saves
                  ' the invoice and the company row.
                  C(Of ComboBox)(f, "txtSerie").Text = "O'Brien"
                  C(Of TextBox)(f, "txtEspecificaciones").Text = "Garantía de las piezas de O'Brien"
                  Pulsar(f, "btnAñadirPartida")
                  C(Of TextBox)(f, "txtConceptoPartida").Text = "Filtro de aceite"
                  C(Of TextBox)(f, "txtCantidadPartida").Text = FormatNumber(2)
                  C(Of TextBox)(f, "txtPrecioPartida").Text = FormatNumber(10)
                  C(Of ComboBox)(f, "txtIvaPartida").Text = FormatNumber(21)
                  ' Accepting the line saves the invoice with it: 2 × 10 = 20 of base plus 21 %
                  ' VAT gives 24.20.
                  Pulsar(f, "btnAceptarPartida")
                  f.Dispose()
              End Sub)
        Assert.Equal({"1|O'Brien|7|24.20"}, Filas("SELECT numero, serie, idcliente, CAST(total AS CHAR) FROM ing_facturasPiezas"))
        ' The specifications are stored on company 19's row in the common database, in the column
        ' named as it stands.
        Assert.Equal({"Garantía de las piezas de O'Brien"}, Filas("SELECT escificacionfactura FROM " & PruebasBd.Usuario & "_god_comun.empresas WHERE id=19"))
    End Sub

    ' Un albarán de piezas con una línea de 2 unidades de la pieza de un parte, guardado dos veces
    ' (al cerrarlo otra vez tras editarlo), deja 2 unidades servidas en el parte, no 4.
    <Fact>
    Public Sub AlbaranDePiezasGuardadoDosVecesNoSirveDosVeces()
        empresa("ing_albaranpiezas")
        ClienteYTecnico()
        CType(Miembro("modLicencia", "RWUSUARIOACTIVO"), DataRow).Table.Columns.Add("id", GetType(Integer), "1")
        PruebasBd.Sql("INSERT INTO alm_productos (id, concepto) VALUES (1, 'Filtro de aceite')")
        PruebasBd.Sql("INSERT INTO ing_partestrabajopiezas (id, idparte, idpieza, cantidad, servidos) VALUES (5, 1, 1, 5, 0)")
        EnSta(Sub()
                  Dim f As New ElreLix.frmEditarAlbaranPiezas
                  C(Of Label)(f, "lbidcliente").Text = "7"
                  C(Of TextBox)(f, "txtFecha").Text = Format(Date.Today, "dd/MM")
                  C(Of Label)(f, "lbejercicio").Text = "/" & Date.Today.Year
                  Llamar(f, "cargarActividades", 19)
                  Dim linea As New ListViewItem("1")
                  For Each s In {"Filtro de aceite", FormatNumber(2), FormatNumber(10), FormatNumber(20), "0,00", FormatNumber(20), FormatNumber(21), "5", "False"}
                      linea.SubItems.Add(s)
                  Next
                  C(Of ListView)(f, "lvListado").Items.Add(linea)
                  Llamar(f, "gravarAlbaran")
                  ' Saving the same delivery note a second time must not add its 2 units to what
                  ' is served again.
                  Llamar(f, "gravarAlbaran")
                  f.Dispose()
              End Sub)
        ' 2 served, not 4, shows that the second save took the first into account.
        Assert.Equal({"2.00"}, Filas("SELECT CAST(servidos AS CHAR) FROM ing_partestrabajopiezas"))
    End Sub

    ' Una pieza de un parte cuyo producto ya no existe se importa al albarán de piezas, sin
    ' concepto, en vez de abortar la importación.
    <Fact>
    Public Sub PiezaSinProductoSeImportaAlAlbaran()
        empresa("ing_importarpiezas")
        ClienteYTecnico()
        PruebasBd.Sql("INSERT INTO ing_partestrabajo (id, fecha, numero, idobrero) VALUES (1, CURDATE(), '1', 3)")
        ' Part 99 has no product row, which is the case where the import has to go on without a
        ' description.
        PruebasBd.Sql("INSERT INTO ing_partestrabajopiezas (id, idparte, idpieza, cantidad, servidos) VALUES (5, 1, 99, 2, 0)")
        Dim lineas As String() = Nothing
        EnSta(Sub()
                  Dim f As New ElreLix.frmImportarPiezasAlbaran
                  f.Show()
                  Llamar(f, "cargarDatos")
                  ' The third cell holds the quantity to import, 2 units.
                  C(Of DataGridView)(f, "dgvListado").Rows(0).Cells(2).Value = "2"
                  Pulsar(f, "btnAceptar")
                  Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
                  ' The imported lines arrive in the default instance of the parts delivery note
                  ' editor. It is read after accepting and then disposed.
                  Dim albaran = CType(formularios.GetType().GetProperty("frmEditarAlbaranPiezas").GetValue(formularios), Form)
                  lineas = C(Of ListView)(albaran, "lvListado").Items.Cast(Of ListViewItem)().Select(Function(x) x.Text & "|" & x.SubItems(1).Text & "|" & x.SubItems(2).Text).ToArray()
                  albaran.Dispose()
              End Sub)
        ' The line keeps part id 99 with an empty description and the 2 units typed.
        Assert.Equal({"99||" & FormatNumber(2)}, lineas)
    End Sub

    ' Un parte de piezas con una línea cuyo producto ya no existe se abre, con esa línea sin
    ' concepto y marcada para revisar.
    <Fact>
    Public Sub ParteDePiezasConProductoBorradoSeAbre()
        empresa("ing_partepiezas")
        ClienteYTecnico()
        PruebasBd.Sql("INSERT INTO ing_partestrabajo (id, fecha, numero, idobrero) VALUES (1, CURDATE(), '1', 3)")
        ' The line's missing product 99 and its total of 1.5 are what the opened report must show.
        PruebasBd.Sql("INSERT INTO ing_partestrabajopiezas (id, idparte, idpieza, cantidad, total) VALUES (5, 1, 99, 2, 1.5)")
        Dim linea = ""
        EnSta(Sub()
                  Dim f As New ElreLix.frmEditarParteTrabajoPiezas
                  C(Of Label)(f, "lbid").Text = "1"
                  Llamar(f, "cargarParte")
                  Dim i = C(Of ListView)(f, "lvListado").Items(0)
                  ' Part id, description, whether the line is painted yellow as a marker, and the
                  ' total label are joined so all four can be checked in one assertion.
                  linea = i.Text & "|" & i.SubItems(1).Text & "|" & (i.BackColor = Drawing.Color.Yellow) & "|" & C(Of Label)(f, "lbTotalHoras").Text
                  f.Dispose()
              End Sub)
        Assert.Equal("99||True|" & FormatNumber(1.5), linea)
    End Sub

    ' En el listado de partes de piezas, el segundo parte elegido con las flechas (sin clic) y
    ' borrado con «Sí»: se borra ese, no el primero que el listado deja preseleccionado.
    <Fact>
    Public Sub ParteDePiezasElegidoConFlechasEsElQueSeBorra()
        empresa("ing_listadopartespiezas")
        ClienteYTecnico()
        PruebasBd.Sql("INSERT INTO ing_partestrabajo (id, fecha, numero, idobrero) VALUES (1, CURDATE(), '1', 3), (2, CURDATE(), '2', 3)")
        PruebasBd.Sql("INSERT INTO ing_partestrabajopiezas (idparte, idpieza, cantidad, total) VALUES (1, 1, 1, 1), (2, 1, 1, 1)")
        EnSta(Sub()
                  Dim f As New ElreLix.frmListadoParteTrabajoPiezas
                  f.Show()
                  ' Setting Selected from code raises no click. The delete must use the row that
                  ' is actually selected, the second one.
                  C(Of ListView)(f, "lvListado").Items(1).Selected = True
                  ' The delete is confirmed by answering Yes in its message box.
                  Dialogo("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes, Sub() Llamar(f, "eliminarpresupuesto"))
                  f.Dispose()
              End Sub)
        ' Only report number 1 may remain, so the second one was deleted.
        Assert.Equal({"1"}, Filas("SELECT numero FROM ing_partestrabajo"))
    End Sub

    ' Una ejecución guardada que aún no tiene tareas se abre desde su listado, con su nombre y su
    ' coste total a cero.
    <Fact>
    Public Sub EjecucionSinTareasSeAbreDesdeSuListado()
        empresa("pyt_ejecucion")
        ClienteYTecnico()
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos (id, fecha, numero, inicio, fin, nombre, idCliente, idactividad, idFactura, idPresupuesto) VALUES (1, CURDATE(), 1, CURDATE(), CURDATE(), 'Reforma', 7, 19, 0, 0)")
        Dim vista = ""
        EnSta(Sub() Dialogo("frmListadoEjecucionProyectos", Sub(l)
                                                                 Dim lv = C(Of ListView)(l, "lvListado")
                                                                 lv.Items(0).Selected = True
                                                                 Dialogo("frmEditarEjecucionProyecto", Sub(f)
                                                                                                           vista = C(Of TextBox)(f, "txtNombre").Text & " " & C(Of TextBox)(f, "txtTotalCosteTotal").Text
                                                                                                           f.Close()
                                                                                                       End Sub, Sub() Llamar(l, "lvListado_DoubleClick", lv, EventArgs.Empty))
                                                                 l.Close()
                                                             End Sub, Sub() Llamar(Principal(), "clicbtnGestionEjecucion", Nothing, EventArgs.Empty)))
        ' The total cost field of an execution with no tasks shows zero in the program's number
        ' format.
        Assert.Equal("Reforma " & FormatNumber(0), vista)
    End Sub

    ' La factura de una ejecución con gastos indirectos y aún sin tareas se genera, con su cabecera
    ' y sin líneas, sin repartir esos gastos entre cero tareas.
    <Fact>
    Public Sub FacturaDeEjecucionSinTareasConGastosIndirectos()
        empresa("pyt_factura")
        ClienteYTecnico()
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos (id, fecha, numero, inicio, fin, nombre, idCliente, idactividad, idFactura, idPresupuesto) VALUES (1, CURDATE(), 1, CURDATE(), CURDATE(), 'Reforma', 7, 19, 0, 0)")
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos_GastosIndirectos (idproyectoejecucion, tipo, concepto, coste) VALUES (1, 'Alquiler', 'Nave', 50)")
        Dim factura As Object = Nothing
        EnSta(Sub()
                  Dim f As New ElreLix.frmEjecucionProyectoFactura
                  Llamar(f, "cargarActividades", 19)
                  C(Of Label)(f, "lbIdEjecucion").Text = "1"
                  C(Of Label)(f, "lbidcliente").Text = "7"
                  C(Of TextBox)(f, "txtCif").Text = "B07070707"
                  ' generarFactura returns the new invoice's id, which the assertion uses to find
                  ' the row.
                  factura = Llamar(f, "generarFactura")
                  f.Dispose()
              End Sub)
        ' The grouped LEFT JOIN returns one row per invoice: the id returned above, client 7 and
        ' no lines.
        Assert.Equal({CStr(factura) & "|7|0"}, Filas("SELECT f.id, f.idcliente, COUNT(p.id) FROM ing_facturas f LEFT JOIN ing_facturaspartidas p ON p.idfactura=f.id GROUP BY f.id"))
    End Sub

    ' Un externo de 1,5 horas a 10 en una tarea de una ejecución: la línea lleva las 1,5 unidades que
    ' dan su total de 15. Un material buscado por su referencia lleva el id de su producto.
    <Fact>
    Public Sub ExternoConUnidadesDecimalesLlevaLasQueDanSuTotal()
        empresa("pyt_ejecucion")
        PruebasBd.Sql("INSERT INTO alm_productos (id, referencia, concepto, precio) VALUES (4, 'LAD-1', 'Ladrillo', 2)")
        Dim linea = "", material = ""
        EnSta(Sub()
                  Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
                  Dim t = CType(formularios.GetType().GetProperty("frmEjecucionProyectoEditarTarea").GetValue(formularios), Form)
                  C(Of TextBox)(t, "txtFechaIncio").Text = Date.Today.ToShortDateString()
                  ' The external item is typed without searching. With 1.5 units at 10, the key-up
                  ' handler computes its total.
                  C(Of TextBox)(t, "txtReferenciaExterno").Text = "Grúa"
                  C(Of TextBox)(t, "txtUdExterno").Text = FormatNumber(1.5)
                  C(Of TextBox)(t, "txtPrecioExterno").Text = FormatNumber(10)
                  Llamar("modEjecucionTareaExternos", "txtUdPrecioExterno_KeyUp")
                  Llamar("modEjecucionTareaExternos", "btnAceptarExterno_Click")
                  ' The first three columns are skipped, leaving units, price and total, which are
                  ' joined with spaces.
                  linea = String.Join(" ", C(Of ListView)(t, "lvExterno").Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(3).Select(Function(x) x.Text))
                  C(Of TextBox)(t, "txtReferenciaMaterial").Text = "LAD"
                  ' The search timer's tick is called directly after typing "LAD", so the
                  ' reference search finds product 4, 'LAD-1'.
                  Llamar("modEjecucionTareaMaterial", "tm_Tick")
                  C(Of TextBox)(t, "txtUdsMaterial").Text = FormatNumber(3)
                  Llamar("modEjecucionTareaMaterial", "txtUdsPrecioMaterial_KeyUp")
                  Llamar("modEjecucionTareaMaterial", "btnAceptarMaterial_Click")
                  material = C(Of ListView)(t, "lvMaterial").Items(0).Text
                  t.Dispose()
              End Sub)
        Assert.Equal(FormatNumber(1.5) & " " & FormatNumber(10) & " " & FormatNumber(15), linea)
        ' The material line's first column must hold product id 4 from the search, not an empty or
        ' made-up id.
        Assert.Equal("4", material)
    End Sub

    ' En una tarea de un estudio, del 1 al 3 de marzo escrito a mano, pasar luego por la fecha de
    ' inicio deja el fin en el 3 y los 2 días que lo dan.
    <Fact>
    Public Sub TareaConFinEscritoLoConservaAlPasarPorElInicio()
        Dim fechas = ""
        EnSta(Sub()
                  Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
                  Dim t = CType(formularios.GetType().GetProperty("frmProyectoEditarTarea").GetValue(formularios), Form)
                  C(Of TextBox)(t, "txtFechaIncio").Text = New Date(Date.Today.Year, 3, 1).ToShortDateString()
                  C(Of TextBox)(t, "txtFechaFin").Text = New Date(Date.Today.Year, 3, 3).ToShortDateString()
                  ' The end field is left first, storing the typed end date. Leaving the start
                  ' field afterwards must keep that end and not rebuild it from an old duration.
                  Llamar("modTareaExternos", "txtFechaFin_LostFocus")
                  Llamar("modTareaExternos", "txtFechaIncio_LostFocus")
                  fechas = C(Of TextBox)(t, "txtFechaFin").Text & " " & C(Of NumericUpDown)(t, "udDuracion").Value
                  t.Dispose()
              End Sub)
        ' From the 1st to the 3rd of March is 3 - 1 = 2 days, and the end stays on the 3rd.
        Assert.Equal(New Date(Date.Today.Year, 3, 3).ToShortDateString() & " 2", fechas)
    End Sub

    ' Un material con 5 unidades vendidas en un albarán y 3 gastadas en una ejecución: el inventario
    ' guarda sus 8 salidas, lo sincronice el proyecto o la venta.
    <Fact>
    Public Sub InventarioGuardaLasSalidasDeProyectosYVentas()
        empresa("alm_inventario")
        ' Stock permission is turned on for the signed-in user, since the inventory sync checks
        ' it.
        CType(Miembro("modLicencia", "RWUSUARIOACTIVO"), DataRow)("permisoAlmacen") = True
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos (id, fecha, numero, sincronizado) VALUES (1, CURDATE(), 1, NOW())")
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos_tareas (id, idproyectoejecucion, nombre) VALUES (1, 1, 'Tabiques')")
        ' 3 units of product 4 used in an execution and 5 sold in a delivery note. Both are marked
        ' as synced.
        PruebasBd.Sql("INSERT INTO pyt_ejecucion_proyectos_tareas_Materiales (idproyectoejecucionTarea, idMaterial, uds) VALUES (1, 4, 3)")
        PruebasBd.Sql("INSERT INTO ing_albaranes (id, fecha, numero, sincronizado) VALUES (1, CURDATE(), '1', NOW())")
        PruebasBd.Sql("INSERT INTO ing_albaranespartidas (idalbaran, idproducto, cantidad) VALUES (1, 4, 5)")
        ' The stock row starts at 5 sales, the delivery note's units alone.
        PruebasBd.Sql("INSERT INTO alm_inventario (idproducto, compras, ventas) VALUES (4, 10, 5)")
        Dim salidas As New List(Of String)
        ' The sync is run as a project and then as a sale. After each run, sales must be 5 + 3 =
        ' 8. Neither run drops the other source, and the second run does not add its units again.
        For Each tipo In {"proyecto", "Venta"}
            Llamar("modInventario", "inventario", tipo)
            salidas.AddRange(Filas("SELECT CAST(ventas AS CHAR) FROM alm_inventario"))
        Next
        Assert.Equal({"8.00", "8.00"}, salidas.ToArray())
    End Sub

    ' El fichero del parte de viajeros al ministerio se declara como alta de parte, no de reserva.
    <Fact>
    Public Sub FicheroDelParteDeViajerosEsUnAltaDeParte()
        empresa("hpd_fichero")
        Fijar("modComunes", "IDEMPRESAACTIVA", 19)
        ' An empty ListView is enough to build the file. The returned path is read to check the
        ' operation it declares.
        Dim ruta = CStr(Llamar("modFicheroMinisterio", "generarFicheroParteViajeros", New ListView))
        Assert.Contains("/altaParteHospedaje""", File.ReadAllText(ruta))
    End Sub
End Class
