' Stores and reads the capital-income data behind models 123 and 193: payees, individual
' settlements with their journal entries, and a yearly model 193 header row. Every public entry
' point first calls RcmAsegurarTablas, which creates or widens the tables once per company
' database. A settlement is written to rcm_liquidaciones and then tied to a cont_asientos entry
' whose origen is RCM_ORIGEN_ASIENTO and whose idorigen is the settlement id. That link decides
' what counts in the listings and in model 193. The tax amounts are computed in the
' CapitalMobiliario class; this module only persists them, or derives them from entry lines when
' an entry comes from a template.
Imports System.Globalization

''' <summary>
''' Persistencia de perceptores, liquidaciones y presentaciones del modelo 193
''' de Capital Mobiliario. Las reglas fiscales están en la clase pura
''' <see cref="CapitalMobiliario"/>.
''' </summary>
Friend Module modCapitalMobiliario

    ''' <summary>
    ''' Written to cont_asientos.origen and matched in every query here, so changing it orphans the
    ''' entries already saved.
    ''' </summary>
    Friend Const RCM_ORIGEN_ASIENTO As String = "Capital Mobiliario"
    ''' <summary>
    ''' Holds the bdEmpresaServer values whose tables were already checked during this process.
    ''' </summary>
    Private ReadOnly _revisadas As New HashSet(Of String)()

    ''' <summary>
    ''' Checks the tables for the current company database at most once per process. The value is
    ''' added to _revisadas only after every statement succeeds, so a failure is retried on the next
    ''' call.
    ''' </summary>
    Friend Sub RcmAsegurarTablas()
        ' Una sola vez por empresa y proceso
        If _revisadas.Contains(bdEmpresaServer) Then Exit Sub

        ' CREATE TABLE IF NOT EXISTS leaves existing tables and their data untouched. The unique
        ' index on ejercicio allows one model 193 row per year.
        Dim sentencias() As String = {
            "CREATE TABLE IF NOT EXISTS rcm_perceptores (" &
            "id INT(11) NOT NULL AUTO_INCREMENT, " &
            "nif VARCHAR(15) DEFAULT '', " &
            "nombre VARCHAR(100) DEFAULT '', " &
            "apellido1 VARCHAR(60) DEFAULT '', " &
            "apellido2 VARCHAR(60) DEFAULT '', " &
            "nifRepresentante VARCHAR(15) DEFAULT '', " &
            "direccion VARCHAR(150) DEFAULT '', " &
            "codigoPostal VARCHAR(10) DEFAULT '', " &
            "poblacion VARCHAR(60) DEFAULT '', " &
            "provincia VARCHAR(2) DEFAULT '', " &
            "clave VARCHAR(1) DEFAULT 'B', " &
            "naturaleza INT(2) DEFAULT 3, " &
            "porcentaje DECIMAL(5,2) DEFAULT '19', " &
            "cuentaCargo VARCHAR(15) DEFAULT '', " &
            "cuentaLiquido VARCHAR(15) DEFAULT '', " &
            "iban VARCHAR(34) DEFAULT '', " &
            "email VARCHAR(100) DEFAULT '', " &
            "observaciones TEXT, " &
            "papelera BOOLEAN DEFAULT False, " &
            "PRIMARY KEY (id))",
            "CREATE TABLE IF NOT EXISTS rcm_liquidaciones (" &
            "id INT(11) NOT NULL AUTO_INCREMENT, " &
            "idperceptor INT(11) DEFAULT 0, " &
            "fecha DATE, " &
            "clave VARCHAR(1) DEFAULT 'B', " &
            "naturaleza INT(2) DEFAULT 3, " &
            "tipoPercepcion INT(1) DEFAULT 1, " &
            "concepto VARCHAR(150) DEFAULT '', " &
            "importe DECIMAL(12,2) DEFAULT '0', " &
            "reducciones DECIMAL(12,2) DEFAULT '0', " &
            "base DECIMAL(12,2) DEFAULT '0', " &
            "porcentaje DECIMAL(5,2) DEFAULT '19', " &
            "retencion DECIMAL(12,2) DEFAULT '0', " &
            "liquido DECIMAL(12,2) DEFAULT '0', " &
            "cuentaCargo VARCHAR(15) DEFAULT '', " &
            "cuentaLiquido VARCHAR(15) DEFAULT '', " &
            "idactividad INT(11) DEFAULT 0, " &
            "idasiento INT(11) DEFAULT 0, " &
            "PRIMARY KEY (id), INDEX idx_rcm_fecha (fecha), INDEX idx_rcm_perceptor (idperceptor))",
            "CREATE TABLE IF NOT EXISTS rcm_modelo193 (" &
            "id INT(11) NOT NULL AUTO_INCREMENT, " &
            "ejercicio INT(4) DEFAULT 0, " &
            "numeroJustificante VARCHAR(13) DEFAULT '', " &
            "naturalezaS BOOLEAN DEFAULT True, " &
            "presentado BOOLEAN DEFAULT False, " &
            "fechaPresentacion DATE, " &
            "PRIMARY KEY (id), UNIQUE INDEX ux_rcm_modelo193 (ejercicio))"}
        For Each sentencia In sentencias
            execSql(sentencia, bdEmpresaServer)
        Next

        ' Columnas de dirección completa en perceptores
        Dim columnas As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' Column names are read once, before any ALTER. The later provincia check therefore uses
        ' this snapshot.
        For Each fila As DataRow In consultar("SHOW COLUMNS FROM rcm_perceptores", bdEmpresaServer).Rows
            columnas.Add(fila("Field").ToString())
        Next
        ' These columns are added only when missing, so databases created before them gain the
        ' columns without losing rows.
        Dim ampliacion As (campo As String, definicion As String)() = {
            ("via", "VARCHAR(5) DEFAULT ''"),
            ("numero", "VARCHAR(10) DEFAULT ''"),
            ("escalera", "VARCHAR(10) DEFAULT ''"),
            ("piso", "VARCHAR(10) DEFAULT ''"),
            ("puerta", "VARCHAR(10) DEFAULT ''"),
            ("pais", "VARCHAR(60) DEFAULT 'ESPAÑA'"),
            ("telefono", "VARCHAR(20) DEFAULT ''"),
            ("telefono2", "VARCHAR(20) DEFAULT ''"),
            ("fax", "VARCHAR(20) DEFAULT ''")}
        For Each campo In ampliacion
            If Not columnas.Contains(campo.campo) Then
                execSql("ALTER TABLE rcm_perceptores ADD COLUMN " & campo.campo & " " & campo.definicion, bdEmpresaServer)
            End If
        Next
        ' Older tables declared provincia as VARCHAR(2). When the reported type contains "(2)", it
        ' is widened to 60 characters so it can hold a province name as well as a code.
        If columnas.Contains("provincia") Then
            Dim tipo = consultar("SHOW COLUMNS FROM rcm_perceptores LIKE 'provincia'", bdEmpresaServer)
            If tipo.Rows.Count > 0 AndAlso tipo.Rows(0)("Type").ToString().ToLower().Contains("(2)") Then
                execSql("ALTER TABLE rcm_perceptores MODIFY provincia VARCHAR(60) DEFAULT ''", bdEmpresaServer)
            End If
        End If

        _revisadas.Add(bdEmpresaServer)
    End Sub

    ''' <summary>
    ''' Shows the capital-income form as a child that fills a modal host window. The Using block
    ''' disposes both when the dialog closes.
    ''' </summary>
    Friend Sub RcmAbrirRendimientos(ejercicio As Integer, idLiquidacion As Integer, idActividad As Integer)
        RcmAsegurarTablas()
        Using pantalla As New Form()
            modAsesoriaUI.prepararFormulario(pantalla, "Rendimientos del capital mobiliario", 1250, 720,
                                             modAsesoriaUI.IconoAsesoria("capital"),
                                             "Intereses, dividendos y otras rentas con retención · modelos 123 y 193")
            ' TopLevel False is required before a Form can be added to another form's Controls.
            Dim formulario As New frmRendimientosCapital() With {
                .TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill,
                .Ejercicio = ejercicio, .IdInicial = idLiquidacion, .IdActividadInicial = idActividad}
            pantalla.Controls.Add(formulario)
            ' The child is shown from the host's Load event, so it appears only when the dialog is
            ' actually opening.
            AddHandler pantalla.Load, Sub() formulario.Show()
            pantalla.ShowDialog()
        End Using
    End Sub

#Region "Perceptores"

    ''' <summary>
    ''' Returns payees that are not in the bin, sorted by surnames and name. The extra texto column
    ''' reads "apellido1 apellido2 nombre - nif" for display in lists.
    ''' </summary>
    Friend Function RcmPerceptores() As DataTable
        RcmAsegurarTablas()
        Return consultar("SELECT *, TRIM(CONCAT(IFNULL(apellido1,''),' ',IFNULL(apellido2,''),' ',IFNULL(nombre,''),' - ',IFNULL(nif,''))) texto " &
                         "FROM rcm_perceptores WHERE papelera=0 " &
                         "ORDER BY apellido1, apellido2, nombre", bdEmpresaServer)
    End Function

    ''' <summary>
    ''' Builds the name as surnames first, then the given name. Trim only removes outer spaces, so
    ''' an empty middle part leaves two spaces inside.
    ''' </summary>
    Friend Function RcmNombreAeat(r As DataRow) As String
        Return (RcmTexto(r, "apellido1") & " " & RcmTexto(r, "apellido2") & " " & RcmTexto(r, "nombre")).Trim()
    End Function

    ''' <summary>
    ''' Returns "" for a null row, a missing column or a DBNull value, so callers can read optional
    ''' columns without checks.
    ''' </summary>
    Friend Function RcmTexto(r As DataRow, campo As String) As String
        If r Is Nothing OrElse Not r.Table.Columns.Contains(campo) OrElse IsDBNull(r(campo)) Then
            Return ""
        Else
            Return r(campo).ToString().Trim()
        End If
    End Function

    ''' <summary>
    ''' Same rule as RcmTexto, returning 0 for a null row, a missing column or a DBNull value.
    ''' </summary>
    Friend Function RcmNumero(r As DataRow, campo As String) As Decimal
        If r Is Nothing OrElse Not r.Table.Columns.Contains(campo) OrElse IsDBNull(r(campo)) Then
            Return 0D
        Else
            Return CDec(r(campo))
        End If
    End Function

