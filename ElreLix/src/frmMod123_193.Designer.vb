Partial Class frmMod123_193
    Inherits System.Windows.Forms.Form

    Private ReadOnly ToolStrip1 As New ToolStrip With {.Name = "ToolStrip1"}
    Private ReadOnly btnPresentacion As New ToolStripButton("Presentación telemática", My.Resources.aeat_16)
    Private ReadOnly btnConsultaAeat As New ToolStripButton("Consulta AEAT", My.Resources.aeat_16)

    Private ReadOnly pnPeriodos As New Panel With {.Name = "pnPeriodos", .Location = New Point(4, 28), .Size = New Size(844, 36)}
    Private ReadOnly pnSelecControl As New Panel With {.Name = "pnSelecControl", .Location = New Point(0, 0), .Size = New Size(168, 36)}

    Private ReadOnly lbEjercicio As New Label With {.Text = "Ejercicio:", .AutoSize = True, .Location = New Point(984, 39)}
    Friend ReadOnly udEjercicio As New NumericUpDown With {.Minimum = 2000, .Maximum = 2100, .Location = New Point(1048, 36), .Size = New Size(63, 23)}

    Private ReadOnly pnLinea As New Panel With {.Location = New Point(4, 66), .Size = New Size(1115, 2), .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right}

    Friend ReadOnly pnModelo As New Panel With {.Name = "pnModelo", .Location = New Point(4, 73), .Size = New Size(1115, 681), .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom}

    Friend ReadOnly chModeloPresentado As New CheckBox With {.Text = "Modelo ya presentado", .AutoSize = True, .Location = New Point(8, 760), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}

End Class
