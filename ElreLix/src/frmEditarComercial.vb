''' <summary>
''' Edits one sales agent. cargarDatos reads the record named by lbid, and btnAceptar writes it
''' back; cajas pairs each text box with its column through Tag in both directions. The commissions
''' grid is loaded on Load and, on accept, replaced as a whole for the agent. An empty lbid means a
''' new agent. After the insert, lbid takes the new id so the commission rows attach to it.
''' </summary>
Public Class frmEditarComercial
    Friend Sub cargarPaises()
        For Each drPais As DataRow In consultar("SELECT * FROM codigopaises", bdComunServer).Rows
            txtPais.AutoCompleteCustomSource.Add(drPais("pais"))
        Next
    End Sub

    Friend Sub cargarVias()
        For Each drVia As DataRow In consultar("SELECT * FROM vias", bdComunServer).Rows
            txtVia.AutoCompleteCustomSource.Add(drVia("nombre"))
        Next
    End Sub

    ''' <summary>
    ''' Carga el comercial de lbid.
    ''' </summary>
    Friend Sub cargarDatos()
        ' Rows(0) throws when lbid holds no existing id. The self LEFT JOIN gives the sponsor's
        ' full name, or NULL when there is none, which ToString turns into an empty label.
        Dim dr As DataRow = consultar("SELECT c.*, TRIM(CONCAT(p.nombre,' ',p.apellido1,' ',p.apellido2)) patrocinador FROM rrhh_comerciales c LEFT JOIN rrhh_comerciales p ON c.idPatrocinador=p.id WHERE c.id=@p0", bdEmpresaServer, lbid.Text).Rows(0)
        For Each caja As TextBox In cajas()
            caja.Text = dr(caja.Tag).ToString
        Next
        txtFormaPago.Text = dr("formapago").ToString
        txtPlazos.Value = Val(dr("numpagos").ToString)
        ' Val reads a NULL sponsor id, which ToString makes empty, as 0. That 0 is also what is
        ' saved when no sponsor is chosen.
        lbIdPatrocinador.Text = Val(dr("idPatrocinador").ToString)
        lbNombrePatrocinador.Text = dr("patrocinador").ToString
    End Sub

    ' Las comisiones del comercial tal como las leen las liquidaciones (frmEditarComisionesComerciales):
    ' orden 0 sobre sus propias ventas, 1 la del patrocinador sobre ellas, y así hacia arriba.
    Private Sub frmEditarComercial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' For a new agent, Val of an empty lbid gives 0, so the grid starts with no rows.
        dgComisiones.DataSource = consultar("SELECT cc.orden, c.concepto, cc.porcentaje FROM rrhh_comerciales_comisiones cc JOIN rrhh_comisiones c ON cc.idcomision=c.id WHERE cc.idcomercial=@p0 ORDER BY cc.orden", bdEmpresaServer, Val(lbid.Text))
    End Sub

    ' Cada caja lleva en Tag la columna de rrhh_comerciales que guarda.
    Private Function cajas() As TextBox()
        Return {txtCif, txtNombre, txtApellido1, txtApellido2, txtVia, txtDireccion, txtNumero, txtEscalera, txtPiso, txtPuerta, txtCodigoPostal, txtPoblacion, txtProvincia, txtPais, txtIban, txtSerie}
    End Function

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If txtCif.Text = "" Then MsgBox("Ponga el CIF del comercial", MsgBoxStyle.Information, "Aviso") : txtCif.Focus() : Exit Sub
        If txtNombre.Text = "" Then MsgBox("Ponga el nombre del comercial", MsgBoxStyle.Information, "Aviso") : txtNombre.Focus() : Exit Sub
        Dim columnas As New List(Of String), valores As New List(Of Object)
        For Each caja As TextBox In cajas()
            ' The parameter number is the count before the value is added, so it always matches
            ' the value's position. The 16 boxes take @p0 to @p15, then formapago takes @p16,
            ' numpagos @p17 and idPatrocinador @p18.
            columnas.Add(caja.Tag & "=@p" & valores.Count)
            valores.Add(caja.Text.Trim)
        Next
        columnas.Add("formapago=@p" & valores.Count) : valores.Add(txtFormaPago.Text)
        columnas.Add("numpagos=@p" & valores.Count) : valores.Add(CInt(txtPlazos.Value))
        columnas.Add("idPatrocinador=@p" & valores.Count) : valores.Add(Val(lbIdPatrocinador.Text))
        If lbid.Text = "" Then
            execSql("INSERT INTO rrhh_comerciales SET " & String.Join(", ", columnas), bdEmpresaServer, valores.ToArray)
            ' The new id is taken as the highest id in the table. lbid must hold it before the
            ' commissions below are written.
            lbid.Text = consultar("SELECT MAX(id) FROM rrhh_comerciales", bdEmpresaServer).Rows(0)(0)
        Else
            ' The id goes last, so with 19 values already added the WHERE uses @p19.
            valores.Add(lbid.Text)
            execSql("UPDATE rrhh_comerciales SET " & String.Join(", ", columnas) & " WHERE id=@p" & (valores.Count - 1), bdEmpresaServer, valores.ToArray)
        End If
        ' Commits a cell still being edited so its value reaches the DataTable before it is read.
        dgComisiones.EndEdit()
        ' All of the agent's commissions are deleted and then inserted again from the grid, so
        ' rows removed in the grid disappear.
        execSql("DELETE FROM rrhh_comerciales_comisiones WHERE idcomercial=@p0", bdEmpresaServer, lbid.Text)
        For Each fila As DataRow In CType(dgComisiones.DataSource, DataTable).Select("concepto<>''")
            Dim comision As DataTable = consultar("SELECT id FROM rrhh_comisiones WHERE concepto=@p0", bdEmpresaServer, fila("concepto"))
            If comision.Rows.Count = 0 Then
                execSql("INSERT INTO rrhh_comisiones (concepto) VALUES (@p0)", bdEmpresaServer, fila("concepto"))
                ' A concept typed for the first time is created, and its id is taken as the
                ' highest id in rrhh_comisiones.
                comision = consultar("SELECT MAX(id) id FROM rrhh_comisiones", bdEmpresaServer)
            End If
            execSql("INSERT INTO rrhh_comerciales_comisiones (idcomercial, idcomision, orden, porcentaje) VALUES (@p0, @p1, @p2, @p3)", bdEmpresaServer, lbid.Text, comision.Rows(0)("id"), fila("orden"), fila("porcentaje"))
        Next
        Me.Dispose()
    End Sub

    Private Sub btnBuscarPatrocinador_Click(sender As Object, e As EventArgs) Handles btnBuscarPatrocinador.Click
        With frmListadoPatrocinadores
            ' The sponsor list is given "editarComercial" before it opens modally.
            .destino.Text = "editarComercial"
            .ShowDialog()
        End With
    End Sub

    Private Sub frmEditarComercial_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
