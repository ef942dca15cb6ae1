' Keeps a table of tax-rate periods, each with a start and end date, chained so that every period
' ends the day before the next one starts. The list shows the periods ordered by start date. Add
' and modify share one edit panel, and the lbId label tells the accept handler whether to insert a
' new period (empty) or update an existing one. Accept first places the new row and adjusts its
' neighbour's dates, then writes the six rates shown in the panel by id. Delete stretches the
' previous period over the removed one.
Imports MySql.Data
Imports MySql.Data.MySqlClient
''' <summary>
''' Lists rates by start date; the first column has zero width, so stays hidden.
''' </summary>
Public Class frmListadoIvas

    Private Sub frmListadoIvas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    ''' <summary>
    ''' Called again after every accept and every delete, so the list shows the changed end dates.
    ''' </summary>
    Sub cargarListado()
        llenarListado(lvListado, consultar("SELECT * FROM ivas ORDER BY desde", bdComunServer), "desde", "ivanormal", "renormal", "ivareducido", "rereducido", "ivasuperreducido", "resuperreducido")
    End Sub

    ''' <summary>
    ''' Un periodo nuevo empieza en la fecha puesta y acaba donde acababa el que la incluía, que
    ''' termina el día anterior; toma de él los tipos que este panel no muestra.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        ' An empty id is what marks the panel as adding rather than modifying.
        lbId.Text = ""
        For Each t As TextBox In {txtFechaDesde, txtIvaNormal, txtReNormal, txtIvaReducido, txtReReducido, txtIvaSuperreducido, txtReSuperreducido}
            t.Text = ""
        Next
        txtFechaDesde.Enabled = True
        pnEditarPartida.Visible = True
        txtFechaDesde.Focus()
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click, lvListado.DoubleClick
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        ' Rows(0) relies on the selected id still existing in the table.
        Dim r As DataRow = consultar("SELECT * FROM ivas WHERE id=@p0", bdComunServer, id).Rows(0)
        lbId.Text = id
        txtFechaDesde.Text = CDate(r("desde")).ToShortDateString
        txtIvaNormal.Text = r("ivanormal")
        txtReNormal.Text = r("renormal")
        txtIvaReducido.Text = r("ivareducido")
        txtReReducido.Text = r("rereducido")
        txtIvaSuperreducido.Text = r("ivasuperreducido")
        txtReSuperreducido.Text = r("resuperreducido")
        ' La fecha de inicio enlaza con el periodo anterior: solo se cambian los tipos.
        txtFechaDesde.Enabled = False
        pnEditarPartida.Visible = True
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If Not IsDate(txtFechaDesde.Text) Then
            MsgBox("Ponga la fecha desde", vbInformation, "Aviso")
            txtFechaDesde.Focus()
            Exit Sub
        End If
        Dim desde As Date = CDate(txtFechaDesde.Text)
        If lbId.Text = "" Then
            ' Start dates must be unique, since the new row's id is read back by its start date.
            If consultar("SELECT id FROM ivas WHERE desde=@p0", bdComunServer, desde).Rows.Count > 0 Then
                MsgBox("Ya hay un periodo que empieza en esa fecha", vbInformation, "Aviso")
                Exit Sub
            End If
            ' Looks for the period that contains the new date and starts before it. For example,
            ' with 2020-01-01 to 2099-12-31 and a new date of 2021-07-01, the new row runs
            ' 2021-07-01 to 2099-12-31 and the old one ends 2021-06-30.
            Dim previo As DataTable = consultar("SELECT id FROM ivas WHERE desde<@p0 AND hasta>=@p0", bdComunServer, desde)
            If previo.Rows.Count > 0 Then
                execSql("INSERT INTO ivas (desde, hasta, ivaenerigia, reenerigia, ivaagraria, reagraria, ivaaux1, reaaux1, ivaaux2, reaux2, igicGeneral, igicReducido) SELECT @p0, hasta, ivaenerigia, reenerigia, ivaagraria, reagraria, ivaaux1, reaaux1, ivaaux2, reaux2, igicGeneral, igicReducido FROM ivas WHERE id=@p1", bdComunServer, desde, previo.Rows(0)("id"))
                execSql("UPDATE ivas SET hasta=@p0 WHERE id=@p1", bdComunServer, desde.AddDays(-1), previo.Rows(0)("id"))
            Else
                ' With no containing period, the new one ends the day before the earliest later
                ' start, or on 2099-12-31 if none is later. For example, a new 2019-01-01 before a
                ' 2020-01-01 period ends 2019-12-31.
                execSql("INSERT INTO ivas (desde, hasta) SELECT @p0, IFNULL(MIN(desde) - INTERVAL 1 DAY, '2099-12-31') FROM ivas WHERE desde>@p0", bdComunServer, desde)
            End If
            lbId.Text = consultar("SELECT id FROM ivas WHERE desde=@p0", bdComunServer, desde).Rows(0)("id")
        End If
        ' The leading "0" turns an empty box into 0, and "21" becomes "021", which is 21.
        execSql("UPDATE ivas SET ivanormal=@p0, renormal=@p1, ivareducido=@p2, rereducido=@p3, ivasuperreducido=@p4, resuperreducido=@p5 WHERE id=@p6", bdComunServer,
                CDec("0" & txtIvaNormal.Text), CDec("0" & txtReNormal.Text), CDec("0" & txtIvaReducido.Text), CDec("0" & txtReReducido.Text), CDec("0" & txtIvaSuperreducido.Text), CDec("0" & txtReSuperreducido.Text), lbId.Text)
        pnEditarPartida.Visible = False
        cargarListado()
    End Sub

    ''' <summary>
    ''' El periodo anterior al borrado pasa a acabar donde acababa este.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        If MsgBox("¿Seguro que deseas eliminar el periodo seleccionado?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            Dim r As DataRow = consultar("SELECT desde, hasta FROM ivas WHERE id=@p0", bdComunServer, id).Rows(0)
            ' Finds the previous period by its end being the day before this start. If there is
            ' none, no row changes.
            execSql("UPDATE ivas SET hasta=@p0 WHERE hasta=@p1", bdComunServer, r("hasta"), CDate(r("desde")).AddDays(-1))
            execSql("DELETE FROM ivas WHERE id=@p0", bdComunServer, id)
        End If
        ' The list reloads even when the user answers No.
        cargarListado()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        pnEditarPartida.Visible = False
    End Sub

    Private Sub frmListadoIvas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