#End Region

#Region "Liquidaciones"

    ''' <summary>
    ''' Lists the year's settlements, first of January to 31 December inclusive, by date and then
    ''' id. The LEFT JOIN keeps settlements whose payee row is gone; their perceptor text is then
    ''' empty. tieneAsiento is the count of linked entries, so 0 means the entry was deleted
    ''' elsewhere.
    ''' </summary>
    Friend Function RcmLiquidaciones(ejercicio As Integer) As DataTable
        RcmAsegurarTablas()
        ' tieneAsiento: el asiento sigue existiendo en cont_asientos
        Return consultar("SELECT l.*, TRIM(CONCAT(IFNULL(p.apellido1,''),' ',IFNULL(p.apellido2,''),' ',IFNULL(p.nombre,''))) perceptor, p.nif, " &
                         "(SELECT COUNT(*) FROM cont_asientos a WHERE a.origen='" & RCM_ORIGEN_ASIENTO & "' AND a.idorigen=l.id) tieneAsiento " &
                         "FROM rcm_liquidaciones l LEFT JOIN rcm_perceptores p ON l.idperceptor=p.id " &
                         "WHERE l.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' " &
                         "ORDER BY l.fecha, l.id", bdEmpresaServer)
    End Function

#End Region

#Region "Asientos"

    ''' <summary>
    ''' Datos de una liquidación. Los importes llegan ya calculados: esta clase
    ''' guarda, de la clase pura de cálculo.
    ''' </summary>
    Friend Class RcmDatosLiquidacion
        ''' <summary>
        ''' 0 marks a new settlement. GuardarFilaLiquidacion replaces it with the stored id.
        ''' </summary>
        Public Id As Integer
        Public IdPerceptor As Integer
        Public Fecha As Date
        Public Clave As String = "B"
        Public Naturaleza As Integer = 3
        Public Concepto As String = ""
        ''' <summary>
        ''' Supplies the amount columns: importe, reducciones, base, porcentaje, retencion and
        ''' liquido.
        ''' </summary>
        Public Importes As CapitalMobiliario.ImportesLiquidacion
        Public CuentaCargo As String = ""
        Public CuentaLiquido As String = ""
        Public IdActividad As Integer
    End Class

    ''' <summary>
    ''' A template entry line. A positive Importe is a debit and a negative one a credit, as the
    ''' checks in RcmGrabarAsientoPlantilla expect.
    ''' </summary>
    Friend Class RcmLineaAsiento
        Public IdSubcuenta As Integer
        Public Concepto As String = ""
        Public Importe As Decimal
    End Class

    ''' <summary>
    ''' Guarda una liquidación y contabiliza el rendimiento. No calcula
    ''' nada: los importes llegan de <see cref="CapitalMobiliario.CalculoLiquidacion"/>.
    ''' </summary>
    Friend Function RcmGuardarLiquidacion(d As RcmDatosLiquidacion) As Integer
        ' The row must be saved first, because the posting call needs the settlement id. d.Id is
        ' also updated, so the caller's object keeps the new id.
        d.Id = GuardarFilaLiquidacion(d)
        rendimientoCapitalMobiliario(d.Id)
        Return d.Id
    End Function

    ''' <summary>
    ''' Inserts when d.Id is 0 and updates otherwise. Both use the same SET list, and tipoPercepcion
    ''' is always written as 1.
    ''' </summary>
    Private Function GuardarFilaLiquidacion(d As RcmDatosLiquidacion) As Integer
        RcmAsegurarTablas()
        Dim i = d.Importes
        Dim datos = "idperceptor=" & d.IdPerceptor & ", fecha='" & d.Fecha.ToString("yyyy-MM-dd") & "', " &
            "clave='" & Sql(d.Clave) & "', naturaleza=" & d.Naturaleza & ", tipoPercepcion=1, " &
            "concepto='" & Sql(d.Concepto) & "', importe=" & Num(i.Integro) & ", " &
            "reducciones=" & Num(i.Reducciones) & ", base=" & Num(i.Base) & ", " &
            "porcentaje=" & Num(i.Porcentaje) & ", retencion=" & Num(i.Retencion) & ", " &
            "liquido=" & Num(i.Liquido) & ", cuentaCargo='" & Sql(d.CuentaCargo) & "', " &
            "cuentaLiquido='" & Sql(d.CuentaLiquido) & "', idactividad=" & d.IdActividad
        If d.Id = 0 Then
            execSql("INSERT INTO rcm_liquidaciones SET " & datos, bdEmpresaServer)
            ' The new id is read back as the highest id for this payee.
            d.Id = CInt(consultar("SELECT MAX(id) id FROM rcm_liquidaciones WHERE idperceptor=" & d.IdPerceptor, bdEmpresaServer).Rows(0)("id"))
        Else
            execSql("UPDATE rcm_liquidaciones SET " & datos & " WHERE id=" & d.Id, bdEmpresaServer)
        End If
        Return d.Id
    End Function

    ''' <summary>
    ''' Traslada un asiento creado desde una plantilla a una liquidación de capital
    ''' mobiliario. La plantilla trae las cuentas y los conceptos por defecto.
    ''' </summary>
    Friend Sub RcmGrabarAsientoPlantilla(idAsiento As Integer, ByRef idLiquidacion As Integer, fecha As Date, idActividad As Integer, lineas As List(Of RcmLineaAsiento))
        ' Builds or rebuilds a settlement and its entry from template lines. idLiquidacion is
        ' ByRef, so the caller receives the settlement id actually used. An empty line list stops
        ' here before any write.
        RcmAsegurarTablas()
        If lineas.Count = 0 Then Throw New ApplicationException("El asiento no tiene importes.")

        ' Cuentas del asiento
        Dim idsCuenta = String.Join(",", lineas.Select(Function(l) l.IdSubcuenta).Distinct())
        Dim subcuentas = consultar("SELECT id, subcuenta, origen, idorigen FROM cont_subcuentas WHERE id IN (" & idsCuenta & ")", bdEmpresaServer)
        ' Returns the subaccount code for an id, or "" when it is not in the loaded set, so prefix
        ' tests on unknown ids are False.
        Dim subcuentaDe As Func(Of Integer, String) = Function(id)
                                                          Dim filas = subcuentas.Select("id=" & id)
                                                          Return If(filas.Length > 0, filas(0)("subcuenta").ToString(), "")
                                                      End Function

        ' Perceptor: la del 528 del asiento
        Dim idPerceptor = 0
        Dim cuentaPerceptor = ""
        ' The payee is taken from the first line whose subaccount has origen "perceptor" and a
        ' non-zero idorigen; that code also becomes the net-amount account.
        For Each l In lineas
            Dim filas = subcuentas.Select("id=" & l.IdSubcuenta)
            If filas.Length > 0 AndAlso filas(0)("origen").ToString() = "perceptor" AndAlso CInt(filas(0)("idorigen")) <> 0 Then
                idPerceptor = CInt(filas(0)("idorigen"))
                cuentaPerceptor = filas(0)("subcuenta").ToString()
                Exit For
            End If
        Next
        If idPerceptor = 0 Then
            Throw New ApplicationException("Falta la subcuenta 528 del perceptor." & vbCrLf &
                "Al crear la subcuenta 528, Editar cuenta pide el NIF del perceptor.")
        End If

        ' Totales
        Dim integro = lineas.Where(Function(l) l.Importe > 0).Sum(Function(l) l.Importe)
        ' Gross is the sum of the debit lines, and retention is the negated sum of lines on 4751
        ' codes. For example, lines +1000, -190 on 4751 and -810 on the payee account give gross
        ' 1000, retention 190 and net 810.
        Dim retencion = -lineas.Where(Function(l) subcuentaDe(l.IdSubcuenta).StartsWith("4751")).Sum(Function(l) l.Importe)
        If integro <= 0 Then Throw New ApplicationException("Falta el importe íntegro en el debe.")
        If retencion < 0 Then Throw New ApplicationException("La retención (4751) debe ir en el haber.")
        ' The charge account is the first debit line in list order, and its concept becomes the
        ' settlement concept.
        Dim cuentaCargo = subcuentaDe(lineas.First(Function(l) l.Importe > 0).IdSubcuenta)

        ' Clave: la del perceptor; los dividendos de cartera propia van en A
        Dim perceptor = consultar("SELECT * FROM rcm_perceptores WHERE id=" & idPerceptor, bdEmpresaServer).Rows(0)
        ' The payee row is expected to exist, since it was found through its subaccount. A blank
        ' stored key falls back to B.
        Dim claveGuardada = RcmTexto(perceptor, "clave")
        If claveGuardada = "" Then claveGuardada = "B"
        Dim clave = claveGuardada
        ' A charge account starting with 526 forces key A. Because 526 and 66 prefixes cannot both
        ' match, the next line only turns a stored A back to B for 66 accounts.
        If cuentaCargo.StartsWith("526") Then clave = "A"
        If clave = "A" AndAlso cuentaCargo.StartsWith("66") Then clave = "B"
        ' Si la nueva clave ya no es la guardada en el perceptor, su naturaleza
        ' anterior no vale
        Dim naturaleza = CInt(RcmNumero(perceptor, "naturaleza"))
        ' A stored naturaleza of 0, or a key that differs from the stored one, falls back to
        ' CapitalMobiliario's default for the key.
        If naturaleza = 0 OrElse clave <> claveGuardada Then naturaleza = CapitalMobiliario.ClavesCapitalMobiliario.NaturalezaPorDefecto(clave)

        ' Porcentaje: el de la cuenta 4751
        Dim porcentaje = Math.Round(retencion * 100 / integro, 2, MidpointRounding.AwayFromZero)
        Dim porcentajePerceptor = RcmNumero(perceptor, "porcentaje")
        If CapitalMobiliario.CalculoLiquidacion.DesdeIntegro(integro, porcentajePerceptor, 0D).Retencion = retencion Then porcentaje = porcentajePerceptor

        ' Asiento existente, si lo hay
        If idLiquidacion = 0 AndAlso idAsiento <> 0 Then
            Dim actual = consultar("SELECT idorigen FROM cont_asientos WHERE id=" & idAsiento & " AND origen='" & RCM_ORIGEN_ASIENTO & "'", bdEmpresaServer)
            If actual.Rows.Count > 0 Then idLiquidacion = CInt(actual.Rows(0)("idorigen"))
        End If

        Dim datos As New RcmDatosLiquidacion() With {
            .Id = idLiquidacion, .IdPerceptor = idPerceptor, .Fecha = fecha,
            .Clave = clave, .Naturaleza = naturaleza,
            .Concepto = lineas.First(Function(l) l.Importe > 0).Concepto,
            .Importes = New CapitalMobiliario.ImportesLiquidacion() With {
                .Integro = integro, .Reducciones = 0, .Base = integro,
                .Porcentaje = porcentaje, .Retencion = retencion, .Liquido = integro - retencion},
            .CuentaCargo = cuentaCargo, .CuentaLiquido = cuentaPerceptor, .IdActividad = idActividad}
        ' The settlement row is saved before the entry, because the entry stores its id in
        ' idorigen.
        idLiquidacion = GuardarFilaLiquidacion(datos)

        Dim fechaSql = fecha.ToString("yyyy-MM-dd")
        If idAsiento = 0 Then
            execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, idactividad, orden, idusuario, registro) " &
                    "VALUES ('" & fechaSql & "', '" & RCM_ORIGEN_ASIENTO & "', " & idLiquidacion & ", " & idPerceptor & ", " & idActividad & ", 1, " & RWUSUARIOACTIVO("id") & ", NOW())", bdEmpresaServer)
            ' The new entry id is read back as the highest id with this origin and settlement.
            idAsiento = CInt(consultar("SELECT MAX(id) id FROM cont_asientos WHERE origen='" & RCM_ORIGEN_ASIENTO & "' AND idorigen=" & idLiquidacion, bdEmpresaServer).Rows(0)("id"))
        Else
            execSql("UPDATE cont_asientos SET fecha='" & fechaSql & "', origen='" & RCM_ORIGEN_ASIENTO & "', idorigen=" & idLiquidacion & ", idsujeto=" & idPerceptor & ", idactividad=" & idActividad & ", orden=1, idusuario=" & RWUSUARIOACTIVO("id") & ", registro=NOW() WHERE id=" & idAsiento, bdEmpresaServer)
            ' An existing entry keeps its id, but all its lines are deleted and rewritten from the
            ' template lines.
            execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idAsiento, bdEmpresaServer)
        End If

        ' Apuntes: la retención lleva los modelos de donde sale su casilla
        Dim modelosRetencion = "123" & CapitalMobiliario.ClavesCapitalMobiliario.GrupoModelo123(clave) & ",193"
        Dim n = 0
        For Each l In lineas
            Dim codigo = subcuentaDe(l.IdSubcuenta)
            Dim esRetencion = codigo.StartsWith("4751")
            Dim modelos = If(l.Importe > 0 OrElse esRetencion, modelosRetencion, "")
            ' The concept is cut to 150 characters. The ret column holds the rate only on
            ' retention lines, and linea numbers the lines from 0 in list order.
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, modelos, ret, linea) VALUES " _
                    & "(" & idAsiento & ", " & l.IdSubcuenta & ", '" & Sql(Left(l.Concepto, 150)) & "', " _
                    & Num(l.Importe) & ", '" & modelos & "', " & Num(If(esRetencion, porcentaje, 0D)) & ", " & n & ")", bdEmpresaServer)
            ' Any subaccount whose code starts with 4 is flagged as not revised after being posted
            ' to.
            If codigo.StartsWith("4") Then
                execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & l.IdSubcuenta, bdEmpresaServer)
            End If
            n += 1
        Next
        ' Closes the two-way link by storing the entry id on the settlement.
        execSql("UPDATE rcm_liquidaciones SET idasiento=" & idAsiento & " WHERE id=" & idLiquidacion, bdEmpresaServer)
    End Sub

    ''' <summary>
    ''' Removes the entry before the row, so no entry remains pointing at a missing settlement.
    ''' </summary>
    Friend Sub RcmEliminarLiquidacion(id As Integer)
        RcmAsegurarTablas()
        RcmBorrarAsiento(id)
        execSql("DELETE FROM rcm_liquidaciones WHERE id=" & id, bdEmpresaServer)
    End Sub

    ''' <summary>
    ''' Deletes the lines before the entries, because the subquery finds the lines through those
    ''' same entries.
    ''' </summary>
    Friend Sub RcmBorrarAsiento(idLiquidacion As Integer)
        execSql("DELETE FROM cont_apuntes WHERE idasiento IN (SELECT id FROM cont_asientos WHERE origen='" & RCM_ORIGEN_ASIENTO & "' AND idorigen=" & idLiquidacion & ")", bdEmpresaServer)
        execSql("DELETE FROM cont_asientos WHERE origen='" & RCM_ORIGEN_ASIENTO & "' AND idorigen=" & idLiquidacion, bdEmpresaServer)
    End Sub

