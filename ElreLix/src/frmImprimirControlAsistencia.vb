''' <summary>
''' Fills the shift and teacher drop-downs for the group whose id sits in lbidGrupo, then prints the
''' attendance sheet from the chosen date, shift and teacher. Both loaders read lbidGrupo, so it
''' must be set before they run. They only add items and never clear the lists, so a second call
''' duplicates every entry. Printing passes the lists' displayed text rather than ids.
''' </summary>
Public Class frmImprimirControlAsistencia
    Friend Sub cargarJornadas()

        Dim idGrupo As Integer
        ' If the label text is not a number, TryParse sets idGrupo to 0 and the query runs with id
        ' 0.
        Integer.TryParse(lbidGrupo.Text, idGrupo)

        Dim accesosTB As DataTable = consultar("SELECT acd_cursos.* FROM acd_grupos JOIN acd_cursos ON acd_grupos.idcurso=acd_cursos.id WHERE acd_grupos.id=" & idGrupo, bdEmpresaServer)

        If accesosTB.Rows.Count > 0 Then
            ' Only the first row is read, and each non-empty shift column adds one labelled item:
            ' a morning value "8-12" becomes "Mañana:  8-12".
            If accesosTB.Rows(0).Item("jornadaManana") <> "" Then
                txtJornada.Items.Add("Mañana:  " & accesosTB.Rows(0).Item("jornadaManana"))
            End If
            If accesosTB.Rows(0).Item("jornadaTarde") <> "" Then
                txtJornada.Items.Add("Tarde:  " & accesosTB.Rows(0).Item("jornadaTarde"))
            End If
            If accesosTB.Rows(0).Item("jornadaNoche") <> "" Then
                txtJornada.Items.Add("Noche:  " & accesosTB.Rows(0).Item("jornadaNoche"))
            End If
        End If

        ' Selecting the first item gives printing a shift text even when the user picks nothing.
        If txtJornada.Items.Count > 0 Then
            txtJornada.SelectedIndex = 0
        End If
    End Sub

    Friend Sub cargarDocentes()

        Dim idGrupo As Integer
        Integer.TryParse(lbidGrupo.Text, idGrupo)

        Dim accesosTB As DataTable = consultar("SELECT rrhh_obreros.* FROM acd_grupos JOIN acd_cursos ON acd_grupos.idcurso=acd_cursos.id JOIN acd_cursosDocentes ON acd_cursos.id=acd_cursosDocentes.idCurso JOIN rrhh_obreros ON acd_cursosDocentes.idDocente=rrhh_obreros.id WHERE acd_grupos.id=" & idGrupo, bdEmpresaServer)

        For i As Integer = 0 To (accesosTB.Rows.Count - 1)
            ' Each teacher linked to the group's course adds one item: first name and both
            ' surnames joined by single spaces.
            txtDocente.Items.Add((accesosTB.Rows(i).Item("nombre") & " " & accesosTB.Rows(i).Item("apellido1") & " " & accesosTB.Rows(i).Item("apellido2")))
        Next

        If txtDocente.Items.Count > 0 Then
            txtDocente.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimirControlAsistencia(txtFecha.Text, txtJornada.Text, txtDocente.Text, lbidGrupo.Text)
    End Sub

    Private Sub frmImprimirControlAsistencia_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub
End Class
