'''<summary>Elegir un perceptor de capital mobiliario (tabla rcm_perceptores en la bd empresa).
'''Sirve para mantener los perceptores o, con Seleccionar = True, para elegir uno y
'''devolver su NIF.</summary>
Partial Public Class frmListadoPerceptores
    Inherits Form

    '''<summary>Si es True, el doble clic en la lista devuelve el perceptor seleccionado
    '''en lugar de abrir su ficha. Se pone True antes de mostrar el formulario.</summary>
    Friend Seleccionar As Boolean = False
    '''<summary>NIF del perceptor elegido, tras cerrar el formulario con OK (con
    '''Seleccionar = True).</summary>
    Friend NifSeleccionado As String = ""

    ''' <summary>
    ''' Raised after each add, edit or removal that goes through, so whoever holds this form can
    ''' reload its own copy of the payees.
    ''' </summary>
    Friend Event Cambiado()

    Public Sub New()

        Text = "Listado de perceptores"

        Font = New Font("Microsoft Sans Serif", 8.25!)
        AutoScaleMode = AutoScaleMode.None
        BackColor = Color.White
        ClientSize = New Size(541, 523)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent

        ' Botones
        Try
            ' Button images are read from the resources of frmListadoObreros. If any of them fails
            ' to load, the catch below switches three buttons to text-only so the toolbar still
            ' shows their captions.
            Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmListadoObreros))
            btnAñadir.Image = DirectCast(resources.GetObject("btnAñadir.Image"), System.Drawing.Image)
            btnEliminar.Image = DirectCast(resources.GetObject("btnEliminar.Image"), System.Drawing.Image)
            btnModificar.Image = My.Resources.document_quick_restart
            btnSeleccionar.Image = My.Resources.dialog_accept

        Catch ex As Exception
            btnAñadir.DisplayStyle = ToolStripItemDisplayStyle.Text
            btnModificar.DisplayStyle = ToolStripItemDisplayStyle.Text
            btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Text
        End Try

        For Each boton As ToolStripButton In {btnAñadir, btnModificar, btnEliminar}
            boton.ImageTransparentColor = Color.Magenta
        Next

        ToolStrip1.Items.AddRange({btnAñadir, btnModificar, btnEliminar,
            New ToolStripSeparator, btnSeleccionar})

        ' The first column holds the id with a width of 0, so it stays hidden. idSeleccionado
        ' reads the item's Text, which is this first column, so the id must stay first.
        lvListado.Columns.Add("id", 0)
        lvListado.Columns.Add("Nombre", 400)
        lvListado.Columns.Add("NIF", 100)

        GroupBox1.Controls.Add(txtbusca)
        Controls.Add(lbTitulo)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        Controls.Add(ToolStrip1)

        ' Eventos
        AddHandler btnAñadir.Click, AddressOf nuevo
        AddHandler btnModificar.Click, AddressOf modificar
        AddHandler btnEliminar.Click, AddressOf darDeBaja
        AddHandler btnSeleccionar.Click, AddressOf elegir

        ' A double-click returns the row when the form is open for choosing, and opens its record
        ' otherwise.
        AddHandler lvListado.DoubleClick,
            Sub()
                If Seleccionar Then
                    elegir()
                Else
                    modificar()
                End If
            End Sub

        AddHandler lvListado.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                ' Enter works like a double-click on the selected row. Handled stops the ListView
                ' from processing the key any further.
                If e.KeyCode = Keys.Enter Then
                    e.Handled = True
                    If Seleccionar Then
                        elegir()
                    Else
                        modificar()
                    End If
                End If
            End Sub

        ' Each keystroke restarts the timer, so the search runs once typing pauses instead of on
        ' every character.
        AddHandler txtbusca.TextChanged, Sub()
                                             tmBusqueda.Stop()
                                             tmBusqueda.Start()
                                         End Sub
        AddHandler tmBusqueda.Tick, Sub()
                                        ' The timer is stopped first so that each pause reloads
                                        ' the list only once.
                                        tmBusqueda.Stop()
                                        cargarListado(0)
                                    End Sub

        AddHandler txtbusca.KeyDown,
            Sub(sender As Object, e As KeyEventArgs)
                Select Case e.KeyCode
                    Case Keys.Enter
                        e.SuppressKeyPress = True
                        tmBusqueda.Stop()
                        cargarListado(0)
                        ' When choosing, Enter with exactly one match picks that match straight
                        ' away. For example, typing a full NIF and pressing Enter returns it
                        ' without touching the list.
                        If Seleccionar AndAlso lvListado.Items.Count = 1 Then
                            lvListado.Items(0).Selected = True
                            elegir()
                        End If
                    ' The Down arrow moves from the search box into the list, with the first row
                    ' selected.
                    Case Keys.Down
                        If lvListado.Items.Count > 0 Then
                            lvListado.Focus()
                            lvListado.Items(0).Selected = True
                        End If
                End Select
            End Sub
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Seleccionar is read only here, so it must be set before the form is shown.
        btnSeleccionar.Visible = Seleccionar
        If Seleccionar Then
            lbTitulo.Text = "Seleccione el perceptor (doble clic)"
        End If

        cargarListado(0)

        ActiveControl = txtbusca
    End Sub

    '''<summary>Carga en el listview los perceptores no borrados que correspondan a la
    '''búsqueda de texto. El parámetro deja marcado el elemento con ese id, si pudiera
    '''estar.</summary>
    Friend Sub cargarListado(ByVal idSeleccionar As Integer)

        ' Called before every query on rcm_perceptores.
        RcmAsegurarTablas()

        ' Single quotes are doubled and backslashes removed so the text fits inside the quoted
        ' LIKE literal built below.
        Dim busca As String = txtbusca.Text.Replace("'", "''").Replace("\", "")
        ' The search matches anywhere in NIF, first name and both surnames joined by spaces. For
        ' example, "1234" matches NIF "12345678Z", and "Ruiz" matches either surname. Rows with
        ' papelera=1 never appear.
        Dim tb As DataTable = consultar("SELECT * FROM rcm_perceptores " &
                                        "WHERE papelera=0 AND " &
                                        "CONCAT(IFNULL(nif,''),' ',IFNULL(nombre,''),' ',IFNULL(apellido1,''),' ',IFNULL(apellido2,'')) LIKE '%" & busca & "%' " &
                                        "ORDER BY nombre, apellido1, apellido2", bdEmpresaServer)

        lvListado.BeginUpdate()
        lvListado.Items.Clear()

        For Each row As DataRow In tb.Rows
            Dim itemL As New ListViewItem(row!id.ToString)
            itemL.SubItems.Add((RcmTexto(row, "nombre") & " " &
                                RcmTexto(row, "apellido1") & " " &
                                RcmTexto(row, "apellido2")).Trim)
            itemL.SubItems.Add(RcmTexto(row, "nif"))

            lvListado.Items.Add(itemL)

            ' The selection survives a reload only if the row still passes the search. Passing 0
            ' leaves nothing selected, since 0 is also the "no selection" value of idSeleccionado.
            If CInt(row!id) = idSeleccionar Then
                itemL.Selected = True
                itemL.EnsureVisible()
            End If
        Next

        lvListado.EndUpdate()
    End Sub

    Private Function idSeleccionado() As Integer
        ' 0 means no row is selected. Every action checks for it before doing anything.
        If lvListado.SelectedItems.Count = 0 Then Return 0

        Return CInt(lvListado.SelectedItems(0).Text)
    End Function

    Private Sub nuevo()
        ' Si el texto buscado parece un NIF, se precarga en el alta
        Dim nifBuscado As String = txtbusca.Text.Replace(" ", "").Trim.ToUpperInvariant
        Using frm As New frmEditarPerceptor With
            {.NifInicial = If(nifBuscado.Length >= 8 AndAlso nifBuscado.Any(AddressOf Char.IsDigit),
                              nifBuscado, "")}
            If frm.ShowDialog() <> DialogResult.OK Then Return

            ' The search is cleared so the new row is visible. Setting the text fires TextChanged
            ' and starts the timer, so it is stopped before reloading directly.
            txtbusca.Text = ""
            tmBusqueda.Stop()
            ' The form that was shown reports the new id, so the new row comes back selected.
            cargarListado(frm.IdPerceptor)
            RaiseEvent Cambiado()
        End Using
    End Sub

    Private Sub modificar()
        Dim id As Integer = idSeleccionado()
        If id = 0 Then Return

        Using frm As New frmEditarPerceptor With {.IdPerceptor = id}
            If frm.ShowDialog() <> DialogResult.OK Then Return

            ' The list is reloaded with the same row selected, so any changed name or NIF shows.
            cargarListado(id)
            RaiseEvent Cambiado()
        End Using
    End Sub

    Private Sub darDeBaja()
        Dim id As Integer = idSeleccionado()
        If id = 0 Then Return

        ' The name is taken from the list row, which is column 1, the joined full name.
        Dim nombre As String = lvListado.SelectedItems(0).SubItems(1).Text

        ' Si hay pagos vinculados no se borra la fila: se da de baja con papelera=1,
        ' de modo que deja de salir en las listas pero sus pagos siguen en los
        ' modelos 123 y 193.
        Dim nPagos As Integer = CInt(consultar(
            "SELECT COUNT(*) n FROM rcm_liquidaciones " &
            "WHERE idperceptor=" & id, bdEmpresaServer).Rows(0)!n)

        Dim msg As String = If(nPagos > 0,
            nombre & " tiene " & nPagos & " pagos: se dará de baja " &
            "(no se verá en las listas) pero sus pagos seguirán en " &
            "los modelos 123 y 193. ¿Continuar?",
            "¿Seguro que desea eliminar el perceptor " & nombre & "?")

        If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Pregunta") <> MsgBoxResult.Yes Then Return

        ' With payments, the row is only marked papelera=1, and cargarListado then filters it out.
        ' Without payments, it is removed outright.
        If nPagos > 0 Then
            execSql("UPDATE rcm_perceptores SET papelera=1 WHERE id=" & id, bdEmpresaServer)
        Else
            execSql("DELETE FROM rcm_perceptores WHERE id=" & id, bdEmpresaServer)
        End If

        ' The list is reloaded with nothing selected, because the removed row no longer appears.
        cargarListado(0)
        RaiseEvent Cambiado()
    End Sub

    Private Sub elegir()
        If idSeleccionado() = 0 Then Return

        ' The NIF comes from column 2 of the row. Setting DialogResult to OK tells the caller that
        ' NifSeleccionado is valid after Close.
        NifSeleccionado = lvListado.SelectedItems(0).SubItems(2).Text
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
