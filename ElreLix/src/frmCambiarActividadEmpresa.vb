''' <summary>
''' A picker form that lists the active company's activities that are not in the bin and moves
''' accounting entries to the chosen one. The caller fills the list by calling cargarActividades and
''' assigns lv, a ListView of entries whose item Text is an entry id. Clicking Accept or
''' double-clicking an activity runs cambiar. It runs one UPDATE on cont_asientos for each selected
''' row of lv, shows progress in frmProgreso and then disposes the form.
''' </summary>
Public Class frmCambiarActividadEmpresa
	''' <summary>
	''' Set by the caller before cambiar runs. Each item's Text is read as a cont_asientos id, and
	''' Selected decides whether that entry is changed.
	''' </summary>
	Friend lv As ListView
    Friend Sub cargarActividades()
        Dim dts As DataTable

        ' Reads from the common database, while cambiar writes to the company database.
        dts = consultar("SELECT * FROM empresa_actividades WHERE idempresa=" & IDEMPRESAACTIVA & " AND papelera=0",
                        bdComunServer)

        ' Uses Items(f) to reach the item just added, which assumes lvActividades is empty when
        ' this is called.
        For f = 0 To dts.Rows.Count - 1
            lvActividades.Items.Add(dts.Rows(f).Item("id"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("epigrafe"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("clave"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("descripcion"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("seriefactura"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("iva")) 'Codigo de regimen de iva
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("principal")) 'Obsoleto-No se va  a usar
            ' Only alta, baja, cnae and the abono, presupuesto and albaran series are checked for
            ' DBNull, and they become empty strings; the other columns are added as read.
            If Not IsDBNull(dts.Rows(f).Item("alta")) Then
                lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("alta"))
            Else
                lvActividades.Items(f).SubItems.Add("")
            End If
            If Not IsDBNull(dts.Rows(f).Item("baja")) Then
                lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("baja"))
            Else
                lvActividades.Items(f).SubItems.Add("")
            End If
            lvActividades.Items(f).SubItems.Add("") 'OBSOLETO. Se deja esta columna por ahora para no afectar a frmActividades
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("regimen")) 'Regimen de la actividad
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("cuentaIngresos")) 'cuentaingresos
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("cuentaGastos")) 'cuentagastos
            If Not IsDBNull(dts.Rows(f).Item("cnae")) Then
                lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("cnae"))
            Else
                lvActividades.Items(f).SubItems.Add("")
            End If
            If Not IsDBNull(dts.Rows(f).Item("serieabonos")) Then
                lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("serieabonos"))
            Else
                lvActividades.Items(f).SubItems.Add("")
            End If
            If Not IsDBNull(dts.Rows(f).Item("seriepresupuesto")) Then
                lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("seriepresupuesto"))
            Else
                lvActividades.Items(f).SubItems.Add("")
            End If
            If Not IsDBNull(dts.Rows(f).Item("seriealbaran")) Then
                lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("seriealbaran"))
            Else
                lvActividades.Items(f).SubItems.Add("")
            End If

            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("digitosNumPresupuesto"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("digitosNumAlbaran"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("digitosNumFactura"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("digitosNumAbono"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("serieproforma"))
            lvActividades.Items(f).SubItems.Add(dts.Rows(f).Item("digitosNumProforma"))
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        cambiar()
    End Sub
    Private Sub lvActividades_DoubleClick(sender As Object, e As EventArgs) Handles lvActividades.DoubleClick
        cambiar()
    End Sub
    Private Sub cambiar()
        Dim idasiento As Integer

        ' With no activity selected nothing happens and the form stays open.
        If lvActividades.SelectedItems.Count = 0 Then Exit Sub

        ' The activity id is the item Text, converted implicitly to Integer.
        Dim idActividad As Integer = lvActividades.SelectedItems(0).Text

        Dim i As Integer

        frmProgreso.Show()
        ' The maximum is the last index, so the final progreso call fills the bar; Math.Max keeps
        ' it at 0 for an empty lv.
        frmProgreso.pbProceso.Maximum = Math.Max(0, lv.Items.Count - 1)

        ' Walks every row so progress follows the total count. For example, with 5 rows where rows
        ' 1 and 3 are selected, two UPDATEs run and progress goes 0 to 4.
        For i = 0 To lv.Items.Count - 1
            If lv.Items(i).Selected = True Then
                idasiento = lv.Items(i).Text
                execSql("UPDATE cont_asientos SET idactividad=" & idActividad & " WHERE id=" & idasiento,
                        bdEmpresaServer)
            End If
            frmProgreso.progreso(i)
        Next
        frmProgreso.Close()
        Me.Dispose()
    End Sub

	''' <summary>
	''' Nothing is loaded here, so the list stays empty unless cargarActividades is called.
	''' </summary>
	Private Sub frmCambiarActividadEmpresa_Load(sender As Object, e As EventArgs) Handles MyBase.Load

	End Sub
End Class
