' Fills the company section of the model 390 form. Activity rows go into up to five slots and
' representative rows into three. The declarant's NIF and name are set, and each Double field
' whose name starts with casilla is shown in its matching text box, found by reflection.
' TextChanged handlers copy the company NIF and name into second boxes, so both copies always
' match.
Partial Public Class frmModelo390
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each row goes into the first slot whose epigrafe box is still empty. Slots filled before the
    ''' call are kept, and once all five are filled the remaining rows change nothing. For example,
    ''' with slot 0 already filled, two rows land in slots 1 and 2.
    ''' </summary>
    Private Sub cargarActividades()

        For i As Integer = 0 To tbActividades.Rows.Count - 1

            Dim caso As Boolean
            ' caso is always True, so each test only asks whether that epigrafe box is empty. A
            ' row with an empty epigrafe leaves its slot open, and the next row overwrites it.
            caso = True

            If caso = (txtEpigrafeActividad0.Text = "") Then
                txtActividad0.Text = tbActividades.Rows(i)("descripcion")
                txtClaveActividad0.Text = tbActividades.Rows(i)("clave")
                txtEpigrafeActividad0.Text = tbActividades.Rows(i)("epigrafe")
            ElseIf caso = (txtEpigrafeActividad1.Text = "") Then
                txtActividad1.Text = tbActividades.Rows(i)("descripcion")
                txtClaveActividad1.Text = tbActividades.Rows(i)("clave")
                txtEpigrafeActividad1.Text = tbActividades.Rows(i)("epigrafe")
            ElseIf caso = (txtEpigrafeActividad2.Text = "") Then
                txtActividad2.Text = tbActividades.Rows(i)("descripcion")
                txtClaveActividad2.Text = tbActividades.Rows(i)("clave")
                txtEpigrafeActividad2.Text = tbActividades.Rows(i)("epigrafe")
            ElseIf caso = (txtEpigrafeActividad3.Text = "") Then
                txtActividad3.Text = tbActividades.Rows(i)("descripcion")
                txtClaveActividad3.Text = tbActividades.Rows(i)("clave")
                txtEpigrafeActividad3.Text = tbActividades.Rows(i)("epigrafe")
            ElseIf caso = (txtEpigrafeActividad4.Text = "") Then
                txtActividad4.Text = tbActividades.Rows(i)("descripcion")
                txtClaveActividad4.Text = tbActividades.Rows(i)("clave")
                txtEpigrafeActividad4.Text = tbActividades.Rows(i)("epigrafe")
            End If
        Next

    End Sub
    ''' <summary>
    ''' Rows 0 to 2 go to representatives 1 to 3, and any further rows are ignored. The name joins
    ''' nombre, apellido1 and apellido2 with single spaces and is not trimmed.
    ''' </summary>
    Private Sub cargarRepresentantes()
        If tbRepresentantes.Rows.Count > 0 Then


            txtNombreRepresentante1.Text = tbRepresentantes.Rows(0)("nombre") & " " & tbRepresentantes.Rows(0)("apellido1") & " " & tbRepresentantes.Rows(0)("apellido2")
            txtCifRepresentante1.Text = tbRepresentantes.Rows(0)("cif")

        End If

        If tbRepresentantes.Rows.Count > 1 Then

            txtNombreRepresentante2.Text = tbRepresentantes.Rows(1)("nombre") & " " & tbRepresentantes.Rows(1)("apellido1") & " " & tbRepresentantes.Rows(1)("apellido2")
            txtCifRepresentante2.Text = tbRepresentantes.Rows(1)("cif")

        End If

        If tbRepresentantes.Rows.Count > 2 Then


            txtNombreRepresentante3.Text = tbRepresentantes.Rows(2)("nombre") & " " & tbRepresentantes.Rows(2)("apellido1") & " " & tbRepresentantes.Rows(2)("apellido2")
            txtCifRepresentante3.Text = tbRepresentantes.Rows(2)("cif")

        End If
    End Sub
    ''' <summary>
    ''' Declarante: NIF y nombre como "Apellido1 Apellido2, Nombre" (la razón social si no hay
    ''' apellidos).
    ''' </summary>
    Private Sub cargarDatosEmpresa(rwEmpresa As DataRow)
        txtCifEmpresa.Text = rwEmpresa("cif")
        ' For example, apellido1 "García" and apellido2 "" give "García " and then "García". When
        ' both surnames are empty, the single space trims to "", which selects the name alone.
        Dim apellidos As String = (rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
        ' The outer Trim also removes surrounding spaces from nombre when there are no surnames.
        ' With nombre "Ana", the example above gives "García, Ana".
        txtNombreEmpresa.Text = If(apellidos = "", rwEmpresa("nombre").ToString, apellidos & ", " & rwEmpresa("nombre")).Trim
    End Sub

    ''' <summary>
    ''' Muestra cada casilla, calculada o presentada, en su caja: el campo casillaNN en txtCasillaNN.
    ''' </summary>
    Private Sub cargarModelo()
        ' Public and private instance fields of the runtime type are listed, so adding a new
        ' casilla field needs no other code change.
        For Each campo In Me.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            ' The prefix check ignores case, and only Double fields qualify.
            If campo.FieldType IsNot GetType(Double) OrElse Not campo.Name.StartsWith("casilla", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim caja() As Control = Controls.Find("txt" & campo.Name, True)
            ' Fields without a box are skipped, and the first match is used. FormatNumber with no
            ' digit count follows the regional settings.
            If caja.Length > 0 Then caja(0).Text = FormatNumber(campo.GetValue(Me))
        Next
    End Sub
    Private Sub limpiar()

    End Sub


    Private Sub txtCifEmpresa_TextChanged(sender As Object, e As EventArgs) Handles txtCifEmpresa.TextChanged
        txtCifEmpresa2.Text = txtCifEmpresa.Text
    End Sub

    Private Sub txtNombreEmpresa_TextChanged(sender As Object, e As EventArgs) Handles txtNombreEmpresa.TextChanged
        txtNombreEmpresa2.Text = txtNombreEmpresa.Text
    End Sub

    ''' <summary>
    ''' AwayFromZero rounds 1.005 to 1.01, where banker's rounding would give 1.00. Decimal keeps
    ''' such midpoints exact.
    ''' </summary>
    Private Function Round2(x As Decimal) As Decimal
        Return Math.Round(x, 2, MidpointRounding.AwayFromZero)
    End Function

    Private Sub frmModelo390_FormClosing(sender As Object, e As FormClosingEventArgs)
        Me.Dispose()
    End Sub
End Class
