Partial Class frmRendimientosCapital
    Inherits System.Windows.Forms.Form

    Private ReadOnly pestañas As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly tpLiquidaciones As New TabPage("Liquidaciones")
    Private ReadOnly tpPerceptores As New TabPage("Perceptores")
    Private ReadOnly rejilla As New DataGridView
    Private ReadOnly lbTotales As New Label With {.Dock = DockStyle.Bottom, .Height = 28,
        .Padding = New Padding(8, 6, 0, 0), .Font = New Drawing.Font("Segoe UI", 9, FontStyle.Bold)}
    Private ReadOnly cbPerceptor As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 330}
    Private ReadOnly dtFecha As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 120}
    Private ReadOnly cbClave As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 330}
    Private ReadOnly cbNaturaleza As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 330}
    Private ReadOnly txtConcepto As New TextBox With {.Width = 330, .MaxLength = 150}
    Private ReadOnly txtIntegro As New TextBox With {.Width = 120, .TextAlign = HorizontalAlignment.Right}
    Private ReadOnly txtPorcentaje As New TextBox With {.Width = 60, .TextAlign = HorizontalAlignment.Right}
    Private ReadOnly txtRetencion As New TextBox With {.Width = 120, .ReadOnly = True, .TextAlign = HorizontalAlignment.Right}
    Private ReadOnly txtLiquido As New TextBox With {.Width = 120, .ReadOnly = True, .TextAlign = HorizontalAlignment.Right}
    Private ReadOnly txtCuentaCargo As New TextBox With {.Width = 120}
    Private ReadOnly txtCuentaLiquido As New TextBox With {.Width = 120}
    Private ReadOnly cbActividad As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 330}
    Private ReadOnly lbAviso As New Label With {.AutoSize = False, .Width = 420, .Height = 60, .ForeColor = Drawing.Color.FromArgb(160, 60, 0)}
    Private ReadOnly listadoPerceptores As New frmListadoPerceptores With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Location = New Point(8, 8)}
    Private ReadOnly division As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .FixedPanel = FixedPanel.Panel2}

End Class
