''' <summary>
''' Creates or edits one worker's work-day row in rrhh_jornadas, holding a date, a start time and an
''' end time. The worker is picked through frmListadoObreros. When lbId holds an id, cargarDatos
''' fills the fields from that row. gravar inserts a new row when lbId is empty and updates the row
''' otherwise. Both time boxes are reformatted when they lose focus, and the hours total is
''' recomputed each time. After an insert the form stays open and moves on one day; after an update
''' the form is disposed.
''' </summary>
Public Class frmEditarJornadaTrabajadores
    Private Sub btnBuscarTrajador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarTrajador.Click
        buscarListaObrero()
    End Sub

    Sub buscarListaObrero()
        With frmListadoObreros
            ' destino is set before ShowDialog, so the listing already has it when it opens;
            ' ShowDialog blocks until the listing closes.
            .destino.Text = "editarJornada"
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Serves both time boxes. An empty box is left unformatted, but the hours are recomputed on
    ''' every focus loss, even with one box blank.
    ''' </summary>
    Private Sub txtMañana_LostFocus(sender As Object, e As System.EventArgs) Handles txtEntrada.LostFocus, txtSalida.LostFocus
        Dim txt = TryCast(sender, TextBox)
        If Not txt.Text = "" Then
            txt.Text = formatoCortoHora(txt.Text)
        End If
        'calculamos horas
        txtHoras.Text = calcularHoras(txtEntrada.Text, txtSalida.Text)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Private Sub gravar()
        ' Only the worker and the entry time are required. An empty exit time is saved as an empty
        ' string.
        If lbidTrabajdor.Text = "" Then
            MsgBox("Seleccione un trabajador", MsgBoxStyle.Information, "Aviso")
            btnBuscarTrajador.Select()
            Exit Sub
        End If
        If txtEntrada.Text = "" Then
            MsgBox("Debe indicar al menos la hora de entrada", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        Dim idtrabajdor = CInt(lbidTrabajdor.Text)
        Dim fecha = formatoFechaDb(CDate(txtfecha.Text))
        ' Doubles backslashes and single quotes so the typed text stays inside the single-quoted
        ' SQL literals below.
        Dim entrada = txtEntrada.Text.Replace("\", "\\").Replace("'", "''")
        Dim salida = txtSalida.Text.Replace("\", "\\").Replace("'", "''")
        Dim idusuario = CInt(RWUSUARIOACTIVO("id"))
        Dim sincronizado = formatoFechaHoraDb(Date.Now)
        ' An empty lbId means no row has been loaded, so a new row is inserted; otherwise the row
        ' with that id is overwritten.
        If lbId.Text = "" Then
            Dim sentenciaSql = "INSERT INTO rrhh_jornadas (idobrero, fecha, horaInicio, horaFin, idusuario, sincronizado)
VALUES (" & idtrabajdor & ", '" & fecha & "', '" & entrada & "', '" & salida _
                            & "', " & idusuario & ", '" & sincronizado & "')"
            execSql(sentenciaSql, bdEmpresaServer)
            ' limpiar keeps the date and advances it, so the next day for the same worker can be
            ' keyed straight away. The listing is then reloaded to show the new row.
            limpiar()
            frmListadoJornadasTrabajadores.cargarListado()
            txtfecha.Select()
        Else
            Dim sentenciaSql = "UPDATE rrhh_jornadas SET idobrero=" & idtrabajdor & ", fecha='" & fecha & "', horaInicio='" _
                            & entrada & "', horaFin='" & salida & "', idusuario=" & idusuario _
                            & ", sincronizado='" & sincronizado & "' WHERE id=" & lbId.Text & ""
            execSql(sentenciaSql, bdEmpresaServer)
            Me.Dispose()
        End If
    End Sub

    Private Sub limpiar()
        lbId.Text = ""
        ' For example, a date of 05/03 becomes 06/03. CDate throws if the box does not hold a
        ' valid date.
        txtfecha.Text = CDate(txtfecha.Text).AddDays(1).ToShortDateString()
        txtEntrada.Text = ""
        txtSalida.Text = ""

    End Sub

    Private Sub txtfecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtfecha.LostFocus
        ' An empty date becomes today. Any other text is completed by formatoCortoFecha, which is
        ' given the current year.
        If txtfecha.Text = "" Then
            txtfecha.Text = Date.Now.ToShortDateString
            Exit Sub
        End If
        txtfecha.Text = formatoCortoFecha(txtfecha.Text, Date.Now.Year)
    End Sub

    Private Sub txtHora_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEntrada.KeyPress, txtSalida.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            ' Enter applies the same formatting as leaving the box before saving, because gravar
            ' reads the raw text. Setting Handled stops the key from being processed further.
            txtMañana_LostFocus(sender, EventArgs.Empty)
            gravar()
            e.Handled = True
        End If
    End Sub

    Private Sub txtMañanaSalida_TextChanged(sender As Object, e As EventArgs) Handles txtSalida.TextChanged

    End Sub

    Friend Sub cargarDatos()
        ' Rows(0) throws if no row matches lbId or if the worker join finds nothing.
        Dim fRow = consultar("SELECT rrhh_jornadas.*, CONCAT(rrhh_obreros.nombre,' ',rrhh_obreros.apellido1,' ',rrhh_obreros.apellido2) trabajador
FROM rrhh_jornadas JOIN rrhh_obreros ON rrhh_jornadas.idobrero=rrhh_obreros.id WHERE rrhh_jornadas.id=" & lbId.Text & "", bdEmpresaServer).Rows(0)
        txtfecha.Text = fRow("fecha")
        lbidTrabajdor.Text = fRow("idobrero")
        txtNombreTrabajador.Text = fRow("trabajador")
        txtEntrada.Text = fRow("horaInicio")
        txtSalida.Text = fRow("horaFin")
        txtHoras.Text = calcularHoras(txtEntrada.Text, txtSalida.Text)
        mostrarUbicaciones(fRow("coordenadasInicio"), fRow("coordenadasFin"))
    End Sub

    ''' <summary>
    ''' Any links whose names start with lnkUbicacion are removed and disposed first, so loading
    ''' repeatedly does not stack duplicates. ToList takes a copy so that removing controls does not
    ''' disturb the loop.
    ''' </summary>
    Private Sub mostrarUbicaciones(coordenadasInicio, coordenadasFin)
        'Metodo para control de enlaces de ubicacion.

        'Eliminar enlaces existentes
        For Each lnk In Me.Controls.OfType(Of LinkLabel).Where(Function(x) x.Name.StartsWith("lnkUbicacion")).ToList()
            Me.Controls.Remove(lnk)
            lnk.Dispose()
        Next

        ' Crear enlaces con coordenadas
        Dim lnkEntrada = EnlaceUbicacion("● Ubicación de entrada", coordenadasInicio, ColorEntrada)
        lnkEntrada.Name = "lnkUbicacionEntrada"
        lnkEntrada.Location = New Point(10, 152)

        Dim lnkSalida = EnlaceUbicacion("● Ubicación de salida", coordenadasFin, ColorSalida)
        lnkSalida.Name = "lnkUbicacionSalida"
        lnkSalida.Location = New Point(165, 152)

        ' Agregar al formulario
        Me.Controls.Add(lnkEntrada)
        Me.Controls.Add(lnkSalida)
    End Sub

End Class
