''' <summary>
''' Shows a month as a grid of day buttons and hands the picked date to another form. primerDiaMes
''' holds the first day of the displayed month and is the only state shared between handlers. Load
''' and the four navigation handlers change it, then call cargarMes to rebuild the grid. A day click
''' rebuilds the full date from the button's Name, the month and the year label, then disposes the
''' form.
''' </summary>
Public Class frmCalendario
    Dim primerDiaMes As Date
    Private Sub frmCalendario_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The string is converted to Date under the current culture, so it is read as day-first
        ' only where that culture orders dates that way.
        primerDiaMes = "01/" & Date.Now.Month & "/" & Date.Now.Year()
        cargarMes()
    End Sub
    Public Sub cargarMes()
        ' Each button's own Font is disposed with it before the panel is cleared, so rebuilding
        ' the grid does not keep old fonts alive.
        For n As Integer = pnCalendario.Controls.Count - 1 To 0 Step -1
            Dim c As Control = pnCalendario.Controls(n)
            If TypeOf c Is Button Then
                Dim f As Font = c.Font
                c.Dispose()
                f.Dispose()
            End If
        Next
        pnCalendario.Controls.Clear()
        'obtenemos el dia de la semana en el que comienza el mes actual
        Dim diasemana As Integer
        ' Sunday (0) becomes 7, so Monday is column 1 and Sunday column 7.
        If primerDiaMes.DayOfWeek <> 0 Then diasemana = primerDiaMes.DayOfWeek Else diasemana = 7

        'obtenemos el último dia del mes actual
        Dim ultimodia As Date = DateSerial(Year(primerDiaMes), Month(primerDiaMes) + 1, 0)

        'creamos cada uno de los días del mes
        Dim altura As Integer = 60
        Dim anchura As Integer = 110
        ' A month starting on Wednesday (3) puts day 1 at x = 110 * 2 = 220.
        Dim x As Integer = anchura * (diasemana - 1)
        Dim columnas As Integer = 0
        lbMes.Text = Format(primerDiaMes, "MMMM").ToString()
        lbAño.Text = Format(primerDiaMes, "yyyy")
        For i As Object = 1 To Int(Format(ultimodia, "dd"))
            Dim btn As New Button
            With btn
                ' The day number in Name is read back by clicBtnDia to rebuild the date.
                .Name = i
                .Size = New Size(anchura, altura)
                .Location = New Point(x, columnas)
                If CDate(i & "/" & primerDiaMes.Month & "/" & lbAño.Text) = CDate(Format(Date.Now, "dd/MM/yyyy")) Then
                    .BackColor = Color.GreenYellow
                Else
                    .BackColor = Color.White
                End If

                .Font = New Font("Times New Roman", 14, FontStyle.Bold)
                .Text = i
                AddHandler btn.Click, AddressOf clicBtnDia
            End With
            pnCalendario.Controls.Add(btn)

            ' After a Sunday the next button starts a new row 60 pixels lower at x = 0, and the
            ' counter becomes 1.
            If diasemana = 7 Then
                columnas += altura
                x = 0
                diasemana = 0
            Else
                x += anchura
            End If

            diasemana += 1
        Next
    End Sub
    Sub clicBtnDia(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only "planingreservas" passes the date on, but the form is disposed for any destination.
        Select Case lbDestino.Text
            Case "planingreservas"
                Dim fecha As Date = CType(sender, Button).Name & "/" & primerDiaMes.Month & "/" & lbAño.Text
                frmHospedajePlaning.cargardias(fecha)
        End Select
        Me.Dispose()
    End Sub

    Private Sub btnBajarMes_Click(sender As Object, e As EventArgs) Handles btnBajarMes.Click
        ' primerDiaMes is always day 1, so shifting by months or years never clamps to a shorter
        ' month.
        primerDiaMes = primerDiaMes.AddMonths(-1)
        cargarMes()
    End Sub

    Private Sub btnSubirMes_Click(sender As Object, e As EventArgs) Handles btnSubirMes.Click
        primerDiaMes = primerDiaMes.AddMonths(1)
        cargarMes()
    End Sub

    Private Sub btnBajarAño_Click(sender As Object, e As EventArgs) Handles btnBajarAño.Click
        primerDiaMes = primerDiaMes.AddYears(-1)
        cargarMes()
    End Sub

    Private Sub btnSubirAño_Click(sender As Object, e As EventArgs) Handles btnSubirAño.Click
        primerDiaMes = primerDiaMes.AddYears(+1)
        cargarMes()
    End Sub

    Private Sub pnCalendario_Paint(sender As Object, e As PaintEventArgs) Handles pnCalendario.Paint

    End Sub
End Class
