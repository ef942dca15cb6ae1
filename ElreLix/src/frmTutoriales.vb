''' <summary>
''' Builds a two-level tree of tutorial topics in which each top-level category node uses image
''' index 1 and holds leaf nodes that use image index 0 and carry a video address in their Tag. The
''' Load handler does nothing, so cargarDatos must be called to fill the tree. It clears the tree
''' first, so repeated calls do not duplicate nodes. Selecting a node that has a Tag hands that
''' address to the shell to open, while category nodes have no Tag and are ignored.
''' </summary>
Public Class frmTutoriales

    Friend Sub cargarDatos()
        tvTutorial.Nodes.Clear()


        Dim nodoEmpresa As TreeNode = tvTutorial.Nodes.Add("Empresa")
        nodoEmpresa.ImageIndex = 1
        nodoEmpresa.SelectedImageIndex = 1

        Dim nodoActivarRRHH As TreeNode = nodoEmpresa.Nodes.Add("Activar módulo de recursos humanos")
        ' The Tag holds the address that the AfterSelect handler opens, and only leaf nodes get
        ' one.
        nodoActivarRRHH.Tag = "https://tutoriales.example/archivo/api/modelos/tutoriales/1_Activar_modulo_recursos_humanos.mp4"
        nodoActivarRRHH.ImageIndex = 0
        nodoActivarRRHH.SelectedImageIndex = 0


        Dim nodoRRHH As TreeNode = tvTutorial.Nodes.Add("RRHH")
        nodoRRHH.ImageIndex = 1
        nodoRRHH.SelectedImageIndex = 1

        Dim nodoAnadirTrabajador As TreeNode = nodoRRHH.Nodes.Add("Añadir nuevo trabajador")
        nodoAnadirTrabajador.Tag = "https://tutoriales.example/archivo/api/modelos/tutoriales/2_A%C3%B1adir_trabajador.mp4"
        nodoAnadirTrabajador.ImageIndex = 0
        nodoAnadirTrabajador.SelectedImageIndex = 0

        Dim nodoAmpliarPermisos As TreeNode = nodoRRHH.Nodes.Add("Ampliar a los permisos de usuario activo a un trabajador")
        nodoAmpliarPermisos.Tag = "https://tutoriales.example/archivo/api/modelos/tutoriales/3_Ampliar_permisos_usuario.mp4"
        nodoAmpliarPermisos.ImageIndex = 0
        nodoAmpliarPermisos.SelectedImageIndex = 0


        Dim nodoContabilidad As TreeNode = tvTutorial.Nodes.Add("Contabilidad")
        nodoContabilidad.ImageIndex = 1
        nodoContabilidad.SelectedImageIndex = 1

        Dim nodoVisualziacionPDF As TreeNode = nodoContabilidad.Nodes.Add("Buscar una factura en y visualizarla en PDF")
        nodoVisualziacionPDF.Tag = "https://tutoriales.example/archivo/api/modelos/tutoriales/4_Visualizar%20una%20factura%20en%20.pdf.mp4"
        nodoVisualziacionPDF.ImageIndex = 0
        nodoVisualziacionPDF.SelectedImageIndex = 0

        ' Expands every category so all tutorials are visible without extra clicks.
        tvTutorial.ExpandAll()

    End Sub

    Private Sub tvTutorial_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvTutorial.AfterSelect
        Dim nodoSeleccionado As TreeNode = e.Node

        If nodoSeleccionado.Tag IsNot Nothing Then
            Dim url As String = nodoSeleccionado.Tag.ToString()

            ' UseShellExecute lets the system choose the handler registered for the address, such
            ' as the default browser, rather than trying to run the address as an executable.
            Dim psi As New ProcessStartInfo() With {
                .FileName = url,
                .UseShellExecute = True
            }
            Process.Start(psi)
        End If
    End Sub

    Private Sub frmTutoriales_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
