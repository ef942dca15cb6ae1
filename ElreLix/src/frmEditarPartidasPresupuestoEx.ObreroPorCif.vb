' Looks up a worker by the tax ID typed in txtCif when that box loses focus, then loads the worker
' or offers to create one through frmEditarObrero. It can also shrink the form so that only the
' item group and accept button show.
Partial Public Class frmEditarPartidasPresupuestoEx
    Inherits System.Windows.Forms.Form

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        If txtCif.Text = "" Then

        Else
            txtCif.Text = letraCif(txtCif.Text)
            ' Backslashes and single quotes are doubled so the typed value stays inside the quoted
            ' SQL literal.
            Dim dt As DataTable = consultar("SELECT * FROM rrhh_obreros WHERE cif='" & txtCif.Text.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer)
            If dt.Rows.Count > 0 Then
                ' Only the first matching row's id is used if the same cif appears more than once.
                lbIdObrero.Text = dt.Rows(0).Item("id")
                cargarObrero()
            Else
                If MsgBox("Obrero no encontrado, ¿Desea crearlo?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    'inserta el cif_Nif en frmEditarObrero
                    With frmEditarObrero
                        .cargarVias()
                        .cargarPaises()
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text
                        ' Shown modally, so execution waits here until the editor closes.
                        .ShowDialog()
                    End With
                End If
            End If

        End If
    End Sub

    Friend Sub calculoServicioMateriales(calculoServiciosMateriles As Boolean)
        If Not calculoServiciosMateriles Then

            tcPartida.Visible = False
            gbGenerarDetalle.Visible = False

            ' For example, a group 300 high puts btnAceptar at 278 and makes the form 350 high.
            gbPartida.Top = tcPartida.Top
            btnAceptar.Top = gbPartida.Height - 22
            Me.Height = gbPartida.Height + 50
        End If

    End Sub

    Private Sub lvListadoServicio_DoubleClick(sender As Object, e As EventArgs) Handles lvListadoServicio.DoubleClick
        modificarServicio()
    End Sub

    Private Sub txtReferencia_TextChanged(sender As Object, e As EventArgs) Handles txtReferencia.TextChanged

    End Sub

    Private Sub frmEditarPartidasPresupuestoEx_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtReferencia_LostFocus(sender As Object, e As EventArgs) Handles txtReferencia.LostFocus

    End Sub
End Class
