Partial Class frmMod309
    Inherits Form

    ' Controles de la ficha.
    Private ReadOnly udEjercicio As New NumericUpDown With {.Minimum = 2015, .Maximum = 2100, .Width = 70, .Margin = New Padding(3, 7, 3, 0)}
    Private ReadOnly cbPeriodo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 70, .Margin = New Padding(3, 6, 3, 0)}
    Private ReadOnly cbSituacion As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 420, .Margin = New Padding(3, 6, 3, 0)}
    ' Operaciones del periodo y liquidación (casillas del modelo).
    Private ReadOnly gOperaciones As New DataGridView
    Private ReadOnly gLiquidacion As New DataGridView
    Private ReadOnly udDeducir As New NumericUpDown With {.Maximum = 99999999, .DecimalPlaces = 2, .Width = 120, .TextAlign = HorizontalAlignment.Right, .ThousandsSeparator = True}
    Private ReadOnly lbTotal As New Label With {.AutoSize = True, .Font = New Drawing.Font("Segoe UI", 10, FontStyle.Bold), .Margin = New Padding(10, 8, 3, 0)}
    Private ReadOnly lbResultado As New Label With {.AutoSize = True, .Font = New Drawing.Font("Segoe UI", 11, FontStyle.Bold), .ForeColor = Drawing.Color.FromArgb(160, 20, 60), .Margin = New Padding(10, 7, 3, 0)}
    Private ReadOnly lbAviso As New Label With {.Dock = DockStyle.Bottom, .Height = 40, .Padding = New Padding(8, 4, 8, 0), .ForeColor = Drawing.Color.FromArgb(90, 90, 90)}

    Private btnGuardar, btnPresentar As Button

End Class
