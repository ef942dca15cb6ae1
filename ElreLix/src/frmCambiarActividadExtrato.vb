' Lets the user pick one non-deleted activity of the active company and assigns it to every
' selected accounting entry in a ListView supplied by the caller. The caller must set lv and call
' cargarActividades before showing the form. Accepting or double-clicking runs cambiar, which
' takes the activity id from the chosen row's text and the entry id from subitem 7 of each
' selected row in lv, updates the entries one at a time behind a progress window, then disposes
' the form.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Public Class frmCambiarActividadExtrato
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Set by the caller; cambiar reads only its selected rows, taking subitem 7 as the entry id.
  ''' </summary>
  Friend lv As ListView

#Region " Código generado por el Diseñador de Windows Forms "

  Public Sub New()
    MyBase.New()

    'El Diseñador de Windows Forms requiere esta llamada.
    InitializeComponent()

  End Sub

#End Region

#Region "Funciones"
#Region "Actividades"
  Friend Sub cargarActividades()
    Dim dt As DataTable = consultar("SELECT * FROM empresa_actividades WHERE idempresa=" & IDEMPRESAACTIVA & " AND papelera=0", bdComunServer)
    For y As Integer = 0 To dt.Rows.Count - 1
      ' Items(y) addresses the new item by row index, so lvActividades must be empty before this
      ' runs.
      lvActividades.Items.Add(dt.Rows(y)("id"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("epigrafe"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("clave"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("descripcion"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("seriefactura"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("iva"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("principal"))
      ' Null columns become an empty string so every item keeps the same number of subitems and
      ' later columns stay aligned.
      If Not IsDBNull(dt.Rows(y)("alta")) Then
        lvActividades.Items(y).SubItems.Add(dt.Rows(y)("alta"))
      Else
        lvActividades.Items(y).SubItems.Add("")
      End If
      If Not IsDBNull(dt.Rows(y)("baja")) Then
        lvActividades.Items(y).SubItems.Add(dt.Rows(y)("baja"))
      Else
        lvActividades.Items(y).SubItems.Add("")
      End If
      ' Blank placeholder subitem that keeps regimen and the following values in their column
      ' positions.
      lvActividades.Items(y).SubItems.Add("")
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("regimen"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("cuentaIngresos"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("cuentaGastos"))
      If Not IsDBNull(dt.Rows(y)("cnae")) Then
        lvActividades.Items(y).SubItems.Add(dt.Rows(y)("cnae"))
      Else
        lvActividades.Items(y).SubItems.Add("")
      End If
      If Not IsDBNull(dt.Rows(y)("serieabonos")) Then
        lvActividades.Items(y).SubItems.Add(dt.Rows(y)("serieabonos"))
      Else
        lvActividades.Items(y).SubItems.Add("")
      End If
      If Not IsDBNull(dt.Rows(y)("seriepresupuesto")) Then
        lvActividades.Items(y).SubItems.Add(dt.Rows(y)("seriepresupuesto"))
      Else
        lvActividades.Items(y).SubItems.Add("")
      End If
      If Not IsDBNull(dt.Rows(y)("seriealbaran")) Then
        lvActividades.Items(y).SubItems.Add(dt.Rows(y)("seriealbaran"))
      Else
        lvActividades.Items(y).SubItems.Add("")
      End If
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("digitosNumPresupuesto"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("digitosNumAlbaran"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("digitosNumFactura"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("digitosNumAbono"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("serieproforma"))
      lvActividades.Items(y).SubItems.Add(dt.Rows(y)("digitosNumProforma"))
    Next
  End Sub
#End Region
#End Region

#Region "Botones"
  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    cambiar()
  End Sub

  Private Sub lvActividades_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvActividades.DoubleClick
    cambiar()
  End Sub

  Private Sub cambiar()
    If lvActividades.SelectedItems.Count = 0 Then Exit Sub
    ' The first column holds the activity id and is converted implicitly to Integer.
    Dim idactividad As Integer = lvActividades.SelectedItems.Item(0).Text
    frmProgreso.Show()
    ' The maximum is count minus one because progreso receives the zero-based y; with 5 rows it is
    ' 4. Math.Max prevents -1 when lv is empty.
    frmProgreso.pbProceso.Maximum = Math.Max(0, lv.Items.Count - 1)

    For y As Integer = 0 To lv.Items.Count - 1
      If lv.Items(y).Selected = True Then
        Dim idasiento As Integer = CInt(lv.Items(y).SubItems(7).Text)
        execSql("UPDATE cont_asientos SET idactividad=" & idactividad & " WHERE id=" & idasiento & "", bdEmpresaServer)
      End If
      ' Progress advances for every row, selected or not, so the bar reaches its maximum.
      frmProgreso.progreso(y)
    Next
    frmProgreso.Close()
    Me.Dispose()
  End Sub
#End Region

End Class
