Imports MySql.Data.MySqlClient
Imports System.Xml

Module modBaseServerComun

    '' Permite crear todo el juego de tablas necesario para el funcionamiento del servidor
    Private conexion As MySqlConnection
    ''' <summary>
    ''' Set once per run from the version argument and never changed afterwards, so every threshold
    ''' in actualizarCampos is compared with the same number. Lower values mean more statements run:
    ''' a value at or below 6.76, the lowest threshold in the module, runs every gated statement.
    ''' </summary>
    Private versionActual As Double
    ''' <summary>
    ''' version is kept in versionActual and compared with each statement's threshold in
    ''' actualizarCampos. Nothing here catches exceptions, so a failure in the unguarded steps ends
    ''' the run with the progress form still open.
    ''' </summary>
    Friend Sub actualizaBaseComunServer(version As Double)
        ' conexion is used only for CREATE DATABASE and ChangeDatabase. Every other statement goes
        ' through modConexionServer with bdComunServer.
        conexion = conexionServidor
        ' Must be assigned before the first actualizarCampos call below, because that method reads
        ' this field instead of taking the current version as an argument.
        versionActual = version

        ' Show opens the form without blocking, so the upgrade keeps running on this thread and
        ' the bar only changes through the progreso calls made after each step.
        frmProgreso.Show()
        ' The steps below raise indice to 33, which leaves room for two more steps within this
        ' Maximum.
        frmProgreso.pbProceso.Maximum = 35
        Dim indice As Integer = 0

        ' crearBd ignores every error, so an existing database causes no problem. It must run
        ' before ChangeDatabase, which needs the database to exist.
        crearBd(bdComunServer)
        ' conexion refers to the same connection object as conexionServidor, so switching its
        ' default database here also changes the database that every other user of
        ' conexionServidor works with afterwards.
        conexion.ChangeDatabase(bdComunServer)
        ' From here on, each table group adds one to indice and passes it to progreso, so the bar
        ' shows how many groups have finished. An exception in an unguarded step leaves the bar at
        ' the last value reported.
        indice += 1
        frmProgreso.progreso(indice)
        ' tabla is reused by every group. Each block reassigns it before calling actualizartablas,
        ' and every ALTER string is built from its current value, so a statement copied from one
        ' block to another picks up the new table name.
        Dim tabla = "control"
        ' actualizartablas creates the table with only its id key, or does nothing if the table
        ' exists. Every other column comes from the ALTER statements that follow.
        actualizartablas(tabla)
        ' Each ADD COLUMN places its column AFTER one added by an earlier line, so these
        ' statements must stay in this order. If the named column does not exist yet, the ALTER
        ' fails, the error is ignored and the column stays missing. A new column belongs after the
        ' last one of its table, and its threshold decides which versionActual values still
        ' receive it.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN instalaciones INT(6) AFTER id", 6.76)
        ' Worked case: with versionActual 8.2 the instalaciones line is skipped because 8.2 is
        ' above 6.76, while this line runs because 8.2 is at or below 8.31, so an existing control
        ' table gains only empresaActiva.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN empresaActiva INT(6) DEFAULT 0 AFTER instalaciones", 8.31)

        ' Seeds the control row the installation counter needs. The check runs on every upgrade,
        ' so the row is added only while the table is empty.
        If consultarRegistros("SELECT * FROM control").Rows.Count = 0 Then
            ' In a freshly created table this first row takes id 1 from the AUTO_INCREMENT key,
            ' and id 1 is the row that the counter transaction below reads and updates.
            modConexionServer.execSql("INSERT INTO control (instalaciones) VALUES (0)", bdComunServer)
        End If

        ' numInstalacion is read from the local application database through modConexionApp, not
        ' from the server table checked just above. Rows(0) assumes the local control table
        ' already has a row. Once the UPDATE below fills the value, this block is skipped on later
        ' runs, so each installation draws a number only once.
        If IsDBNull(modConexionApp.consultar("SELECT * FROM control").Rows(0).Item("numInstalacion")) Then
            ' The increment and the read-back run in one transaction, so the value returned is the
            ' one this call wrote. The UPDATE yields no rows, so the first row of the result is
            ' the SELECT's. Example: with instalaciones at 4, this installation gets 5 and the
            ' counter stays at 5. Only the row with id 1 is counted; without it the SELECT returns
            ' nothing and Rows(0) throws.
            Dim numinstalacion As Integer = modConexionServer.consultar($"START TRANSACTION;
                -- Paso 1: Actualizar el valor del campo
                UPDATE control 
                SET instalaciones = instalaciones + 1 
                WHERE id = 1;

                -- Paso 2: Obtener el valor actualizado
                SELECT instalaciones 
                FROM control 
                WHERE id = 1;
                COMMIT;
                ", bdComunServer).Rows(0).Item(0)
            ' numinstalacion is an Integer concatenated into the SQL, so it needs no quoting.
            modConexionApp.execSql("UPDATE control SET numInstalacion=" & numinstalacion & " ")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "usuarios"
        ' Every column in this block carries threshold 6.76, so a database whose versionActual is
        ' above 6.76 skips the whole block and keeps the usuarios layout it already has.
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idlicencia INT(6) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(15) AFTER idlicencia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN clave VARCHAR(15) AFTER nombre", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(50) AFTER clave", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN estado VARCHAR(15) AFTER email", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombretecnico VARCHAR(255) AFTER estado", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ciftecnico VARCHAR(255) AFTER nombretecnico", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN empresas INT(11) DEFAULT 0 AFTER ciftecnico", 6.76)
        ' The permission columns are text with a text default of '0'. apadirPermisos reads them
        ' from usuarios by these exact names, so renaming one here breaks the copy into
        ' usuariosPermisos.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoGeneral VARCHAR(25) DEFAULT '0' AFTER empresas", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoIngresos VARCHAR(25) DEFAULT '0' AFTER permisoGeneral", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoHospedaje VARCHAR(25) DEFAULT '0' AFTER permisoIngresos", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoVehiculosLogistica VARCHAR(25) DEFAULT '0' AFTER permisoHospedaje", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoAlmacen VARCHAR(25) DEFAULT '0' AFTER permisoVehiculosLogistica", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoExtintores VARCHAR(25) DEFAULT '0' AFTER permisoAlmacen", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoGastos VARCHAR(25) DEFAULT '0' AFTER permisoExtintores", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoAcademia VARCHAR(25) DEFAULT '0' AFTER permisoGastos", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoRrhh VARCHAR(25) DEFAULT '0' AFTER permisoAcademia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoContabilidad VARCHAR(25) DEFAULT '0' AFTER permisoRrhh", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoSoporteContabilidad VARCHAR(25) DEFAULT '0' AFTER permisoContabilidad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoObligaciones VARCHAR(25) DEFAULT '0' AFTER permisoSoporteContabilidad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoComunicaciones VARCHAR(25) DEFAULT '0' AFTER permisoObligaciones", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoProyectos VARCHAR(25) DEFAULT '0' AFTER permisoComunicaciones", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN claveTemporal VARCHAR(100)  AFTER permisoProyectos", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER claveTemporal", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(6) DEFAULT 0 AFTER papelera", 6.76)
        ' MySQL fills existing rows with a column's default when the column is added, so rows
        ' already in the table start with this fixed sincronizado value.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER idusuario", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "usuariosPermisos"
        actualizartablas(tabla)
        ' idusuario is declared INT(6) like the id key that actualizartablas gives usuarios. MySQL
        ' requires matching integer types on both sides of the foreign key added at the end of
        ' this block.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(6) AFTER id", 6.76)
        ' idempresa gets no foreign key here, and the empresas table is only created further down
        ' in this method.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idempresa INT(6) AFTER idusuario", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoGeneral VARCHAR(25) DEFAULT '0' AFTER idempresa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoIngresos VARCHAR(25) DEFAULT '0' AFTER permisoGeneral", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoHospedaje VARCHAR(25) DEFAULT '0' AFTER permisoIngresos", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoVehiculosLogistica VARCHAR(25) DEFAULT '0' AFTER permisoHospedaje", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoAlmacen VARCHAR(25) DEFAULT '0' AFTER permisoVehiculosLogistica", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoExtintores VARCHAR(25) DEFAULT '0' AFTER permisoAlmacen", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoGastos VARCHAR(25) DEFAULT '0' AFTER permisoExtintores", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoAcademia VARCHAR(25) DEFAULT '0' AFTER permisoGastos", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoRrhh VARCHAR(25) DEFAULT '0' AFTER permisoAcademia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoContabilidad VARCHAR(25) DEFAULT '0' AFTER permisoRrhh", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoSoporteContabilidad VARCHAR(25) DEFAULT '0' AFTER permisoContabilidad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoObligaciones VARCHAR(25) DEFAULT '0' AFTER permisoSoporteContabilidad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoComunicaciones VARCHAR(25) DEFAULT '0' AFTER permisoObligaciones", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN permisoProyectos VARCHAR(25) DEFAULT '0' AFTER permisoComunicaciones", 6.76)
        ' Because papelera is placed AFTER permisoComunicaciones, a table built in a single run
        ' ends up ordered permisoComunicaciones, papelera, sincronizado, permisoProyectos.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER permisoComunicaciones", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER papelera", 6.76)
        ' Added after the columns because it needs idusuario here and the usuarios table from the
        ' previous step. The constraint name includes the table name, which keeps constraint names
        ' distinct across the database. On a rerun the duplicate name makes the ALTER fail, and
        ' the error is ignored.
        actualizarCampos("ALTER TABLE " & tabla & " ADD CONSTRAINT usuarios_" & tabla & " FOREIGN KEY (idusuario) REFERENCES usuarios(id) On DELETE CASCADE On UPDATE CASCADE", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "tareas"
        actualizartablas(tabla)
        ' idlicencia has threshold 6.78, while the rest of this block has 6.76. Worked case: with
        ' versionActual 6.77 only this line runs, and idempresa keeps whatever position it already
        ' had.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idlicencia INT(6) AFTER id", 6.78)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idempresa INT(6) AFTER idlicencia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE AFTER idempresa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(100) AFTER fecha", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN notas TEXT AFTER descripcion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(60) AFTER notas", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idorigen INT(11) DEFAULT 0 AFTER origen", 6.76)
        ' realizada and papelera are BOOLEAN, which MySQL stores as TINYINT(1), so the False
        ' default is stored as 0.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN realizada BOOLEAN DEFAULT False  AFTER idorigen", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER realizada", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "especializades"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(100) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER realizada", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "materiales_academia"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(100) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER realizada", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "empresas"
        actualizartablas(tabla)
        ' Start of the companies table, the widest in the module. Later tables in this method
        ' refer to empresas(id) through foreign keys, so this block has to run before theirs.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idlicencia INT(6) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombrecomercial VARCHAR(55) AFTER idlicencia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(55) AFTER nombrecomercial", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(55) AFTER nombre", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(55) AFTER apellido1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(25) AFTER apellido2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion VARCHAR(55) AFTER via", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(25) AFTER direccion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(255) AFTER numero", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(25) AFTER escalera", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(25) AFTER piso", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(25) AFTER puerta", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(55) AFTER codigopostal", 6.76)
        ' Column names are not case-sensitive in MySQL, so Provincia and Pais match queries that
        ' spell them in lower case.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN Provincia VARCHAR(55) AFTER poblacion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN Pais VARCHAR(55) AFTER Provincia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(25) AFTER Pais", 6.76)
        ' Because of DEFAULT '', NSS starts as an empty string rather than NULL for rows that
        ' exist when the column is added.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN NSS VARCHAR(25) DEFAULT '' AFTER cif", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(25) AFTER NSS", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(25) AFTER telefono", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(25) AFTER telefono2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(255) AFTER fax", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN web VARCHAR(155) DEFAULT '' AFTER email", 6.76)
        ' coordenadas carries 7.17, which is higher than its neighbours. Worked case: at
        ' versionActual 7.0 this line runs and the 6.76 lines around it are skipped, so only
        ' coordenadas is added, after an existing web column.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN coordenadas VARCHAR(155) DEFAULT '' AFTER web", 7.17)

        ' A line with a lower threshold may anchor on a column that has a higher one: any
        ' versionActual at or below 6.76 is also at or below 7.17, so whenever this line runs,
        ' coordenadas has already been attempted just above in the same run.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre_contacto VARCHAR(55) AFTER coordenadas", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cargo_contacto VARCHAR(55) AFTER nombre_contacto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono_contacto VARCHAR(25) AFTER cargo_contacto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email_contacto VARCHAR(55) AFTER telefono_contacto", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva VARCHAR(25) AFTER email_contacto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provinciaregistro VARCHAR(55) AFTER iva", 6.76)
        ' irus, at 8.06, also reaches databases recorded above 6.76 and up to 8.06, which skip the
        ' 6.76 lines around it. On those databases tomo is already present and keeps its place.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN irus VARCHAR(25) DEFAULT '' AFTER provinciaregistro", 8.06)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tomo VARCHAR(25) AFTER irus", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN libro VARCHAR(25) AFTER tomo", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN seccion VARCHAR(25) AFTER libro", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN folio VARCHAR(25) AFTER seccion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hoja VARCHAR(25) AFTER folio", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN inscripcion VARCHAR(25) AFTER hoja", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharegistro DATE AFTER inscripcion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN regasa VARCHAR(25) AFTER fecharegistro", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN reg_industrial VARCHAR(25) AFTER regasa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN digitoscuentacotabilidad INT(6) DEFAULT '6' AFTER reg_industrial", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escificacionpresupuesto TEXT AFTER digitoscuentacotabilidad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escificacionalbaran TEXT DEFAULT'' AFTER escificacionpresupuesto", 6.76)
        ' Here the order is reversed: escificacionfactura has threshold 7.63 but anchors on
        ' escificacionalbaran at 6.76, so at versionActual 7.0 it depends on escificacionalbaran
        ' having been added by an earlier run.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escificacionfactura TEXT DEFAULT'' AFTER escificacionalbaran", 7.63)
        ' This line runs for every versionActual up to 7.64, one step wider than the 7.63 line
        ' above. At exactly 7.64 it depends on escificacionfactura already being present from an
        ' earlier run.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN especificacionOrdenTrabajo TEXT DEFAULT '' AFTER escificacionfactura", 7.64)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN emailservidor VARCHAR(55) DEFAULT'' AFTER especificacionOrdenTrabajo", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN emailservidorImap VARCHAR(55) DEFAULT'' AFTER emailservidor", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN emailclave VARCHAR(55) AFTER emailservidorImap", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN emailSsl BOOLEAN DEFAULT True AFTER emailclave", 6.76)
        ' logo is a BLOB, which in MySQL holds up to 65,535 bytes.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN logo BLOB AFTER emailSsl", 6.76)
        ' The mod and alm flags are BOOLEAN, stored by MySQL as TINYINT(1), so false and true in
        ' these defaults are stored as 0 and 1.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modProyectos BOOLEAN DEFAULT false AFTER logo", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modingresos BOOLEAN DEFAULT false AFTER modProyectos", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modMecanica BOOLEAN DEFAULT false AFTER modingresos", 7.62)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modHospedaje BOOLEAN DEFAULT false AFTER modMecanica", 7.62)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modIngPresupuestoExt BOOLEAN DEFAULT false AFTER modHospedaje", 6.76)
        ' sincronizarRecibosContabilidad (7.78) sits between two 6.76 flags.
        ' calculoServiciosMateriales below anchors on it, which works within one run because 6.76
        ' is below 7.78.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizarRecibosContabilidad BOOLEAN DEFAULT false AFTER modIngPresupuestoExt", 7.78)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN calculoServiciosMateriales BOOLEAN DEFAULT false AFTER sincronizarRecibosContabilidad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modIngAlbaranExt BOOLEAN DEFAULT false AFTER calculoServiciosMateriales", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modIngFacturaExt BOOLEAN DEFAULT false AFTER modIngAlbaranExt", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modExtintores BOOLEAN DEFAULT false AFTER modIngFacturaExt", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modvehiculosLogistica BOOLEAN DEFAULT false AFTER modExtintores", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modpedidos BOOLEAN DEFAULT false AFTER modvehiculosLogistica", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modgastos BOOLEAN DEFAULT false  AFTER modpedidos", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modAcademia BOOLEAN DEFAULT false  AFTER modgastos", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modalmacen BOOLEAN DEFAULT false  AFTER modAcademia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modrrhh BOOLEAN DEFAULT false AFTER modalmacen", 6.76)
        ' The same pattern applies here: modcontabilidad at 6.76 anchors on this 8.11 column, and
        ' any run that adds modcontabilidad also runs this line first.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizarNominasContabilidad BOOLEAN DEFAULT false AFTER modrrhh", 8.11)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modcontabilidad BOOLEAN DEFAULT false  AFTER sincronizarNominasContabilidad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modobligaciones BOOLEAN DEFAULT false  AFTER modcontabilidad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modcomuniaciones BOOLEAN DEFAULT false  AFTER modobligaciones", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modContRevisionCuentas BOOLEAN DEFAULT false  AFTER modcomuniaciones", 6.76)

        ' almServicios and almMateriales default to true, unlike the other flags, so rows that
        ' exist when these two are added start with both switched on.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN almServicios BOOLEAN DEFAULT true  AFTER modContRevisionCuentas", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN almMateriales BOOLEAN DEFAULT true  AFTER almServicios", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN almMaquinaria BOOLEAN DEFAULT false  AFTER almMateriales", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN notificaciones_clientes BOOLEAN DEFAULT false  AFTER almMaquinaria", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modeloAlbaran VARCHAR(55) AFTER notificaciones_clientes", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modeloFactura VARCHAR(55) AFTER modeloAlbaran", 6.76)

        ' hpd_calculoprecio has the text default 'Noche', and rows that exist when the column is
        ' added receive it.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hpd_calculoprecio VARCHAR(10) DEFAULT 'Noche' AFTER modeloFactura", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hpd_codigoestablecimiento VARCHAR(15) DEFAULT '' AFTER hpd_calculoprecio", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hpd_codigoArrendador VARCHAR(15) DEFAULT '' AFTER hpd_codigoestablecimiento", 6.76)
        ' hpd_usuarioServicio and hpd_contrasenaServicio share threshold 6.82, so in any one
        ' upgrade either both run or neither does.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hpd_usuarioServicio VARCHAR(15) DEFAULT '' AFTER hpd_codigoArrendador", 6.82)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hpd_contrasenaServicio VARCHAR(15) DEFAULT '' AFTER hpd_usuarioServicio", 6.82)
        ' INT(3) is only a display width in MySQL, and the column still stores the full INT range.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hpd_diasPrechekin INT(3) DEFAULT 0 AFTER hpd_contrasenaServicio", 6.87)

        ' tpvImpresora defaults to the text 'Predeterminada' rather than NULL.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tpvImpresora VARCHAR(50) DEFAULT 'Predeterminada' AFTER hpd_diasPrechekin", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tpvSecuencia VARCHAR(20) DEFAULT '' AFTER tpvImpresora", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN comprasActualizarTarifa BOOLEAN DEFAULT false AFTER tpvSecuencia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN rutaLocal TEXT AFTER comprasActualizarTarifa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN actualizarProductos BOOLEAN DEFAULT True AFTER rutaLocal", 6.76)
        ' fechaVerifactu has no default, so existing rows get NULL when it is added.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechaVerifactu DATE AFTER actualizarProductos", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pass_certificado VARCHAR(55) AFTER fechaVerifactu", 8.44)
        ' pass_certificado and diasTrabajoMes are both placed AFTER fechaVerifactu. When both are
        ' added in the same run, diasTrabajoMes ends up between fechaVerifactu and
        ' pass_certificado.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN diasTrabajoMes INT(2) DEFAULT 20 AFTER fechaVerifactu", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN jornadaLaboral INT(2) DEFAULT 8 AFTER diasTrabajoMes", 6.76)
        ' Worked case at versionActual 6.86: bloquearCotejados (6.86) runs, while idWhatsapp and
        ' tokenWhatsapp (6.85) are skipped because 6.86 is above 6.85.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN bloquearCotejados BOOLEAN DEFAULT false AFTER jornadaLaboral", 6.86)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idWhatsapp VARCHAR(30) DEFAULT '' AFTER bloquearCotejados", 6.85)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tokenWhatsapp VARCHAR(255) DEFAULT '' AFTER idWhatsapp", 6.85)

        ' contabilizaIa at 8.42 anchors on tokenWhatsapp. inactiva below anchors on contabilizaIa
        ' and, at 6.76, only runs in upgrades that also run this line.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contabilizaIa BOOLEAN DEFAULT false  AFTER tokenWhatsapp", 8.42)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN inactiva BOOLEAN DEFAULT false  AFTER contabilizaIa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER inactiva", 6.76)
        ' sincronizado carries the same fixed default in every table that has it, so rows added
        ' without a value all start from that same point.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER papelera", 6.76)

        ' A MODIFY does not fail when repeated, unlike ADD COLUMN. It runs again on every upgrade
        ' with versionActual at or below 8.56 and sets email to VARCHAR(255) whatever length it
        ' was created with.
        actualizarCampos("ALTER TABLE " & tabla & " MODIFY COLUMN email varchar(255)", 8.56)


        indice += 1
        frmProgreso.progreso(indice)
        tabla = "empresa_actividades"
        actualizartablas(tabla)
        ' idempresa here is INT(11) while empresas.id is INT(6). The number is only a display
        ' width, so both are plain INT and the foreign key at the end of this block can reference
        ' empresas.id.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idempresa INT(11) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN epigrafe VARCHAR(6) AFTER idempresa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cnae VARCHAR(6) AFTER epigrafe", 6.76)

        ' tipo (7.85) sits between cnae and clave. clave below only runs where versionActual is at
        ' or below 6.76, and such a run also runs this line first.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(6) DEFAULT '' AFTER cnae", 7.85)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN clave INT(11) DEFAULT 0 AFTER tipo", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(250) AFTER clave", 6.76)
        ' Each document kind has a pair of columns: a series, defaulting to '', and a digit count,
        ' defaulting to 0.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN seriepresupuesto VARCHAR(20) DEFAULT '' AFTER descripcion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN digitosNumPresupuesto INT(2) DEFAULT 0 AFTER seriepresupuesto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN seriealbaran VARCHAR(20) DEFAULT '' AFTER digitosNumPresupuesto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN digitosNumAlbaran INT(2) DEFAULT 0 AFTER seriealbaran", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serieproforma VARCHAR(20) DEFAULT '' AFTER digitosNumAlbaran", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN digitosNumProforma INT(2) DEFAULT 0 AFTER serieproforma", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN seriefactura VARCHAR(20) DEFAULT '' AFTER digitosNumProforma", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN digitosNumFactura INT(2) DEFAULT 0 AFTER seriefactura", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serieabonos VARCHAR(20) DEFAULT '' AFTER digitosNumFactura", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN digitosNumAbono INT(2) DEFAULT 0 AFTER serieabonos", 6.76)
        ' iva and regimen both default to the text 'GENERAL'.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva VARCHAR(25) DEFAULT 'GENERAL' AFTER digitosNumAbono", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN regimen VARCHAR(25) DEFAULT 'GENERAL' AFTER iva", 6.76)
        ' principal has no default, so it is NULL both for rows that exist when it is added and
        ' for inserts that leave it out.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN principal BOOLEAN AFTER regimen", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN alta DATE AFTER principal", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN baja DATE AFTER alta", 6.76)
        ' cuentaIngresos defaults to the text '700' and cuentaGastos to '600', both stored in
        ' VARCHAR(8).
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuentaIngresos VARCHAR(8) DEFAULT '700' AFTER baja", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuentaGastos VARCHAR(8) DEFAULT '600' AFTER cuentaIngresos", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER cuentaGastos", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER papelera", 6.76)
        ' The same pattern applies to every child table of empresas: the companies table must be
        ' built in an earlier step. With ON DELETE CASCADE, removing a company also removes its
        ' rows here.
        actualizarCampos("ALTER TABLE " & tabla & " ADD CONSTRAINT empresas_" & tabla & " FOREIGN KEY (idempresa) REFERENCES empresas(id) On DELETE CASCADE On UPDATE CASCADE", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "empresa_obligaciones"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idempresa INT(11) AFTER id", 6.76)
        ' Each mod_ column is VARCHAR(15) with DEFAULT '', so rows start with an empty string
        ' rather than NULL.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_111 VARCHAR(15) DEFAULT '' AFTER idempresa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_115 VARCHAR(15) DEFAULT '' AFTER mod_111", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_130 VARCHAR(15) DEFAULT '' AFTER mod_115", 6.76)
        ' mod_123 and mod_193 carry 7.29, while mod_131 and mod_303 anchor on them at 6.76. This
        ' works because any run at or below 6.76 also runs the 7.29 lines.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_123 VARCHAR(15) DEFAULT '' AFTER mod_130", 7.29)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_131 VARCHAR(15) DEFAULT '' AFTER mod_123", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_190 VARCHAR(15) DEFAULT '' AFTER mod_131", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_180 VARCHAR(15) DEFAULT '' AFTER mod_190", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_193 VARCHAR(15) DEFAULT '' AFTER mod_180", 7.29)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_303 VARCHAR(15) DEFAULT '' AFTER mod_193", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_309 VARCHAR(15) DEFAULT '' AFTER mod_303", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_390 VARCHAR(15) DEFAULT '' AFTER mod_309", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_347 VARCHAR(15) DEFAULT '' AFTER mod_390", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mod_349 VARCHAR(15) DEFAULT '' AFTER mod_347", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN legalizacion BOOLEAN DEFAULT False  AFTER mod_349", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sii BOOLEAN DEFAULT False  AFTER legalizacion", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombreContacto VARCHAR(55) AFTER sii", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1Contacto VARCHAR(55) AFTER nombreContacto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2Contacto VARCHAR(55) AFTER apellido1Contacto", 6.76)
        ' The contact address columns from viaContacto to cifContacto all carry 7.42 and chain one
        ' after another, so in any run they are either all attempted or none are.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN viaContacto VARCHAR(25) AFTER apellido2Contacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccionContacto VARCHAR(55) AFTER viaContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numeroContacto VARCHAR(25) AFTER direccionContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escaleraContacto VARCHAR(255) AFTER numeroContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pisoContacto VARCHAR(25) AFTER escaleraContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puertaContacto VARCHAR(25) AFTER pisoContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostalContacto VARCHAR(25) AFTER puertaContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacionContacto VARCHAR(55) AFTER codigopostalContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ProvinciaContacto VARCHAR(55) AFTER poblacionContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN PaisContacto VARCHAR(55) AFTER ProvinciaContacto", 7.42)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cifContacto VARCHAR(25) AFTER PaisContacto", 7.42)

        ' telefono_contacto anchors on cifContacto, whose 7.42 threshold covers every run at or
        ' below 6.76, so the chain stays intact.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono_contacto VARCHAR(25) AFTER cifContacto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email_contacto VARCHAR(55) AFTER telefono_contacto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER email_contacto", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER papelera", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD CONSTRAINT empresas_" & tabla & " FOREIGN KEY (idempresa) REFERENCES empresas(id) On DELETE CASCADE On UPDATE CASCADE", 6.76)


        indice += 1
        frmProgreso.progreso(indice)
        tabla = "empresa_locales"
        actualizartablas(tabla)

        ' empresa_locales repeats most of the empresas address fields, but with VARCHAR(25) for
        ' most of them.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idempresa INT(11) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(25) AFTER idempresa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion VARCHAR(25) AFTER via", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(25) AFTER direccion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(25) AFTER numero", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(25) AFTER escalera", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(25) AFTER piso", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(25) AFTER puerta", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(25) AFTER codigopostal", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(25) AFTER poblacion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(25) AFTER provincia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(25) AFTER pais", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(25) AFTER telefono", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(25) AFTER telefono2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(55) AFTER fax", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombrecomercial VARCHAR(55) AFTER email", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referenciaCatastral VARCHAR(55) DEFAULT '' AFTER nombrecomercial", 6.76)
        ' coordenadas here matches the empresas column: threshold 7.17, VARCHAR(155) and a ''
        ' default.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN coordenadas VARCHAR(155) DEFAULT '' AFTER referenciaCatastral", 7.17)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN superficie VARCHAR(55) DEFAULT '' AFTER coordenadas", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN destino VARCHAR(55) DEFAULT '' AFTER superficie", 6.76)
        ' idArrendador is a plain INT with default 0, and this module gives it no foreign key.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idArrendador INT(11) DEFAULT 0 AFTER destino", 6.76)
        ' hpd_codigoestablecimiento arrives here at 7.23. empresas gets a column of the same name
        ' at 6.76, with the same VARCHAR(15) type and '' default.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hpd_codigoestablecimiento VARCHAR(15) DEFAULT '' AFTER idArrendador", 7.23)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER hpd_codigoestablecimiento", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER papelera", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD CONSTRAINT empresas_" & tabla & " FOREIGN KEY (idempresa) REFERENCES empresas(id) On DELETE CASCADE On UPDATE CASCADE", 6.76)


        indice += 1
        frmProgreso.progreso(indice)
        tabla = "empresa_representantes"
        actualizartablas(tabla)
        ' orden is the first column after id here and idempresa follows it, unlike the other child
        ' tables, where idempresa comes first.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(6) DEFAULT 0 AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idempresa INT(11) AFTER orden", 6.76)
        ' tipodocumento (7.41) sits between idempresa and cif. cif below anchors on it and, at
        ' 6.76, only runs in upgrades that also run this line.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipodocumento VARCHAR(55) DEFAULT '' AFTER idempresa", 7.41)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(255) AFTER tipodocumento", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(255) AFTER cif", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(55) AFTER nombre", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(55) AFTER apellido1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(255) AFTER apellido2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion VARCHAR(255) AFTER via", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(255) AFTER direccion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(255) AFTER numero", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(255) AFTER escalera", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(255) AFTER piso", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(255) AFTER puerta", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(255) AFTER codigopostal", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(255) AFTER poblacion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(255) AFTER provincia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(255) AFTER pais", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(255) AFTER telefono", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(255) AFTER telefono2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(255) AFTER fax", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cargo VARCHAR(255) AFTER email", 6.76)
        ' participacion is DECIMAL(9,2), with up to seven digits before the point and two after.
        ' Its default is given as the text '0', which MySQL converts to the number.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN participacion DECIMAL(9,2)  DEFAULT '0' AFTER cargo", 6.76)
        ' sexo (7.37) and fechanacimiento (7.38) differ by one step. Worked case at versionActual
        ' 7.38: only fechanacimiento runs, and it needs sexo from an earlier run to find its
        ' anchor.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sexo VARCHAR(255) DEFAULT '' AFTER participacion", 7.37)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechanacimiento DATE AFTER sexo", 7.38)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER fechanacimiento", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER papelera", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD CONSTRAINT empresas_" & tabla & " FOREIGN KEY (idempresa) REFERENCES empresas(id) On DELETE CASCADE On UPDATE CASCADE", 6.76)


        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cuentasbancarias"
        actualizartablas(tabla)
        ' idempresa is INT(6) in this table and INT(11) in the other tables that reference
        ' empresas. Both are plain INT, so each foreign key to empresas(id) matches.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idempresa INT(6) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuentabanco VARCHAR(255) AFTER idempresa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sufijo VARCHAR(5) AFTER cuentabanco", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pordefecto VARCHAR(255) AFTER sufijo", 6.76)

        ' uid (8.36) sits between pordefecto and papelera. The 6.76 papelera line anchors on it
        ' and only runs in upgrades that also run this one.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uid VARCHAR(50) DEFAULT '' AFTER pordefecto", 8.36)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER uid", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER papelera", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD CONSTRAINT empresas_" & tabla & " FOREIGN KEY (idempresa) REFERENCES empresas(id) On DELETE CASCADE On UPDATE CASCADE", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "notificacionesDespacho"
        actualizartablas(tabla)
        ' notificacionesDespacho has no papelera or sincronizado columns, unlike the other tables
        ' that reference empresas.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idempresa INT(11) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN notificacion VARCHAR(100) AFTER idempresa", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD CONSTRAINT empresas_" & tabla & " FOREIGN KEY (idempresa) REFERENCES empresas(id) On DELETE CASCADE On UPDATE CASCADE", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "vias"
        actualizartablas(tabla)
        ' vias has a single text column besides id, and cargarTablas fills exactly that column
        ' from the nombre attribute of each element.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(255) AFTER id", 6.76)

        ' Reference data loads only into an empty table. Any existing row, even one left by a load
        ' that stopped halfway, prevents a reload, and rows edited on the server are never
        ' overwritten.
        If consultarRegistros("SELECT * FROM " & tabla & "").Rows.Count = 0 Then
            ' The empty check runs on every upgrade, so removing every row on the server makes the
            ' next upgrade load the file again.
            cargarTablas("vias.xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "codigopaises"
        actualizartablas(tabla)
        ' codigopaises has one name column and two code columns, and cargarTablas fills all three
        ' from each codigopais element.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(255) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iso3166_2 VARCHAR(255) AFTER pais", 6.76)
        ' Both ISO columns go AFTER pais, so iso3166_3 ends up before iso3166_2.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iso3166_3 VARCHAR(255) AFTER pais", 6.76)

        If consultarRegistros("SELECT * FROM " & tabla & "").Rows.Count = 0 Then
            cargarTablas("codigopaises.xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "codigospostales"
        actualizartablas(tabla)
        ' All six codigospostales columns carry 6.82, so they are attempted together in runs at or
        ' below 6.82.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(10) AFTER id", 6.82)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codMunicipio VARCHAR(55) AFTER codigo", 6.82)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(55) AFTER codMunicipio", 6.82)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(55) AFTER poblacion", 6.82)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN latitud VARCHAR(55) AFTER provincia", 6.82)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN longitud VARCHAR(55) AFTER latitud", 6.82)

        ' importarCodigosPostalesSql drops this table before running its script, so the columns
        ' added just above last only until the script replaces the table.
        If consultarRegistros("SELECT * FROM " & tabla & "").Rows.Count = 0 Then
            ' Unlike the other reference tables, codigospostales is loaded from a SQL script
            ' rather than from an XML file.
            importarCodigosPostalesSql()
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "datos"
        actualizartablas(tabla)
        ' datos gets its columns here, but this module loads no data into it.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(255) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(255) AFTER nombre", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(255) AFTER apellido1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(255) AFTER apellido2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion VARCHAR(255) AFTER via", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(255) AFTER direccion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(255) AFTER numero", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(255) AFTER escalera", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(255) AFTER piso", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(255) AFTER puerta", 6.76)
        ' codigoMunicipio carries 6.8, and poblacion anchors on it at 6.76. Any run that adds
        ' poblacion also runs this line first.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigoMunicipio VARCHAR(255) AFTER codigopostal", 6.8)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(255) AFTER codigoMunicipio", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN Provincia VARCHAR(255) AFTER poblacion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN Pais VARCHAR(255) AFTER Provincia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(255) AFTER Pais", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN NSS VARCHAR(25) DEFAULT '' AFTER cif", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(255) AFTER NSS", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(255) AFTER telefono", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(255) AFTER telefono2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(255) AFTER fax", 6.76)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "fabricantesVehiculos"
        actualizartablas(tabla)
        ' All three columns of fabricantesVehiculos carry 7.6, so they are attempted together in
        ' runs at or below 7.6.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(100) AFTER id", 7.6)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fabricante VARCHAR(100) AFTER codigo", 7.6)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(100) AFTER fabricante", 7.6)

        If consultarRegistros("Select * FROM " & tabla & "").Rows.Count = 0 Then
            cargarTablas("fabricantesVehiculos.xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "bancos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(255) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN banco VARCHAR(255) AFTER codigo", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN bic VARCHAR(255) AFTER banco", 6.76)

        If consultarRegistros("Select * FROM " & tabla & "").Rows.Count = 0 Then
            cargarTablas("bancos.xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "actividades"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN epigrafe VARCHAR(255) AFTER id", 6.76)
        ' clave defaults to 0, and cargarTablas does not fill it, so loaded actividades rows keep
        ' 0.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN clave INT(11) DEFAULT 0 AFTER epigrafe", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT  AFTER clave", 6.76)
        If consultarRegistros("Select * FROM " & tabla & "").Rows.Count = 0 Then
            cargarTablas("actividades.xml")
        End If


        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ivas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN desde DATE AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hasta DATE  AFTER desde", 6.76)
        ' Every rate column in ivas is DECIMAL(9,2) with default 0, so a rate that no insert
        ' supplies reads as 0 rather than NULL.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ivanormal DECIMAL(9,2) DEFAULT 0 AFTER  hasta", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN renormal DECIMAL(9,2) DEFAULT 0 AFTER  ivanormal", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ivareducido DECIMAL(9,2) DEFAULT 0 AFTER  renormal", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN rereducido DECIMAL(9,2) DEFAULT 0 AFTER  ivareducido", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ivasuperreducido DECIMAL(9,2) DEFAULT 0 AFTER  rereducido", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN resuperreducido DECIMAL(9,2) DEFAULT 0 AFTER  ivasuperreducido", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ivaenerigia DECIMAL(9,2) DEFAULT 0 AFTER resuperreducido", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN reenerigia DECIMAL(9,2) DEFAULT 0 AFTER ivaenerigia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ivaagraria DECIMAL(9,2) DEFAULT 0 AFTER reenerigia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN reagraria DECIMAL(9,2) DEFAULT 0 AFTER ivaagraria", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ivaaux1 DECIMAL(9,2) DEFAULT 0 AFTER reagraria", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN reaaux1 DECIMAL(9,2) DEFAULT 0 AFTER ivaaux1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ivaaux2 DECIMAL(9,2) DEFAULT 0 AFTER reaaux1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN reaux2 DECIMAL(9,2) DEFAULT 0 AFTER ivaaux2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN igicGeneral DECIMAL(9,2) DEFAULT 0 AFTER reaux2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN igicReducido DECIMAL(9,2) DEFAULT 0 AFTER igicGeneral", 6.76)
        If consultarRegistros("Select * FROM " & tabla & "").Rows.Count = 0 Then
            cargarTablas("ivas.xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "retenciones"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN desde DATE AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hasta DATE  AFTER desde", 6.76)
        ' The rate columns of retenciones have no default, unlike those in ivas, so a row inserted
        ' without them holds NULL there.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN profesionales DECIMAL(9,2) AFTER  hasta", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nuevaactividad DECIMAL(9,2) AFTER  profesionales", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN arrendamientoinmuebles DECIMAL(9,2) AFTER  nuevaactividad", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN estimacionObjetiva DECIMAL(9,2) AFTER  arrendamientoinmuebles", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN agraria DECIMAL(9,2) AFTER estimacionObjetiva", 6.76)
        ' New rows without a value take 24. cargarTablas uses the same 24 for files that lack the
        ' eighth element.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN derechosImagen DECIMAL(9,2) DEFAULT 24 AFTER agraria", 9.24)
        ' sincronizado at 6.76 anchors on derechosImagen at 9.24. Any run at or below 6.76 also
        ' runs the 9.24 line, so the anchor is attempted first.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01' AFTER derechosImagen", 6.76)

        If consultarRegistros("Select * FROM " & tabla & "").Rows.Count = 0 Then
            cargarTablas("retenciones.xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pgc2008"
        actualizartablas(tabla)
        ' cuenta is VARCHAR(10) and receives the codigo attribute of each cuenta element in the
        ' XML file.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuenta VARCHAR(10) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN grupo VARCHAR(60) AFTER cuenta", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subgrupo VARCHAR(150) AFTER grupo", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(200) AFTER subgrupo", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(3) DEFAULT '' AFTER descripcion", 6.76)

        If consultarRegistros("SELECT * FROM " & tabla & "").Rows.Count = 0 Then
            ' The file name is built from tabla, so the table name must match the "pgc2008.xml"
            ' Case in cargarTablas.
            cargarTablas(tabla & ".xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "operaciones_fiscales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(100) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(60) AFTER descripcion", 6.76)
        ' tipo is VARCHAR(2), so any value written to it later must fit in two characters.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(2) DEFAULT '' AFTER origen", 6.76)

        If consultarRegistros("SELECT * FROM " & tabla & "").Rows.Count = 0 Then
            ' The file name is built from tabla and must match the "operaciones_fiscales.xml" Case
            ' in cargarTablas.
            cargarTablas(tabla & ".xml")
        End If


        indice += 1
        frmProgreso.progreso(indice)
        ' This is a second pass over tareas, which already exists from the earlier step. ALTERs
        ' for columns it already has fail and are ignored.
        tabla = "tareas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(100) AFTER fecha", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN TEXT VARCHAR(100) AFTER descripcion", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(60) AFTER descripcion", 6.76)
        ' This idorigen line places the column AFTER id, which takes effect only if the first
        ' tareas block has not already added the column.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idorigen INT(11) AFTER id", 6.76)

        ' exencionesIva has no progress step of its own and shares the one above.
        tabla = "exencionesIva"
        actualizartablas(tabla)
        ' exencionesIva has three text columns, and cargarExencionesIva fills them with fixed
        ' values.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(100) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(255) AFTER nombre", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mencion VARCHAR(255) AFTER descripcion", 6.76)

        If consultarRegistros("SELECT * FROM " & tabla & "").Rows.Count = 0 Then
            ' The fixed rows go in only while the table is empty. Calling cargarExencionesIva
            ' again would duplicate them.
            cargarExencionesIva()
        End If


        indice += 1
        frmProgreso.progreso(indice)
        ' The date and every amount in cont_facturas_ocr are stored as VARCHAR(50) text, so values
        ' keep whatever format they were written in.
        tabla = "cont_facturas_ocr"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(25) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(25) AFTER cif", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha VARCHAR(50) AFTER referencia", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(50) AFTER fecha", 6.76)
        ' There are four numbered text slots for each of base, iva, re and ret.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base1 VARCHAR(50) AFTER numero", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base2 VARCHAR(50) AFTER base1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base3 VARCHAR(50) AFTER base2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base4 VARCHAR(50) AFTER base3", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva1 VARCHAR(50) AFTER base4", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva2 VARCHAR(50) AFTER iva1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva3 VARCHAR(50) AFTER iva2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva4 VARCHAR(50) AFTER iva3", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN re1 VARCHAR(50) AFTER iva4", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN re2 VARCHAR(50) AFTER re1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN re3 VARCHAR(50) AFTER re2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN re4 VARCHAR(50) AFTER re3", 6.76)

        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ret1 VARCHAR(50) AFTER re4", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ret2 VARCHAR(50) AFTER ret1", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ret3 VARCHAR(50) AFTER ret2", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ret4 VARCHAR(50) AFTER ret3", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total VARCHAR(50) AFTER ret4", 6.76)
        ' comas is a BOOLEAN flag, stored as TINYINT(1), that starts at 0.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN comas BOOLEAN DEFAULT False AFTER total", 6.76)


        indice += 1
        frmProgreso.progreso(indice)
        tabla = "impresorasTpv"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN marca VARCHAR(100) AFTER id", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modelo VARCHAR(100) AFTER marca", 6.76)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN secuencia VARCHAR(60) AFTER modelo", 6.76)

        If consultarRegistros("SELECT * FROM " & tabla & "").Rows.Count = 0 Then
            ' The file name differs from the table name. The "impresoras.xml" Case in cargarTablas
            ' sends its rows into impresorasTpv.
            cargarTablas("impresoras.xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "mensajes_whatsapp"
        actualizartablas(tabla)
        ' All the base columns of mensajes_whatsapp carry 6.86, so a run above 6.86 only adds the
        ' columns with higher thresholds.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN wa_id VARCHAR(30) AFTER id", 6.86)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(100) AFTER wa_id", 6.86)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mensaje TEXT AFTER nombre", 6.86)
        ' fecha is DATETIME with no default, so rows inserted without it hold NULL.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha  DATETIME AFTER mensaje", 6.86)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mensaje_id VARCHAR(100) AFTER fecha", 6.86)
        ' The column is NOT NULL with a default, so existing rows receive 'text' when it is added.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo ENUM('text','image','document','audio','video','sticker','unknown') NOT NULL DEFAULT 'text' AFTER mensaje_id", 7.5)
        ' extra_json (7.51) anchors on tipo (7.5). At versionActual 7.51 only this line of the
        ' pair runs, and it needs tipo from an earlier run.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN extra_json LONGTEXT NULL AFTER tipo", 7.51)
        ' The media columns all share 7.53 and chain one after another, so they are attempted
        ' together.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN media_id VARCHAR(255) NULL AFTER extra_json", 7.53)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mime_type VARCHAR(255) NULL AFTER media_id", 7.53)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sha256 VARCHAR(128) NULL AFTER mime_type", 7.53)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN file_size BIGINT NULL AFTER sha256", 7.53)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN caption TEXT NULL AFTER file_size", 7.53)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN filename VARCHAR(255) NULL AFTER caption", 7.53)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN path_local VARCHAR(512) NULL AFTER filename", 7.53)
        ' leido at 6.86 anchors on path_local at 7.53. Every run at or below 6.86 also runs the
        ' 7.53 chain first.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN leido BOOLEAN DEFAULT False AFTER path_local", 6.86)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN respondido BOOLEAN DEFAULT False AFTER leido", 6.86)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(100) DEFAULT 'cliente' AFTER respondido", 6.86)
        ' creado_en defaults to CURRENT_TIMESTAMP. MySQL stamps rows inserted without a value with
        ' the insert time, and rows that exist when the column is added with the time of the
        ' ALTER.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN creado_en TIMESTAMP DEFAULT CURRENT_TIMESTAMP AFTER origen", 6.86)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "videos_interesantes"
        actualizartablas(tabla)
        ' The first three columns of videos_interesantes carry 7.26, and notificadoPush arrives
        ' later at 7.94.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(6) DEFAULT 0 AFTER id", 7.26)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN titulo VARCHAR(255) AFTER orden", 7.26)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN url VARCHAR(255) AFTER titulo", 7.26)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN notificadoPush BOOLEAN DEFAULT False AFTER url", 7.94)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "publicaciones"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(6) DEFAULT 0 AFTER id", 7.29)
        ' categoria (7.91) sits between orden and concepto. concepto at 7.29 only runs in upgrades
        ' that also run this line.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN categoria VARCHAR(50) DEFAULT '' AFTER orden", 7.91)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto VARCHAR(255) AFTER categoria", 7.29)
        ' url and extencion default to '', while concepto has no default.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN url VARCHAR(255) DEFAULT '' AFTER concepto", 7.47)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN extencion VARCHAR(5) DEFAULT '' AFTER url", 7.82)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN publicado BOOLEAN DEFAULT False AFTER extencion", 7.29)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN visibleTodos BOOLEAN DEFAULT False AFTER publicado", 7.49)


        indice += 1
        frmProgreso.progreso(indice)
        tabla = "notificacionesPush"
        actualizartablas(tabla)
        ' idEmpresa, idUsuario and idObrero default to 0, and this module gives them no foreign
        ' keys.
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idEmpresa INT(6) DEFAULT 0 AFTER id", 7.88)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idUsuario INT(6) DEFAULT 0 AFTER idEmpresa", 7.88)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idObrero INT(6) DEFAULT 0 AFTER idUsuario", 7.88)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pushToken VARCHAR(50) AFTER idObrero", 7.88)
        ' The old index is dropped before the new unique key is added. If the index is already
        ' gone, the DROP fails and is ignored. If existing rows share a pushToken, the unique key
        ' cannot be added, and that error is ignored too.
        actualizarCampos("ALTER TABLE " & tabla & " DROP INDEX uq_empresa_obrero", 8.02)
        ' Rows whose pushToken is NULL never clash under the unique key, because MySQL unique
        ' indexes accept several NULLs.
        actualizarCampos("ALTER TABLE " & tabla & " ADD UNIQUE KEY uq_pushToken (pushToken)", 8.02)

        indice += 1
        frmProgreso.progreso(indice)
        If consultarRegistros("SELECT * FROM " & tabla & "").Rows.Count = 0 Then
            cargarTablas("impresoras.xml")
        End If

        indice += 1
        frmProgreso.progreso(indice)

        ' Per-company permission rows are built from the users' global permissions only when
        ' usuariosPermisos is empty, so existing rows are never rebuilt.
        If consultarRegistros("SELECT * FROM usuariosPermisos").Rows.Count = 0 Then
            ' apadirPermisos reads both usuarios and empresas, so it has to run after both tables
            ' have their columns, near the end of the sequence.
            apadirPermisos()
        End If

        ' actualizarComun receives versionActual, the same number this method was given, and runs
        ' only after every table in this method has been handled.
        actualizarComun(versionActual)
        frmProgreso.Close()

    End Sub


    ''' <summary>
    ''' No error surfaces from here: an existing database and any other failure are both ignored.
    ''' </summary>
    Private Sub crearBd(nombreBd As String)
        Try
            ' The name is concatenated into the statement without quoting, so it must be a plain
            ' identifier that MySQL accepts unquoted. The command runs on conexion, which
            ' actualizaBaseComunServer assigns before calling this method.
            Dim cmd As New MySqlCommand("CREATE DATABASE " & nombreBd & "", conexion)
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every table starts with an auto-increment id primary key, which the columns placed AFTER id
    ''' rely on. If the table already exists, the CREATE fails and the error is ignored.
    ''' </summary>
    Private Sub actualizartablas(nombreTabla As String)
        Try
            ' The table is created in bdComunServer, whatever database conexion has selected. The
            ' INT(6) key is a plain signed INT, and the 6 is only a display width.
            modConexionServer.execSql("CREATE TABLE " & nombreTabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs the statement only when versionActual is at or below the threshold given with it.
    ''' Example: with versionActual 8.0, statements tagged 6.76 are skipped, while those tagged 8.06
    ''' or 8.44 run. Every error is swallowed. An ALTER for a column, key or constraint that already
    ''' exists does nothing, and a statement that fails for any other reason is skipped just as
    ''' quietly.
    ''' </summary>
    Private Sub actualizarCampos(sql As String, version As Double)
        ' Equal values run, so a database whose versionActual equals a threshold still gets that
        ' statement. Statements run one at a time with no transaction, so each ALTER that succeeds
        ' stays in place even if a later one fails.
        If versionActual <= version Then
            Try
                modConexionServer.execSql(sql, bdComunServer)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub publicarWebService()

    End Sub
    ''' <summary>
    ''' Always queries the common server database, whatever database conexion has selected.
    ''' </summary>
    Private Function consultarRegistros(sql As String) As DataTable
        ' The DataTable is returned as is. Callers in this module only count its rows or read
        ' columns from it by name.
        Return modConexionServer.consultar(sql, bdComunServer)
    End Function

    ''' <summary>
    ''' Escapes the value for use inside a single-quoted SQL literal. Nothing becomes an empty
    ''' string. The result is only valid between quotes.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        ' If with two arguments returns valor unless it is Nothing, so EscapeString is never
        ' handed Nothing.
        Return MySqlHelper.EscapeString(If(valor, ""))
    End Function

    ''' <summary>
    ''' Loads a bundled XML file from the application directory and inserts one row per element. The
    ''' file name chooses the tag and the column mapping; a name with no matching Case loads the
    ''' file and inserts nothing. A missing file or an unparsable document throws out of this method
    ''' uncaught.
    ''' </summary>
    Private Sub cargarTablas(fichero As String)
        ' The file is looked up next to the application executable, joined with a backslash, so
        ' the bundled XML files have to be deployed alongside it.
        Dim ubicacionFichero As String = My.Application.Info.DirectoryPath & "\" & fichero


        'Tenemos que validar para evitar XML external entity (XXE) processing. 
        Dim xmlDoc As New Xml.XmlDocument()
        ' With XmlResolver set to Nothing, Load does not fetch external entities or DTDs that the
        ' file references.
        xmlDoc.XmlResolver = Nothing

        ' Load the file. All the hard work has been done for us. 
        xmlDoc.Load(ubicacionFichero)

        ' Every Case shares these two variables, and elemento is reused as the For Each variable
        ' in each loop.
        Dim elementos As XmlNodeList
        Dim elemento As XmlNode


        ' Values are read by child position and by attribute name, so the element order in each
        ' file matters. Only retenciones has a Try per row. Elsewhere a missing attribute or child
        ' stops the load partway, and the rows already inserted keep the table non-empty, so later
        ' runs do not retry the load.
        Select Case fichero
            Case "vias.xml"
                ' GetElementsByTagName collects matching elements at any depth in document order,
                ' so rows are inserted in the order they appear in the file.
                elementos = xmlDoc.GetElementsByTagName("via")
                For Each elemento In elementos
                    ' Each value goes through textoSql and then between single quotes, so an
                    ' apostrophe in a name stays part of the value.
                    modConexionServer.execSql("INSERT INTO vias (nombre) VALUES ('" & textoSql(elemento.Attributes.GetNamedItem("nombre").Value) & "')", bdComunServer)
                Next
            Case "bancos.xml"
                elementos = xmlDoc.GetElementsByTagName("banco")
                For Each elemento In elementos
                    ' The bank code comes from the attribute, and the name and BIC come from the
                    ' first and second children.
                    modConexionServer.execSql("INSERT INTO bancos (codigo, banco, bic) VALUES ('" & textoSql(elemento.Attributes.GetNamedItem("codigo").Value) & "','" & textoSql(elemento.ChildNodes.Item(0).InnerText) & "','" & textoSql(elemento.ChildNodes.Item(1).InnerText) & "')", bdComunServer)
                Next
            Case "codigopaises.xml"
                elementos = xmlDoc.GetElementsByTagName("codigopais")
                For Each elemento In elementos
                    Dim pais As String
                    pais = elemento.ChildNodes.Item(0).InnerText
                    ' The hyphenated attributes iso3166-3 and iso3166-2 map to the underscored
                    ' columns, and the country name is the first child.
                    modConexionServer.execSql("INSERT INTO codigopaises (pais, iso3166_3, iso3166_2) VALUES ('" & textoSql(pais) & "', '" & textoSql(elemento.Attributes.GetNamedItem("iso3166-3").Value) & "' , '" & textoSql(elemento.Attributes.GetNamedItem("iso3166-2").Value) & "')", bdComunServer)
                Next
            ' The codigopostal attribute fills codigo, the second child fills poblacion and the
            ' first child fills provincia, so the child order is the reverse of the column order.
            Case "codigospostales.xml"
                elementos = xmlDoc.GetElementsByTagName("ciudad")
                For Each elemento In elementos
                    modConexionServer.execSql("INSERT INTO codigospostales (codigo, poblacion, provincia) VALUES ('" & textoSql(elemento.Attributes.GetNamedItem("codigopostal").Value) & "','" & textoSql(elemento.ChildNodes.Item(1).InnerText) & "','" & textoSql(elemento.ChildNodes.Item(0).InnerText) & "')", bdComunServer)
                Next
            Case "ivas.xml"
                elementos = xmlDoc.GetElementsByTagName("iva")
                For Each elemento In elementos
                    ' CDate parses the dates with the current culture, and Format turns them into
                    ' the yyyy-MM-dd text that a MySQL DATE column accepts. Children 0 to 10 fill
                    ' the eleven listed columns. The other rate columns keep DEFAULT 0.
                    modConexionServer.execSql("INSERT INTO ivas (desde, hasta, ivanormal, renormal, ivareducido, rereducido, ivasuperreducido, resuperreducido, ivaenerigia, reenerigia, ivaagraria) VALUES ('" & Format(CDate(elemento.ChildNodes.Item(0).InnerText), "yyyy-MM-dd") & "','" & Format(CDate(elemento.ChildNodes.Item(1).InnerText), "yyyy-MM-dd") & "','" & formatoDecimalDb(elemento.ChildNodes.Item(2).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(3).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(4).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(5).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(6).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(7).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(8).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(9).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(10).InnerText) & "')", bdComunServer)
                Next
            Case "retenciones.xml"
                elementos = xmlDoc.GetElementsByTagName("retencion")
                For Each elemento In elementos
                    ' Each row has its own Try, so a row that fails to parse or insert is skipped
                    ' and the rest still load.
                    Try
                        ' retencion elements with only seven children get 24 for derechosImagen.
                        ' With eight or more, the eighth child's text is used. Example: Count 7
                        ' gives "24", and Count 8 uses Item(7).
                        Dim interProfesionales As String = "24"
                        If elemento.ChildNodes.Count > 7 Then
                            interProfesionales = elemento.ChildNodes.Item(7).InnerText
                        End If
                        modConexionServer.execSql("INSERT INTO retenciones (desde, hasta, profesionales, nuevaactividad, arrendamientoinmuebles, estimacionObjetiva, agraria, derechosImagen) VALUES ('" & Format(CDate(elemento.ChildNodes.Item(0).InnerText), "yyyy-MM-dd") & "','" & Format(CDate(elemento.ChildNodes.Item(1).InnerText), "yyyy-MM-dd") & "','" & formatoDecimalDb(elemento.ChildNodes.Item(2).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(3).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(4).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(5).InnerText) & "', '" & formatoDecimalDb(elemento.ChildNodes.Item(6).InnerText) & "', '" & formatoDecimalDb(interProfesionales) & "')", bdComunServer)
                    Catch ex As Exception
                    End Try
                Next
            Case "pgc2008.xml"
                ' Each cuenta element supplies cuenta from its codigo attribute, and grupo,
                ' subgrupo and descripcion from its first three children, in that order.
                elementos = xmlDoc.GetElementsByTagName("cuenta")
                For Each elemento In elementos
                    ' codigo is not filled here and keeps its DEFAULT ''.
                    modConexionServer.execSql("INSERT INTO pgc2008 (cuenta, grupo, subgrupo, descripcion) VALUES ('" & textoSql(elemento.Attributes.GetNamedItem("codigo").Value) & "','" & textoSql(elemento.ChildNodes.Item(0).InnerText) & "','" & textoSql(elemento.ChildNodes.Item(1).InnerText) & "', '" & textoSql(elemento.ChildNodes.Item(2).InnerText) & "')", bdComunServer)
                Next
            Case "actividades.xml"
                ' epigrafe comes from the attribute and descripcion from the first child, while
                ' clave is left at its default.
                elementos = xmlDoc.GetElementsByTagName("actividad")
                For Each elemento In elementos
                    modConexionServer.execSql("INSERT INTO actividades (epigrafe, descripcion) VALUES ('" & textoSql(elemento.Attributes.GetNamedItem("epigrafe").Value) & "','" & textoSql(elemento.ChildNodes.Item(0).InnerText) & "')", bdComunServer)
                Next
            Case "operaciones_fiscales.xml"
                elementos = xmlDoc.GetElementsByTagName("operacion")
                For Each elemento In elementos
                    ' The first child of each operacion is not used, and tipo keeps its DEFAULT
                    ' ''.
                    modConexionServer.execSql("INSERT INTO operaciones_fiscales (descripcion, origen) VALUES ('" & textoSql(elemento.ChildNodes.Item(1).InnerText) & "','" & textoSql(elemento.ChildNodes.Item(2).InnerText) & "')", bdComunServer)
                Next
            Case "impresoras.xml"
                ' Children 0, 1 and 2 of each impresora fill marca, modelo and secuencia.
                elementos = xmlDoc.GetElementsByTagName("impresora")
                For Each elemento In elementos
                    modConexionServer.execSql("INSERT INTO impresorasTpv (marca, modelo, secuencia) VALUES ('" & textoSql(elemento.ChildNodes.Item(0).InnerText) & "', '" & textoSql(elemento.ChildNodes.Item(1).InnerText) & "', '" & textoSql(elemento.ChildNodes.Item(2).InnerText) & "')", bdComunServer)
                Next
            Case "fabricantesVehiculos.xml"
                ' Children 0, 1 and 2 of each fabricante fill codigo, fabricante and pais, in that
                ' order.
                elementos = xmlDoc.GetElementsByTagName("fabricante")
                For Each elemento In elementos
                    modConexionServer.execSql("INSERT INTO fabricantesVehiculos (codigo, fabricante, pais) VALUES ('" & textoSql(elemento.ChildNodes.Item(0).InnerText) & "','" & textoSql(elemento.ChildNodes.Item(1).InnerText) & "','" & textoSql(elemento.ChildNodes.Item(2).InnerText) & "')", bdComunServer)
                Next

        End Select


    End Sub

    ''' <summary>
    ''' Seven fixed rows are inserted one statement at a time, with no transaction. A failure
    ''' partway leaves the earlier rows in place, and the empty check at the call site then keeps
    ''' this method from running again.
    ''' </summary>
    Private Sub cargarExencionesIva()
        modConexionServer.execSql("INSERT INTO exencionesIva (nombre, descripcion, mencion) VALUES ('Operaciones interiores exentas', 'En función del tipo de operación (tratamiento médico, educación, operación inmobiliaria, servicios financieros, etc.,)','Operación exenta por aplicación del art. 20 de la Ley 37/1992, del IVA.')", bdComunServer)
        modConexionServer.execSql("INSERT INTO exencionesIva (nombre, descripcion, mencion) VALUES ('Exportación', '','Operación exenta por exportación en virtud del art. 21 de la Ley 37/1992, del IVA')", bdComunServer)
        modConexionServer.execSql("INSERT INTO exencionesIva (nombre, descripcion, mencion) VALUES ('Entrega intracomunitaria', '','Entrega intracomunitaria exenta por aplicación del art. 25 de la Ley 37/1992,  del IVA')", bdComunServer)
        modConexionServer.execSql("INSERT INTO exencionesIva (nombre, descripcion, mencion) VALUES ('Servicios intracomunitarios cuyo destinatario es un no establecido', '','Operación localizada en sede del destinatario en virtud del art. 69  de la Ley 37/1992, del IVA')", bdComunServer)
        modConexionServer.execSql("INSERT INTO exencionesIva (nombre, descripcion, mencion) VALUES ('Operaciones con  inversión del sujeto pasivo', 'Ejecución de obra inmobiliaria','Inversión del sujeto pasivo por aplicación del art 84.Uno.2º f) de la Ley 37/1992, del IVA.')", bdComunServer)
        ' This row and the next both use the nombre 'Regímenes especiales'. nombre has no unique
        ' key, and the two rows differ in descripcion and mencion.
        modConexionServer.execSql("INSERT INTO exencionesIva (nombre, descripcion, mencion) VALUES ('Regímenes especiales', 'Régimen especial de las Agencias de viaj','Régimen especial de las Agencias de viaje')", bdComunServer)
        modConexionServer.execSql("INSERT INTO exencionesIva (nombre, descripcion, mencion) VALUES ('Regímenes especiales', 'Régimen especial de los bienes usados','Régimen especial de los bienes usados')", bdComunServer)
    End Sub

    ''' <summary>
    ''' Gives every user one permission row per company, copying the user's global permission
    ''' columns. Example: 3 users and 2 companies give 6 rows. permisoProyectos is not copied and
    ''' takes its column default '0'. A NULL in any copied column fails the conversion to String and
    ''' stops the loop, leaving a partial set that the empty check at the call site will not redo.
    ''' With no users or no companies nothing is inserted, so the next upgrade tries again.
    ''' </summary>
    Private Sub apadirPermisos()
        ' Every column of usuarios is loaded, and the permission values are later read from this
        ' table by name.
        Dim datosUsuarios As DataTable = consultarRegistros("SELECT * FROM usuarios")
        Dim datosEmpresas As DataTable
        ' For i = 0 To Count - 1 runs zero times when the table is empty, which is how the
        ' no-users case inserts nothing; the inner loop behaves the same way for companies.
        For i = 0 To datosUsuarios.Rows.Count - 1
            ' Reloaded for every user, although the result is the same for each one.
            datosEmpresas = consultarRegistros("SELECT * FROM empresas")
            For e = 0 To datosEmpresas.Rows.Count - 1
                ' These variables are declared inside the loop and assigned again on every pass
                ' before use, so no value carries over from the previous company.
                Dim idUsuario, idEmpresa As Integer
                Dim permisoGeneral, permisoIngresos, permisoHospedaje, permisoVehiculosLogistica, permisoGastos As String
                Dim permisoRrhh, permisoContabilidad, permisoObligaciones, permisoComunicaciones, permisoAlmacen, permisoExtintores, permisoAcademia, permisoSoporteContabilidad As String
                ' idUsuario and idEmpresa are Integers and go into the SQL unquoted, while the
                ' permission Strings are escaped with textoSql and quoted.
                idUsuario = datosUsuarios.Rows(i).Item("id")
                idEmpresa = datosEmpresas.Rows(e).Item("id")
                permisoGeneral = datosUsuarios.Rows(i).Item("permisoGeneral")
                permisoIngresos = datosUsuarios.Rows(i).Item("permisoIngresos")
                permisoHospedaje = datosUsuarios.Rows(i).Item("permisoHospedaje")
                permisoVehiculosLogistica = datosUsuarios.Rows(i).Item("permisoVehiculosLogistica")
                permisoGastos = datosUsuarios.Rows(i).Item("permisoGastos")
                permisoRrhh = datosUsuarios.Rows(i).Item("permisoRrhh")
                permisoContabilidad = datosUsuarios.Rows(i).Item("permisoContabilidad")
                permisoObligaciones = datosUsuarios.Rows(i).Item("permisoObligaciones")
                permisoComunicaciones = datosUsuarios.Rows(i).Item("permisoComunicaciones")
                permisoAlmacen = datosUsuarios.Rows(i).Item("permisoAlmacen")
                permisoExtintores = datosUsuarios.Rows(i).Item("permisoExtintores")
                permisoAcademia = datosUsuarios.Rows(i).Item("permisoAcademia")
                permisoSoporteContabilidad = datosUsuarios.Rows(i).Item("permisoSoporteContabilidad")

                ' The column list and the VALUES list follow the same order, including
                ' permisoSoporteContabilidad before permisoObligaciones. A new permission has to
                ' go in at the same position in both lists.
                modConexionServer.execSql("INSERT INTO usuariosPermisos (idusuario, idempresa, permisoGeneral, permisoIngresos, permisoHospedaje, permisoVehiculosLogistica, permisoAlmacen, permisoExtintores, permisoGastos, permisoAcademia, permisoRrhh, permisoContabilidad, permisoSoporteContabilidad, permisoObligaciones, permisoComunicaciones) VALUES (" & idUsuario & ", " & idEmpresa & ", '" & textoSql(permisoGeneral) & "', '" & textoSql(permisoIngresos) & "', '" & textoSql(permisoHospedaje) & "', '" & textoSql(permisoVehiculosLogistica) & "', '" & textoSql(permisoAlmacen) & "', '" & textoSql(permisoExtintores) & "', '" & textoSql(permisoGastos) & "', '" & textoSql(permisoAcademia) & "', '" & textoSql(permisoRrhh) & "', '" & textoSql(permisoContabilidad) & "', '" & textoSql(permisoSoporteContabilidad) & "','" & textoSql(permisoObligaciones) & "', '" & textoSql(permisoComunicaciones) & "')", bdComunServer)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Drops codigospostales first and then replays the bundled script. If reading the file fails,
    ''' the table is already gone.
    ''' </summary>
    Private Sub importarCodigosPostalesSql()
        modConexionServer.execSql("DROP TABLE IF EXISTS codigospostales", bdComunServer)
        ' ReadAllLines loads the whole script into memory at once. It detects the encoding from a
        ' byte order mark and otherwise reads the file as UTF-8.
        Dim lineas() As String = IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "\codigospostales.sql")
        ' consulta collects the lines of the statement being read until a line ending in ';'
        ' closes it.
        Dim consulta As New Text.StringBuilder()
        For Each linea As String In lineas
            ' The trimmed copy is used only for the tests below.
            Dim l As String = linea.Trim()
            If l.StartsWith("--") OrElse l.StartsWith("/*") OrElse l = "" Then Continue For
            ' The original line is appended rather than the trimmed one, so leading spaces inside
            ' multi-line values are kept.
            consulta.AppendLine(linea)
            ' A line ending in ';' closes a statement, so every statement must end its last line
            ' with ';'. A semicolon at the end of a line inside a quoted value would split that
            ' value. Text after the last ';' is never run.
            If l.EndsWith(";") Then
                ' Trim removes the line break that AppendLine added after the last line, along
                ' with any leading blank space.
                Dim sentencia As String = consulta.ToString().Trim()
                If sentencia.Length > 0 Then
                    ' No Try surrounds this call, so any exception it raises ends the import, with
                    ' the earlier statements already applied.
                    modConexionServer.execSql(sentencia, bdComunServer)
                End If
                ' Clearing the builder starts the next statement from an empty buffer.
                consulta.Clear()
            End If
        Next
    End Sub
End Module
