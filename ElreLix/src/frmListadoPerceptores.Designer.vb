Partial Class frmListadoPerceptores
    Inherits Form

    Private ReadOnly ToolStrip1 As New ToolStrip With
        {.GripStyle = ToolStripGripStyle.Hidden}
    Private ReadOnly btnAñadir As New ToolStripButton With
        {.DisplayStyle = ToolStripItemDisplayStyle.Image, .Text = "Nuevo"}
    Private ReadOnly btnModificar As New ToolStripButton With
        {.DisplayStyle = ToolStripItemDisplayStyle.Image, .Text = "Modificar"}
    Private ReadOnly btnEliminar As New ToolStripButton With
        {.DisplayStyle = ToolStripItemDisplayStyle.Image, .Text = "Dar de baja"}
    Private ReadOnly btnSeleccionar As New ToolStripButton With
        {.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText, .Text = "Seleccionar",
         .Visible = False}

    Private ReadOnly lbTitulo As New Label With
        {.BackColor = Color.Magenta, .ForeColor = Color.White, .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold),
         .Location = New Point(4, 33), .Size = New Size(529, 16),
         .Text = "Listado de Perceptores", .TextAlign = ContentAlignment.MiddleCenter}
    Private ReadOnly GroupBox1 As New GroupBox With {.Location = New Point(4, 51), .Size = New Size(529, 46), .Text = "Buscar"}
    Private ReadOnly txtbusca As New TextBox With {.Location = New Point(10, 19), .Size = New Size(513, 20)}
    Private ReadOnly lvListado As New ListView With
        {.Location = New Point(6, 100), .Size = New Size(527, 415), .FullRowSelect = True, .GridLines = True,
         .HideSelection = False, .View = View.Details, .MultiSelect = False}
    Private ReadOnly tmBusqueda As New Timer With {.Interval = 500}

End Class
