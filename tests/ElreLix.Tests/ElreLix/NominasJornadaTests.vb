' Tests the payroll month calculation, the payslip and withholding PDFs, the contribution summary,
' the worker form's input checks and the attendance and shift calendars of ElreLix, driving its
' forms and modules by member name through Llamar, Miembro and Fijar against a database built by
' PruebasBd. Each database test first rebuilds the company with empresa; the payroll tests then
' use calcularMarzo, which sets the main window's year before opening the calculation form and
' runs its steps. Tests that replace module globals such as IDEMPRESAACTIVA or RWUSUARIOACTIVO put
' the previous value back at the end. Tests that touch WinForms controls run inside EnSta.
Imports System.Drawing
Imports System.Windows.Forms

' Nóminas de marzo de 2026 de dos trabajadores (frmCalculoNominas), su recibo y el resumen de
' cotización, y el calendario de un trabajador (frmJornadaTrabajadores).
Public Class NominasJornadaTests

    ' Dos contratos de 2000 al mes; el segundo cobra en marzo una paga sin descripción.
    Private Shared Sub empresa()
        PruebasBd.Empresa("jornada")
        ' The chart of accounts is dropped so that the common update below loads it again.
        PruebasBd.Sql("DROP TABLE IF EXISTS " & PruebasBd.Usuario & "_god_comun.pgc2008")
        ' The common schema is updated first, then the payroll common data, then the test
        ' company's own schema.
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 1.0)
        Llamar("modBaseNominas", "actualizarComun", 0.0)
        Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", PruebasBd.Usuario & "_god_emp_pruebas_jornada", 0.0, Nothing, True)
        ' The third insert cross-joins every contract with the concept coded 001, so both
        ' contracts get 2000. Only contract 2 has a payment due in month 3; contract 1's is due in
        ' month 6, so it does not count in March.
        For Each orden In {"INSERT INTO rrhh_obreros (id, nombre, apellido1, apellido2, cif, fechanacimiento) VALUES (1, 'Ana', 'Gil', 'Sanz', '11111111H', '1990-05-01'), (2, 'Luis', 'Mora', 'Paz', '22222222J', '1985-02-01')",
                         "INSERT INTO rrhh_contratos (id, idobrero, fechaAlta, duracion, tipoSalario, grupoCotizacion) VALUES (1, 1, '2026-01-01', 1, 1, 7), (2, 2, '2026-01-01', 1, 1, 7)",
                         "INSERT INTO rrhh_contrato_conceptos (idcontrato, idconcepto, importe) SELECT k.id, c.id, 2000 FROM rrhh_conceptos c, rrhh_contratos k WHERE c.codigo='001'",
                         "INSERT INTO rrhh_contrato_pagas (idcontrato, descripcion, importe, mesPago) VALUES (1, 'Verano', 1000, 6), (2, NULL, 1000, 3)"}
            PruebasBd.Sql(orden)
        Next
    End Sub

    ''' <summary>
    ''' Returns the frmCalculoNominas instance after the March 2026 calculation, so callers can read
    ''' its tabla and calculos.
    ''' </summary>
    Private Shared Function calcularMarzo() As Object
        ' My.MyProject.Forms is a non-public static property, so it is reached through reflection
        ' to get the default frmPrincipal instance.
        Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim principal = formularios.GetType().GetProperty("frmPrincipal").GetValue(formularios)
        ' Set before the calculation form is created, which takes the working year from the main
        ' window.
        CType(Miembro(principal, "udEjercicio"), NumericUpDown).Value = 2026
        Dim frm = Activator.CreateInstance(Programa.GetType("ElreLix.frmCalculoNominas"))
        ' Index 2 is the third month, March.
        CType(Miembro(frm, "cbMes"), ComboBox).SelectedIndex = 2
        ' The three steps run in the order listed.
        For Each paso In {"cargarTrabajadores", "calcularTiposIrpf", "calcularTodas"}
            Llamar(frm, paso)
        Next
        Return frm
    End Function

    ' Una paga extra sin descripción se calcula con las demás.
    <Fact>
    Public Sub PagaSinDescripcionSeCalcula()
        empresa()
        Dim frm = calcularMarzo()
        Dim fila = CType(Miembro(frm, "tabla"), DataTable).Select("idobrero=2")(0)
        ' Worker 2 earns 2000 salary plus the 1000 March payment, giving 3000.
        Assert.Equal(3000D, CDec(fila("devengado")))
    End Sub

    ' En la ficha del trabajador (frmEditarObrero), salir de un tramo de jornada con la hora de
    ' inicio y el guion pero sin la de fin no falla: el tramo incompleto no suma horas.
    <Fact>
    Public Sub TramoDeJornadaSinHoraDeFinNoSuma()
        EnSta(Sub()
                  Dim frm = CType(Activator.CreateInstance(Programa.GetType("ElreLix.frmEditarObrero")), Form)
                  Dim tramo = CType(Miembro(frm, "txtJornada1"), TextBox)
                  ' The start time and the dash are present, but the end time is missing.
                  tramo.Text = "08:00 - "
                  ' The Validated handler is called directly because the form is never shown.
                  Llamar(frm, "txtJornada_Validated", tramo, EventArgs.Empty)
                  ' An empty hours label means the incomplete slot added nothing and raised no
                  ' error.
                  Assert.Equal("", CType(Miembro(frm, "lbHoras"), Label).Text)
                  frm.Dispose()
              End Sub)
    End Sub

    ' En la ficha del trabajador, la barra tecleada en la fecha de nacimiento queda en la casilla, y
    ' una letra tecleada en el precio del servicio no.
    <Fact>
    Public Sub FechaDeLaFichaAdmiteLaBarraYElPrecioNoLasLetras()
        EnSta(Sub()
                  Dim frm = CType(Activator.CreateInstance(Programa.GetType("ElreLix.frmEditarObrero")), Form)
                  ' Invokes the protected Control.OnKeyPress so that the box's KeyPress handlers
                  ' run, then returns the KeyChar they leave behind. A rejected key comes back as
                  ' ChrW(0).
                  Dim pulsar = Function(caja As String, tecla As Char)
                                   Dim e As New KeyPressEventArgs(tecla)
                                   GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Miembro(frm, caja), {e})
                                   Return e.KeyChar
                               End Function
                  Assert.Equal("/"c, pulsar("txtNacimiento", "/"c))
                  Assert.Equal(ChrW(0), pulsar("txtPrecioServicio", "a"c))
                  frm.Dispose()
              End Sub)
    End Sub

    ' Guardadas como guardarTodas, el recibo pone salario y paga en devengos y la cotización del
    ' trabajador y el IRPF en sus deducciones; el resumen cobra las cuotas de los dos y la empresa.
    <Fact>
    Public Sub ReciboYResumenPorElOrigenDeCadaLinea()
        empresa()
        Dim previo = Miembro("modComunes", "IDEMPRESAACTIVA")
        ' Points the program at company 9020; the Finally block restores the previous id.
        Fijar("modComunes", "IDEMPRESAACTIVA", 9020)
        ' Removes any row left by an earlier run, so the insert below cannot hit a duplicate id.
        PruebasBd.Sql("DELETE FROM " & PruebasBd.Usuario & "_god_comun.empresas WHERE id=9020")
        PruebasBd.Sql("INSERT INTO " & PruebasBd.Usuario & "_god_comun.empresas (id, nombre, cif) VALUES (9020, 'Jornada SL', 'B20202020')")
        Try
            Dim frm = calcularMarzo()
            Dim ids As New List(Of Integer), cuotas As Decimal
            ' Each key of calculos is a row index into tabla; each value pairs the payroll data
            ' (Item1) with its result (Item2).
            For Each kv In CType(Miembro(frm, "calculos"), IDictionary)
                Dim dr = CType(Miembro(frm, "tabla"), DataTable).Rows(CInt(kv.Key))
                Dim d = kv.Value.Item1, r = kv.Value.Item2
                ' The expected summary total is every worker's Social Security deduction plus
                ' every employer contribution.
                cuotas += r.TotalDeduccionesSS + r.TotalAportacionEmpresa
                ' Each saved payroll id is collected so that all of them go into one receipt PDF.
                ids.Add(CInt(Llamar("RepositorioNominas", "GuardarNomina", 0, dr("idobrero"), dr("idcontrato"), d, r, "TRANSFERENCIA", "", 0)))
            Next
            Dim ruta = IO.Path.GetTempFileName()
            Llamar("modDocumentosLaborales", "ReciboSalariosPdf", ids, ruta)
            Dim texto As String
            Using pdf = UglyToad.PdfPig.PdfDocument.Open(ruta)
                ' PdfPig pages are numbered from 1. The earnings on this page must show the
                ' 1.000,00 payment, which only contract 2 has in March.
                texto = String.Join(" ", pdf.GetPage(2).GetWords().Select(Function(w) w.Text))
            End Using
            ' Earnings are the text before "A. TOTAL"; deductions start at "II. DEDUCCIONES" and
            ' are cut at "B. TOTAL" on the next line.
            Dim devengos = texto.Substring(0, texto.IndexOf("A. TOTAL")), deducciones = texto.Substring(texto.IndexOf("II. DEDUCCIONES"))
            deducciones = deducciones.Substring(0, deducciones.IndexOf("B. TOTAL"))
            Assert.Contains("Salario base", devengos)
            Assert.Contains("1.000,00", devengos)
            ' The common-contingencies contribution must appear only under deductions.
            Assert.DoesNotContain("comunes", devengos)
            Assert.Contains("comunes", deducciones)
            Assert.Contains("Renta", deducciones)

            Dim resumen = Activator.CreateInstance(Programa.GetType("ElreLix.frmResumenCotizacion"))
            CType(Miembro(resumen, "udEjercicio"), NumericUpDown).Value = 2026
            CType(Miembro(resumen, "cbMes"), ComboBox).SelectedIndex = 2
            Llamar(resumen, "cargar")
            Dim conceptos = CType(Miembro(resumen, "tbConceptos"), DataTable)
            ' The last row of tbConceptos carries the overall total.
            Assert.Equal(cuotas, CDec(conceptos.Rows(conceptos.Rows.Count - 1)("total")))
        Finally
            PruebasBd.Sql("DELETE FROM " & PruebasBd.Usuario & "_god_comun.empresas WHERE id=9020")
            Fijar("modComunes", "IDEMPRESAACTIVA", previo)
        End Try
    End Sub
    ' El certificado de retenciones cuenta la especie de las nóminas calculadas, no la de un borrador.
    <Fact>
    Public Sub CertificadoDeRetencionesSinLaEspecieDeUnBorrador()
        empresa()
        Dim previo = Miembro("modComunes", "IDEMPRESAACTIVA")
        Fijar("modComunes", "IDEMPRESAACTIVA", 9020)
        PruebasBd.Sql("DELETE FROM " & PruebasBd.Usuario & "_god_comun.empresas WHERE id=9020")
        PruebasBd.Sql("INSERT INTO " & PruebasBd.Usuario & "_god_comun.empresas (id, nombre, cif) VALUES (9020, 'Jornada SL', 'B20202020')")
        ' Both payrolls belong to worker 1 in 2026. Only payroll 1 is marked as calculated;
        ' payroll 2 is a draft.
        PruebasBd.Sql("INSERT INTO rrhh_nominas (id, idobrero, periodoAnio, baseIRPF, calculada) VALUES (1, 1, 2026, 2000, 1), (2, 1, 2026, 2000, 0)")
        PruebasBd.Sql("INSERT INTO rrhh_nominas_lineas (idnomina, codigo, importe) VALUES (1, 'ESP', 100), (2, 'ESP', 100)")
        Try
            Dim ruta = IO.Path.GetTempFileName()
            Llamar("modDocumentosLaborales", "CertificadoRetencionesPdf", ruta, 2026, {1})
            Using pdf = UglyToad.PdfPig.PdfDocument.Open(ruta)
                Dim texto = String.Join(" ", pdf.GetPage(1).GetWords().Select(Function(w) w.Text))
                ' Payroll 1's IRPF base of 2000 minus its 100 in kind gives 1.900,00 in money. The
                ' draft's 2000 and 100 are left out.
                Assert.Contains("íntegras 1.900,00", texto)
                Assert.Contains("(valoración) 100,00", texto)
            End Using
        Finally
            PruebasBd.Sql("DELETE FROM " & PruebasBd.Usuario & "_god_comun.empresas WHERE id=9020")
            Fijar("modComunes", "IDEMPRESAACTIVA", previo)
        End Try
    End Sub

    ' El calendario abierto como lo abre btnCalendario pinta el día fichado como presente.
    <Fact>
    Public Sub CalendarioMuestraLosDiasTrabajados()
        empresa()
        ' 2 March 2026 is a Monday, so it matches this Monday schedule.
        PruebasBd.Sql("INSERT INTO rrhh_obreros_jornadas (idobrero, dia, horas, jornada1) VALUES (1, 'Lunes', 8, '08:00-16:00')")
        PruebasBd.Sql("INSERT INTO rrhh_jornadas (idobrero, fecha, horainicio, horafin) VALUES (1, '2026-03-02', '08:00', '16:00')")
        Dim usuario As New DataTable, previo = Miembro("modLicencia", "RWUSUARIOACTIVO")
        usuario.Columns.Add("id", GetType(Integer))
        ' The active user is replaced with a one-column DataRow whose id is 1; it is restored
        ' after the form is disposed.
        Fijar("modLicencia", "RWUSUARIOACTIVO", usuario.Rows.Add(1))
        Dim frm = CType(Activator.CreateInstance(Programa.GetType("ElreLix.frmJornadaTrabajadores")), Form)
        CType(Miembro(frm, "udEjercicio"), NumericUpDown).Value = 2026
        Llamar(frm, "cargarTrabajadores")
        Dim rejilla = CType(Miembro(frm, "dgwJornadas"), DataGridView)
        ' Row 2 is March and column dia2 is day 2. The cell must take the colour of the "present"
        ' legend label.
        Assert.Equal(CType(Miembro(frm, "lbDiaPresente"), Label).BackColor, rejilla.Rows(2).Cells("dia2").Style.BackColor)
        frm.Dispose()
        Fijar("modLicencia", "RWUSUARIOACTIVO", previo)
    End Sub

    ' En el cuadrante (frmCuadranteJornadas), un día libre que se vuelve a marcar como laborable deja
    ' de estar entre los días libres del trabajador.
    <Fact>
    Public Sub CuadranteDiaLibreVueltoALaborableSeBorra()
        empresa()
        PruebasBd.Sql("INSERT INTO rrhh_obreros_jornadas (idobrero, dia, horas, jornada1) VALUES (1, 'Lunes', 8, '08:00-16:00')")
        PruebasBd.Sql("INSERT INTO rrhh_diasLibres (idobrero, fecha, concepto, observaciones) VALUES (1, '2026-03-02', 'libre', '')")
        Dim frm = CType(Activator.CreateInstance(Programa.GetType("ElreLix.frmCuadranteJornadas")), Form)
        CType(Miembro(frm, "udEjercicio"), NumericUpDown).Value = 2026
        Llamar(frm, "cargarDatos")
        Dim rejilla = CType(Miembro(frm, "dgwJornadas"), DataGridView)
        ' Before the change, the day is painted with the free-day legend colour.
        Assert.Equal(CType(Miembro(frm, "lbDiaLibre"), Label).BackColor, rejilla.Rows(2).Cells("dia2").Style.BackColor)
        ' Only this one cell is left selected, so the menu action applies to that day alone.
        rejilla.ClearSelection()
        rejilla.Rows(2).Cells("dia2").Selected = True
        Llamar(frm, "LaborableToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        frm.Dispose()
        ' Read straight from the company database after the form is disposed, to confirm the row
        ' was actually deleted.
        Dim libres = CType(Llamar("modConexionServer", "consultar", "SELECT COUNT(*) FROM rrhh_diasLibres WHERE idobrero=1", PruebasBd.Usuario & "_god_emp_pruebas_jornada"), DataTable)
        Assert.Equal(0L, CLng(libres.Rows(0)(0)))
    End Sub
End Class
