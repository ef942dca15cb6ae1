Imports MySql.Data.MySqlClient

Partial Module modBaseServerEmpresa

    ''' <summary>
    ''' Creates the company database nombreBd, or brings it up to version. versionActual is the version
    ''' stored in the company's own control table (0 for a new database), so every column whose
    ''' threshold is at or above it is added; nueva forces every statement. The tables and columns are
    ''' the ones that the program's SQL reads and writes on bdEmpresaServer (tests/esquema/derivar.py
    ''' lists them). A new database gets the chart of accounts copied from pgc2008, and the stored
    ''' version is written last, so an interrupted run repeats on the next start.
    ''' </summary>
    Friend Sub actualizaBaseEmpresaServer(nombreBd As String, version As Double, drEmpresa As DataRow, nueva As Boolean)
        conexion = conexionServidor
        bdEmpresa = nombreBd
        ing_version = nueva
        versionActual = 0

        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 144
        Dim indice As Integer = 0

        crearBd(bdEmpresa)
        conexion.ChangeDatabase(bdEmpresa)
        Dim tabla = "control"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN version VARCHAR(25) DEFAULT '0'", version)
        Dim rwControl As DataTable = consultarRegistros("SELECT * FROM control")
        If rwControl.Rows.Count > 0 Then
            Double.TryParse(Convert.ToString(rwControl.Rows(0)("version")), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, versionActual)
        End If
        actualizarTablasComunesEmpresa()

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "acd_cursos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN aforo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN horaspractica DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN horasteoria DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN jornadamanana VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN jornadanoche VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN jornadatarde VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN lugarpracticas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modalidad VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "acd_cursosdocentes"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcurso INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iddocente INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "acd_cursosmateriales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcurso INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idmaterial INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "acd_cursostemario"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcurso INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modulo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "acd_grupos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechafin DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechainicio DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcurso INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "acd_gruposalumnos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ausencias VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idalumno INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idgrupo INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "alm_inventario"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN compras VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dtocompra DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN preciocompra DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizadocompras VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizadoproyectos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizadoventas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ventas VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "alm_productos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN agente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN avisoescaso VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN conceptoconfirmado TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN detalle TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechaprecio DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN garantiadias DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN gas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN grupo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN kg VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN marca VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN margen DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN margen1 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN margen2 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN margen3 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN margen4 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN margen5 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN margen6 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN material VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modelo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio1 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio2 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio3 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio4 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio5 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio6 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precionuevo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN preciorecarga DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN preciorevision DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN servicio VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoiva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoproducto VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tiporetencion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN unidad VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "conf_informeinspeccionpartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodicidad VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_apuntes"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN basecalculo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idasiento INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcontejo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinmobilizado INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idsubcuenta INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtipooperacion INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN incidencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN linea VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modelos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN notasincidencia TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN re DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ret DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN solicitadaemail VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN solucionincidencia VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_asientos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cvs_sii VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN documento VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN error_sii VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idnominasincronizada INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idorigen INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproveedor INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idsujeto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pdf VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN registro DATETIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN revisar VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_concepto_incidencias"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_cuentas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuenta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN grupo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subgrupo VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_facturas_ocr"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_importar_bancos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fila VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idsubcuenta INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia2 VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_importar_bancos_conceptos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idsubcuenta INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idsubcuentabanco INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_importar_diario"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN debe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fila VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN haber DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subcuenta VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_importar_facturas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotarecargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaretencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fila VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numerofactura VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipodocumento VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_inmobilizado"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechainicio DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idsubcuenta INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN naturaleza VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodicidad VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN porcentaje DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_inmobilizadoamortizacion"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contabilizado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinmobilizado INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN porcentaje DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_nominas_ocr"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recortar DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_subcuentas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contrapartida VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN frecuencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcuenta INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idorigen INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtipooperacion INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modelos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN revisado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subcuenta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoiva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tiporetencion VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "cont_subcuentas_conceptos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idsubcuenta INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN prioridad VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_certificadooperaciones"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN estado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtecnico INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN operaciones VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_certificadooperacionespartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN accion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fabricacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcertificadooperacion INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN placa_ubicacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pph VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN revision VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_conf_informeinspeccion"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN documento VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_conf_informeinspeccionpartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinforme INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodicidad VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_contratomantenimiento"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN alarmas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN bies VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN duracion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN duracion_prorroga VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN extintores VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idrepresentante INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodo_prorroga VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN senales VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_inspeccionalarmas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN alarmas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechamarcha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevision DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevisionanual DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevisiontrimestral DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_inspeccionalarmaspartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinformeinspeccionpartidas INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinspeccionalarmas INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN na VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN no VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN si VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_inspeccionbies"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN bies VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechamarcha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevision DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevisionanual DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevisiontrimestral DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_inspeccionbiespartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinformeinspeccionpartidas INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinspeccionbies INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN na VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN no VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN si VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_inspeccionextintores"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN extintores VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechamarcha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevision DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevisionanual DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevisiontrimestral DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_inspeccionextintorespartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinformeinspeccionpartidas INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinspeccionextintores INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN na VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN no VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN si VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_inspeccionsenalizacion"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechamarcha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevision DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevisionanual DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecharevisiontrimestral DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN señalizacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_inspeccionsenalizacionpartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinformeinspeccionpartidas INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinspeccionsenalizacion INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN na VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN no VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN si VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_partestrabajo"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN trabajo VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "extintor_tareas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN notas TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_compras"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproveedor INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtipocompra INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pdf VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN revisar VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_compras_productos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN caducidad DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN coordenadas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcompra INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN lote VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN revisar VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds_conversion DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_facturas_partidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproveedor INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_gastos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproveedor INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtipogasto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_gastoscalculo"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idgasto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoiva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipore VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tiporet VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_pagos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fuente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idrecibo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_proveedores"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproveedor INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombrecomercial VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_proveedores_productos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproveedor INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds_conversion DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "gast_recibos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dias INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechapago DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcompra INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idgasto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN situacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN vencimiento DATE", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "hpd_cargosreservas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fuente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idreserva INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoiva VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "hpd_habitaciones"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN adultos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idlocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtipo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ninos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "hpd_huespedes"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idreserva INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN parentesco VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN titularcontrato VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "hpd_mediadores"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombrecomercial VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "hpd_partidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "hpd_reservas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN adultos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN bebes VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN checkin VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN checkout VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN deposito VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN entrada DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechaprechekin DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hpdeditarreserva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idfactura INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idhabitacion INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idmediador INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idvinculo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN lotecomunicacionparteviajeros VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN lotecomunicacionreserva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN loteparteviajerosanulado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN lotereservaanulado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ninos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombrecliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN otras VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN regimen VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN salida DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN titularcontrato VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "hpd_temporadas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fin DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idtipo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN incrementodesayuno DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN incrementomediapension DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN incrementopensioncompleta DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN inicio DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN temporada VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoiva VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "hpd_tipos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "inf_inspeccionalarmas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "inf_inspeccionalarmaspartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinformeinspeccionpartidas INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinspeccionalarmas INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "inf_inspeccionbies"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "inf_inspeccionbiespartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinformeinspeccionpartidas INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinspeccionbies INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "inf_inspeccionsenalizacion"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "inf_inspeccionsenalizacionpartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinformeinspeccionpartidas INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idinspeccionsenalizacion INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_albaranes"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN actualizado DATETIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN destino VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN estado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechacobro DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN hora TIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idvehiculo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN kms DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN obra VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN situacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_albaranescobros"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fuente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idalbaran INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_albaranespartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN caducidad DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaretencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN detalle TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idalbaran INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN lote VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_albaranespartidaspiezas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idalbaran INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idpartidaparte INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_albaranespiezas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN estado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpedido INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_clientes"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN agruparpartidas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigocontable VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigogestor VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigomunicipio VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigotramitadora VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN emailadministrador VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN expedicioncif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN facturaemail VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechanacimiento DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcomercial INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN igic VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN imprimircuentaempresa VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombreadministrador VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombrecomercial VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombrecontable VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombregestor VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombretramitadora VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nss VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ruta TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sexo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN soportedocumento VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tarifa DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefonoadministrador VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipodocumento VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_clientes_cuotas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN finvigencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodicidad VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN proximo DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_clientes_locales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombrecomercial VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_clientes_noficicaciones"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN antelacionemail VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN antelacionwhatsapp VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN finvigencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN noficicadoemail VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN noficicadowhatsapp VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN proximo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recurencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN whatsapp VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_clientes_pendientes"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_clientes_productos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_clientes_representante"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_clientes_vehiculos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN bastidor VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cilindrada VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN color VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN combustible VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fabricacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechacompra DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idvehiculo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN kilometros DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN marca VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN matricula VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN matriculacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modelo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN potencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipomotor VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_facturas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cobrado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN comisionado DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contabilizado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejec VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN enviado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN errorverifactu VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN estadoverifactu VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN exencioniva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechahoragenregistro DATETIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN huellaverifactu VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idexencioniva INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idvehiculo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN igic VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN imprimircuentaempresa VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN kms DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN obra VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_facturascobros"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN devuelto VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN entregado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fuente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idfactura INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN modificacion DATETIME", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_facturaspartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaretencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN detalle TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idfactura INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idorigen INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_facturaspartidaspiezas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaretencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idfactura INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_facturaspiezas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contabilizado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN exencioniva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idexencioniva INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN imprimircuentaempresa VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_ordenestrabajo"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN completado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idvehiculo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN kilometros DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN totalmateriales DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN totalservicios DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_ordenestrabajomateriales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idordentrabajo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoiva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_ordenestrabajoorden"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN detalle TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idordentrabajo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoiva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_partestrabajo"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN antiguedad VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN autorizoreciclaje VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fingarantia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN finservicio VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN horasservicio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idmaquina INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN inicioservicio VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN observaciones TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precioservicio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN solicituddevolucion VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_partestrabajomateriales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idpartetrabajo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_partestrabajopiezas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN horafin TIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN horainicio TIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idparte INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idpieza INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN servidos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_pedidos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN estado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_pedidospartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaretencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idpedido INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproducto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_presupuestos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN aceptado VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN destino VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobra INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN obra VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_presupuestospartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN calculos VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaretencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN detalle TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idmaterial INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idpresupuesto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_productos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoiva VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_proformapartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaretencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN detalle TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idorigen INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproforma INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_proformas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contabilizado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejec VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN exencioniva VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN facturado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idexencioniva INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN imprimircuentaempresa VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN obra VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN recargo DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_recibos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechacobro DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idfactura INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idremesa INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN localidad VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN plazo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN situacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN vencimiento DATE", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_reciboscobros"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contabilizado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fuente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idrecibo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idremesa INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "ing_remesas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contabilizado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuenta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN situacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sufijo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "log_planificacion"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idruta INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "log_rutas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN _copia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN actualizado DATETIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "log_rutasparadas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN actualizado DATETIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idclientelocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idlocal INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idruta INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "modelo130"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla1 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla10 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla11 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla12 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla13 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla14 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla15 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla16 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla17 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla18 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla19 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla2 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla3 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla4 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla5 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla6 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla7 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla8 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla9 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodo VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "modelo303"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla71 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodo VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "modelo309"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodo VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "modelo390"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla01 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla02 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla03 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla04 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla05 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla06 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla104 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla105 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla108 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla110 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla190 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla191 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla196 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla197 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla21 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla214 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla215 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla22 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla220 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla221 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla23 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla230 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla24 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla25 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla26 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla27 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla28 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla29 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla30 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla33 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla34 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla35 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla36 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla43 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla44 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla47 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla48 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla49 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla50 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla51 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla545 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla546 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla547 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla548 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla551 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla552 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla56 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla57 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla58 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla587 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla588 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla59 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla597 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla598 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla599 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla600 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla601 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla602 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla603 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla604 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla605 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla606 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla611 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla612 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla613 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla614 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla62 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla627 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla628 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla629 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla630 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla631 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla632 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla633 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla634 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla635 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla636 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla637 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla638 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla639 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla64 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla65 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla662 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla84 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla85 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla86 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla95 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla97 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla98 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN casilla99 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_ejecucion_proyectos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fin VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcliente INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idfactura INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idpresupuesto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN inicio VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_ejecucion_proyectos_gastosindirectos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN afeccion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN coste DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyectoejecucion INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN prorrateo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_ejecucion_proyectos_tareas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costeexternos DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costemanoobra DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costemateriales DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costetotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN duracion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fin VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyectoejecucion INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN inicio VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN notas TEXT", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_ejecucion_proyectos_tareas_externos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyectoejecuciontarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_ejecucion_proyectos_tareas_manoobra"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyectoejecuciontarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_ejecucion_proyectos_tareas_materiales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idmaterial INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyectoejecuciontarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_proyectos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fin DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idpresupuesto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN inicio DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_proyectos_gastosindirectos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN afeccion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN coste DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyecto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN prorrateo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_proyectos_tareas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costeexternos DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costemanoobra DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costemateriales DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costetotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN duracion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fin DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyecto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN inicio DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN notas TEXT", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_proyectos_tareas_externos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyectotarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_proyectos_tareas_manoobra"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyectotarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "pyt_proyectos_tareas_materiales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idproyectotarea INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN uds DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rcm_liquidaciones"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN clave VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idasiento INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idperceptor INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN naturaleza VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN porcentaje DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN reducciones VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rcm_modelo193"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechapresentacion DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN naturalezas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numerojustificante VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN presentado BOOLEAN DEFAULT False", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rcm_perceptores"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idorigen INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nifrepresentante VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_comerciales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN comercial VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idpatrocinador INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN situacion VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_comercialesfacturas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcomercial INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_comercialesfacturaspartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cantidad DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaiva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaretencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN detalle TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dto DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idfactura INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iva DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN referencia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN retencion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN subtotal DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_comisionescomerciales"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_comisionescomercialespartidas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cliente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN comision DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcomercial INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcomisioncomercial INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idfactura INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idrango INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN patrocinador VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN porcentaje DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN rango VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN serie VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN situacion VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_conceptos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cotizacc VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idconcepto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pagaextra VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN prorrateadias VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN texto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tributairpf VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_contrato_conceptos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idconcepto INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_contrato_pagas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mespago VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_contratos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN causabaja VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ccc VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechaalta DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechabaja DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN grupocotizacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoatims VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoatit VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoims VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoit VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_diaslibres"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_finiquitos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN causa VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN diasvacacionespendientes VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechabaja DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechacalculo DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idnomina INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importepagas DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importevacaciones DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN indemnizacion DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN indemnizacionexenta DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_it_procesos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechaalta DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechabaja DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_jornadas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN actualizadocuadrante VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN horafin TIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN horainicio TIME", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_jornadastrabajador"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN jornadas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN mes INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_nominas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN basecc DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN basecp DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN baseirpf DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN calculada VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costeempresa DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotaempresa DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuotatrabajador DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN diascotizados DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idasiento INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idcontrato INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN liquidopercibir DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pagodelegadoit VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodoanio VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN periodomes VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN seguridadsocialempresa DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipoirpf VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN totaldevengado DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN totaltc1 DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tributacionirpf DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_nominas_lineas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN base DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idnomina INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN orden INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN origen VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_obreros"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN apellido2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cif VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN codigopostal VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN coordenadas VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costemes DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN costeservicio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN direccion TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN email VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN escalera VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fax VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechacontrato DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechafincontrato DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechanacimiento DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idusuario INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN nss VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numero VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN numpagos INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago1 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago3 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pago4 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN papelera BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN piso VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN poblacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN precioservicio DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN proveedor VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN provincia VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN puerta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN registrojornada VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sincronizado DATETIME DEFAULT '2020-01-01 00:00:01'", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN telefono2 VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN vernominasapp VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN via VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_obreros_especializadades"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idespecialidad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_obreros_familiares"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_obreros_irpf"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN tipovoluntario VARCHAR(150) DEFAULT ''", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_obreros_jornadas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idobrero INT(11) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_pagos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fuente VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idrecibo INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idremesa INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_recibos"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN dias INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fechapago DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN formapago VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN iban VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idnomina INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN idremesa INT(11) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN situacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN vencimiento DATE", version)

        indice += 1
        frmProgreso.progreso(indice)
        tabla = "rrhh_remesas"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN contabilizado BOOLEAN DEFAULT False", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN cuenta VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN situacion VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN sufijo VARCHAR(150) DEFAULT ''", version)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN total DECIMAL(15,4) DEFAULT 0", version)

        indice += 1
        frmProgreso.progreso(indice)
        If consultarRegistros("SELECT id FROM cont_cuentas LIMIT 1").Rows.Count = 0 Then
            cargarTablas("pgc2008")
        End If
        actualizarCodigosMunicipiosCliente()

        Dim comando As New MySqlCommand(If(rwControl.Rows.Count = 0, "INSERT INTO control (version) VALUES (@version)", "UPDATE control SET version=@version"), conexion)
        comando.Parameters.AddWithValue("@version", version.ToString(Globalization.CultureInfo.InvariantCulture))
        comando.ExecuteNonQuery()
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Tables and columns that the program's SQL reads on bdComunServer and that
    ''' actualizaBaseComunServer does not create. Every error is swallowed, so a column that already
    ''' exists is left as it is.
    ''' </summary>
    Private Sub actualizarTablasComunesEmpresa()
        Dim tabla As String

        tabla = "bancos"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN cuentabanco VARCHAR(150) DEFAULT ''")

        tabla = "codigoprovincias"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN pais VARCHAR(150) DEFAULT ''")

        tabla = "empresa_actividades"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN idactividad INT(11) DEFAULT 0")

        tabla = "empresa_obligaciones"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN mod_200 VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN mod_202 VARCHAR(150) DEFAULT ''")

        tabla = "licencias"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN serial VARCHAR(150) DEFAULT ''")

        tabla = "mensajes_whatsapp"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN empresa VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN sin_leer VARCHAR(150) DEFAULT ''")

        tabla = "rrhh_convenio_categorias"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN categoria VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN idcategoria INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN idconvenio INT(11) DEFAULT 0")

        tabla = "rrhh_convenio_tablas"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN codigoconcepto TEXT")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN concepto TEXT")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN idcategoria INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN idconvenio INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN importe DECIMAL(15,4) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN periodicidad VARCHAR(150) DEFAULT ''")

        tabla = "rrhh_convenios"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN convenio VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN fechapublicacion DATE")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN idconvenio INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN nombre VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN url VARCHAR(150) DEFAULT ''")

        tabla = "rrhh_convenios_boe"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN departamento VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN fecha DATE")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN idconvenio INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN identificador INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN revisado VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN titulo VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN urlhtml TEXT")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN urlpdf VARCHAR(150) DEFAULT ''")

        tabla = "rrhh_param_escala_irpf"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN cuotadesde DECIMAL(15,4) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN desde DATE")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN tipo VARCHAR(150) DEFAULT ''")

        tabla = "rrhh_param_grupos"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN basemaxima DECIMAL(15,4) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN baseminima DECIMAL(15,4) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN diaria VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN grupo VARCHAR(150) DEFAULT ''")

        tabla = "rrhh_parametros"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN clave VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN descripcion TEXT")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN valor VARCHAR(150) DEFAULT ''")

        tabla = "rrhh_tarifa_at"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN codigo VARCHAR(150) DEFAULT ''")
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN ejercicio INT(11) DEFAULT 0")

        tabla = "tareas"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN notificacion VARCHAR(150) DEFAULT ''")

        tabla = "usuarios"
        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)
        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN idtecnico INT(11) DEFAULT 0")
    End Sub

    Private Sub actualizarCampoComun(sql As String)
        Try
            modConexionServer.execSql(sql, bdComunServer)
        Catch ex As Exception
        End Try
    End Sub

End Module
