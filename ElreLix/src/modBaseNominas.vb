' Brings the payroll and social security schema up to date in two databases: actualizarComun
' builds the tables shared by all companies in the common database, then seeds the 2026
' contribution and income-tax parameters, and actualizarEmpresa does the same for one company's
' database, then seeds its basic pay-concept catalog. Each entry point first stores its arguments
' in module fields, which the private helpers read, so those fields must be set before any helper
' runs. Tables start with only an id column and grow through ALTER statements whose errors are
' swallowed, so a rerun leaves existing columns as they are.
Imports System.Globalization

'''<summary>
''' Cambios en estructura de tablas SQL de nominas y seguridad social
''' </summary>
Module modBaseNominas

    '''<summary>Version a la que corresponden los cambios realizados</summary>
    Private Const VERSION_NOMINAS As Double = 9.24

    ''' <summary>
    ''' Version of the common database, set by actualizarComun and read only by campoComun.
    ''' </summary>
    Private versionComun As Double
    ''' <summary>
    ''' Version of the current company database, set by actualizarEmpresa and read only by
    ''' campoEmpresa.
    ''' </summary>
    Private versionEmpresa As Double
    ''' <summary>
    ''' When True, campoEmpresa runs its ALTERs even if versionEmpresa is above VERSION_NOMINAS.
    ''' </summary>
    Private ignorarVersionEmpresa As Boolean
    ''' <summary>
    ''' Target database for every company-side helper: crearTablaEmpresa, campoEmpresa,
    ''' sembrarConceptos and insertarConcepto. It holds whatever the last call to actualizarEmpresa
    ''' passed in.
    ''' </summary>
    Private bdEmpresaActual As String

    '''<summary>
    ''' Actualiza tablas comunes a todas las empresas (guardadas en bd comun)
    ''' </summary>
    Friend Sub actualizarComun(versionActual As Double)

        ' Must be stored before the first campoComun call, because every ALTER below is gated on
        ' it.
        versionComun = versionActual

        ' Each table follows the same pattern: create it with just id, then add the columns one at
        ' a time. Every AFTER clause names the column added just before it, so the statements must
        ' keep this order. If an earlier ADD fails, any later ADD placed after that column fails
        ' too, and the error is swallowed.
        Dim tabla As String = "rrhh_parametros"
        crearTablaComun(tabla)
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(4) AFTER id")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN clave VARCHAR(40) AFTER ejercicio")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN valor DECIMAL(14,4) DEFAULT '0' AFTER clave")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(255) DEFAULT '' AFTER valor")
        ' On a rerun, both the column ADDs and this index ADD fail because those names already
        ' exist, and campoComun discards the errors. The index also makes a second row with the
        ' same ejercicio and clave fail on insert. sembrarParametros2026 depends on that failure
        ' to trigger its rollback.
        campoComun("ALTER TABLE " & tabla & " ADD UNIQUE INDEX ux_rrhh_parametros (ejercicio, clave)")

        tabla = "rrhh_param_grupos"
        crearTablaComun(tabla)
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(4) AFTER id")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN grupo INT(2) AFTER ejercicio")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(100) AFTER grupo")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN diaria BOOLEAN DEFAULT False AFTER descripcion")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN baseMinima DECIMAL(9,2) DEFAULT '0' AFTER diaria")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN baseMaxima DECIMAL(9,2) DEFAULT '0' AFTER baseMinima")
        ' One row per contribution group per year, enforced by the index. The seeding loop writes
        ' one row for each entry in the 2026 Grupos collection.
        campoComun("ALTER TABLE " & tabla & " ADD UNIQUE INDEX ux_rrhh_param_grupos (ejercicio, grupo)")

        ' Each row holds an income-tax bracket: its lower bound, the accumulated tax at that
        ' bound, and the rate. Unlike the two tables above, no unique index is added, so duplicate
        ' brackets are prevented only by the seeding check.
        tabla = "rrhh_param_escala_irpf"
        crearTablaComun(tabla)
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(4) AFTER id")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN desde DECIMAL(12,2) DEFAULT '0' AFTER ejercicio")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN cuotaDesde DECIMAL(12,2) DEFAULT '0' AFTER desde")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN tipo DECIMAL(5,2) DEFAULT '0' AFTER cuotaDesde")

        ' The cuadro column defaults to 'I' when an insert does not supply it.
        tabla = "rrhh_tarifa_at"
        crearTablaComun(tabla)
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(4) AFTER id")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN cuadro VARCHAR(2) DEFAULT 'I' AFTER ejercicio")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(10) AFTER cuadro")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(255) AFTER codigo")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN tipoIT DECIMAL(5,2) DEFAULT '0' AFTER descripcion")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN tipoIMS DECIMAL(5,2) DEFAULT '0' AFTER tipoIT")

        ' rrhh_convenios must exist before the two tables below, because their foreign keys
        ' reference its id column.
        tabla = "rrhh_convenios"
        crearTablaComun(tabla)
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(20) DEFAULT '' AFTER id")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(255) AFTER codigo")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN ambito VARCHAR(25) DEFAULT 'PROVINCIAL' AFTER nombre")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(55) DEFAULT '' AFTER ambito")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN vigenciaDesde DATE AFTER provincia")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN vigenciaHasta DATE AFTER vigenciaDesde")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN boletin VARCHAR(25) DEFAULT '' AFTER vigenciaHasta")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN fechaPublicacion DATE AFTER boletin")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN url VARCHAR(500) DEFAULT '' AFTER fechaPublicacion")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN jornadaAnualHoras DECIMAL(7,2) DEFAULT '0' AFTER url")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN numPagas INT(2) DEFAULT 14 AFTER jornadaAnualHoras")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN complementoITComun DECIMAL(5,2) DEFAULT '0' AFTER numPagas")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN complementoITProfesional DECIMAL(5,2) DEFAULT '0' AFTER complementoITComun")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT AFTER complementoITProfesional")

        tabla = "rrhh_convenio_categorias"
        crearTablaComun(tabla)
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN idconvenio INT(6) AFTER id")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(20) DEFAULT '' AFTER idconvenio")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN categoria VARCHAR(155) AFTER codigo")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN grupoCotizacion INT(2) DEFAULT 7 AFTER categoria")
        ' The constraint name is the referenced table's name followed by this table's name.
        ' Deleting a convenio cascades to its categories. A rerun fails on the duplicate
        ' constraint name, and the error is swallowed.
        campoComun("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_convenios_" & tabla & " FOREIGN KEY (idconvenio) REFERENCES rrhh_convenios(id) On DELETE CASCADE On UPDATE CASCADE")

        ' Holds a yearly amount for each concept within a category. Its idconvenio column is
        ' stored alongside idcategoria.
        tabla = "rrhh_convenio_tablas"
        crearTablaComun(tabla)
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN idconvenio INT(6) AFTER id")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN idcategoria INT(6) AFTER idconvenio")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(4) AFTER idcategoria")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN codigoConcepto VARCHAR(10) AFTER ejercicio")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN concepto VARCHAR(100) AFTER codigoConcepto")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN periodicidad VARCHAR(10) DEFAULT 'MENSUAL' AFTER concepto")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(9,2) DEFAULT '0' AFTER periodicidad")
        ' The cascade is keyed on idcategoria. Deleting a category removes its rows here, and
        ' deleting a convenio reaches them through the cascade on rrhh_convenio_categorias.
        campoComun("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_convenio_categorias_" & tabla & " FOREIGN KEY (idcategoria) REFERENCES rrhh_convenio_categorias(id) On DELETE CASCADE On UPDATE CASCADE")

        ' idconvenio defaults to 0 and revisado to False. The unique index on identificador makes
        ' a second insert of the same identificador fail.
        tabla = "rrhh_convenios_boe"
        crearTablaComun(tabla)
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN identificador VARCHAR(30) AFTER id")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE AFTER identificador")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN departamento VARCHAR(255) DEFAULT '' AFTER fecha")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN titulo TEXT AFTER departamento")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN urlHtml VARCHAR(500) DEFAULT '' AFTER titulo")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN urlPdf VARCHAR(500) DEFAULT '' AFTER urlHtml")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN idconvenio INT(6) DEFAULT 0 AFTER urlPdf")
        campoComun("ALTER TABLE " & tabla & " ADD COLUMN revisado BOOLEAN DEFAULT False AFTER idconvenio")
        ' This is the last schema step. Seeding runs after it so that every column the inserts
        ' name already exists.
        campoComun("ALTER TABLE " & tabla & " ADD UNIQUE INDEX ux_rrhh_convenios_boe (identificador)")

        ' Runs on every call, whatever the version, and does nothing once any 2026 parameter row
        ' exists.
        sembrarParametros2026()

    End Sub

    '''<summary>Siembra el juego de tablas del ejercicio 2026 si aun no existe</summary>
    Private Sub sembrarParametros2026()
        ' This flag becomes True only after the existence check succeeds. As a result, a failure
        ' in the check itself never deletes rows, but a failure during the inserts does.
        Dim sembrando As Boolean = False
        Try

            ' Presence of any 2026 row in rrhh_parametros is the only check. If a later insert
            ' throws, the Catch removes the 2026 rows written so far, so a later run seeds the
            ' parameters, groups and IRPF brackets again from the start.
            Dim datos = modConexionServer.consultar("SELECT id FROM rrhh_parametros WHERE ejercicio=2026 LIMIT 1", modConexionServer.bdComunServer)
            ' Any single 2026 row counts as already seeded, even if the group or bracket tables
            ' are incomplete.
            If datos.Rows.Count > 0 Then Exit Sub

            sembrando = True

            ' Converts the 2026 contribution and income-tax parameter objects into flat
            ' key/value/description rows for rrhh_parametros.
            Dim fps = RepositorioNominas.ParametrosComoFilas(Nominas.ParametrosCotizacion.Ejercicio2026(), Nominas.ParametrosIrpf.Ejercicio2026())

            For Each parametro As RepositorioNominas.FilaParametro In fps.Parametros
                ' Num writes the value with an invariant-culture decimal point, so 1234.5 becomes
                ' '1234.5' under any regional setting. Single quotes in the description are
                ' doubled to keep the literal intact.
                modConexionServer.execSql("INSERT INTO rrhh_parametros (ejercicio, clave, valor, descripcion) " &
                    "VALUES (2026, '" & parametro.Clave & "', '" & Num(parametro.Valor) & "', '" & parametro.Descripcion.Replace("'", "''") & "')", modConexionServer.bdComunServer)
            Next

            ' Each iteration inserts one contribution group with its minimum and maximum base.
            ' EsDiaria is written as 1 or 0 for the BOOLEAN column.
            For Each limites As Nominas.LimitesGrupo In Nominas.ParametrosCotizacion.Ejercicio2026().Grupos.Values
                modConexionServer.execSql("INSERT INTO rrhh_param_grupos (ejercicio, grupo, descripcion, diaria, baseMinima, baseMaxima) " &
                    "VALUES (2026, " & limites.Grupo & ", '" & limites.Descripcion & "', " & If(limites.EsDiaria, "1", "0") & ", '" & Num(limites.BaseMinima) & "', '" & Num(limites.BaseMaxima) & "')", modConexionServer.bdComunServer)
            Next

            ' Brackets are inserted in the order the Escala collection returns them. No sort
            ' column is stored, so that order is not preserved in the table.
            For Each tramo As Nominas.TramoEscala In Nominas.ParametrosIrpf.Ejercicio2026().Escala
                modConexionServer.execSql("INSERT INTO rrhh_param_escala_irpf (ejercicio, desde, cuotaDesde, tipo) " &
                    "VALUES (2026, '" & Num(tramo.Desde) & "', '" & Num(tramo.CuotaDesde) & "', '" & Num(tramo.Tipo) & "')", modConexionServer.bdComunServer)
            Next

        Catch ex As Exception
            ' If any insert failed after seeding began, the 2026 rows are deleted from all three
            ' tables. This lets the next call pass the existence check and seed again.
            If sembrando Then
                ' Errors during the cleanup are discarded, and the original exception is never
                ' rethrown, so callers cannot tell whether seeding succeeded.
                Try
                    modConexionServer.execSql("DELETE FROM rrhh_parametros WHERE ejercicio=2026", modConexionServer.bdComunServer)
                    modConexionServer.execSql("DELETE FROM rrhh_param_grupos WHERE ejercicio=2026", modConexionServer.bdComunServer)
                    modConexionServer.execSql("DELETE FROM rrhh_param_escala_irpf WHERE ejercicio=2026", modConexionServer.bdComunServer)
                Catch ex2 As Exception
                End Try
            End If
        End Try
    End Sub

    '''<summary>
    ''' Actualiza tablas de la empresa actual
    ''' </summary>
    Friend Sub actualizarEmpresa(bdEmpresa As String, versionActual As Double, ignorarVersion As Boolean)

        ' These fields must be set first, because every company-side helper below reads them
        ' instead of taking parameters.
        bdEmpresaActual = bdEmpresa
        versionEmpresa = versionActual
        ignorarVersionEmpresa = ignorarVersion

        ' The same create-then-ALTER pattern as the common tables, using campoEmpresa so that
        ' ignorarVersion can force the ALTERs.
        Dim tabla As String = "rrhh_conceptos"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(10) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(100) AFTER codigo")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN cotizaCC BOOLEAN DEFAULT True AFTER descripcion")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN cotizaAT BOOLEAN DEFAULT True AFTER cotizaCC")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN tributaIRPF BOOLEAN DEFAULT True AFTER cotizaAT")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN especie BOOLEAN DEFAULT False AFTER tributaIRPF")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN prorrateaDias BOOLEAN DEFAULT True AFTER especie")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN pagaExtra BOOLEAN DEFAULT False AFTER prorrateaDias")
        ' An integer rather than a Boolean. The seed catalog uses 0 for ordinary concepts, 1 for
        ' "Horas extraordinarias" and 2 for "Horas extra fuerza mayor".
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN horaExtra INT(1) DEFAULT 0 AFTER pagaExtra")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN cuentaContable VARCHAR(15) DEFAULT '' AFTER horaExtra")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER cuentaContable")

        ' Called right after the rrhh_conceptos columns are added and before the other tables,
        ' because insertarConcepto names those columns.
        sembrarConceptos()

        tabla = "rrhh_contratos"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN ccc VARCHAR(15) DEFAULT '' AFTER idobrero")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN fechaAlta DATE AFTER ccc")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN fechaBaja DATE AFTER fechaAlta")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN causaBaja VARCHAR(5) DEFAULT '' AFTER fechaBaja")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN claveContrato VARCHAR(5) DEFAULT '100' AFTER causaBaja")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN duracion INT(1) DEFAULT 1 AFTER claveContrato")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN coeficienteParcialidad DECIMAL(6,4) DEFAULT '1' AFTER duracion")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN horasSemana DECIMAL(5,2) DEFAULT '40' AFTER coeficienteParcialidad")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN grupoCotizacion INT(2) DEFAULT 7 AFTER horasSemana")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idconvenio INT(6) DEFAULT 0 AFTER grupoCotizacion")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idcategoria INT(6) DEFAULT 0 AFTER idconvenio")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN cno VARCHAR(10) DEFAULT '' AFTER idcategoria")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN codigoAT VARCHAR(10) DEFAULT '' AFTER cno")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN tipoAtIT DECIMAL(5,2) DEFAULT '0' AFTER codigoAT")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN tipoAtIMS DECIMAL(5,2) DEFAULT '0' AFTER tipoAtIT")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN tipoSalario INT(1) DEFAULT 1 AFTER tipoAtIMS")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN pagasProrrateadas BOOLEAN DEFAULT False AFTER tipoSalario")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN diasVacaciones DECIMAL(5,2) DEFAULT '30' AFTER pagasProrrateadas")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN altaSS BOOLEAN DEFAULT False AFTER diasVacaciones")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN comunicadoSepe BOOLEAN DEFAULT False AFTER altaSS")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN bajaSS BOOLEAN DEFAULT False AFTER comunicadoSepe")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN certificadoEmpresa BOOLEAN DEFAULT False AFTER bajaSS")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT AFTER certificadoEmpresa")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False AFTER observaciones")
        ' This succeeds only where rrhh_obreros already exists in the company database; otherwise
        ' the error is swallowed. Once it exists, deleting a worker cascades to their contracts.
        campoEmpresa("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_obreros_" & tabla & " FOREIGN KEY (idobrero) REFERENCES rrhh_obreros(id) On DELETE CASCADE On UPDATE CASCADE")

        ' Link table carrying an amount for each concept on a contract. Its foreign key cascades
        ' from contracts only.
        tabla = "rrhh_contrato_conceptos"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(6) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idconcepto INT(6) AFTER idcontrato")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(9,2) DEFAULT '0' AFTER idconcepto")
        campoEmpresa("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_contratos_" & tabla & " FOREIGN KEY (idcontrato) REFERENCES rrhh_contratos(id) On DELETE CASCADE On UPDATE CASCADE")

        tabla = "rrhh_contrato_pagas"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(6) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(55) AFTER idcontrato")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(9,2) DEFAULT '0' AFTER descripcion")
        ' Defaults describe a bonus paid in month 12, accrued from month 1 over 12 months.
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN mesPago INT(2) DEFAULT 12 AFTER importe")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN mesInicioDevengo INT(2) DEFAULT 1 AFTER mesPago")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN mesesDevengo INT(2) DEFAULT 12 AFTER mesInicioDevengo")
        campoEmpresa("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_contratos_" & tabla & " FOREIGN KEY (idcontrato) REFERENCES rrhh_contratos(id) On DELETE CASCADE On UPDATE CASCADE")

        ' One row per worker per year holding that year's income-tax withholding data. Deleting a
        ' worker removes these rows through the constraint below.
        tabla = "rrhh_obreros_irpf"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(4) AFTER idobrero")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN situacion INT(1) DEFAULT 3 AFTER ejercicio")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN discapacidad INT(1) DEFAULT 0 AFTER situacion")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN movilidad BOOLEAN DEFAULT False AFTER discapacidad")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN pensionista BOOLEAN DEFAULT False AFTER movilidad")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN desempleado BOOLEAN DEFAULT False AFTER pensionista")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN prestamoVivienda BOOLEAN DEFAULT False AFTER desempleado")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN ceutaMelilla BOOLEAN DEFAULT False AFTER prestamoVivienda")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN pensionCompensatoria DECIMAL(9,2) DEFAULT '0' AFTER ceutaMelilla")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN anualidadesAlimentos DECIMAL(9,2) DEFAULT '0' AFTER pensionCompensatoria")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN tipoVoluntario DECIMAL(5,2) DEFAULT '0' AFTER anualidadesAlimentos")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN nifConyuge VARCHAR(9) DEFAULT '' AFTER tipoVoluntario")
        ' The AFTER clause places fechaComunicacion directly after tipoVoluntario.
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN fechaComunicacion DATE AFTER tipoVoluntario")
        campoEmpresa("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_obreros_" & tabla & " FOREIGN KEY (idobrero) REFERENCES rrhh_obreros(id) On DELETE CASCADE On UPDATE CASCADE")

        ' Each family member row defaults to 'DESCENDIENTE', with porEntero True and convivencia
        ' 1.
        tabla = "rrhh_obreros_familiares"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(12) DEFAULT 'DESCENDIENTE' AFTER idobrero")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN anioNacimiento INT(4) AFTER tipo")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN discapacidad INT(1) DEFAULT 0 AFTER anioNacimiento")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN porEntero BOOLEAN DEFAULT True AFTER discapacidad")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN convivencia INT(2) DEFAULT 1 AFTER porEntero")
        campoEmpresa("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_obreros_" & tabla & " FOREIGN KEY (idobrero) REFERENCES rrhh_obreros(id) On DELETE CASCADE On UPDATE CASCADE")

        ' Each row records a sick-leave process tied to a worker and a contract. Only the worker
        ' link is enforced by a constraint.
        tabla = "rrhh_it_procesos"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(6) AFTER idobrero")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN fechaBaja DATE AFTER idcontrato")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN fechaAlta DATE AFTER fechaBaja")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN contingencia INT(1) DEFAULT 1 AFTER fechaAlta")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN baseReguladoraDiaria DECIMAL(9,2) DEFAULT '0' AFTER contingencia")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN porcentajeComplemento DECIMAL(5,2) DEFAULT '0' AFTER baseReguladoraDiaria")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN complementaPrimerosDias BOOLEAN DEFAULT False AFTER porcentajeComplemento")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT AFTER complementaPrimerosDias")
        campoEmpresa("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_obreros_" & tabla & " FOREIGN KEY (idobrero) REFERENCES rrhh_obreros(id) On DELETE CASCADE On UPDATE CASCADE")

        ' rrhh_nominas is only altered, never created here. Every ADD below succeeds only where
        ' the table already has an idactividad column; otherwise the error is swallowed.
        tabla = "rrhh_nominas"
        ' The new columns default to 0 or False, so rows that already exist receive zero periods
        ' and amounts and calculada False.
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(6) DEFAULT 0 AFTER idactividad")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN periodoAnio INT(4) DEFAULT 0 AFTER idcontrato")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN periodoMes INT(2) DEFAULT 0 AFTER periodoAnio")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN diasCotizados INT(2) DEFAULT 0 AFTER periodoMes")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN diasIT INT(2) DEFAULT 0 AFTER diasCotizados")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN baseCC DECIMAL(9,2) DEFAULT '0' AFTER diasIT")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN baseCP DECIMAL(9,2) DEFAULT '0' AFTER baseCC")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN baseHorasExtra DECIMAL(9,2) DEFAULT '0' AFTER baseCP")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN baseIRPF DECIMAL(9,2) DEFAULT '0' AFTER baseHorasExtra")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN cuotaTrabajador DECIMAL(9,2) DEFAULT '0' AFTER baseIRPF")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN cuotaEmpresa DECIMAL(9,2) DEFAULT '0' AFTER cuotaTrabajador")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN pagoDelegadoIT DECIMAL(9,2) DEFAULT '0' AFTER cuotaEmpresa")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN otrasDeducciones DECIMAL(9,2) DEFAULT '0' AFTER pagoDelegadoIT")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN calculada BOOLEAN DEFAULT False AFTER otrasDeducciones")

        ' A settlement row is tied to a contract by a cascading key. idnomina defaults to 0.
        tabla = "rrhh_finiquitos"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(6) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idnomina INT(6) DEFAULT 0 AFTER idcontrato")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN fechaBaja DATE AFTER idnomina")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN causa INT(2) DEFAULT 1 AFTER fechaBaja")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN diasVacacionesPendientes DECIMAL(6,2) DEFAULT '0' AFTER causa")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN importeVacaciones DECIMAL(9,2) DEFAULT '0' AFTER diasVacacionesPendientes")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN importePagas DECIMAL(9,2) DEFAULT '0' AFTER importeVacaciones")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN indemnizacion DECIMAL(11,2) DEFAULT '0' AFTER importePagas")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN indemnizacionExenta DECIMAL(11,2) DEFAULT '0' AFTER indemnizacion")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN fechaCalculo DATE AFTER indemnizacionExenta")
        campoEmpresa("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_contratos_" & tabla & " FOREIGN KEY (idcontrato) REFERENCES rrhh_contratos(id) On DELETE CASCADE On UPDATE CASCADE")

        ' Lines must come after rrhh_nominas, because their constraint references
        ' rrhh_nominas(id). Deleting a payslip deletes its lines.
        tabla = "rrhh_nominas_lineas"
        crearTablaEmpresa(tabla)
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN idnomina INT(6) AFTER id")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN orden INT(4) DEFAULT 0 AFTER idnomina")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN origen INT(2) DEFAULT 1 AFTER orden")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(10) DEFAULT '' AFTER origen")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN descripcion VARCHAR(155) DEFAULT '' AFTER codigo")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(11,2) DEFAULT '0' AFTER descripcion")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN tipo DECIMAL(6,2) DEFAULT '0' AFTER base")
        campoEmpresa("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(11,2) DEFAULT '0' AFTER tipo")
        campoEmpresa("ALTER TABLE " & tabla & " ADD CONSTRAINT rrhh_nominas_" & tabla & " FOREIGN KEY (idnomina) REFERENCES rrhh_nominas(id) On DELETE CASCADE On UPDATE CASCADE")

    End Sub

    '''<summary>Siembra el catalogo basico de conceptos si la tabla esta vacia</summary>
    Private Sub sembrarConceptos()

        Try
            ' The catalog is seeded only when rrhh_conceptos has no rows at all, so concepts the
            ' user has added or edited are never overwritten.
            Dim datos = modConexionServer.consultar("SELECT id FROM rrhh_conceptos LIMIT 1", bdEmpresaActual)
            If datos.Rows.Count > 0 Then Exit Sub

            ' The arguments are, in order: code, description, cotizaCC, cotizaAT, tributaIRPF,
            ' especie, prorrateaDias, pagaExtra, horaExtra, account. For example, "010"
            ' contributes and is taxed, is not prorated by days and is marked as an extra payment.
            ' "050" does none of these and uses account "641", while every other concept uses
            ' "640".
            insertarConcepto("001", "Salario base", True, True, True, False, True, False, 0, "640")
            insertarConcepto("002", "Plus convenio", True, True, True, False, True, False, 0, "640")
            insertarConcepto("003", "Antigüedad", True, True, True, False, True, False, 0, "640")
            insertarConcepto("004", "Complemento personal", True, True, True, False, True, False, 0, "640")
            insertarConcepto("005", "Prorrata pagas extra", True, True, True, False, True, False, 0, "640")
            insertarConcepto("010", "Paga extra de verano", True, True, True, False, False, True, 0, "640")
            insertarConcepto("011", "Paga extra de Navidad", True, True, True, False, False, True, 0, "640")
            insertarConcepto("020", "Horas extraordinarias", True, True, True, False, False, False, 1, "640")
            insertarConcepto("021", "Horas extra fuerza mayor", True, True, True, False, False, False, 2, "640")
            insertarConcepto("030", "Plus transporte (exento)", False, False, False, False, True, False, 0, "640")
            insertarConcepto("031", "Dietas exentas", False, False, False, False, False, False, 0, "640")
            insertarConcepto("032", "Dietas sujetas", True, True, True, False, False, False, 0, "640")
            insertarConcepto("040", "Retribución en especie", True, True, True, True, False, False, 0, "640")
            insertarConcepto("050", "Indemnización exenta", False, False, False, False, False, False, 0, "641")
            ' If one insert throws, the ones after it are skipped and the rows already written
            ' stay. The table is then not empty, so later calls skip seeding.
            insertarConcepto("060", "Vacaciones no disfrutadas", True, True, True, False, False, False, 0, "640")

        Catch ex As Exception
        End Try

    End Sub

    Private Sub insertarConcepto(codigo As String, descripcion As String, cc As Boolean, at As Boolean, irpf As Boolean, especie As Boolean, dias As Boolean, paga As Boolean, horaExtra As Integer, cuenta As String)
        ' Maps a Boolean to the literal 1 or 0 used in the SQL text for the BOOLEAN columns.
        Dim bit = Function(v As Boolean) If(v, "1", "0")
        ' papelera is not listed, so it takes its column default of False.
        modConexionServer.execSql("INSERT INTO rrhh_conceptos (codigo, descripcion, cotizaCC, cotizaAT, tributaIRPF, especie, prorrateaDias, pagaExtra, horaExtra, cuentaContable) " &
            "VALUES ('" & codigo & "', '" & descripcion & "', " & bit(cc) & ", " & bit(at) & ", " & bit(irpf) & ", " & bit(especie) & ", " & bit(dias) & ", " & bit(paga) & ", " & horaExtra & ", '" & cuenta & "')", bdEmpresaActual)
    End Sub

    '''<summary>Crea una tabla en la bd comun si no existe</summary>
    Private Sub crearTablaComun(nombre As String)
        ' This runs regardless of version. IF NOT EXISTS leaves an existing table untouched, and
        ' any other error is discarded.
        Try
            modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & nombre & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", modConexionServer.bdComunServer)
        Catch ex As Exception
        End Try
    End Sub

    '''<summary>Crea una tabla en la bd de la empresa si no existe</summary>
    Private Sub crearTablaEmpresa(nombre As String)
        ' Targets bdEmpresaActual, so actualizarEmpresa must have set that field first.
        Try
            modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & nombre & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdEmpresaActual)
        Catch ex As Exception
        End Try
    End Sub

    '''<summary>Ejecuta sentencia alter table sobre bd comun</summary>
    Private Sub campoComun(sql As String)
        ' The inclusive comparison means a stored version equal to VERSION_NOMINAS still reapplies
        ' the ALTERs. Errors such as a duplicate column are ignored, which keeps reruns harmless.
        If versionComun <= VERSION_NOMINAS Then
            Try
                modConexionServer.execSql(sql, modConexionServer.bdComunServer)
            Catch ex As Exception
            End Try
        End If
    End Sub

    '''<summary>Ejecuta sentencia alter table sobre bd de la empresa</summary>
    Private Sub campoEmpresa(sql As String)
        ' OrElse short-circuits, so when ignorarVersionEmpresa is True the stored version is not
        ' consulted.
        If ignorarVersionEmpresa OrElse versionEmpresa <= VERSION_NOMINAS Then
            Try
                modConexionServer.execSql(sql, bdEmpresaActual)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Formats a decimal for SQL text with the invariant culture, so the separator is always a
    ''' point. For example, 0.2360 becomes "0.2360" rather than "0,2360".
    ''' </summary>
    Friend Function Num(valor As Decimal) As String
        Return valor.ToString(CultureInfo.InvariantCulture)
    End Function

End Module
