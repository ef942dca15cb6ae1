Partial Class frmMod193
    Inherits System.Windows.Forms.Form

    Private ReadOnly txtNif As New TextBox With {.ReadOnly = True, .Width = 110}
    Private ReadOnly txtNombre As New TextBox With {.ReadOnly = True, .Width = 360}
    Private ReadOnly txtJustificante As New TextBox With {.Width = 130, .MaxLength = 13}
    Private ReadOnly chNaturalezaS As New CheckBox With {.AutoSize = True, .Checked = True, .Text = "La empresa paga sus propios intereses o dividendos (no es banco, depositaria ni gestora de cobros)"}
    Private ReadOnly chPresentado As New CheckBox With {.AutoSize = True, .Text = "Modelo 193 presentado"}
    Private ReadOnly rejilla As New DataGridView
    Private ReadOnly lbTotales As New Label With {.Dock = DockStyle.Bottom, .Height = 52, .Padding = New Padding(8, 6, 8, 0), .Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)}

End Class
