''' <summary>
''' Splits the lines of one delivery note, whose id is read from lbIdAlbaran, between two list
''' views, lvNota and lvRegalo, whose rows hold a row number, a quantity and a concept. cargarDatos
''' loads every line into lvRegalo. Each click on a row moves one unit to the other list, either
''' adding to the row with the same concept or appending a new row. Printing turns lvRegalo into a
''' DataTable for imprimirTiketRegalo, then closes the form or clears lvRegalo so the units left in
''' lvNota can be printed on another ticket.
''' </summary>
Public Class frmVentasTpvRegalo
    Friend Sub cargarDatos()

        ' Val takes the leading numeric part of the label text, or 0 if there is none, and that
        ' number is joined into the query text.
        Dim lista As DataTable = consultar("SELECT ing_albaranespartidas.cantidad, alm_productos.concepto FROM ing_albaranespartidas JOIN alm_productos ON ing_albaranespartidas.idProducto = alm_productos.id WHERE ing_albaranespartidas.idalbaran =" & Val(lbIdAlbaran.Text) & "", bdEmpresaServer)

        For vez As Integer = 0 To lista.Rows.Count - 1

            With lvRegalo

                ' Items(vez) points at the row just added only while the list started empty, and
                ' cargarDatos does not clear it first.
                .Items.Add(vez)
                .Items(vez).SubItems.Add(lista.Rows(vez).Item("cantidad"))
                .Items(vez).SubItems.Add(lista.Rows(vez).Item("concepto"))


            End With

        Next


    End Sub

    Private Sub lvNota_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lvNota.Click

        ' Assumes a row is selected when the click fires.
        Dim fila As Integer = lvNota.SelectedIndices(0)
        Dim cantidad As Integer = 1
        ' The concept text in column 2 is the key that matches rows between the two lists.
        Dim pordesto As String = lvNota.Items(fila).SubItems(2).Text

        ' One unit moves per click: a quantity of 3 becomes 2 and the row stays, while a quantity
        ' of 1 becomes 0 and the row is removed.
        Dim CantidadCambiada As Integer = CInt(lvNota.Items(fila).SubItems(1).Text) - cantidad
        If CantidadCambiada > 0 Then

            lvNota.Items(fila).SubItems(1).Text = FormatNumber(CantidadCambiada)

        Else

            lvNota.Items.RemoveAt(fila)
            lvNota.Refresh()

        End If


        ' If lvRegalo already has this concept, its quantity rises by one and the method returns
        ' before any row is appended.
        For vez As Integer = 0 To lvRegalo.Items.Count - 1

            If pordesto = lvRegalo.Items(vez).SubItems(2).Text Then

                Dim cant As Integer = lvRegalo.Items(vez).SubItems(1).Text
                lvRegalo.Items(vez).SubItems(1).Text = FormatNumber((cant + cantidad))


                Exit Sub

            End If


        Next

        ' With no match, the count taken before adding is the index of the new row, which starts
        ' with a quantity of 1.
        Dim filaNueva As Integer = lvRegalo.Items.Count
        With lvRegalo

            .Items.Add(filaNueva)
            .Items(filaNueva).SubItems.Add(FormatNumber(cantidad))
            .Items(filaNueva).SubItems.Add(pordesto)


        End With


    End Sub
    ''' <summary>
    ''' Mirror of lvNota_Click: it takes one unit from lvRegalo and gives it to lvNota.
    ''' </summary>
    Private Sub lvRegalo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lvRegalo.Click

        Dim fila As Integer = lvRegalo.SelectedIndices(0)
        Dim cantidad As Integer = 1
        Dim pordesto As String = lvRegalo.Items(fila).SubItems(2).Text

        Dim CantidadCambiada As Integer = CInt(lvRegalo.Items(fila).SubItems(1).Text) - cantidad
        If CantidadCambiada > 0 Then

            lvRegalo.Items(fila).SubItems(1).Text = FormatNumber(CantidadCambiada)

        Else

            lvRegalo.Items.RemoveAt(fila)
            lvRegalo.Refresh()

        End If


        For vez As Integer = 0 To lvNota.Items.Count - 1

            If pordesto = lvNota.Items(vez).SubItems(2).Text Then

                Dim cant As Integer = lvNota.Items(vez).SubItems(1).Text
                lvNota.Items(vez).SubItems(1).Text = FormatNumber((cant + cantidad))


                Exit Sub

            End If


        Next

        Dim filaNueva As Integer = lvNota.Items.Count
        With lvNota

            .Items.Add(filaNueva)
            .Items(filaNueva).SubItems.Add(FormatNumber(cantidad))
            .Items(filaNueva).SubItems.Add(pordesto)


        End With


    End Sub
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        ' An empty gift list prints nothing and leaves the form open.
        If lvRegalo.Items.Count = 0 Then Exit Sub

        Dim tabla As DataTable = New DataTable("regalo")

        Dim campo0 As DataColumn = New DataColumn("cantidad")
        ' The quantity text from the list view is converted to Decimal by this column type when it
        ' is assigned below.
        campo0.DataType = System.Type.GetType("System.Decimal")
        tabla.Columns.Add(campo0)

        Dim campo1 As DataColumn = New DataColumn("concepto")
        campo1.DataType = System.Type.GetType("System.String")
        tabla.Columns.Add(campo1)

        Dim fila1 As DataRow = tabla.NewRow()

        For vez = 0 To lvRegalo.Items.Count - 1

            fila1 = tabla.NewRow()

            fila1.Item("cantidad") = lvRegalo.Items(vez).SubItems(1).Text
            fila1.Item("concepto") = lvRegalo.Items(vez).SubItems(2).Text

            tabla.Rows.Add(fila1)

        Next

        ' Unlike Val in the queries, CInt needs the label to hold a valid number.
        imprimirTiketRegalo(CInt(lbIdAlbaran.Text), tabla)

        ' An empty lvNota means every unit has been printed, so the form is disposed; otherwise
        ' only the printed rows are cleared.
        If lvNota.Items.Count = 0 Then

            Me.Dispose()

        Else

            lvRegalo.Items.Clear()

        End If

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs)

        Me.Dispose()

    End Sub


    ''' <summary>
    ''' Puts the whole note back into lvRegalo after emptying both lists, as cargarDatos does.
    ''' </summary>
    Private Sub btnTodoTiket_Click(sender As Object, e As EventArgs) Handles btnTodoTiket.Click

        lvNota.Items.Clear()
        lvRegalo.Items.Clear()

        Dim lista As DataTable = consultar("SELECT ing_albaranespartidas.cantidad, alm_productos.concepto FROM ing_albaranespartidas JOIN alm_productos ON ing_albaranespartidas.idProducto = alm_productos.id WHERE ing_albaranespartidas.idalbaran =" & Val(lbIdAlbaran.Text) & "", bdEmpresaServer)

        For vez As Integer = 0 To lista.Rows.Count - 1

            With lvRegalo

                .Items.Add(vez)
                .Items(vez).SubItems.Add(lista.Rows(vez).Item("cantidad"))
                .Items(vez).SubItems.Add(lista.Rows(vez).Item("concepto"))


            End With

        Next


    End Sub

    ''' <summary>
    ''' Wired to btnTodoRegalo, it reloads every line into lvNota and leaves lvRegalo empty.
    ''' </summary>
    Private Sub btnTodoDevolucion_Click(sender As Object, e As EventArgs) Handles btnTodoRegalo.Click

        lvNota.Items.Clear()
        lvRegalo.Items.Clear()

        Dim lista As DataTable = consultar("SELECT ing_albaranespartidas.cantidad, alm_productos.concepto FROM ing_albaranespartidas JOIN alm_productos ON ing_albaranespartidas.idProducto = alm_productos.id WHERE ing_albaranespartidas.idalbaran =" & Val(lbIdAlbaran.Text) & "", bdEmpresaServer)

        For vez As Integer = 0 To lista.Rows.Count - 1

            With lvNota

                .Items.Add(vez)
                .Items(vez).SubItems.Add(lista.Rows(vez).Item("cantidad"))
                .Items(vez).SubItems.Add(lista.Rows(vez).Item("concepto"))


            End With

        Next


    End Sub

    Private Sub frmVentasTpvRegalo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Me.Dispose()

    End Sub

    Private Sub lvNota_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvNota.SelectedIndexChanged

    End Sub
End Class
