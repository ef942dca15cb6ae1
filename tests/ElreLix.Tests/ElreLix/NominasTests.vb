Imports System.Reflection
Imports ElreLix.Nominas

' Nómina, retención de IRPF y finiquito con los parámetros que el programa siembra para 2026.
Public Class NominasTests
    Private Const Todo As BindingFlags = BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ' Una empresa de prueba creada por el propio programa: un contrato
    ' temporal desde el 1 de enero de 2026 de 2000 al mes con dos pagas, y una trabajadora casada con
    ' dos hijos y discapacidad del 33 al 65 %.
    Private Shared Sub empresaConNominas()
        PruebasBd.Empresa("nominas")
        ' El plan contable común tal como lo carga el programa, del que la empresa toma sus cuentas.
        PruebasBd.Sql("DROP TABLE IF EXISTS " & PruebasBd.Usuario & "_god_comun.pgc2008")
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 1.0)
        Llamar("modBaseNominas", "actualizarComun", 0.0)
        Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", PruebasBd.Usuario & "_god_emp_pruebas_nominas", 0.0, Nothing, True)
        For Each orden In {"INSERT INTO rrhh_obreros (id, nombre, apellido1, apellido2, cif, fechanacimiento) VALUES (1, 'Ana', 'Gil', 'Sanz', '11111111H', '1990-05-01')",
                         "INSERT INTO rrhh_contratos (id, idobrero, fechaAlta, duracion, tipoSalario, grupoCotizacion) VALUES (1, 1, '2026-01-01', 2, 1, 7)",
                         "INSERT INTO rrhh_contrato_conceptos (idcontrato, idconcepto, importe) SELECT 1, id, 2000 FROM rrhh_conceptos WHERE codigo='001'",
                         "INSERT INTO rrhh_contrato_pagas (idcontrato, descripcion, importe, mesPago) VALUES (1, 'Verano', 2000, 6), (1, 'Navidad', 2000, 12)",
                         "INSERT INTO rrhh_obreros_irpf (idobrero, ejercicio, situacion, discapacidad) VALUES (1, 2026, 2, 1)",
                         "INSERT INTO rrhh_obreros_familiares (idobrero, anioNacimiento) VALUES (1, 2020), (1, 2024)"}
            PruebasBd.Sql(orden)
        Next
    End Sub

    Private Shared Function formulario(nombre As String) As Object
        Return Activator.CreateInstance(Programa.GetType("ElreLix." & nombre))
    End Function

    Private Shared Function miembro(frm As Object, nombre As String) As Object
        Dim p = frm.GetType().GetProperty(nombre, Todo)
        Return If(p IsNot Nothing, p.GetValue(frm), frm.GetType().GetField(nombre, Todo).GetValue(frm))
    End Function

    Private Shared Sub ejecutar(frm As Object, ParamArray pasos() As String)
        For Each paso In pasos
            frm.GetType().InvokeMember(paso, BindingFlags.InvokeMethod Or Todo, Nothing, frm, Nothing)
        Next
    End Sub

    ' Cálculo de nóminas del mes (frmCalculoNominas) de marzo.
    <Fact>
    Public Sub CalculoDeNominasDelMesDesdeLaBaseDeDatos()
        empresaConNominas()
        ' El ejercicio de trabajo de la ventana principal, que el formulario toma al abrirse.
        Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", Todo).GetValue(Nothing)
        Dim principal = formularios.GetType().GetProperty("frmPrincipal").GetValue(formularios)
        DirectCast(principal.GetType().GetProperty("udEjercicio", Todo).GetValue(principal), Windows.Forms.NumericUpDown).Value = 2026
        Dim frm = formulario("frmCalculoNominas")
        DirectCast(miembro(frm, "cbMes"), Windows.Forms.ComboBox).SelectedIndex = 2
        ejecutar(frm, "cargarTrabajadores", "calcularTiposIrpf", "calcularTodas")
        Dim fila As DataRow = DirectCast(miembro(frm, "tabla"), DataTable).Rows(0)
        frm.Dispose()
        ' Tipo: 28000 al año - 1834 de cotizaciones - 5500 de gastos = 20666; escala 4365,30 menos
        ' 3325,50 del mínimo de 16450: 1039,80, el 3,71 %.
        Assert.Equal(3.71D, CDec(fila("tipoIrpf")))
        Assert.Equal(2000D, CDec(fila("devengado")))
        ' 4,70 + 0,15 + 1,60 (temporal) + 0,10 % de 2333,33.
        Assert.Equal(152.83D, CDec(fila("ss")))
        Assert.Equal(74.2D, CDec(fila("irpf")))
        Assert.Equal(1772.97D, CDec(fila("liquido")))
    End Sub

    ' Parámetros laborales (frmParametrosLaborales): copiar los de 2026 a 2027, que ya tiene su escala
    ' de IRPF puesta a mano, no repite la escala.
    <Fact>
    Public Sub CopiarParametrosNoRepiteLaEscalaYaPuesta()
        empresaConNominas()
        Dim comun = PruebasBd.Usuario & "_god_comun."
        For Each t In {"rrhh_parametros", "rrhh_param_grupos", "rrhh_param_escala_irpf", "rrhh_tarifa_at"}
            PruebasBd.Sql("DELETE FROM " & comun & t & " WHERE ejercicio=2027")
        Next
        PruebasBd.Sql("INSERT INTO " & comun & "rrhh_param_escala_irpf (ejercicio, desde, cuotaDesde, tipo) VALUES (2027, 0, 0, 19)")
        EnSta(Sub()
                  Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", Todo).GetValue(Nothing)
                  Dim principal = formularios.GetType().GetProperty("frmPrincipal").GetValue(formularios)
                  DirectCast(principal.GetType().GetProperty("udEjercicio", Todo).GetValue(principal), Windows.Forms.NumericUpDown).Value = 2027
                  Dim frm = formulario("frmParametrosLaborales")
                  ' Sí a lo que pregunte.
                  Using reloj As New Windows.Forms.Timer With {.Interval = 300}
                      AddHandler reloj.Tick, Sub()
                                                 For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToArray()
                                                     f.DialogResult = Windows.Forms.DialogResult.Yes
                                                 Next
                                             End Sub
                      reloj.Start()
                      ejecutar(frm, "copiarAnterior")
                  End Using
                  frm.Dispose()
              End Sub)
        Assert.Equal(1L, CLng(DirectCast(Llamar("modConexionServer", "consultar", "SELECT COUNT(*) FROM " & comun & "rrhh_param_escala_irpf WHERE ejercicio=2027", ""), DataTable).Rows(0)(0)))
    End Sub

    ' Finiquito (frmFiniquitos) por despido objetivo a 31 de marzo: 28000 al año con las pagas son
    ' 76,71 diarios, y tres meses de servicio dan 5 días (20 por año).
    <Fact>
    Public Sub FiniquitoPorDespidoObjetivo()
        empresaConNominas()
        Dim frm = formulario("frmFiniquitos")
        ejecutar(frm, "cargarContratos", "cargarContrato")
        DirectCast(miembro(frm, "dtBaja"), Windows.Forms.DateTimePicker).Value = New Date(2026, 3, 31)
        DirectCast(miembro(frm, "cbCausa"), Windows.Forms.ComboBox).SelectedIndex = 1
        ejecutar(frm, "calcular")
        Dim r = DirectCast(miembro(frm, "resultado"), ResultadoFiniquito)
        frm.Dispose()
        Assert.Equal(76.71D, r.SalarioDiarioIndemnizacion)
        Assert.Equal(383.55D, r.Indemnizacion)
    End Sub

    ' Calculado el finiquito, cambiar la fecha de baja antes de guardar pide calcularlo de nuevo: no
    ' se guarda la nómina calculada para la fecha anterior bajo la nueva.
    <Fact>
    Public Sub FiniquitoNoSeGuardaSiCambiaLaBajaTrasCalcular()
        empresaConNominas()
        PruebasBd.EnSta(Sub()
                            Dim frm = formulario("frmFiniquitos")
                            ejecutar(frm, "cargarContratos", "cargarContrato")
                            DirectCast(miembro(frm, "dtBaja"), Windows.Forms.DateTimePicker).Value = New Date(2026, 3, 31)
                            ejecutar(frm, "calcular")
                            DirectCast(miembro(frm, "dtBaja"), Windows.Forms.DateTimePicker).Value = New Date(2026, 4, 30)
                            Using t As New Windows.Forms.Timer With {.Interval = 100}
                                AddHandler t.Tick, Sub()
                                                       For Each m In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToArray()
                                                           m.DialogResult = If(CStr(Miembro(m, "msgbox_text")).Contains("¿Continuar?"), Windows.Forms.DialogResult.Yes, Windows.Forms.DialogResult.No)
                                                       Next
                                                   End Sub
                                t.Start()
                                ejecutar(frm, "guardar")
                            End Using
                            DirectCast(frm, IDisposable).Dispose()
                        End Sub)
        Assert.Equal(0, DirectCast(Llamar("modConexionServer", "consultar", "SELECT id FROM rrhh_nominas", PruebasBd.Usuario & "_god_emp_pruebas_nominas"), DataTable).Rows.Count)
    End Sub

    ' Un asiento de nómina de contabilidad de una trabajadora con el plazo de pago escrito como
    ' «30 días»: sus recibos fallan al sincronizar y no queda una nómina sin enlazar al asiento,
    ' que cada carga del visor volvería a crear.
    <Fact>
    Public Sub NominaDeContabilidadQueFallaNoQuedaSinEnlazar()
        empresaConNominas()
        For Each orden In {"UPDATE rrhh_obreros SET formapago='TRANSFERENCIA', numpagos=1, pago1='30 días', pago2='', pago3='', pago4='', iban='' WHERE id=1",
                           "INSERT INTO cont_subcuentas (subcuenta, concepto) VALUES ('46599999', 'Remuneraciones'), ('64099999', 'Sueldos')",
                           "INSERT INTO cont_asientos (id, fecha, origen, idsujeto, idactividad, documento, idNominaSincronizada) VALUES (1, '2026-03-31', 'nomina', 1, 0, 'N-1', 0)",
                           "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe) SELECT 1, id, IF(subcuenta LIKE '465%', -1500, 1500) FROM cont_subcuentas WHERE subcuenta IN ('46599999', '64099999')"}
            PruebasBd.Sql(orden)
        Next
        PruebasBd.EnSta(Sub()
                            Dim frm = formulario("frmListadoNominasVisor")
                            Assert.ThrowsAny(Of Exception)(Sub() ejecutar(frm, "sincronizarContabilidad"))
                            DirectCast(frm, IDisposable).Dispose()
                        End Sub)
        Assert.Equal(0, DirectCast(Llamar("modConexionServer", "consultar", "SELECT id FROM rrhh_nominas", PruebasBd.Usuario & "_god_emp_pruebas_nominas"), DataTable).Rows.Count)
    End Sub

    ' Asiento de una nómina guardada (modContabilidad.nomina, como al guardar el cálculo del mes): la
    ' Seguridad Social de la empresa va a gasto (642), la 476 recoge el TC1 entero y el IRPF va a la 4751.
    <Fact>
    Public Sub AsientoDeLaNominaPorCuentas()
        empresaConNominas()
        PruebasBd.Sql("INSERT INTO rrhh_nominas (id, idobrero, fecha, liquidoPercibir, totalDevengado, tributacionIrpf, totalTc1, seguridadSocialEmpresa, idactividad) VALUES (1, 1, '2026-03-31', 1535.77, 2000, 311.4, 896, 743.17, 0)")
        Llamar("modContabilidad", "nomina", 1)
        Dim t = DirectCast(Llamar("modConexionServer", "consultar", "SELECT CONCAT(LEFT(s.subcuenta, 4), ' ', SUM(a.importe)) FROM cont_apuntes a JOIN cont_subcuentas s ON s.id=a.idsubcuenta GROUP BY LEFT(s.subcuenta, 4) ORDER BY 1",
                                        PruebasBd.Usuario & "_god_emp_pruebas_nominas"), DataTable)
        Assert.Equal({"4650 -1535.77", "4751 -311.40", "4760 -896.00", "6400 2000.00", "6420 743.17"}, t.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
    End Sub

    ' El pago de esa nómina importado de su remesa en el editor de asientos (importarPagoNominas): la
    ' línea del banco se cambia por la de la 465 de la trabajadora, creada por el asiento de la nómina.
    <Fact>
    Public Sub PagoDeLaRemesaDeNominasImportadoAlAsiento()
        empresaConNominas()
        PruebasBd.Sql("INSERT INTO rrhh_nominas (id, idobrero, fecha, liquidoPercibir, totalDevengado, tributacionIrpf, totalTc1, seguridadSocialEmpresa, idactividad) VALUES (1, 1, '2026-03-31', 1535.77, 2000, 311.4, 896, 743.17, 0)")
        Llamar("modContabilidad", "nomina", 1)
        PruebasBd.Sql("INSERT INTO rrhh_recibos (id, idnomina, importe) VALUES (1, 1, 1535.77)")
        PruebasBd.Sql("INSERT INTO rrhh_remesas (id, fecha, total) VALUES (1, '2026-04-05', 1535.77)")
        PruebasBd.Sql("INSERT INTO rrhh_pagos (idremesa, idrecibo, importe) VALUES (1, 1, 1535.77)")
        Dim filas As String() = Nothing
        Fijar("modContabilidad", "idPagoNominasImportacion", 1)
        Try
            PruebasBd.EnSta(Sub()
                                Dim lv As New Windows.Forms.ListView
                                Dim h = lv.Handle
                                lv.Items.Add("").SubItems.AddRange({"1", "(57200001) Banco", "Remesa", "1.535,77"})
                                lv.Items(0).Selected = True
                                ' La remesa elegida ya es la 1: el listado de remesas se cierra al abrirse.
                                Using t As New Windows.Forms.Timer With {.Interval = 100}
                                    AddHandler t.Tick, Sub()
                                                           For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(x) x.GetType().Name = "frmListadoRemesasNominas" AndAlso x.Visible).ToArray()
                                                               f.Close()
                                                           Next
                                                       End Sub
                                    t.Start()
                                    Llamar("modContabilidad", "importarPagoNominas", lv)
                                End Using
                                filas = lv.Items.Cast(Of Windows.Forms.ListViewItem).Select(Function(i) i.SubItems(2).Text & " " & i.SubItems(4).Text).ToArray()
                            End Sub)
        Finally
            Fijar("modContabilidad", "idPagoNominasImportacion", 0)
        End Try
        Assert.Single(filas)
        Assert.Matches("^\(465\d*\) Ana Gil Sanz 1\.535,77$", filas(0))
    End Sub

    ' En el listado de nóminas, tras un clic en la primera, la segunda elegida con las flechas y
    ' borrada con «Sí»: se borra la segunda, no la pulsada antes.
    <Fact>
    Public Sub NominaElegidaConFlechasEsLaQueSeBorra()
        empresaConNominas()
        PruebasBd.Sql("INSERT INTO rrhh_nominas (id, idobrero, fecha, liquidoPercibir, totalDevengado, tributacionIrpf, totalTc1, seguridadSocialEmpresa, idactividad) VALUES (1, 1, '2026-02-28', 1500, 2000, 300, 900, 700, 0), (2, 1, '2026-03-31', 1500, 2000, 300, 900, 700, 0)")
        PruebasBd.EnSta(Sub()
                            Dim frm = formulario("frmListadoNominas")
                            DirectCast(miembro(frm, "udEjercicio"), Windows.Forms.NumericUpDown).Value = 2026
                            ejecutar(frm, "cargarListado")
                            Dim lv = DirectCast(miembro(frm, "lvListado"), Windows.Forms.ListView)
                            Dim h = lv.Handle
                            lv.Items(0).Selected = True
                            Llamar(frm, "lvListado_Click", lv, EventArgs.Empty)
                            lv.Items(0).Selected = False
                            lv.Items(1).Selected = True
                            PruebasBd.SinAvisos(Sub() ejecutar(frm, "eliminarCompra"), Windows.Forms.DialogResult.Yes)
                            DirectCast(frm, IDisposable).Dispose()
                        End Sub)
        Assert.Equal({1}, DirectCast(Llamar("modConexionServer", "consultar", "SELECT id FROM rrhh_nominas", PruebasBd.Usuario & "_god_emp_pruebas_nominas"), DataTable).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray())
    End Sub

    Private Shared Function nomina(salario As Decimal, duracion As DuracionContrato) As ResultadoNomina
        Dim d As New DatosNomina With {.Anio = 2026, .Mes = 3, .TipoIRPF = 12D}
        d.Contrato = New DatosContrato With {.GrupoCotizacion = 7, .Duracion = duracion, .TipoAtIT = 1.5D, .TipoAtIMS = 1D, .FechaAlta = New Date(2020, 1, 1)}
        d.Contrato.PagasExtra.Add(New PagaExtraordinaria With {.Importe = salario})
        d.Contrato.PagasExtra.Add(New PagaExtraordinaria With {.Importe = salario})
        d.Conceptos.Add(New LineaConcepto With {.Codigo = "001", .Descripcion = "Salario base", .Importe = salario})
        Return New CalculadoraNomina(ParametrosCotizacion.Ejercicio2026()).Calcular(d)
    End Function

    <Fact>
    Public Sub NominaDeUnMesCompleto()
        Dim r = nomina(2000D, DuracionContrato.Indefinido)
        Assert.Equal(2000D, r.TotalDevengado)
        ' Base: 2000 más la prorrata de dos pagas de 2000 (333,33).
        Assert.Equal(2333.33D, r.BaseCC)
        ' 4,70 % + 0,15 % + 1,55 % + 0,10 % de 2333,33 = 109,67 + 3,50 + 36,17 + 2,33.
        Assert.Equal(151.67D, r.TotalDeduccionesSS)
        Assert.Equal(240D, r.RetencionIRPF)
        Assert.Equal(1608.33D, r.LiquidoPercibir)
    End Sub

    <Fact>
    Public Sub BaseInferiorALaMinimaSeElevaALaDelGrupo()
        Dim r = nomina(1000D, DuracionContrato.Indefinido)
        Assert.Equal(1424.4D, r.BaseCC)
    End Sub

    Private Shared Function irpf(retribucion As Decimal, Optional situacion As SituacionFamiliar = SituacionFamiliar.Otras,
                                 Optional discapacidad As GradoDiscapacidad = GradoDiscapacidad.Ninguna,
                                 Optional relacion As RelacionIrpf = RelacionIrpf.General, Optional hijos() As Integer = Nothing) As ResultadoIrpf
        Dim d As New DatosIrpf With {.Ejercicio = 2026, .AnioNacimiento = 1990, .RetribucionAnual = retribucion, .Situacion = situacion, .Discapacidad = discapacidad, .Relacion = relacion,
            .CotizacionesAnuales = CalculadoraIrpf.EstimarCotizacionesAnuales(retribucion, ParametrosCotizacion.Ejercicio2026(), DuracionContrato.Indefinido)}
        For Each anio In If(hijos, {})
            d.Descendientes.Add(New Descendiente With {.AnioNacimiento = anio})
        Next
        Return New CalculadoraIrpf(ParametrosIrpf.Ejercicio2026()).Calcular(d)
    End Function

    <Fact>
    Public Sub TipoDeIrpfPorLaEscala()
        ' 30000 - 1950 de cotizaciones - 2000 de gastos = 26050 de base; escala 5980,50 menos
        ' 1054,50 del mínimo de 5550: 4926, el 16,42 %.
        Dim r = irpf(30000D)
        Assert.Equal(4926D, r.Cuota)
        Assert.Equal(16.42D, r.TipoRetencion)
    End Sub

    <Fact>
    Public Sub DiscapacidadAumentaGastosYMinimo()
        ' 3500 más de gastos y 3000 más de mínimo: escala(22550) - escala(8550) = 3306.
        Assert.Equal(11.02D, irpf(30000D, discapacidad:=GradoDiscapacidad.Entre33y65).TipoRetencion)
    End Sub

    <Fact>
    Public Sub HijosYConyugeACargo()
        ' Mínimo 5550 + 2400 + (2700 + 2800 por el menor de tres años) = 13450.
        Dim r = irpf(30000D, SituacionFamiliar.ConyugeACargo, hijos:={2020, 2024})
        Assert.Equal(19262D, r.LimiteExcluyente)
        Assert.Equal(11.25D, r.TipoRetencion)
    End Sub

    <Fact>
    Public Sub SinHijosLaSituacionUnoTomaElLimiteDeLaTres()
        Dim r = irpf(15000D, SituacionFamiliar.SolteroHijosACargo)
        Assert.Equal(15876D, r.LimiteExcluyente)
        Assert.True(r.Exento)
        Assert.Equal(0D, r.TipoRetencion)
    End Sub

    <Theory>
    <InlineData(RelacionIrpf.General, 1.62)>
    <InlineData(RelacionIrpf.InferiorAnio, 2)>
    <InlineData(RelacionIrpf.RelacionEspecial, 15)>
    Public Sub LimiteDel43YTiposMinimos(relacion As RelacionIrpf, tipo As Decimal)
        Dim r = irpf(16500D, relacion:=relacion)
        Assert.True(r.Limite43Aplicado)
        Assert.Equal(tipo, r.TipoRetencion)
    End Sub

    <Theory>
    <InlineData(CausaExtincion.FinContratoTemporal, "2020-03-01", "2024-02-29", 2880)>
    <InlineData(CausaExtincion.DespidoObjetivo, "2020-03-01", "2024-02-29", 4800)>
    <InlineData(CausaExtincion.DespidoObjetivo, "2000-01-01", "2024-12-31", 21600)>
    <InlineData(CausaExtincion.DespidoImprocedente, "2020-03-01", "2024-02-29", 7920)>
    <InlineData(CausaExtincion.DespidoImprocedente, "2010-02-12", "2014-02-11", 9360)>
    <InlineData(CausaExtincion.DimisionVoluntaria, "2020-03-01", "2024-02-29", 0)>
    Public Sub IndemnizacionSegunLaCausa(causa As CausaExtincion, antiguedad As String, baja As String, importe As Decimal)
        ' 1825 al mes son 60 diarios: 12, 20 (tope 360 días), 33 o 45+33 días por año.
        Dim d As New DatosFiniquito With {.Causa = causa, .FechaAntiguedad = Date.Parse(antiguedad, Globalization.CultureInfo.InvariantCulture),
            .FechaBaja = Date.Parse(baja, Globalization.CultureInfo.InvariantCulture), .SalarioMensual = 1825D, .PagasProrrateadas = True}
        Assert.Equal(importe, New CalculadoraFiniquito().Calcular(d).Indemnizacion)
    End Sub

    ' Paga de verano devengada de enero a junio y pagada en julio: quien entró el 1 de abril y se va
    ' el 10 de julio sin haberla cobrado tiene 91 de los 181 días del devengo.
    <Fact>
    Public Sub PagaDeDevengoCompletoPendienteSeProrrateaPorLaAntiguedad()
        Dim d As New DatosFiniquito With {.FechaAntiguedad = New Date(2026, 4, 1), .FechaBaja = New Date(2026, 7, 10), .SalarioMensual = 1800D}
        d.Pagas.Add(New PagaFiniquito With {.Descripcion = "Verano", .Importe = 1800D, .MesInicioDevengo = 1, .MesesDevengo = 6, .MesPago = 7})
        Assert.Equal(904.97D, New CalculadoraFiniquito().Calcular(d).PartesPagas(0).Importe)
    End Sub

    ' Regularización a mitad de año de un contrato de menos de un año en Ceuta o Melilla, con lo
    ' retenido hasta hoy por encima de la cuota del año: queda el tipo mínimo reducido, el 0,8 %.
    <Fact>
    Public Sub RegularizacionEnCeutaYMelillaConElTipoMinimoReducido()
        Dim d As New DatosIrpf With {.Ejercicio = 2026, .AnioNacimiento = 1990, .RetribucionAnual = 30000D, .Relacion = RelacionIrpf.InferiorAnio, .CeutaMelilla = True,
            .CotizacionesAnuales = CalculadoraIrpf.EstimarCotizacionesAnuales(30000D, ParametrosCotizacion.Ejercicio2026(), DuracionContrato.Temporal)}
        Assert.Equal(0.8D, New CalculadoraIrpf(ParametrosIrpf.Ejercicio2026()).TipoRegularizado(d, 15000D, 2000D))
    End Sub

    ' Una rejilla de tablas laborales (GrillaTabla) con dos filas nuevas, la segunda aún sin su
    ' fecha, que la tabla exige: el guardado falla tras insertar la primera. Puesta la fecha, el
    ' segundo guardado inserta solo la que faltaba.
    <Fact>
    Public Sub RejillaQueFallaAMitadNoRepiteLasFilasYaGuardadas()
        PruebasBd.Empresa("nominas")
        PruebasBd.Sql("CREATE TABLE festivos (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(40), fecha DATE, CHECK (fecha IS NOT NULL))")
        EnSta(Sub()
                  Dim g As New ElreLix.GrillaTabla With {.Tabla = "festivos", .BaseDatos = PruebasBd.Usuario & "_god_emp_pruebas_nominas"}
                  g.Cargar()
                  g.Datos.Rows.Add(Nothing, "Reyes", New Date(2026, 1, 6))
                  g.Datos.Rows.Add(Nothing, "Lunes de Pascua", DBNull.Value)
                  SinAvisos(Sub() Assert.False(g.Guardar()))
                  g.Datos.Rows(1)("fecha") = New Date(2026, 4, 6)
                  SinAvisos(Sub() Assert.True(g.Guardar()))
                  Assert.Equal({"Reyes", "Lunes de Pascua"}, g.Datos.Rows.Cast(Of DataRow).Select(Function(r) r("nombre").ToString()).ToArray())
                  g.Dispose()
              End Sub)
    End Sub

End Class