#End Region

#Region "Modelo 123"

    ''' <summary>
    ''' Quarter label from the month, (month - 1) \ 3 + 1: May gives (4 \ 3) + 1 = 2, so "2T";
    ''' December gives "4T".
    ''' </summary>
    Friend Function RcmTrimestre(fecha As Date) As String
        Return (((fecha.Month - 1) \ 3) + 1).ToString() & "T"
    End Function

    ''' <summary>
    ''' True when a model 123 return for that year and quarter loads. Any exception from the load is
    ''' reported as not presented.
    ''' </summary>
    Friend Function Modelo123Presentado(fecha As Date) As Boolean
        Try
            Return modModelosAeat.CargarPresentada("123", fecha.Year, RcmTrimestre(fecha)) IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Modelo 193"

    ''' <summary>
    ''' Datos por perceptor y clave de renta para el modelo 193.
    ''' </summary>
    Friend Function RcmDatosModelo193(ejercicio As Integer) As DataTable
        ' One row per payee, key and naturaleza, totalling only settlements that still have a
        ' linked entry. porcentaje comes from the group's latest settlement in the year, by date
        ' and then id. pagos counts the settlements.
        RcmAsegurarTablas()
        ' Solo cuenta lo que tiene asiento
        Return consultar("SELECT p.id idperceptor, p.nif, p.nifRepresentante, p.nombre, p.apellido1, p.apellido2, p.provincia, p.codigoPostal, " &
                         "l.clave, l.naturaleza, SUM(l.importe) importe, SUM(l.reducciones) reducciones, SUM(l.base) base, SUM(l.retencion) retencion, " &
                         "(SELECT l2.porcentaje FROM rcm_liquidaciones l2 WHERE l2.idperceptor=p.id AND l2.clave=l.clave AND l2.naturaleza=l.naturaleza  " &
                         " AND l2.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' ORDER BY l2.fecha DESC, l2.id DESC LIMIT 1) porcentaje, " &
                         "MAX(l.fecha) ultimaFecha, COUNT(*) pagos " &
                         "FROM rcm_liquidaciones l JOIN rcm_perceptores p ON l.idperceptor=p.id " &
                         "WHERE l.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' " &
                         "AND EXISTS (SELECT 1 FROM cont_asientos a WHERE a.origen='" & RCM_ORIGEN_ASIENTO & "' AND a.idorigen=l.id) " &
                         "GROUP BY p.id, l.clave, l.naturaleza ORDER BY p.apellido1, p.apellido2, p.nombre, l.clave, l.naturaleza", bdEmpresaServer)
    End Function

    ''' <summary>
    ''' Retenciones e ingresos a cuenta ya presentados en el modelo 123 del
    ''' ejercicio, sumando sus cuatro trimestres.
    ''' </summary>
    Friend Function RetencionesPresentadas123(ejercicio As Integer, ByRef periodos As Integer) As Decimal
        ' Adds box "09" from each quarterly model 123 that loads, and counts them in periodos. For
        ' example, only 1T and 3T presented gives periodos = 2. A quarter that throws is skipped
        ' as if not presented.
        Dim retenciones = 0D
        periodos = 0
        For Each periodo As String In {"1T", "2T", "3T", "4T"}
            Try
                Dim declaracion = modModelosAeat.CargarPresentada("123", ejercicio, periodo)
                If declaracion IsNot Nothing Then
                    retenciones += declaracion.Valor("09")
                    periodos += 1
                End If
            Catch ex As Exception
            End Try
        Next
        Return retenciones
    End Function

    ''' <summary>
    ''' Returns the year's model 193 row, creating it on first use. The default number is "193", the
    ''' year in four digits and "000001": 3 + 4 + 6 = 13 digits, which passes the check in
    ''' ValidarModelo193.
    ''' </summary>
    Friend Function RcmFilaModelo193(ejercicio As Integer) As DataRow
        RcmAsegurarTablas()
        Dim tabla = consultar("SELECT * FROM rcm_modelo193 WHERE ejercicio=" & ejercicio, bdEmpresaServer)
        If tabla.Rows.Count = 0 Then
            execSql("INSERT INTO rcm_modelo193 (ejercicio, numeroJustificante, naturalezaS, presentado) " &
                    "VALUES (" & ejercicio & ", '193" & ejercicio.ToString("0000") & "000001', 1, 0)", bdEmpresaServer)
            tabla = consultar("SELECT * FROM rcm_modelo193 WHERE ejercicio=" & ejercicio, bdEmpresaServer)
        End If
        Return tabla.Rows(0)
    End Function

    Friend Sub RcmGuardarModelo193(ejercicio As Integer, justificante As String, naturalezaS As Boolean, presentado As Boolean)
        ' Makes sure the row exists, because the UPDATE below would change nothing for a year with
        ' no row.
        RcmFilaModelo193(ejercicio)
        ' fechaPresentacion is set to today whenever presentado is saved as true, and cleared
        ' otherwise. Saving an already presented year again therefore moves its date.
        execSql("UPDATE rcm_modelo193 SET numeroJustificante='" & Sql(justificante) & "', naturalezaS=" & If(naturalezaS, "1", "0") & ", " &
                "presentado=" & If(presentado, "1", "0") & ", fechaPresentacion=" & If(presentado, "CURDATE()", "NULL") & " WHERE ejercicio=" & ejercicio, bdEmpresaServer)
    End Sub

    ''' <summary>
    ''' Provincia AEAT de un perceptor. El campo llega como código o derivarse del código postal.
    ''' </summary>
    Friend Function ProvinciaPerceptor(r As DataRow) As String
        ' Keeps only the digits of the stored province. If none remain, the first two digits of
        ' the postal code are used, so a code beginning 46 gives "46". With fewer than two digits
        ' the result is "".
        Dim provincia = CapitalMobiliario.Fichero193.SoloDigitos(RcmTexto(r, "provincia"))
        If provincia = "" Then
            Dim cp = CapitalMobiliario.Fichero193.SoloDigitos(RcmTexto(r, "codigoPostal"))
            If cp.Length >= 2 Then provincia = cp.Substring(0, 2)
        End If
        Return provincia
    End Function

    ''' <summary>
    ''' Controles previos al fichero del 193. Devuelve la lista de
    ''' incidencias; vacía significa que se puede generar.
    ''' </summary>
    Friend Function ValidarModelo193(d As CapitalMobiliario.Declarante193, lista As List(Of CapitalMobiliario.Perceptor193)) As List(Of String)
        ' Collects every problem rather than stopping at the first, so the user sees them all
        ' together.
        Dim avisos As New List(Of String)
        If d.Nif.Trim() = "" Then avisos.Add("Falta el NIF de la empresa.")
        If CapitalMobiliario.Fichero193.SoloDigitos(d.Telefono).Length <> 9 Then avisos.Add("Falta el teléfono de contacto (9 dígitos) en Obligaciones de la empresa.")
        If d.PersonaContacto.Trim() = "" Then avisos.Add("Falta la persona de contacto en Obligaciones de la empresa.")
        ' The number is checked after stripping non-digits, so separators typed by the user do not
        ' count toward the 13 digits.
        Dim justificante = CapitalMobiliario.Fichero193.SoloDigitos(d.NumeroJustificante)
        If justificante.Length <> 13 OrElse Not justificante.StartsWith("193") Then
            avisos.Add("El número identificativo de la declaración debe tener 13 dígitos y empezar por 193.")
        End If
        If lista.Count = 0 Then avisos.Add("No hay perceptores en el ejercicio.")
        For Each p In lista
            Dim sujeto = If(p.Nombre = "", "(sin nombre)", p.Nombre)
            ' Fewer than 8 characters after trimming is reported as a missing NIF.
            If p.Nif.Trim().Length < 8 Then avisos.Add(sujeto & ": falta el NIF.")
            If p.Nombre.Trim() = "" Then avisos.Add(p.Nif & ": falta el nombre.")
            Dim codigoProvincia As Integer
            ' The province must parse as an integer from 1 to 53; "08" parses as 8 and passes.
            If Not Integer.TryParse(p.Provincia, codigoProvincia) OrElse codigoProvincia < 1 OrElse codigoProvincia > 53 Then
                avisos.Add(sujeto & ": falta la provincia (código de 2 dígitos o código postal).")
            End If
            If p.Base < 0 OrElse p.Retencion < 0 Then avisos.Add(sujeto & ": los importes del año son negativos.")
        Next
        Return avisos
    End Function

#End Region

#Region "Auxiliares"

    ''' <summary>
    ''' Formats decimals with the invariant culture and quotes them, so 1234.5 becomes '1234.5' even
    ''' where the comma is the decimal separator.
    ''' </summary>
    Private Function Num(v As Decimal) As String
        Return "'" & v.ToString(CultureInfo.InvariantCulture) & "'"
    End Function

    ''' <summary>
    ''' Doubles backslashes and single quotes for a quoted SQL literal, so a'b becomes a''b; Nothing
    ''' becomes "".
    ''' </summary>
    Private Function Sql(texto As String) As String
        Return If(texto, "").Replace("\", "\\").Replace("'", "''")
    End Function

#End Region

End Module
