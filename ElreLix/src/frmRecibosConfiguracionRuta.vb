''' <summary>
''' Form for maintaining the rutas_externas table, where each row pairs a year with the path of an
''' external database file. Clicking a list item stores that row's id in lbidpartida, and that label
''' decides the target of later actions: empty means a new row, filled means modify or delete that
''' row. Adding and modifying open the edit panel and lock the list. Saving rejects a year that
''' another row already uses, then inserts or updates, closes the panel and reloads the list.
''' </summary>
Public Class frmRecibosConfiguracionRuta
    Private Sub frmRuta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarRutas()
    End Sub

    Public Sub cargarRutas()
        Dim t As DataTable
        Dim dr As DataRow

        t = consultar("SELECT * FROM rutas_externas ORDER BY año")
        lvListado.Items.Clear()
        ' The list is cleared first, so Items(i) is the item just added for row i, and its
        ' subitems line up with that row's year and path.
        For i As Integer = 0 To t.Rows.Count - 1
            dr = t.Rows(i)
            lvListado.Items.Add(dr("id"))
            lvListado.Items(i).SubItems.Add(dr("año"))
            lvListado.Items(i).SubItems.Add(dr("rutabd"))
        Next
        lvListado.HideSelection = True
    End Sub
    Private Sub frmRutaExterna_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnAñadirPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadirPartida.Click
        limpiarPartida()
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        ' The list moves down and shrinks to make room for the panel above it, and is disabled so
        ' the selected id cannot change while editing; gravar restores 41 and 229.
        lvListado.Top = 61
        lvListado.Height = 209
        lvListado.Enabled = False
        Me.txtañoPartida.Focus()
    End Sub
    Private Sub limpiarPartida()
        lbidpartida.Text = ""
        txtañoPartida.Text = ""
        txtRutaPartida.Text = ""
    End Sub

    Private Sub btnModificarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    Public Sub modificarPartida()
        Dim t As DataTable
        Dim dr As DataRow
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la ruta que desea modificar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' The row is loaded by the stored id, and lbidpartida keeps that id so gravar updates the
        ' row instead of inserting.
        t = consultar("SELECT * FROM rutas_externas WHERE id=" & lbidpartida.Text & "")
        dr = t.Rows(0)
        txtañoPartida.Value = dr("año")
        txtRutaPartida.Text = dr("rutabd")

        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvListado.Top = 61
        lvListado.Height = 209
        lvListado.Enabled = False
        Me.txtañoPartida.Focus()
    End Sub
    Private Sub btnEliminarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarPartida.Click
        eliminar()
    End Sub
    Public Sub eliminar()
        If lbidpartida.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar la ruta seleccionada?", vbQuestion + vbYesNo, "Pregunta") = MsgBoxResult.Yes Then
                execSql("DELETE FROM rutas_externas WHERE id=" & lbidpartida.Text & "")
                lbidpartida.Text = ""
            End If
            ' The list reloads whether the answer is Yes or No.
            cargarRutas()
        End If
    End Sub

    Private Sub txtañoPartida_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Only digits and backspace, which is Chr(8), are accepted; setting KeyChar to empty drops
        ' any other key.
        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        With ofdRutaDB
            .Title = "Seleccionar ruta base de datos externa"
            .ShowDialog()
            If .FileName <> "" Then
                txtRutaPartida.Text = ofdRutaDB.FileName
            End If
        End With
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravar()
    End Sub
    Private Sub gravar()
        Dim t As DataTable
        Dim filtroId As String = ""
        ' With an empty path, nothing is saved and the panel stays open.
        If txtRutaPartida.Text = "" Then Exit Sub
        ' When editing, the row's own id is excluded so that keeping its year is not a duplicate;
        ' for example, editing id 3 with year 2020 checks año=2020 AND id<>3.
        If lbidpartida.Text <> "" Then filtroId = " AND id<>" & lbidpartida.Text
        t = consultar("SELECT * FROM rutas_externas WHERE año=" & txtañoPartida.Value & filtroId)
        If t.Rows.Count > 0 Then
            MsgBox("La ruta de este año ya esta configurada", vbInformation, "Aviso")
        Else
            If lbidpartida.Text = "" Then
                ' Single quotes in the path are doubled so the path stays inside the SQL string
                ' literal.
                execSql("INSERT INTO rutas_externas (año, rutabd) VALUES (" & txtañoPartida.Value & ", '" & Replace(txtRutaPartida.Text, "'", "''") & "') ")
            Else
                execSql("UPDATE rutas_externas SET  año=" & txtañoPartida.Value & ", rutabd='" & Replace(txtRutaPartida.Text, "'", "''") & "' WHERE id=" & lbidpartida.Text & "")
            End If
            limpiarPartida()
            lvListado.Top = 41
            lvListado.Height = 229
            lvListado.Enabled = True
            pnEditarPartida.Visible = False
            cargarRutas()
        End If
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        ' The text of the first selected item is the row id from the list's first column.
        lbidpartida.Text = lvListado.SelectedItems(0).Text
    End Sub
End Class
