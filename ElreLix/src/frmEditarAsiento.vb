''' <summary>
''' Hosts the editing of one accounting entry. It embeds a single child form in PnAsiento, picked by
''' the document type: invoice received or issued, payroll, capital mobiliario, or plain entry
''' lines. Every toolbar handler acts on PnAsiento.Controls(0) and picks a branch by that child's
''' Name, or by txtTipoDocumento.Text. So the panel is expected to hold exactly one child whose type
''' matches the selected document type. Callers set ejercicio and then call either cargarActividades
''' plus cargarFormulario for a new entry, or cargarAsiento for a saved one. Modal helper forms
''' (Excel import, amortizations, interpreter) run from here. After each one closes, the code reads
''' the shared Friend fields of this form and hands them to the embedded child.
''' </summary>
Public Class frmEditarAsiento

    ''' <summary>
    ''' Stays False until Load runs. Assignments to txtTipoDocumento made while a caller prepares
    ''' the form before showing it, such as those in cargarAsiento, therefore don't rebuild the
    ''' panel. After Load, every change of document type calls cargarFormulario.
    ''' </summary>
    Dim activarCambioFrm As Boolean = False
    ''' <summary>
    ''' Fiscal year of the entry. It gives the "/year" label of new children and picks their default
    ''' day against the current year. It is also passed to the year-closing, year-opening and
    ''' amortization processes.
    ''' </summary>
    Friend ejercicio As Integer
    'actividad previamente cargada en funcion de la seleccion realizada sobre la empresa o sobre el listado principal de asientos
    Friend rwActividad As DataRow
    ''' <summary>
    ''' This class only reads these three import values. It does so after frmImportarExcel closes,
    ''' and an empty rutaImportacion means no import is started.
    ''' </summary>
    Friend idSubCuentaBancoImportacion As Integer = 0
    Friend rutaImportacion As String = ""
    Friend subConceptoImportacion As String = ""
    ''' <summary>
    ''' Passed as is to frmAsientosApuntes.GenerarAmortizaciones after the amortization dialog
    ''' closes. This class never clears it.
    ''' </summary>
    Friend arrAmortizaciones As New List(Of ListViewItem)

    Friend formularioDestino As Control

    'importacion excel 
    'variables usadas en clase inicializan el valor
    Friend tiempoEsperaImportacion As Integer
    ''' <summary>
    ''' Both this value and pausar555 are reset to 500 and True, and tiempoEsperaImportacion to 5,
    ''' just before each import is handed to the child form.
    ''' </summary>
    Friend tiempoDormirImportacion As Integer
    Friend pausar555 As Boolean

    ''' <summary>
    ''' Enables the document-type handler only now, so setup done before the form is shown cannot
    ''' rebuild the panel twice.
    ''' </summary>
    Private Sub frmEditarAsiento_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        activarCambioFrm = True
    End Sub


    ''' <summary>
    ''' Binds the activity combo and selects the given id. With an id of 0, it selects the first row
    ''' whose principal flag is set. rwActividad is loaded only when an id was found, so with no
    ''' principal row it keeps its earlier value.
    ''' </summary>
    Friend Sub cargarActividades(idActividad As Integer)
        Dim dtActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        If idActividad <> 0 Then
            txtActividad.SelectedValue = idActividad
        Else
            'buscamos la actividad principal si en las que estan modificadas el usuario
            For z As Integer = 0 To dtActividades.Rows.Count - 1
                ' The first row flagged as principal wins, and the loop stops there.
                If dtActividades.Rows(z).Item("principal") Then
                    idActividad = dtActividades.Rows(z).Item("id")
                    txtActividad.SelectedValue = idActividad
                    Exit For
                End If
            Next
        End If

        If idActividad <> 0 Then
            ' Called explicitly because the combo's own change handler ignores selections made by
            ' code; it only reacts while the combo has focus.
            cargarRwActividad(idActividad)
        End If

    End Sub

    ''' <summary>
    ''' Makes the panel match a document type. An invoice form already embedded is reused and reset.
    ''' An existing payroll or capital mobiliario form is left untouched. A plain entry form is
    ''' always built anew. New children get the day by year: a past ejercicio gives 31/12, the
    ''' current one gives today's dd/MM, and a later one gives 01/01.
    ''' </summary>
    Friend Sub cargarFormulario(tipoDocumento As String)
        Select Case tipoDocumento

            Case "Fact. Recibida", "Fact. Expedida"

                btnImportarExcel.Visible = True
                btnInterprete.Visible = True

                ' The child's Name tells its type. Reusing the invoice form keeps its instance and
                ' only reloads its operation types and clears the subaccount.
                If Me.PnAsiento.Controls.Count > 0 AndAlso Me.PnAsiento.Controls(0).Name = "frmAsientoImpuestos" Then
                    Dim frm As frmAsientoImpuestos = Me.PnAsiento.Controls(0)
                    frm.cargarTipos_operacion()
                    frm.limpiar()
                    frm.txtSubcuenta.Text = ""
                    frm.cargarSubcuenta()
                Else
                    ' Only one child lives in the panel, since every handler reads Controls(0).
                    Me.PnAsiento.Controls.Clear()
                    Dim frm As New frmAsientoImpuestos
                    With frm
                        ' A Form must have TopLevel set to False before it can be added to another
                        ' control's Controls collection.
                        .TopLevel = False
                        .lbejercicio.Text = "/" & ejercicio
                        ' Format returns the year as a string, and VB converts it for a numeric
                        ' comparison with ejercicio. Exactly one of the three tests matches.
                        If ejercicio < Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = "31/12"
                        End If
                        If ejercicio = Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = Format(Date.Now, "dd/MM")
                        End If
                        If ejercicio > Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = "01/01"
                        End If

                        .cargarTipos_operacion()

                        ' Tax rates are loaded for today's date. cargarAsiento uses the entry's
                        ' own date instead.
                        .cargarImpuestos(Date.Now, False)
                        .limpiar()
                    End With
                    Me.PnAsiento.Controls.Add(frm)
                    frm.Show()
                End If




            Case "Nomina"
                btnImportarExcel.Visible = True

                ' An existing payroll form is kept with whatever it holds; only a different child
                ' is replaced.
                If Me.PnAsiento.Controls.Count > 0 AndAlso Me.PnAsiento.Controls(0).Name = "frmAsientoNominas" Then

                Else
                    Me.PnAsiento.Controls.Clear()
                    Dim frm As New frmAsientoNominas
                    With frm
                        .TopLevel = False
                        .lbejercicio.Text = "/" & ejercicio
                        If ejercicio < Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = "31/12"
                        End If
                        If ejercicio = Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = Format(Date.Now, "dd/MM")
                        End If
                        If ejercicio > Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = "01/01"
                        End If
                        .cargarNuevaNomina()

                    End With
                    Me.PnAsiento.Controls.Add(frm)
                    frm.Show()
                End If

            Case "Capital Mobiliario"
                btnImportarExcel.Visible = False
                If Me.PnAsiento.Controls.Count > 0 AndAlso Me.PnAsiento.Controls(0).Name = "frmAsientoCapitalMobiliario" Then

                Else
                    Me.PnAsiento.Controls.Clear()
                    Dim frm As New frmAsientoCapitalMobiliario
                    With frm
                        .TopLevel = False
                        .lbejercicio.Text = "/" & ejercicio
                        If ejercicio < Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = "31/12"
                        End If
                        If ejercicio = Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = Format(Date.Now, "dd/MM")
                        End If
                        If ejercicio > Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = "01/01"
                        End If
                        .cargarNuevoCapital()

                    End With
                    Me.PnAsiento.Controls.Add(frm)
                    frm.Show()
                End If
            ' Unlike the other types, the entry-lines form is rebuilt on every call, so anything
            ' typed in it is dropped.
            Case "Apunte"
                btnImportarExcel.Visible = True
                Me.PnAsiento.Controls.Clear()
                Dim frm As New frmAsientosApuntes
                With frm
                    .TopLevel = False
                    .lbejercicio.Text = "/" & ejercicio
                    If ejercicio < Format(Date.Now, "yyyy") Then
                        .txtFecha.Text = "31/12"
                    End If
                    If ejercicio = Format(Date.Now, "yyyy") Then
                        .txtFecha.Text = Format(Date.Now, "dd/MM")
                    End If
                    If ejercicio > Format(Date.Now, "yyyy") Then
                        .txtFecha.Text = "01/01"
                    End If

                End With
                Me.PnAsiento.Controls.Add(frm)
                frm.Show()
        End Select
    End Sub

    Private Sub txtTipoDocumento_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtTipoDocumento.SelectedIndexChanged
        ' Ignored before Load, so setting the combo text while preparing the form does not replace
        ' the panel.
        If activarCambioFrm Then
            cargarFormulario(Me.txtTipoDocumento.Text)
        End If
    End Sub

    Private Sub frmEditarAsiento_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Loads a saved entry and embeds the child form matching its origen column. Any other origen
    ''' opens the plain entry-lines form. The user name comes from a LEFT JOIN on the shared users
    ''' table. An id with no row makes Rows(0) throw. With nuevo set, the loaded lines become a new
    ''' entry dated at the end of the following month.
    ''' </summary>
    Friend Sub cargarAsiento(ByVal idAsiento As Integer, ByVal fila As Integer, ByVal nuevo As Boolean)

        Dim rwAsiento As DataRow = consultar("SELECT cont_asientos.*,  usuarios.nombre usuario
FROM cont_asientos
LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.usuarios ON cont_asientos.idusuario=usuarios.id
WHERE cont_asientos.id=" & idAsiento & "", bdEmpresaServer).Rows(0)

        ' Setting SelectedValue from code does not refresh rwActividad, because the combo handler
        ' needs focus. Hence the explicit load on the next line.
        txtActividad.SelectedValue = rwAsiento.Item("idactividad")
        cargarRwActividad(rwAsiento.Item("idactividad"))
        Select Case rwAsiento.Item("origen")
            Case "Nomina"
                txtTipoDocumento.Text = "Nomina"
                Me.PnAsiento.Controls.Clear()
                Dim frm As New frmAsientoNominas
                With frm
                    .TopLevel = False
                    .lbejercicio.Text = "/" & CDate(rwAsiento.Item("fecha")).Year
                    .txtFecha.Text = Format(rwAsiento.Item("fecha"), "dd/MM")
                    .lbidAsiento.Text = idAsiento
                    .lbIdSujeto.Text = rwAsiento.Item("idsujeto")
                    'para mostrar el pdf en el caso que lo tenga
                    btnVistaPdf.Visible = rwAsiento.Item("pdf")
                    .cargarAsiento()
                End With
                Me.PnAsiento.Controls.Add(frm)
                frm.Show()
            Case "Capital Mobiliario"
                txtTipoDocumento.Text = "Capital Mobiliario"
                Me.PnAsiento.Controls.Clear()
                Dim frm As New frmAsientoCapitalMobiliario
                With frm
                    .TopLevel = False
                    .lbejercicio.Text = "/" & CDate(rwAsiento.Item("fecha")).Year
                    .txtFecha.Text = Format(rwAsiento.Item("fecha"), "dd/MM")
                    .lbidAsiento.Text = idAsiento
                    .lbIdSujeto.Text = rwAsiento.Item("idsujeto")
                    ' The capital mobiliario child receives the entry's idorigen as its settlement
                    ' id.
                    .idLiquidacion = rwAsiento.Item("idorigen")

                    .cargarAsiento()

                End With
                Me.PnAsiento.Controls.Add(frm)
                frm.Show()

            Case "Fact. Recibida"
                txtTipoDocumento.Text = "Fact. Recibida"
                Me.PnAsiento.Controls.Clear()
                Dim frm As New frmAsientoImpuestos
                With frm
                    .TopLevel = False
                    .lbejercicio.Text = "/" & CDate(rwAsiento.Item("fecha")).Year


                    ' Operation types and taxes are loaded first, using the entry's own date,
                    ' before cargarAsiento fills the child from the saved entry.
                    .cargarTipos_operacion()
                    .cargarImpuestos(rwAsiento.Item("fecha"), False)

                    .lbidAsiento.Text = idAsiento
                    .lbIdSujeto.Text = rwAsiento.Item("idsujeto")

                    .cargarAsiento()

                End With
                Me.PnAsiento.Controls.Add(frm)
                frm.Show()
            Case "Fact. Expedida"
                txtTipoDocumento.Text = "Fact. Expedida"
                Me.PnAsiento.Controls.Clear()
                Dim frm As New frmAsientoImpuestos
                With frm
                    .TopLevel = False
                    .lbejercicio.Text = "/" & CDate(rwAsiento.Item("fecha")).Year
                    .cargarTipos_operacion()
                    .cargarImpuestos(rwAsiento.Item("fecha"), False)

                    .lbidAsiento.Text = idAsiento
                    .lbIdSujeto.Text = rwAsiento.Item("idsujeto")

                    .cargarAsiento()

                End With
                Me.PnAsiento.Controls.Add(frm)
                frm.Show()
            Case Else
                txtTipoDocumento.Text = "Apunte"
                Me.PnAsiento.Controls.Clear()
                Dim frm As New frmAsientosApuntes
                Dim dte As Date
                With frm
                    .TopLevel = False
                    dte = rwAsiento.Item("fecha")
                    .lbejercicio.Text = "/" & dte.Year
                    .txtFecha.Text = Format(dte, "dd/MM")

                    .lbidAsiento.Text = idAsiento
                    .lbIdSujeto.Text = rwAsiento.Item("idsujeto")
                    .lbRecurrenteMensual.Text = 1
                    ' usuario is DBNull when the LEFT JOIN found no user, and then the label keeps
                    ' its design text.
                    If Not IsDBNull(rwAsiento.Item("usuario")) Then
                        .lbUsuario.Text = rwAsiento.Item("usuario")
                    End If

                    Call .cargarAsiento()

                    ' Turns the loaded entry into a new one. Clearing the id unlinks it from the
                    ' saved row, and the checkbox is unchecked so the copy is editable.
                    If nuevo Then
                        .lbidAsiento.Text = ""

                        ' Day 0 of month+2 is the last day of the following month. A date in March
                        ' gives DateSerial(y, 5, 0) = 30/04. A December date gives month 14, which
                        ' rolls over to 31/01 of the next year, so the year label moves on too.
                        dte = DateSerial(Year(dte), Month(dte) + 2, 0)
                        .lbejercicio.Text = "/" & dte.Year
                        .txtFecha.Text = Format(dte, "dd/MM")

                        chBloqueo.Checked = False
                    End If

                End With
                Me.PnAsiento.Controls.Add(frm)
                frm.Show()
        End Select

        ' The header group and the panel are enabled only while the lock checkbox is unchecked.
        gb1.Enabled = chBloqueo.Checked = False
        PnAsiento.Enabled = chBloqueo.Checked = False

    End Sub

    ''' <summary>
    ''' Resets the embedded child to a blank new entry of the same type. The invoice form is cleared
    ''' and gets the default day for ejercicio. The payroll form only loses its id. The capital
    ''' mobiliario form loses its id and its settlement link.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadir.Click
        If Me.PnAsiento.Controls.Count > 0 Then

            Select Case PnAsiento.Controls(0).Name
                Case "frmAsientoImpuestos"
                    Me.Text = "Nuevo asiento"
                    With CType(Me.PnAsiento.Controls(0), frmAsientoImpuestos)
                        .limpiar()
                        .lbIdSubcuenta.Text = ""
                        .lbIdSujeto.Text = ""
                        .txtSubcuenta.Text = ""
                        .txtConceptoSubcuenta.Text = ""
                        .lbejercicio.Text = "/" & ejercicio
                        If ejercicio < Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = "31/12"
                        End If
                        If ejercicio = Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = Format(Date.Now, "dd/MM")
                        End If
                        If ejercicio > Format(Date.Now, "yyyy") Then
                            .txtFecha.Text = "01/01"
                        End If

                        ' Focus goes to the subaccount, the first field filled in for a new
                        ' invoice.
                        .txtSubcuenta.Focus()

                    End With

                Case "frmAsientoNominas"
                    Me.Text = "Nuevo asiento"
                    CType(Me.PnAsiento.Controls(0), frmAsientoNominas).lbidAsiento.Text = ""

                Case "frmAsientoCapitalMobiliario"
                    Me.Text = "Nuevo asiento"
                    With CType(Me.PnAsiento.Controls(0), frmAsientoCapitalMobiliario)
                        .lbidAsiento.Text = ""
                        .idLiquidacion = 0

                    End With


                Case "Apunte"

            End Select


        End If

    End Sub

    ''' <summary>
    ''' Deleting is handled only for the invoice form. A saved entry is deleted after confirmation.
    ''' An unsaved one is just cleared, and so is the date, unlike in btnAñadir.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click
        If Me.PnAsiento.Controls.Count > 0 Then
            Select Case PnAsiento.Controls(0).Name
                Case "frmAsientoImpuestos"
                    With CType(Me.PnAsiento.Controls(0), frmAsientoImpuestos)
                        If .lbidAsiento.Text <> "" Then
                            If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
                                ' Before the entry row is removed, each of its lines with a
                                ' nonzero idcontejo has that id reset to 0 on every line that
                                ' shares it. Lines in other entries matched to this one therefore
                                ' lose their pairing too.
                                Dim dt As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & CInt(.lbidAsiento.Text) & "", bdEmpresaServer)
                                For i As Integer = 0 To dt.Rows.Count - 1
                                    Dim idContejo As Integer = dt.Rows(i).Item("idcontejo")
                                    If idContejo <> 0 Then
                                        execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idContejo & " ", bdEmpresaServer)
                                    End If
                                Next
                                execSql("DELETE FROM cont_asientos WHERE id=" & CInt(.lbidAsiento.Text) & "", bdEmpresaServer)

                                .limpiar()
                                .lbIdSubcuenta.Text = ""
                                .lbIdSujeto.Text = ""
                                .txtSubcuenta.Text = ""
                                .txtConceptoSubcuenta.Text = ""
                                .txtFecha.Text = ""

                                .txtSubcuenta.Focus()
                            End If
                        Else
                            .limpiar()
                            .lbIdSubcuenta.Text = ""
                            .lbIdSujeto.Text = ""
                            .txtSubcuenta.Text = ""
                            .txtConceptoSubcuenta.Text = ""
                            .txtFecha.Text = ""
                            .txtSubcuenta.Focus()
                        End If

                    End With

                Case "Nomina"

                Case "Apunte"

            End Select
        End If


    End Sub

    Private Sub btnImportarExcel_Click(sender As Object, e As EventArgs) Handles btnImportarExcel.Click

        With frmImportarExcel
            ' Needs a child in the panel, because Controls(0) is read without a check. For
            ' invoices and entry lines, the import year is taken from the child's label.
            Select Case PnAsiento.Controls(0).Name
                Case "frmAsientoImpuestos"
                    Dim frm As frmAsientoImpuestos = PnAsiento.Controls(0)
                    ' The label reads "/" followed by the year. Removing the slash leaves the
                    ' digits, which are converted for the numeric up-down.
                    .udEjercicio.Value = frm.lbejercicio.Text.Replace("/", "").Trim

                Case "frmAsientosApuntes"
                    Dim frm As frmAsientosApuntes = PnAsiento.Controls(0)
                    .udEjercicio.Value = frm.lbejercicio.Text.Replace("/", "").Trim

            End Select
            .cargarActividades()
            .txtTipoDocumento.Text = txtTipoDocumento.Text
            .cargarFormulario(txtTipoDocumento.Text)

            ' The import dialog is modal, so everything after this line runs once it has closed.
            .ShowDialog()

        End With
        'cada vez que se realiza la importacion ,los tiempos se inicalizan
        tiempoEsperaImportacion = 5
        tiempoDormirImportacion = 500
        pausar555 = True

        If Me.PnAsiento.Controls.Count > 0 Then
            ' Dispatches by the combo text rather than by the child's Name. The casts assume the
            ' panel holds the child that matches that text.
            Select Case Me.txtTipoDocumento.Text
                Case "Fact. Recibida"
                    Dim frm As frmAsientoImpuestos = Me.PnAsiento.Controls(0)
                    If rutaImportacion <> "" Then
                        frm.iniciarImportacionExcel(rutaImportacion)
                    End If

                Case "Fact. Expedida"
                    Dim frm As frmAsientoImpuestos = Me.PnAsiento.Controls(0)
                    If rutaImportacion <> "" Then
                        frm.iniciarImportacionExcel(rutaImportacion)
                    End If
                Case "Nomina"

                Case "Apunte"
                    Dim frm As frmAsientosApuntes = Me.PnAsiento.Controls(0)
                    If rutaImportacion <> "" Then
                        ' Entry-lines imports also pass the sub-concept and the bank subaccount id
                        ' held in this form's fields.
                        frm.iniciarImportacionExcel(rutaImportacion, subConceptoImportacion, idSubCuentaBancoImportacion)
                    End If
            End Select
        End If
    End Sub

    Private Sub CierreEjercicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CierreEjercicioToolStripMenuItem.Click
        ' Whether or not the combo change already rebuilt the panel, this explicit call leaves a
        ' fresh frmAsientosApuntes in Controls(0) before the year-closing process runs on it.
        Me.txtTipoDocumento.Text = "Apunte"
        cargarFormulario("Apunte")
        Dim frm As frmAsientosApuntes = Me.PnAsiento.Controls(0)
        frm.procesoRegularizacion(ejercicio)
    End Sub

    Private Sub AperturaEjercicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AperturaEjercicioToolStripMenuItem.Click
        Me.txtTipoDocumento.Text = "Apunte"
        cargarFormulario("Apunte")
        Dim frm As frmAsientosApuntes = Me.PnAsiento.Controls(0)
        frm.procesoApertura(ejercicio)
    End Sub

    Private Sub AmortizacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AmortizacionesToolStripMenuItem.Click
        generarAportizaciones()
    End Sub

    ''' <summary>
    ''' Runs the amortization dialog for the current activity, dated 31/12 of ejercicio, and then
    ''' hands arrAmortizaciones to the entry-lines child. Unlike the closing and opening menus, it
    ''' does not call cargarFormulario. The cast at the end needs the panel to already hold a
    ''' frmAsientosApuntes.
    ''' </summary>
    Friend Sub generarAportizaciones()
        Me.txtTipoDocumento.Text = "Apunte"

        With frmGenerarAmortizaciones
            .cargarActividades()
            .txtActividad.SelectedValue = Me.txtActividad.SelectedValue
            .lbejercicio.Text = "/" & ejercicio
            .txtFecha.Text = "31/12"
            .cargarInmobilizado()
            .ShowDialog()
        End With

        Dim frm As frmAsientosApuntes = Me.PnAsiento.Controls(0)
        frm.GenerarAmortizaciones(arrAmortizaciones)

    End Sub

    ''' <summary>
    ''' Checking the box locks the header and the entry and hides the attach button. Unchecking
    ''' unlocks them and also hides the checkbox itself, so it cannot be locked again from this
    ''' form.
    ''' </summary>
    Private Sub chBloqueo_Click(sender As Object, e As EventArgs) Handles chBloqueo.Click

        If chBloqueo.Checked Then
            gb1.Enabled = False
            PnAsiento.Enabled = False
            chBloqueo.Visible = True
            btnAnexarDocumento.Visible = False
        Else
            gb1.Enabled = True
            PnAsiento.Enabled = True
            chBloqueo.Visible = False
            btnAnexarDocumento.Visible = True
        End If

    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Only user-driven changes reload rwActividad. Data binding and SelectedValue assignments
        ' in code don't reload it, so code that changes the activity calls cargarRwActividad
        ' itself.
        If Me.txtActividad.Focused Then
            Dim idActividad As Integer = txtActividad.SelectedValue
            cargarRwActividad(idActividad)
        End If

    End Sub

    ''' <summary>
    ''' Reads the activity row from the common database. An unknown id makes Rows(0) throw.
    ''' </summary>
    Private Sub cargarRwActividad(idActividad As Integer)
        rwActividad = consultar("SELECT * FROM empresa_actividades WHERE id=" & idActividad & "", bdComunServer).Rows(0)

    End Sub

    ''' <summary>
    ''' Opens the interpreter form with the same activity, document type and default day. After it
    ''' closes, this form is disposed.
    ''' </summary>
    Private Sub btnInterprete_Click(sender As Object, e As EventArgs) Handles btnInterprete.Click
        With frmEditarAsientoInterprete
            .cargarActividades(txtActividad.SelectedValue)
            .txtTipoDocumento.Text = txtTipoDocumento.Text
            .lbejercicio.Text = "/" & ejercicio
            If ejercicio < Format(Date.Now, "yyyy") Then
                .txtFecha.Text = "31/12"
            End If
            If ejercicio = Format(Date.Now, "yyyy") Then
                .txtFecha.Text = Format(Date.Now, "dd/MM")
            End If
            If ejercicio > Format(Date.Now, "yyyy") Then
                .txtFecha.Text = "01/01"
            End If
            .cargarTipos_operacion()
            .cargarImpuestos(Date.Now, "")
            .cargarBuzon()
            .ShowDialog()
        End With
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the PDF attached to the entry, found by a path built from the company id, the year and
    ''' the entry id. Payroll always opens through the webservice address. For invoices, local
    ''' access reads from the configured storage folder, or from the application folder if none is
    ''' set. Remote access uses the webservice address.
    ''' </summary>
    Private Sub btnVistaPdf_Click(sender As Object, e As EventArgs) Handles btnVistaPdf.Click

        Select Case Me.PnAsiento.Controls(0).Name
            Case "frmAsientoNominas"
                Dim frm As frmAsientoNominas = Me.PnAsiento.Controls(0)
                ' The year label reads "/" followed by the year, and Remove(0, 1) drops the slash.
                ' The PDF path then looks like
                ' /archivo/emp_<company>/<year>/nominas/nomina_<id>.pdf.
                Dim ejercicio As Integer = frm.lbejercicio.Text.Remove(0, 1)
                Dim idAsiento As Integer = frm.lbidAsiento.Text
                Dim ruta As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/nominas/nomina_" & idAsiento & ".pdf"
                AbrirConShell(RWCONTROL.Item("webservice") & ruta)

            Case "frmAsientoImpuestos"
                Dim frm As frmAsientoImpuestos = Me.PnAsiento.Controls(0)
                Dim ejercicio As Integer = frm.lbejercicio.Text.Remove(0, 1)
                Dim idAsiento As Integer = frm.lbidAsiento.Text
                Dim ruta As String = ""

                ' A received invoice with id 57 maps to .../gastos/factura_57.pdf, and an issued
                ' one to .../ingresos/factura_57.pdf. For any other type text, ruta stays empty.
                Select Case txtTipoDocumento.Text
                    Case "Fact. Recibida"
                        ruta = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/gastos/factura_" & idAsiento & ".pdf"
                    Case "Fact. Expedida"
                        ruta = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/ingresos/factura_" & idAsiento & ".pdf"
                End Select

                ' Select Case True takes the first flag that is True. If both are set, local
                ' access wins; if neither is set, nothing is opened.
                Select Case True
                    Case PERMISO_CONEXION_LOCAL
                        Dim rutaAlmacenamiento As String = My.Application.Info.DirectoryPath
                        If Not IsDBNull(RWCONTROL.Item("almacenamiento_archivos")) AndAlso RWCONTROL.Item("almacenamiento_archivos") <> "" Then
                            rutaAlmacenamiento = RWCONTROL.Item("almacenamiento_archivos")
                        End If

                        Dim ruta2 As String = rutaAlmacenamiento & ruta
                        ' The web-style path is turned into a Windows path so it can be joined to
                        ' the local storage folder.
                        ruta2 = ruta2.Replace("/", "\")
                        Try
                            AbrirConShell(ruta2)
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Information, "Aviso")
                        End Try

                    Case PERMISO_CONEXION_REMOTA
                        AbrirConShell(RWCONTROL.Item("webservice") & ruta)

                End Select


        End Select

    End Sub

    ''' <summary>
    ''' Either hands the attachment to the interpreter form and disposes this form, or uploads a
    ''' chosen PDF for the embedded invoice. The invoice needs a saved id, since the empty label of
    ''' a new invoice cannot convert to Integer.
    ''' </summary>
    Private Sub btnAnexarDocumento_Click(sender As Object, e As EventArgs) Handles btnAnexarDocumento.Click
        Select Case lbDestino.Text
            Case "AsientoInterprete"
                frmEditarAsientoInterprete.VincularDocumentoAlAsientoYaRegistrado()
                Me.Dispose()
            Case Else

                Dim frm As frmAsientoImpuestos = Me.PnAsiento.Controls(0)
                Dim ejercicio As Integer = frm.lbejercicio.Text.Remove(0, 1)
                Dim idAsiento As Integer = frm.lbidAsiento.Text
                Dim destino As String = "gastos"

                If txtTipoDocumento.Text = "Fact. Expedida" Then
                    destino = "ingresos"
                End If

                With ofdAnexarDocumento
                    .Filter = "Documentos PDF (*.pdf)|*.pdf"
                    .Title = "Anexar documento"
                    If .ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso .FileName <> "" Then
                        ' The folder and the factura_<id>.pdf name match the path that
                        ' btnVistaPdf_Click builds, so the PDF view can find the uploaded file.
                        anexarDocumento(ofdAnexarDocumento.FileName, IDEMPRESAACTIVA, "/" & ejercicio & "/" & destino, "factura_" & idAsiento & ".pdf")
                        'dejamos marcado que tiene pdf anexo
                        execSql("UPDATE cont_asientos SET PDF=True WHERE  id=" & idAsiento & "", bdEmpresaServer)

                    End If
                End With

        End Select

    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged

    End Sub

    Private Sub PnAsiento_Paint(sender As Object, e As PaintEventArgs) Handles PnAsiento.Paint

    End Sub


End Class
