' Hosts one ledger form at a time inside the PnLibro panel and reloads it for a chosen document
' type and fiscal year. cargarLibro checks the Name of the panel's first control: on a match it
' reuses that form, otherwise it empties the panel through liberarLibroActual and builds a new
' embedded form. On both paths it pushes the shared filter state (permisoEscritura, filtradoMes
' and the year) before calling cargarListado. A year change on udEjercicio moves
' filtradoFechaDesde and filtradoFechaHasta into the new year and reruns cargarLibro for whichever
' form is showing. cargarActividades binds the activity combo and preselects the principal row.
Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' tipoDocumento must be one of the six literal strings in the Select Case; any other value
    ''' changes nothing except hiding btnDescargarFacturas. ano only fills the two year labels, and
    ''' revision reaches only the received-invoice form.
    ''' </summary>
    Friend Sub cargarLibro(tipoDocumento As String, ano As Integer, revision As Boolean)
        Dim anoControl As String = ""
        ' Evaluated before the Select Case, so the button's visibility is set even when
        ' tipoDocumento matches no case.
        btnDescargarFacturas.Visible = (tipoDocumento = "Fact. Expedida" OrElse tipoDocumento = "Fact. Recibida")

        ' With an empty panel anoControl stays "", so no reuse branch can match and a new form is
        ' always created.
        If PnLibro.Controls.Count > 0 Then
            anoControl = PnLibro.Controls.Item(0).Name.ToString
        End If

        Select Case tipoDocumento
            Case "Fact. Expedida"
                ' Moves the selection marker to 3 pixels left of the button for this document
                ' type; every case does the same with its own button.
                pnSelecControl.Left = btnFacturasEmitidas.Left - 3
                btnAeatSii.Visible = sii
                ' Reuse path: only filters and data are refreshed. The SII column widths below are
                ' applied only when the form is first created, and they persist on the reused
                ' form.
                If anoControl = "frmLibroFacturasEmitidas" Then
                    With DirectCast(PnLibro.Controls.Item(0), frmLibroFacturasEmitidas)
                        .permisoEscritura = permisoEscritura
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        ' On every path seleccionarMes runs after txtMes and both year labels are
                        ' filled and before cargarListado; keep that order when adding fields.
                        .seleccionarMes()
                        .cargarListado()
                    End With
                Else
                    ' Disposes whatever the panel holds before adding the new form, so the panel
                    ' never holds more than one control. The Item(0) lookups elsewhere depend on
                    ' this.
                    liberarLibroActual()
                    Dim frmLibroFacturasEmitidas As New frmLibroFacturasEmitidas
                    With frmLibroFacturasEmitidas
                        ' A Form must have TopLevel set to False before it can be added to another
                        ' control's Controls collection; otherwise WinForms throws on Add.
                        .TopLevel = False
                        .permisoEscritura = permisoEscritura
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        ' With SII on, issued invoices set column 3 to 205 and column 27 to 30,
                        ' while received invoices use column 26 instead of 27. These indexes must
                        ' stay in step with each form's column layout.
                        If sii Then
                            .lvListado.Columns(3).Width = 205
                            .lvListado.Columns(27).Width = 30
                        End If
                        .cargarListado()

                        .txtBuscar.Select()
                    End With
                    ' Added after loading, so the panel shows the form with its listing already
                    ' filled; it becomes Controls.Item(0) because the panel was just cleared.
                    PnLibro.Controls.Add(frmLibroFacturasEmitidas)
                    frmLibroFacturasEmitidas.Show()
                End If
            Case "Fact. Recibida"
                pnSelecControl.Left = btnFacturasRecibidas.Left - 3
                btnAeatSii.Visible = sii
                If anoControl = "frmLibroFacturasRecibidas" Then
                    With DirectCast(PnLibro.Controls.Item(0), frmLibroFacturasRecibidas)
                        .permisoEscritura = permisoEscritura
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        ' Only the received-invoice form takes revision, and it is set before
                        ' cargarListado so the load uses it. Year changes from udEjercicio always
                        ' pass False.
                        .revision = revision
                        .cargarListado()
                    End With
                Else
                    liberarLibroActual()
                    Dim frmLibroFacturasRecibidas As New frmLibroFacturasRecibidas
                    With frmLibroFacturasRecibidas
                        .TopLevel = False
                        .permisoEscritura = permisoEscritura
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        .revision = revision
                        If sii Then
                            .lvListado.Columns(3).Width = 205
                            .lvListado.Columns(26).Width = 30
                        End If
                        .cargarListado()

                        .txtBuscar.Select()
                    End With
                    PnLibro.Controls.Add(frmLibroFacturasRecibidas)
                    frmLibroFacturasRecibidas.Show()
                End If
            Case "Nominas"
                pnSelecControl.Left = btnNominas.Left - 3
                btnAeatSii.Visible = False
                If anoControl = "frmLibroNominas" Then
                    With DirectCast(PnLibro.Controls.Item(0), frmLibroNominas)
                        .permisoEscritura = permisoEscritura
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        .cargarListado()
                    End With
                Else
                    liberarLibroActual()
                    Dim frmLibroNominas As New frmLibroNominas
                    ' Sets TopLevel and permisoEscritura outside the With block; the effect
                    ' matches the invoice cases.
                    frmLibroNominas.TopLevel = False
                    frmLibroNominas.permisoEscritura = permisoEscritura
                    With frmLibroNominas
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        .cargarListado()

                        .txtBuscar.Select()
                    End With
                    PnLibro.Controls.Add(frmLibroNominas)
                    frmLibroNominas.Show()
                End If
            Case "Ingresos"
                pnSelecControl.Left = btnIngresos.Left - 3
                btnAeatSii.Visible = False
                If anoControl = "frmLibroIngresos" Then
                    With DirectCast(PnLibro.Controls.Item(0), frmLibroIngresos)
                        .permisoEscritura = permisoEscritura
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        ' Income, expense and capital-goods ledgers force the search mode to
                        ' "contenido" on every load, reused or new, overwriting any mode chosen
                        ' earlier.
                        .txtTipoBusqueda.Text = "contenido"
                        .cargarListado()
                    End With
                Else
                    liberarLibroActual()
                    Dim frmLibroIngresos As New frmLibroIngresos
                    frmLibroIngresos.TopLevel = False
                    frmLibroIngresos.permisoEscritura = permisoEscritura
                    With frmLibroIngresos
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        .txtTipoBusqueda.Text = "contenido"
                        .cargarListado()

                        .txtBuscar.Select()
                    End With
                    PnLibro.Controls.Add(frmLibroIngresos)
                    frmLibroIngresos.Show()
                End If
            Case "Gastos"
                pnSelecControl.Left = btnGastos.Left - 3
                btnAeatSii.Visible = False
                If anoControl = "frmLibroGastos" Then
                    With DirectCast(PnLibro.Controls.Item(0), frmLibroGastos)
                        .permisoEscritura = permisoEscritura
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        .txtTipoBusqueda.Text = "contenido"
                        .cargarListado()
                    End With
                Else
                    liberarLibroActual()
                    Dim frmLibroGastos As New frmLibroGastos
                    frmLibroGastos.TopLevel = False
                    frmLibroGastos.permisoEscritura = permisoEscritura
                    With frmLibroGastos
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        .txtTipoBusqueda.Text = "contenido"
                        .cargarListado()

                        .txtBuscar.Select()
                    End With
                    PnLibro.Controls.Add(frmLibroGastos)
                    frmLibroGastos.Show()
                End If
            Case "Bienes Inversion"
                pnSelecControl.Left = btnFacturasBienesInversion.Left - 3
                btnAeatSii.Visible = False
                If anoControl = "frmLibroBienesInversion" Then
                    With DirectCast(PnLibro.Controls.Item(0), frmLibroBienesInversion)
                        .permisoEscritura = permisoEscritura
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        .txtTipoBusqueda.Text = "contenido"
                        .cargarListado()
                    End With
                Else
                    liberarLibroActual()
                    Dim frmLibroBienesInversion As New frmLibroBienesInversion
                    frmLibroBienesInversion.TopLevel = False
                    frmLibroBienesInversion.permisoEscritura = permisoEscritura
                    With frmLibroBienesInversion
                        .txtMes.Text = filtradoMes
                        .lbDesdeEjercicio.Text = "/" & ano
                        .lbHastaEjercicio.Text = "/" & ano
                        .seleccionarMes()
                        .txtTipoBusqueda.Text = "contenido"
                        .cargarListado()

                        .txtBuscar.Select()
                    End With
                    PnLibro.Controls.Add(frmLibroBienesInversion)
                    frmLibroBienesInversion.Show()
                End If
        End Select
    End Sub

    Friend Sub cargarActividades()
        ' Refills the shared tbActividades table (the call passes True) and rebinds the combo to
        ' it.
        tbActividades = modFunciones_comunes.cargarActividades(True)

        ' DataSource is set before ValueMember and DisplayMember; SelectedValue below matches
        ' against the "id" column.
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        ' An empty table gives i = -1, so the loop never runs and nothing is preselected.
        Dim i As Integer = tbActividades.Rows.Count - 1

        For n = 0 To i
            ' The first row whose "principal" value is true wins and the method returns. If no row
            ' is principal, the combo keeps the default selection it got from binding.
            If tbActividades.Rows(n).Item("principal") Then
                txtActividad.SelectedValue = tbActividades.Rows(n).Item("id")
                Exit Sub
            End If
        Next n
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Only reacts while the spinner has focus, so Value changes made from code while it is
        ' unfocused do not reload the ledger.
        If udEjercicio.Focused Then
            ' Keeps the day and month of the current from-date and swaps in the new year. For
            ' example, a from-date of 01/03 with the spinner at 2025 becomes "01/03/2025", which
            ' is parsed and then formatted by formatoFechaDb.
            filtradoFechaDesde = formatoFechaDb(CDate(Format(CDate(filtradoFechaDesde), "dd/MM/") & udEjercicio.Value))
            ' The to-date can be 29/02, which does not exist in a non-leap year, so CDate throws.
            ' The fallback steps back one day first: 29/02 with year 2025 becomes 28/02/2025.
            Try
                filtradoFechaHasta = formatoFechaDb(CDate(Format(CDate(filtradoFechaHasta), "dd/MM/") & udEjercicio.Value))
            Catch ex As Exception
                filtradoFechaHasta = formatoFechaDb(CDate(Format(CDate(filtradoFechaHasta).AddDays(-1), "dd/MM/") & udEjercicio.Value))
            End Try
            ' Both filter dates are already moved at this point, even when no ledger form is
            ' loaded.
            If PnLibro.Controls.Count = 0 Then Exit Sub
            Dim anoControl As String = PnLibro.Controls.Item(0).Name.ToString

            ' Maps the hosted form's Name back to the document-type string that cargarLibro
            ' expects, so the same ledger reloads for the new year.
            Select Case anoControl
                Case "frmLibroFacturasEmitidas"
                    cargarLibro("Fact. Expedida", udEjercicio.Value, False)
                Case "frmLibroFacturasRecibidas"
                    cargarLibro("Fact. Recibida", udEjercicio.Value, False)
                Case "frmLibroNominas"
                    cargarLibro("Nominas", udEjercicio.Value, False)
                Case "frmLibroIngresos"
                    cargarLibro("Ingresos", udEjercicio.Value, False)
                Case "frmLibroGastos"
                    cargarLibro("Gastos", udEjercicio.Value, False)
                Case "frmLibroBienesInversion"
                    cargarLibro("Bienes Inversion", udEjercicio.Value, False)
            End Select
        End If
    End Sub

    Private Sub liberarLibroActual()
        ' The array is sized to the current child count; an empty panel gives a zero-length array
        ' and the loop does nothing.
        Dim anteriores(PnLibro.Controls.Count - 1) As System.Windows.Forms.Control
        ' The controls are copied out first because clearing or disposing them changes
        ' PnLibro.Controls, and looping over it directly would skip items.
        PnLibro.Controls.CopyTo(anteriores, 0)
        ' The controls are detached from the panel before disposal, so the panel is empty before
        ' the next form is added.
        PnLibro.Controls.Clear()
        For Each anterior As System.Windows.Forms.Control In anteriores
            anterior.Dispose()
        Next
    End Sub

    Private Sub frmListadoLibros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing the form on close also disposes its child controls, including the ledger form
        ' hosted in PnLibro.
        Me.Dispose()
    End Sub

End Class
