' Adds the model 200 and model 202 tax obligations to the company editing form, along with helpers
' for the entity-type layout, address lists and registry fields. Each model gets a checkbox and a
' period drop-down inside gbObligaciones3, and ticking the checkbox selects that model's only
' non-empty period. Loading reads mod_200 and mod_202 from a DataRow, and falls back to the CIF's
' first letter when a column is absent or null. Saving first makes sure those columns exist in the
' common database, then writes the drop-down texts for the company whose id is in lbid. The column
' check is skipped once it has succeeded for the form instance.
Partial Public Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per instance, so each card opened checks the common database in use at that time (a flag
    ''' kept for the whole process stays set after that database is recreated or changed).
    ''' </summary>
    Private columnasSociedadesRevisadas As Boolean

    Private WithEvents cbOblicacion200 As System.Windows.Forms.CheckBox
    Private WithEvents cbOblicacion202 As System.Windows.Forms.CheckBox
    Dim actualizarBaseDatos As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' This must run after InitializeComponent, because it copies margins from cbOblicacion347
        ' and txtPeriodo347 and adds the new controls to gbObligaciones3, so those controls must
        ' already exist.
        crearObligacionesSociedades()
    End Sub

    Private Sub crearObligacionesSociedades()
        cbOblicacion200 = New System.Windows.Forms.CheckBox()
        cbOblicacion200.AutoSize = True
        cbOblicacion200.Location = New System.Drawing.Point(280, 27)
        cbOblicacion200.Margin = cbOblicacion347.Margin
        cbOblicacion200.Name = "cbOblicacion200"
        cbOblicacion200.Text = "Modelo 200"
        cbOblicacion200.UseVisualStyleBackColor = True

        ' With DropDownList the text can only match an item, so the empty item is what lets the
        ' CheckedChanged handler clear the selection by setting Text to "".
        txtPeriodo200 = New System.Windows.Forms.ComboBox()
        txtPeriodo200.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        txtPeriodo200.Location = New System.Drawing.Point(372, 24)
        txtPeriodo200.Margin = txtPeriodo347.Margin
        txtPeriodo200.Name = "txtPeriodo200"
        txtPeriodo200.Size = New System.Drawing.Size(86, 23)
        txtPeriodo200.Items.AddRange(New Object() {"", "Anual"})

        cbOblicacion202 = New System.Windows.Forms.CheckBox()
        cbOblicacion202.AutoSize = True
        cbOblicacion202.Location = New System.Drawing.Point(280, 58)
        cbOblicacion202.Margin = cbOblicacion347.Margin
        cbOblicacion202.Name = "cbOblicacion202"
        cbOblicacion202.Text = "Modelo 202"
        cbOblicacion202.UseVisualStyleBackColor = True

        txtPeriodo202 = New System.Windows.Forms.ComboBox()
        txtPeriodo202.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        txtPeriodo202.Location = New System.Drawing.Point(372, 55)
        txtPeriodo202.Margin = txtPeriodo347.Margin
        txtPeriodo202.Name = "txtPeriodo202"
        txtPeriodo202.Size = New System.Drawing.Size(86, 23)
        txtPeriodo202.Items.AddRange(New Object() {"", "Fraccionado"})

        ' Locations are relative to the group box: checkboxes sit at x 280 and drop-downs at x
        ' 372, with the second row 31 pixels below the first.
        gbObligaciones3.Controls.AddRange(New Control() {cbOblicacion200, txtPeriodo200, cbOblicacion202, txtPeriodo202})
    End Sub

    Private Sub cbOblicacion200_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion200.CheckedChanged
        ' The Text chosen here is exactly what guardarObligacionesSociedades stores, so the
        ' checkbox state decides the saved value: "Anual" when ticked and "" when not.
        Me.txtPeriodo200.Text = If(Me.cbOblicacion200.Checked, "Anual", "")
    End Sub

    Private Sub cbOblicacion202_CheckedChanged(sender As Object, e As EventArgs) Handles cbOblicacion202.CheckedChanged
        Me.txtPeriodo202.Text = If(Me.cbOblicacion202.Checked, "Fraccionado", "")
    End Sub

    ''' <summary>
    ''' Adds the mod_200 and mod_202 columns to empresa_obligaciones when they are missing. Errors
    ''' on each column are caught, and the flag is only set when every column was checked without
    ''' error, so a failed check is tried again on the next save.
    ''' </summary>
    Private Sub asegurarColumnasSociedades()
        If columnasSociedadesRevisadas Then Exit Sub
        Dim completo As Boolean = True
        Dim columnas(1) As String
        columnas(0) = "mod_200"
        columnas(1) = "mod_202"
        For Each columna As String In columnas
            Try
                ' An empty result means the column is absent. Both columns are added AFTER
                ' mod_349, so if both are missing, mod_202 is added second and ends up between
                ' mod_349 and mod_200.
                If consultar("SHOW COLUMNS FROM empresa_obligaciones LIKE '" & columna & "'", bdComunServer).Rows.Count = 0 Then
                    execSql("ALTER TABLE empresa_obligaciones ADD COLUMN " & columna & " VARCHAR(15) DEFAULT NULL AFTER mod_349", bdComunServer)
                End If
            Catch ex As Exception
                ' A failure on one column does not stop the other column from being checked.
                completo = False
            End Try
        Next
        If completo Then columnasSociedadesRevisadas = True
    End Sub

    Private Sub cargarObligacionesSociedades(fila As DataRow)
        Dim cif As String = Trim(Me.txtCif.Text).ToUpper()
        ' The CIF is trimmed and uppercased first, so " b1234" counts as a company (A or B). An
        ' empty CIF gives False before Substring is reached.
        Dim sociedad As Boolean = cif <> "" AndAlso "AB".Contains(cif.Substring(0, 1))
        For Each modelo As String In {"200", "202"}
            Dim activo As Boolean = sociedad
            ' A stored value overrides the CIF default: non-empty text ticks the box and "" clears
            ' it, even for an A or B company. A null value or a missing column keeps the default.
            If fila.Table.Columns.Contains("mod_" & modelo) AndAlso Not IsDBNull(fila("mod_" & modelo)) Then
                activo = fila("mod_" & modelo).ToString() <> ""
            End If
            If modelo = "200" Then
                ' Setting Checked raises CheckedChanged only when the value actually changes, and
                ' that handler is what fills the matching period drop-down.
                cbOblicacion200.Checked = activo
            Else
                cbOblicacion202.Checked = activo
            End If
        Next
    End Sub

    Private Sub guardarObligacionesSociedades()
        ' The column check runs first so the UPDATE does not refer to missing columns. If the
        ' check failed, an UPDATE error is reported by the message box below.
        asegurarColumnasSociedades()
        Try
            ' An unchecked model is saved as "", not NULL. On reload it therefore stays unticked
            ' instead of falling back to the CIF rule.
            execSql("UPDATE empresa_obligaciones SET mod_200='" & Me.txtPeriodo200.Text & "', mod_202='" & Me.txtPeriodo202.Text & "' WHERE idempresa=" & Me.lbid.Text, bdComunServer)
        Catch ex As Exception
            MessageBox.Show("No se pudieron guardar las obligaciones de los modelos 200 y 202: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub tipoEntidad()
        ' Anything TipoCif does not return as "Persona fisica" gets the company layout: one name
        ' field widened from 122 to 360 and labelled Denominación, with the surname fields hidden
        ' and C.C.C. shown instead of N.S.S.
        If TipoCif(txtCif.Text) <> "Persona fisica" Then
            Label31.Text = "Denominación:"
            Label2.Visible = False
            txtApellido1.Visible = False
            Label1.Visible = False
            txtApellido2.Visible = False
            txtNombre.Width = 360
            Label51.Text = "C.C.C."
        Else
            Label31.Text = "Nombre:"
            Label2.Visible = True
            txtApellido1.Visible = True
            Label1.Visible = True
            txtApellido2.Visible = True
            txtNombre.Width = 122
            Label51.Text = "N.S.S."
        End If
    End Sub

    Private Sub frmEditarEmpresa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Sub cargarVias()
        Dim formasPago As DataTable = consultar("Select * FROM vias", bdComunServer)
        For Each FilaDt As Object In formasPago.Rows
            ' Each nombre in vias becomes an autocomplete suggestion for txtVia.
            txtVia.AutoCompleteCustomSource.Add(FilaDt("nombre"))
        Next
    End Sub

    Sub cargarPaises()
        txtPais.DataSource = consultar("SELECT * FROM codigopaises", bdComunServer)
        ' The drop-down shows the column whose caption is the second column of codigopaises.
        txtPais.DisplayMember = consultar("SELECT * FROM codigopaises", bdComunServer).Columns(1).Caption.ToString
    End Sub

    Public Sub datosRegistro()
        ' This tests the untrimmed text for an uppercase A or B, so " A123" passes the check in
        ' cargarObligacionesSociedades but not this one, and its registry fields are cleared.
        If Mid(txtCif.Text, 1, 1) = "A" Or Mid(txtCif.Text, 1, 1) = "B" Then
            Dim datosProvinciaRegistro As DataTable
            ' GROUP BY returns each province once, in alphabetical order. The list is cleared
            ' first so repeated calls do not pile up entries.
            datosProvinciaRegistro = consultar("SELECT provincia FROM codigospostales GROUP BY provincia ORDER BY provincia", bdComunServer)
            txtProvinciaRegistro.AutoCompleteCustomSource.Clear()
            For Each FilaDt As Object In datosProvinciaRegistro.Rows
                txtProvinciaRegistro.AutoCompleteCustomSource.Add(FilaDt("provincia"))
            Next
        Else
            txtProvinciaRegistro.Text = ""
            txtIrusRegistro.Text = ""
            txtTomoRegistro.Text = ""
            txtLibroRegistro.Text = ""
            txtSeccionRegistro.Text = ""
            txtFolioRegistro.Text = ""
            txtHojaRegistro.Text = ""
            txtInscripcionRegistro.Text = ""
            txtFechaRegistro.Text = ""
        End If
    End Sub

    Private Sub btnBuscarLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscarLogo.Click
        For pos As Integer = 0 To tcConfiguracion.TabCount - 1
            ' Matching is on the exact tab caption. If no tab is called "Actividades", the click
            ' does nothing.
            If tcConfiguracion.TabPages(pos).Text = "Actividades" Then
                tcConfiguracion.SelectTab(pos)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub txtCp_TextChanged(sender As Object, e As System.EventArgs) Handles txtCp.TextChanged
        ' Municipality and province are looked up again on every change to the postcode, and are
        ' cleared when it is empty.
        If txtCp.Text <> "" Then
            txtMunicipio.Text = Municipio(txtCp.Text)
            txtProvincia.Text = Provincia(txtCp.Text)
        Else
            txtMunicipio.Text = ""
            txtProvincia.Text = ""
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravarEmpresa()
    End Sub

End Class
