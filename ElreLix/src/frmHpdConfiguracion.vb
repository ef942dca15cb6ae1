''' <summary>
''' Builds a row of 72×72 image buttons at load time, each opening one hospedaje list form as a
''' modal dialog. The clients and mediators buttons are always created. The rates and rooms buttons
''' depend on entries 0 and 1 of the active user's permisoHospedaje, as read by traducirPermiso.
''' Buttons are placed left to right from (5,5), and posX moves 75 pixels after each button that is
''' added. Because of this, a hidden button leaves no gap in the row.
''' </summary>
Public Class frmHpdConfiguracion
    Private Sub frmHpdConfiguracion_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        cargarControles()
    End Sub

    Private Sub cargarControles()
        ' Each step of 75 pixels leaves a 3-pixel gap after a 72-pixel button. For example,
        ' without rate permission the rooms button lands at x=155 instead of x=230.
        Dim posX As Integer = 5
        Dim posY As Integer = 5

        Dim btnClientesHotel As New Button
        btnClientesHotel.Size = New Size(72, 72)
        btnClientesHotel.Location = New Point(posX, posY)
        btnClientesHotel.BackColor = SystemColors.Control
        btnClientesHotel.Image = My.Resources.clientes_64
        AddHandler btnClientesHotel.Click, AddressOf clicbtnIngresosClientes
        Me.Controls.Add(btnClientesHotel)
        posX += 75

        Dim btnHospedajeMediadores As New Button
        btnHospedajeMediadores.Size = New Size(72, 72)
        btnHospedajeMediadores.Location = New Point(posX, posY)
        btnHospedajeMediadores.BackColor = SystemColors.Control
        btnHospedajeMediadores.Image = My.Resources.mediadores_64
        AddHandler btnHospedajeMediadores.Click, AddressOf clicbtnHospedajeMediadores
        Me.Controls.Add(btnHospedajeMediadores)
        posX += 75

        '-----------------tarifas/precios----------------------
        If traducirPermiso(RWUSUARIOACTIVO.Item("permisoHospedaje"), 0).Split(",")(0) Then
            ' This is reached only when the first comma-separated field that traducirPermiso
            ' returns for index 0 converts to True. A value that cannot convert to a Boolean
            ' throws.
            Dim btnTarifas As New Button
            btnTarifas.Size = New Size(72, 72)
            btnTarifas.Location = New Point(posX, posY)
            btnTarifas.BackColor = SystemColors.Control
            btnTarifas.Image = My.Resources.btnTarifaPrecios_64
            AddHandler btnTarifas.Click, AddressOf clicbtnHospedajeTarifa
            Me.Controls.Add(btnTarifas)

            posX += 75
        End If

        '------------------------habitaciones-----------------------
        If traducirPermiso(RWUSUARIOACTIVO.Item("permisoHospedaje"), 1).Split(",")(0) Then
            ' This uses the same test as the rates button, but with permission index 1.
            Dim btnHabitaciones As New Button
            btnHabitaciones.Size = New Size(72, 72)
            btnHabitaciones.Location = New Point(posX, posY)
            btnHabitaciones.BackColor = SystemColors.Control
            btnHabitaciones.Image = My.Resources.btnHabitaciones62
            AddHandler btnHabitaciones.Click, AddressOf clicbtnHospedajeHabitaciones
            Me.Controls.Add(btnHabitaciones)

            posX += 75
        End If
    End Sub

    Private Sub clicbtnHospedajeMediadores(sender As Object, e As EventArgs)
        With frmListadoMediadores
            ' The list is loaded before ShowDialog so that it already has its rows when it
            ' appears.
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnIngresosClientes(sender As Object, e As EventArgs)
        With frmListadoClientes
            .lbDestino.Text = "principal"
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnHospedajeTarifa(sender As Object, e As EventArgs)
        With frmListaTemporadasPrecios
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnHospedajeHabitaciones(sender As Object, e As EventArgs)
        With frmListaHabitaciones
            .lbDestino.Text = "principal"
            ' The search criterion and the hidden first column are set before cargarListado so the
            ' list loads in alphabetical order. A width of 0 hides column 0 without removing it.
            .txtCriterioBusqueda.Text = "orden alfabetico"
            .lvListado.Columns.Item(0).Width = 0
            .cargarListado()
            .ShowDialog()
        End With
    End Sub
End Class
