' Lists companies, lets the user tick which to back up and pick a folder, then dumps each ticked
' company's database on a BackgroundWorker. cargarEmpresas fills lvEmpresas from filtrado.
' btnAceptar_Click copies each item's checked state, id text and third column into plain arrays,
' so DoWork never reads the ListView from the worker thread. DoWork creates a timestamped folder,
' calls copiaSeguridad per ticked company, collects failures and reports the loop index as
' progress. RunWorkerCompleted closes frmProgreso and shows either the escaped error or the
' failure list.
Imports System.ComponentModel
Imports System.IO
Imports MySql.Data.MySqlClient

Public Class frmCopiaSeguridad

    Dim filtrado As DataTable

    Private Sub frmCopiaSeguridad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarEmpresas()
    End Sub

    Private Sub cargarEmpresas()
        Dim con As Integer = RWUSUARIOACTIVO("id")
        ' With licence id 18, every active company that has an obligations row is listed.
        ' Otherwise only active companies with a permission row for the active user's id (con)
        ' appear, because the WHERE on usuariosPermisos drops unmatched rows.
        If (IDLICENCIA = 18) Then
            filtrado = consultar("SELECT empresas.id, empresas.nombrecomercial, empresas.nombre, empresas.apellido1, empresas.apellido2, empresas.cif, empresa_obligaciones.mod_111,empresa_obligaciones.mod_115, empresa_obligaciones.mod_130, empresa_obligaciones.mod_131, empresa_obligaciones.mod_190, empresa_obligaciones.mod_180, empresa_obligaciones.mod_303, empresa_obligaciones.mod_309, empresa_obligaciones.mod_390, empresa_obligaciones.mod_347, empresa_obligaciones.mod_349 FROM empresas JOIN empresa_obligaciones ON empresas.id=empresa_obligaciones.idempresa WHERE empresas.inactiva=False ORDER BY empresas.nombrecomercial", bdComunServer)
        Else
            filtrado = consultar("SELECT * FROM empresas LEFT JOIN usuariosPermisos ON empresas.id=usuariosPermisos.idempresa WHERE empresas.inactiva=False " & " AND usuariosPermisos.idusuario=" & con & " ORDER BY empresas.nombrecomercial", bdComunServer)
        End If
        lvEmpresas.Items.Clear()
        ' The list is cleared first, so item f matches row f. Item text is the company id, which
        ' is passed to DoWork to build the database name.
        For f As Integer = 0 To filtrado.Rows.Count - 1
            lvEmpresas.Items.Add(filtrado.Rows(f)("id"))
            ' New items take the current state of the select-all box.
            lvEmpresas.Items(f).Checked = chTodos.Checked
            lvEmpresas.Items(f).SubItems.Add(filtrado.Rows(f)("nombrecomercial"))
            lvEmpresas.Items(f).SubItems.Add(filtrado.Rows(f)("cif"))
        Next
        lvEmpresas.HideSelection = True
    End Sub

    Private Sub chTodos_Click(sender As Object, e As EventArgs) Handles chTodos.Click
        For i As Integer = 0 To lvEmpresas.Items.Count - 1
            lvEmpresas.Items(i).Checked = chTodos.Checked
        Next
    End Sub

    Private Sub btnBuscarRuta_Click(sender As Object, e As EventArgs) Handles btnBuscarRuta.Click
        Dim rutaFichero As New FolderBrowserDialog()
        rutaFichero.SelectedPath = Application.StartupPath
        Dim resultado As DialogResult = rutaFichero.ShowDialog()

        If resultado = DialogResult.OK Then
            txtRuta.Text = rutaFichero.SelectedPath
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' A second click while a backup is running is ignored.
        If bgwBackup.IsBusy Then Return
        frmProgreso.Show()
        Dim t As Integer = lvEmpresas.Items.Count
        ' DoWork reports index i for every item, so with 5 items the reports run from 0 to 4.
        frmProgreso.pbProceso.Maximum = t
        Dim empresas As New List(Of Object())
        For Each item As ListViewItem In lvEmpresas.Items
            ' Each entry is {checked, id text, cif}; subitem 2 is the cif column added in
            ' cargarEmpresas.
            empresas.Add(New Object() {item.Checked, item.Text, item.SubItems.Item(2).Text})
        Next
        bgwBackup.RunWorkerAsync(New Object() {txtRuta.Text, empresas})
    End Sub

    Private Sub bgwBackup_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwBackup.DoWork
        Dim argumentos As Object() = CType(e.Argument, Object())
        Dim rutaDestino As String = CStr(argumentos(0))
        Dim empresas As List(Of Object()) = CType(argumentos(1), List(Of Object()))
        Dim fallos As New List(Of String)
        Dim bd As String = USUARIOSERVIDOR & "_god_comun"
        ' The hour is unpadded, so 9:05:07 gives "90507" and 19:05:07 gives "190507".
        Dim nombreDir As String = Format(Date.Now(), "yyyy.MM.dd_Hmmss")
        Dim directorio As String = rutaDestino & "\" & nombreDir & "_" & USUARIOSERVIDOR
        Directory.CreateDirectory(directorio)

        ' With licence 18 the shared database is dumped as well, into a file named after the
        ' database itself.
        If (IDLICENCIA = 18) Then
            copiaSeguridad(bd, directorio, bd)
        End If

        For i As Integer = 0 To empresas.Count - 1
            If (CBool(empresas(i)(0)) = True) Then
                Dim idEmpresa As Integer = CInt(empresas(i)(1))
                ' For company id 7 this gives USUARIOSERVIDOR followed by "_god_emp7".
                Dim bdEmpresa As String = USUARIOSERVIDOR & "_god_emp" & idEmpresa
                Dim cifEmpresa As String = CStr(empresas(i)(2))
                ' A failing company is recorded and reported when the job ends, and the loop goes
                ' on with the next one.
                Try
                    copiaSeguridad(bdEmpresa, directorio, cifEmpresa)
                    descargarDirectorioServidor(directorio, cifEmpresa)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                    fallos.Add(cifEmpresa & ": " & ex.Message)
                End Try
            End If

            ' Progress advances for unticked items too, so the bar covers the whole list.
            bgwBackup.ReportProgress(i)
        Next
        e.Result = fallos
    End Sub

    Private Sub descargarDirectorioServidor(ByVal directorio As String, ByVal cifEmpresa As String)

    End Sub

    Friend Sub copiaSeguridad(ByVal baseDatos As String, ByVal ruta As String, ByVal nombre As String)
        'Abre la conexion
        conectar()
        ' The shared connection is switched to the target database before the command is built,
        ' and it is closed after each dump, so every call reopens it through conectar.
        conexionServidor.ChangeDatabase(baseDatos)
        'Crear un command para la copia
        Dim comando As New MySqlCommand()
        comando.Connection = conexionServidor
        'Este es el objeto que genera el backup
        Dim mb As New MySqlBackup(comando)
        'Lo exportamos a un archivo físico en el disco local
        mb.ExportToFile(ruta & "\" & nombre & ".sql")
        conexionServidor.Close()
    End Sub

    Private Sub bgwBackup_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwBackup.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwBackup_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwBackup.RunWorkerCompleted
        frmProgreso.Close()
        ' e.Error is set when an exception escapes DoWork, such as one from CreateDirectory or
        ' from the shared-database dump, since only the per-company calls are inside the Try.
        If e.Error IsNot Nothing Then
            MessageBox.Show("Error al realizar la copia de seguridad: " & e.Error.Message)
        ElseIf e.Result IsNot Nothing AndAlso CType(e.Result, List(Of String)).Count > 0 Then
            MessageBox.Show("No se pudo copiar: " & Environment.NewLine & String.Join(Environment.NewLine, CType(e.Result, List(Of String))))
        End If
    End Sub
End Class
