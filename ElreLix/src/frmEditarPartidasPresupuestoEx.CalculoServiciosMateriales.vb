' Builds the cost calculation of a budget line from two lists, one of labour services (worker,
' hours, price per hour) and one of materials, and keeps the line's price equal to their combined
' totals. A serialized string can repopulate both lists, while edit panels add or change one row
' at a time, using a hidden row-index label that is empty for a new row. Each change to a list
' re-sums its total column into a label, and those labels' TextChanged handlers recompute
' txtPrecio.
Imports EPPlus = OfficeOpenXml.ExcelPackage
Imports Newtonsoft.Json
Imports MailKit
Imports MySql.Data.MySqlClient
Imports Renci.SshNet
Imports System.Math

Partial Public Class frmEditarPartidasPresupuestoEx
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects services and materials separated by "@", entries by "$" and fields by "#": a service
    ''' is id#hours#price, a material is id#reference#concept#quantity#measures#price#amount. Rows
    ''' are addressed by the loop index, so both lists should be empty when this runs.
    ''' </summary>
    Friend Sub cargarCalculo(strCalculo As String)
        Dim aCalculo() As String = strCalculo.Split("@")

        'SERVICIOS
        Dim strServicio As String = aCalculo(0)
        ' An empty services part leaves that list and its total untouched; the materials part
        ' below behaves the same way.
        If strServicio <> "" Then
            Dim aServicio() As String = strServicio.Split("$")
            For i As Integer = 0 To aServicio.Length - 1
                Dim aInfoServicio() As String = aServicio(i).Split("#")
                With lvListadoServicio
                    Dim idObrero As Integer = aInfoServicio(0)
                    .Items.Add(idObrero)
                    ' One query per service row fills the worker column. When no worker matches,
                    ' an empty sub-item is still added so that hours, price and total keep
                    ' positions 2 to 4, which sumarServicios and modificarServicio read.
                    Dim dtObrero As DataTable = consultar("SELECT * FROM rrhh_obreros WHERE id=" & idObrero, bdEmpresaServer)
                    If dtObrero.Rows.Count > 0 Then
                        .Items(i).SubItems.Add(dtObrero.Rows(0).Item("cif") & "  " & dtObrero.Rows(0).Item("nombre") & " " & dtObrero.Rows(0).Item("apellido1") & " " & dtObrero.Rows(0).Item("apellido2"))
                    Else
                        .Items(i).SubItems.Add("")
                    End If
                    ' Both values are converted with the current culture, and the total is
                    ' recomputed rather than stored; 2.5 hours at 20 gives 50, shown with
                    ' FormatNumber's default two decimals.
                    Dim horasServicio As Double = CDbl(aInfoServicio(1))
                    Dim precioServicio As Double = CDbl(aInfoServicio(2))
                    Dim totalServicio As Double = horasServicio * precioServicio
                    .Items(i).SubItems.Add(FormatNumber(horasServicio))
                    .Items(i).SubItems.Add(FormatNumber(precioServicio))
                    .Items(i).SubItems.Add(FormatNumber(totalServicio))
                End With
            Next
            sumarServicios()
        End If

        'MATERIALES
        Dim strMaterial As String = aCalculo(1)
        If strMaterial <> "" Then
            Dim aMaterial() As String = strMaterial.Split("$")
            For i As Integer = 0 To aMaterial.Length - 1
                Dim aInfoMaterial() As String = aMaterial(i).Split("#")
                With lvListadoMaterial
                    ' Material fields are copied as stored and only price and amount are
                    ' reformatted, so the amount must be numeric for sumarMateriales.
                    .Items.Add(aInfoMaterial(0))
                    .Items.Item(i).SubItems.Add(aInfoMaterial(1))
                    .Items.Item(i).SubItems.Add(aInfoMaterial(2))
                    .Items.Item(i).SubItems.Add(aInfoMaterial(3))
                    .Items.Item(i).SubItems.Add(aInfoMaterial(4))
                    .Items.Item(i).SubItems.Add(FormatNumber(aInfoMaterial(5)))
                    .Items.Item(i).SubItems.Add(FormatNumber(aInfoMaterial(6)))
                End With
            Next
            sumarMateriales()
        End If

    End Sub


#Region "MATERIALES"

    Private Sub btnAceptarMaterial_Click(sender As Object, e As EventArgs) Handles btnAceptarMaterial.Click

        gravarMaterial()
    End Sub

    ''' <summary>
    ''' Reference, quantity and price are required, and the measures depend on the unit in lbUnidad.
    ''' An empty lbFilaMaterial appends a row; otherwise the row at that index is overwritten. The
    ''' amounts are re-summed either way.
    ''' </summary>
    Private Sub gravarMaterial()
        If lbidMaterial.Text = "" Then
            MsgBox("Debe seleccionar un material", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If txtCantidadMaterial.Text = "" Then
            MsgBox("Debe poner la cantidad", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If txtPrecioMaterial.Text = "" Then
            MsgBox("Debe poner el precio", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ' Only ML and M² need measures, and any other unit leaves this column empty. The texts
        ' "<n> ML" and "<a> x <b>" are the formats modificarMaterial splits back into the fields.
        Dim medidas As String = ""
        Select Case lbUnidad.Text
            Case "ML"
                If txtMLinealesMaterial.Text = "" Then
                    MsgBox("Debe poner los metros lineales", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                Else
                    medidas = txtMLinealesMaterial.Text & " ML"
                End If
            Case "M²"
                If txtMedida1Material.Text = "" Or txtMedida2Material.Text = "" Then
                    MsgBox("Debe poner ambas medidas", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                Else
                    medidas = txtMedida1Material.Text & " x " & txtMedida2Material.Text
                End If
        End Select

        If lbFilaMaterial.Text = "" Then
            ' The count taken before adding is the new row's index. Afterwards the panel is
            ' cleared but stays open on the reference field, so several materials can be entered
            ' in a row.
            Dim y As Integer = lvListadoMaterial.Items.Count
            With lvListadoMaterial
                .Items.Add(lbidMaterial.Text)
                .Items.Item(y).SubItems.Add(txtReferenciaMaterial.Text)
                .Items.Item(y).SubItems.Add(txtConceptoMaterial.Text)
                .Items.Item(y).SubItems.Add(txtCantidadMaterial.Text)
                .Items.Item(y).SubItems.Add(medidas)
                .Items.Item(y).SubItems.Add(FormatNumber(txtPrecioMaterial.Text))
                .Items.Item(y).SubItems.Add(FormatNumber(txtImporteMaterial.Text))
            End With
            limpiarMaterial()
            txtReferenciaMaterial.Focus()
        Else
            Dim i As Integer = lbFilaMaterial.Text
            With lvListadoMaterial
                .Items.Item(i).Text = lbidMaterial.Text
                .Items.Item(i).SubItems.Item(1).Text = txtReferenciaMaterial.Text
                .Items.Item(i).SubItems.Item(2).Text = txtConceptoMaterial.Text
                .Items.Item(i).SubItems.Item(3).Text = txtCantidadMaterial.Text
                .Items.Item(i).SubItems.Item(4).Text = medidas
                .Items.Item(i).SubItems.Item(5).Text = FormatNumber(txtPrecioMaterial.Text)
                .Items.Item(i).SubItems.Item(6).Text = FormatNumber(txtImporteMaterial.Text)
            End With
            cancelarMaterial()
            lvListadoMaterial.Enabled = True
        End If
        sumarMateriales()

    End Sub

    ''' <summary>
    ''' Adds up sub-item 6 of every row, converting each text with the current culture. Amounts of
    ''' 12.5 and 7.5 give 20, and an empty list gives 0. Setting the label fires calcularPrecio.
    ''' </summary>
    Private Sub sumarMateriales()

        Dim sumaTotal As Double

        For i As Integer = 0 To lvListadoMaterial.Items.Count - 1
            Dim total As Double = lvListadoMaterial.Items.Item(i).SubItems.Item(6).Text
            sumaTotal = sumaTotal + total
        Next

        lbSumaTotalMateriales.Text = FormatNumber(sumaTotal)
    End Sub

    ''' <summary>
    ''' Enter saves the material, and the other keys are filtered to those that can form a number;
    ''' the other numeric fields repeat this handling.
    ''' </summary>
    Private Sub txtCantidadMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadMaterial.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarMaterial()
            e.Handled = True
        End If

        ' ConsoleKey.Delete has the value 46, the code of ".", so a typed period is swallowed and
        ' a comma is sent in its place.
        If e.KeyChar = Chr(ConsoleKey.Delete) Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' Any character other than a digit, period, comma, minus or backspace is cleared so it is
        ' not typed; this includes the Enter handled above.
        If Not InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) > 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtMLinealesMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMLinealesMaterial.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarMaterial()
            e.Handled = True
        End If

        If e.KeyChar = Chr(ConsoleKey.Delete) Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If Not InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) > 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtMedida1Material_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMedida1Material.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarMaterial()
            e.Handled = True
        End If

        If e.KeyChar = Chr(ConsoleKey.Delete) Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If Not InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) > 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtMedida2Material_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMedida2Material.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarMaterial()
            e.Handled = True
        End If

        If e.KeyChar = Chr(ConsoleKey.Delete) Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If Not InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) > 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtPrecioMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioMaterial.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarMaterial()
            e.Handled = True
        End If

        If e.KeyChar = Chr(ConsoleKey.Delete) Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If Not InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) > 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub btnModificarMaterial_Click(sender As Object, e As EventArgs) Handles btnModificarMaterial.Click
        modificarMaterial()
    End Sub


    ''' <summary>
    ''' Fills the panel from the first selected row and disables the list until the edit is saved or
    ''' cancelled, so the index kept in lbFilaMaterial keeps pointing at the same row.
    ''' </summary>
    Private Sub modificarMaterial()
        If lvListadoMaterial.SelectedIndices.Count = 0 Then Exit Sub
        pnEditarMaterial.Top = 0
        pnEditarMaterial.Visible = True
        lvListadoMaterial.Enabled = False
        lbFilaMaterial.Text = lvListadoMaterial.SelectedIndices.Item(0)
        txtReferenciaMaterial.Text = lvListadoMaterial.SelectedItems(0).SubItems(1).Text
        materialReferencia(txtReferenciaMaterial.Text)
        editarMaterial()

        ' The measures column is parsed according to the unit now in lbUnidad. For ML the "ML"
        ' suffix is removed, and for M² the text is split at "x", so "2 x 3" gives 2 and 3.
        Select Case lbUnidad.Text
            Case "ML"
                Dim valor As String = lvListadoMaterial.SelectedItems(0).SubItems(4).Text
                valor = valor.Replace("ML", "")
                valor = valor.Trim
                txtMLinealesMaterial.Text = valor
            Case "M²"
                Dim valores() As String = lvListadoMaterial.SelectedItems(0).SubItems(4).Text.Split("x")
                txtMedida1Material.Text = valores(0).Trim
                txtMedida2Material.Text = valores(1).Trim
        End Select

        txtCantidadMaterial.Text = lvListadoMaterial.SelectedItems(0).SubItems(3).Text
        txtPrecioMaterial.Text = lvListadoMaterial.SelectedItems(0).SubItems(5).Text

    End Sub

    Private Sub btnEliminarMaterial_Click(sender As Object, e As EventArgs) Handles btnEliminarMaterial.Click
        eliminarMaterial()
    End Sub

    ''' <summary>
    ''' After a Yes confirmation, only the first selected row is removed and the materials are
    ''' re-summed; with nothing selected nothing happens.
    ''' </summary>
    Private Sub eliminarMaterial()
        If lvListadoMaterial.SelectedIndices.Count <> 0 Then
            If MsgBox("¿Esta seguro que quiere borrar el material seleccionada?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = vbYes Then
                Dim i As Integer = lvListadoMaterial.SelectedIndices(0)
                lvListadoMaterial.Items.RemoveAt(i)
                lvListadoMaterial.Refresh()
                sumarMateriales()
            End If
        Else
            Exit Sub
        End If

    End Sub

#End Region
    ''' <summary>
    ''' Adds the two total labels and treats an empty one as 0, so 50 and 20 give 70. Either label
    ''' changing triggers this.
    ''' </summary>
    Private Sub calcularPrecio()
        Dim servicios As Double = 0
        Dim materiales As Double = 0

        If lbSumaTotalServicio.Text <> "" Then
            servicios = CDbl(lbSumaTotalServicio.Text)
        End If

        If lbSumaTotalMateriales.Text <> "" Then
            materiales = CDbl(lbSumaTotalMateriales.Text)
        End If

        txtPrecio.Text = FormatNumber(servicios + materiales)

    End Sub

    Private Sub txtTotalServicio_TextChanged(sender As Object, e As EventArgs)
        calcularPrecio()
    End Sub

    Private Sub lbSumaTotalMateriales_TextChanged(sender As Object, e As EventArgs) Handles lbSumaTotalMateriales.TextChanged
        calcularPrecio()
    End Sub

#Region "DETALLE"

    Private Sub btnGenerarDetalle_Click(sender As Object, e As EventArgs) Handles btnGenerarDetalle.Click
        generarDetalle()
    End Sub

    ''' <summary>
    ''' An empty list clears txtDetalle. Otherwise each row becomes an optional quantity, its
    ''' concept and optional measures, joined into one sentence.
    ''' </summary>
    Private Sub generarDetalle()
        Dim material As String = ""
        If lvListadoMaterial.Items.Count = 0 Then
            txtDetalle.Text = ""
            Exit Sub
        End If

        ' The "COMPUESTO POR " prefix is added only when the line already has a concept.
        If txtConcepto.Text <> "" Then
            material = "COMPUESTO POR "
        End If

        ' The first item gets no separator, middle items get ", " and the last gets " Y ". Items
        ' A, B and C with quantities 2, 3 and 1 give "2 A, 3 B Y 1 C".
        For i As Integer = 0 To lvListadoMaterial.Items.Count - 1
            If i <> lvListadoMaterial.Items.Count - 1 Then
                If i = 0 Then
                    material = material
                Else
                    material = material & ", "
                End If
            Else
                If i = 0 Then
                    material = material
                Else
                    material = material & " Y "
                End If

            End If

            Dim cantidad As String = ""
            If chCantidadMaterial.Checked = True Then
                cantidad = lvListadoMaterial.Items.Item(i).SubItems.Item(3).Text
            End If
            Dim medidas As String = ""
            If chMedidasMaterial.Checked = True Then
                medidas = lvListadoMaterial.Items.Item(i).SubItems.Item(4).Text
                ' Spaces are stripped, so "2 x 3" is written as " de 2x3", and a row without
                ' measures adds nothing.
                medidas = medidas.Replace(" ", "")
                If medidas <> "" Then
                    medidas = " de " & medidas
                End If
            End If

            material = material & cantidad & " " & lvListadoMaterial.Items.Item(i).SubItems.Item(2).Text & medidas
        Next

        txtDetalle.Text = material
    End Sub


#End Region

    Private Sub lvListadoMaterial_DoubleClick(sender As Object, e As EventArgs) Handles lvListadoMaterial.DoubleClick
        modificarMaterial()
    End Sub


#Region "SERVICIOS"

    ''' <summary>
    ''' limpiarServicio clears lbFilaServicio, which makes gravarServicio append a new row.
    ''' </summary>
    Private Sub btnAñadirServicio_Click(sender As Object, e As EventArgs) Handles btnAñadirServicio.Click
        pnEditarServicio.Top = 0
        pnEditarServicio.Visible = True
        lvListadoServicio.Enabled = False
        limpiarServicio()
        txtCif.Focus()
    End Sub

    Private Sub limpiarServicio()
        lbIdObrero.Text = ""
        txtCif.Text = ""
        txtNombreObrero.Text = ""
        txtHorasServicio.Text = ""
        txtPrecioServicio.Text = ""
        txtTotalServicio.Text = ""
        lbFilaServicio.Text = ""
    End Sub

    Private Sub btnModificarServicio_Click(sender As Object, e As EventArgs) Handles btnModificarServicio.Click
        modificarServicio()
    End Sub


    ''' <summary>
    ''' Stores the selected row's index in lbFilaServicio for gravarServicio and disables the list
    ''' while the panel is open.
    ''' </summary>
    Private Sub modificarServicio()
        If lvListadoServicio.SelectedIndices.Count = 0 Then Exit Sub
        Dim i As Integer = lvListadoServicio.SelectedIndices(0)
        pnEditarServicio.Top = 0
        pnEditarServicio.Visible = True
        lvListadoServicio.Enabled = False
        lbFilaServicio.Text = i
        lbIdObrero.Text = lvListadoServicio.Items.Item(i).Text
        cargarObrero()
        ' Hours and price are taken from the row after cargarObrero, so the row's price replaces
        ' the worker price that cargarObrero writes.
        txtHorasServicio.Text = FormatNumber(lvListadoServicio.Items.Item(i).SubItems.Item(2).Text)
        txtPrecioServicio.Text = FormatNumber(lvListadoServicio.Items.Item(i).SubItems.Item(3).Text)
        calcularServicio()

    End Sub

    ''' <summary>
    ''' Recomputes hours × price whenever either field changes. Empty hours count as 1 and an empty
    ''' price as 0, and text that fails to parse gives 0. Empty hours at 15 gives 15, while 3 hours
    ''' at 15 gives 45.
    ''' </summary>
    Private Sub calcularServicio()
        Dim horas As Double
        If txtHorasServicio.Text <> "" Then
            Double.TryParse(txtHorasServicio.Text, horas)
        Else
            horas = 1
        End If

        Dim precio As Double
        If txtPrecioServicio.Text <> "" Then
            Double.TryParse(txtPrecioServicio.Text, precio)
        Else
            precio = 0
        End If

        Dim total As Double = horas * precio

        ' A zero total leaves the field empty, and gravarServicio stores that empty total as 0.
        If total <> 0 Then
            txtTotalServicio.Text = FormatNumber(total)
        Else
            txtTotalServicio.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Loads the worker whose id is in lbIdObrero; Val and CLng turn the label text into a number
    ''' before it goes into the SQL text. If no row is found, the fields keep their previous values.
    ''' </summary>
    Private Sub cargarObrero()
        If lbIdObrero.Text <> "" Then
            Dim dt As DataTable = consultar("SELECT * FROM rrhh_obreros WHERE id=" & CLng(Val(lbIdObrero.Text)), bdEmpresaServer)
            If dt.Rows.Count > 0 Then
                txtCif.Text = dt.Rows(0)("cif")
                txtNombreObrero.Text = (dt.Rows(0)("nombre") & " " & dt.Rows(0)("apellido1") & " " & dt.Rows(0)("apellido2")).ToString.Trim
                ' Setting the price fires calcularServicio through TextChanged, so the total
                ' follows the worker's price.
                txtPrecioServicio.Text = FormatNumber(dt.Rows(0)("precioServicio"))
            End If
        End If
    End Sub


    Private Sub btnEliminarServicio_Click(sender As Object, e As EventArgs) Handles btnEliminarServicio.Click
        eliminarServicio()
    End Sub


    Private Sub eliminarServicio()
        If lvListadoServicio.SelectedIndices.Count <> 0 Then
            If MsgBox("¿Esta seguro que quiere borrar el servicio seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = vbYes Then
                Dim i As Integer = lvListadoServicio.SelectedIndices(0)
                lvListadoServicio.Items.RemoveAt(i)
                lvListadoServicio.Refresh()
                sumarServicios()
            End If
        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Adds up sub-item 4 of every row in the same way as sumarMateriales, and the label change
    ''' fires calcularPrecio.
    ''' </summary>
    Private Sub sumarServicios()
        Dim sumaTotal As Double

        For i As Integer = 0 To lvListadoServicio.Items.Count - 1
            Dim total As Double = lvListadoServicio.Items.Item(i).SubItems.Item(4).Text
            sumaTotal = sumaTotal + total
        Next

        lbSumaTotalServicio.Text = FormatNumber(sumaTotal)
    End Sub

    Private Sub btnCancelarServicio_Click(sender As Object, e As EventArgs) Handles btnCancelarServicio.Click
        cancelarServicio()
    End Sub


    Private Sub cancelarServicio()
        pnEditarServicio.Visible = False
        limpiarServicio()
        lvListadoServicio.Enabled = True
    End Sub

    Private Sub btnAceptarServicio_Click(sender As Object, e As EventArgs) Handles btnAceptarServicio.Click
        gravarServicio()
    End Sub


    ''' <summary>
    ''' Requires a worker, hours and price. It then appends or overwrites a row as gravarMaterial
    ''' does, with lbFilaServicio as the index, and re-sums the services.
    ''' </summary>
    Private Sub gravarServicio()
        If lbIdObrero.Text = "" Then
            MsgBox("Debe seleccionar un Obrero", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If txtHorasServicio.Text = "" Then
            MsgBox("Debe poner las horas de servicio", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If txtPrecioServicio.Text = "" Then
            MsgBox("Debe poner el precio del servicio", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        If lbFilaServicio.Text = "" Then
            ' A new row leaves the panel open and cleared, with focus on the CIF field for the
            ' next entry.
            Dim y As Integer = lvListadoServicio.Items.Count
            With lvListadoServicio
                .Items.Add(lbIdObrero.Text)
                .Items.Item(y).SubItems.Add(txtCif.Text & " " & txtNombreObrero.Text)
                .Items.Item(y).SubItems.Add(FormatNumber(txtHorasServicio.Text))
                .Items.Item(y).SubItems.Add(FormatNumber(txtPrecioServicio.Text))
                .Items.Item(y).SubItems.Add(FormatNumber(If(txtTotalServicio.Text = "", "0", txtTotalServicio.Text)))
            End With
            limpiarServicio()
            txtCif.Focus()
        Else
            Dim i As Integer = lbFilaServicio.Text
            With lvListadoServicio
                .Items.Item(i).Text = lbIdObrero.Text
                .Items.Item(i).SubItems.Item(1).Text = txtCif.Text & " " & txtNombreObrero.Text
                .Items.Item(i).SubItems.Item(2).Text = FormatNumber(txtHorasServicio.Text)
                .Items.Item(i).SubItems.Item(3).Text = FormatNumber(txtPrecioServicio.Text)
                .Items.Item(i).SubItems.Item(4).Text = FormatNumber(If(txtTotalServicio.Text = "", "0", txtTotalServicio.Text))
            End With
            cancelarServicio()
            lvListadoServicio.Enabled = True
        End If
        sumarServicios()
    End Sub

    Private Sub btnBuscarObrero_Click(sender As Object, e As EventArgs) Handles btnBuscarObrero.Click
        buscarListaObrero()
    End Sub

    ''' <summary>
    ''' cargarObrero runs after the modal list closes and loads whatever id lbIdObrero holds then;
    ''' it loads nothing if the label is empty.
    ''' </summary>
    Public Sub buscarListaObrero()
        With frmListadoObreros
            .destino.Text = "editarPartidaPresupuesto"
            .ShowDialog()
        End With

        cargarObrero()
        txtHorasServicio.Focus()
    End Sub

    Private Sub txtHorasServicio_TextChanged(sender As Object, e As EventArgs) Handles txtHorasServicio.TextChanged
        calcularServicio()
    End Sub


    Private Sub txtPrecioServicio_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioServicio.TextChanged
        calcularServicio()
    End Sub

    ''' <summary>
    ''' Enter saves the service, a period becomes a comma and non-numeric characters are dropped, as
    ''' in the material fields.
    ''' </summary>
    Private Sub txtHorasServicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHorasServicio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarServicio()
            e.Handled = True
        End If

        If e.KeyChar = Chr(ConsoleKey.Delete) Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If Not InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) > 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtPrecioServicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioServicio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarServicio()
            e.Handled = True
        End If

        If e.KeyChar = Chr(ConsoleKey.Delete) Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If Not InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) > 0 Then
            e.KeyChar = ""
        End If
    End Sub

#End Region


    Private Sub lbSumaTotalServicio_TextChanged(sender As Object, e As EventArgs) Handles lbSumaTotalServicio.TextChanged
        calcularPrecio()
    End Sub

    ''' <summary>
    ''' F4 in the CIF field opens the same worker search as the search button.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        'Comprobamos que tecla fue presionada
        Select Case e.KeyCode
            Case Keys.F4 : buscarListaObrero()
        End Select
    End Sub

End Class
