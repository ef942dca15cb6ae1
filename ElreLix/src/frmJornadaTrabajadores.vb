Public Class frmJornadaTrabajadores
    Dim tbJornadaTrabajador As DataTable
    Private Sub cargardiasJornada()
        Dim _año As Integer = Convert.ToInt32(udEjercicio.Value)
        Dim _festivos As List(Of Date) = ObtenerFestivos(_año)

        For _mes As Integer = 0 To 11
            For _dia = 1 To 31
                ' Cells past the month's end are painted white. GuardarMeses turns white into '0'.
                If ((Date.DaysInMonth(_año, _mes + 1) >= _dia)) Then
                    Dim _valor = New DateTime(_año, _mes + 1, _dia)
                    ' Row index is month-1 and column "dia"+N is day N. The columns and the 12
                    ' rows are created in cargarTrabajadores.
                    Dim _celda As DataGridViewCell = dgwJornadas.Rows(_mes).Cells("dia" & _dia)
                    Select Case True
                        ' A holiday is tested before the weekend case. A holiday on a weekday gets
                        ' the holiday back colour without the white text.
                        Case _festivos.Contains(_valor)
                            _celda.Style.BackColor = lbDiaFestivo.BackColor
                        ' Weekends use the same back colour as holidays. Because GuardarMeses
                        ' reads only BackColor, they are saved as F.
                        Case _valor.DayOfWeek = DayOfWeek.Sunday, _valor.DayOfWeek = DayOfWeek.Saturday
                            _celda.Style.BackColor = lbDiaFestivo.BackColor
                            _celda.Style.ForeColor = Color.White
                        Case Else
                            _celda.Style.BackColor = lbDiaLaborable.BackColor

                    End Select
                    ' Encima, lo que guarda el cuadrante del trabajador para ese día.
                    Dim _fila As DataRow() = tbJornadaTrabajador.Select("mes=" & _mes + 1)
                    If _fila.Length > 0 Then
                        Select Case Mid(_fila(0).Item("jornadas").ToString, _dia, 1)
                            Case "V" : _celda.Style.BackColor = lbVacaciones.BackColor
                            Case "P", "M", "N" : _celda.Style.BackColor = lbDiaPresente.BackColor
                            Case "A" : _celda.Style.BackColor = lbDiaAusente.BackColor
                            Case "F" : _celda.Style.BackColor = lbDiaFestivo.BackColor
                        End Select
                    End If
                Else
                    dgwJornadas.Rows(_mes).Cells("dia" & _dia).Style.BackColor = Color.White
                End If
            Next
        Next
    End Sub


    Private Function ObtenerFestivos(_año As Integer) As List(Of Date)
        ' Devuelve una lista con todos los festivos del año solicitado
        Dim _lista As New List(Of Date)

        ' Only fixed month/day dates are listed, so the list is the same every year apart from the
        ' year.
        _lista.Add(New DateTime(_año, 1, 1)) ' Año nuevo
        _lista.Add(New DateTime(_año, 1, 6)) ' Reyes
        _lista.Add(New DateTime(_año, 5, 1)) ' Día del trabajo
        _lista.Add(New DateTime(_año, 8, 15)) ' Asunción
        _lista.Add(New DateTime(_año, 10, 12)) 'Fiesta Nacional de España 
        _lista.Add(New DateTime(_año, 11, 1)) ' Fiesta de Todos los Santos
        _lista.Add(New DateTime(_año, 12, 6)) ' Fiesta Nacional de España Constitución 
        _lista.Add(New DateTime(_año, 12, 8)) ' La Inmaculada Concepción
        _lista.Add(New DateTime(_año, 12, 25)) ' Navidad


        Return _lista
    End Function

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' ValueChanged also fires when the value is set by code. Only a change made by the user
        ' reloads the calendar.
        If udEjercicio.Focused Then
            cargarCalendarioTrabajador()
        End If
    End Sub

    Friend Sub cargarTrabajadores()
        Dim _tbTrabajadores As DataTable = consultar("SELECT id, CONCAT(nombre,' ',apellido1,' ',apellido2) obrero FROM rrhh_obreros ORDER BY nombre", bdEmpresaServer)
        txtTrabajador.DataSource = _tbTrabajadores
        txtTrabajador.ValueMember = "id"
        txtTrabajador.DisplayMember = "obrero"

        Dim _dgw As DataGridViewTextBoxColumn
        For _dia As Integer = 1 To 31
            _dgw = New DataGridViewTextBoxColumn
            _dgw.Name = "dia" & _dia
            _dgw.HeaderText = _dia.ToString
            ' 31 columns at 20 px plus the 100 px month column is 720 px. This fits the 722 px
            ' grid.
            _dgw.Width = 20
            _dgw.Frozen = True
            _dgw.ReadOnly = True
            _dgw.Resizable = DataGridViewTriState.False
            _dgw.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            _dgw.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgwJornadas.Columns.Add(_dgw)
        Next _dia

        Dim meses() As String = {
                                "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio",
                                "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"
        }
        For Each m In meses
            ' The rows are added in calendar order, so row index = month-1. Other code relies on
            ' this.
            dgwJornadas.Rows.Add(m)
        Next
        cargarCalendarioTrabajador()
    End Sub

    Private Sub cargarCalendarioTrabajador()
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 5

        actualizarCuadrante()
        tbJornadaTrabajador = consultar("SELECT * FROM rrhh_jornadasTrabajador WHERE idobrero=@p0 AND ejercicio=@p1 ORDER BY mes", bdEmpresaServer, txtTrabajador.SelectedValue, udEjercicio.Value)
        cargardiasJornada()

        frmProgreso.Close()
    End Sub

    Private Sub generarCalendario()
        ' Infiere qué días serán laborables y festivos en el cuadrante
        ' Genera un registro con ese cuadrante por defecto.

        Dim _idtrabajador As Integer = txtTrabajador.SelectedValue
        Dim _ejercicio As Integer = Convert.ToInt32(udEjercicio.Value)
        Dim _now = formatoFechaHoraDb(Date.Now)

        ' Se obtienen las jornadas definidas en el trabajador
        ' Un día de la semana es laborable si tiene alguna jornada definida; si no, es festivo
        Dim _tbCalendario As DataTable = consultar("SELECT dia FROM rrhh_obreros_jornadas WHERE idobrero=" & _idtrabajador & "
AND (jornada1<>'' OR jornada2<>''  OR jornada3<>'') ORDER BY id", bdEmpresaServer)


        For _mes As Integer = 0 To 11 Step 1
            Dim _cod As String = ""

            For _dia As Integer = 1 To 31
                If (Date.DaysInMonth(_ejercicio, _mes + 1) >= _dia) Then
                    Dim _fecha = New DateTime(_ejercicio, _mes + 1, _dia)
                    ' The Spanish weekday name, without accents and in proper case, is matched
                    ' against the "dia" column. For example, "miércoles" becomes "Miercoles".
                    Dim _diaSemana = StrConv(quitarAcentos(_fecha.ToString("dddd", New Globalization.CultureInfo("es-ES"))), VbStrConv.ProperCase)

                    ' A weekday is a workday when any schedule row for it has a non-empty
                    ' jornada1, jornada2 or jornada3. Otherwise it is F.
                    Dim _laborable As Boolean = _tbCalendario.Select("dia='" & _diaSemana & "'").Length > 0
                    If _laborable = True Then
                        _cod &= "L"
                    Else
                        _cod &= "F"
                    End If

                Else
                    ' Days past the month's end still get a '0', so every month string has 31
                    ' characters and character N always belongs to day N. Example: February 2015
                    ' has 28 days, so it ends in "000".
                    _cod &= "0"
                End If
            Next

            ' One row per month with a 1-based mes, so a new year inserts 12 rows.
            execSql("INSERT INTO rrhh_jornadasTrabajador (idobrero, ejercicio, mes, jornadas, idusuario, sincronizado)
            VALUES (" & _idtrabajador & ", " & _ejercicio & ", " & _mes + 1 & ", '" & _cod & "', " & RWUSUARIOACTIVO("id") & ", '" & _now & "')", bdEmpresaServer)
        Next _mes
    End Sub

    Private Sub txtTrabajador_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTrabajador.SelectedIndexChanged
        ' Only a selection made by the user reloads. Binding the DataSource also raises this
        ' event.
        If txtTrabajador.Focused Then
            cargarCalendarioTrabajador()
        End If
    End Sub

    Private Sub InsertarVacacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertarVacacionesToolStripMenuItem.Click
        'Se obtiene un Hash de los meses seleccionados
        Dim _hashMeses As New HashSet(Of Integer)
        For Each _celda As DataGridViewCell In dgwJornadas.SelectedCells
            ' Column 0 holds the month name. Every other column index equals the day number,
            ' because dia1 is added right after it.
            If _celda.ColumnIndex <> 0 Then
                Dim _dia As Integer = _celda.ColumnIndex
                Dim _mes As Integer = _celda.RowIndex
                _celda.Style.BackColor = lbVacaciones.BackColor
                _hashMeses.Add(_mes)
            End If
        Next
        ' Selected cells are drawn in the selection colour. Clearing the selection shows the new
        ' back colour.
        dgwJornadas.ClearSelection()

        ' Convertimos el HashSet a List y ordenamos
        Dim _meses As List(Of Integer) = _hashMeses.ToList()
        _meses.Sort()
        GuardarMeses(_meses)
    End Sub

    Private Sub GuardarMeses(meses As List(Of Integer))
        'Procedimiento que actualizará los meses a los cuales se aplicó un tipo de día
        Dim _idtrabajador As Integer = txtTrabajador.SelectedValue
        Dim _ejercicio As Integer = Convert.ToInt32(udEjercicio.Value)
        Dim _now = formatoFechaHoraDb(Date.Now)

        For iFila As Integer = 0 To meses.Count - 1 Step 1
            Dim _dias As String = ""
            Dim _mes As Integer = meses(iFila)
            Dim _drw As DataGridViewRow = dgwJornadas.Rows(_mes)

            ' Para la fila se obtiene el valor de backcolor de cada día
            ' para obtener una cadena del tipo de día (L,F,V,A,...) 
            For idia As Integer = 1 To 31
                ' Index idia is the day number, because column 0 is the month.
                Dim _bk As Color = _drw.Cells(idia).Style.BackColor

                ' Each day's code is taken from its cell BackColor, compared with the legend
                ' labels. Changing a legend colour in the designer changes which code is saved,
                ' and legend colours must stay distinct.
                If _bk = lbDiaFestivo.BackColor Then
                    _dias &= "F"
                ElseIf _bk = lbDiaLaborable.BackColor Then
                    _dias &= "L"
                ElseIf _bk = lbVacaciones.BackColor Then
                    _dias &= "V"
                ElseIf _bk = lbDiaPresente.BackColor Then
                    _dias &= "P"
                ElseIf _bk = lbDiaAusente.BackColor Then
                    _dias &= "A"
                ElseIf _bk = Color.White Then
                    _dias &= "0"
                End If
            Next idia

            ' This replaces the whole month string with what the grid shows. Any earlier value for
            ' that month is overwritten.
            execSql("UPDATE rrhh_jornadasTrabajador 
SET jornadas='" & _dias & "', sincronizado='" & _now & "' 
WHERE idobrero=" & _idtrabajador & "  AND ejercicio=" & _ejercicio & " AND mes=" & (_mes + 1) & "", bdEmpresaServer)
        Next iFila
    End Sub

    Private Sub DiaPresenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiaPresenteToolStripMenuItem.Click
        Dim _hashMeses As New HashSet(Of Integer)
        For Each _celda As DataGridViewCell In dgwJornadas.SelectedCells
            If _celda.ColumnIndex <> 0 Then
                Dim _dia As Integer = _celda.ColumnIndex
                Dim _mes As Integer = _celda.RowIndex
                _celda.Style.BackColor = lbDiaPresente.BackColor
                _hashMeses.Add(_mes)
            End If
        Next
        dgwJornadas.ClearSelection()

        ' Convertimos el HashSet a List y ordenamos
        Dim _meses As List(Of Integer) = _hashMeses.ToList()
        _meses.Sort()
        GuardarMeses(_meses)
    End Sub

    Private Sub AusenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AusenteToolStripMenuItem.Click
        Dim _hashMeses As New HashSet(Of Integer)
        For Each _celda As DataGridViewCell In dgwJornadas.SelectedCells
            If _celda.ColumnIndex <> 0 Then
                Dim _dia As Integer = _celda.ColumnIndex
                Dim _mes As Integer = _celda.RowIndex
                _celda.Style.BackColor = lbDiaAusente.BackColor
                _hashMeses.Add(_mes)
            End If
        Next
        dgwJornadas.ClearSelection()

        ' Convertimos el HashSet a List y ordenamos
        Dim _meses As List(Of Integer) = _hashMeses.ToList()
        _meses.Sort()
        GuardarMeses(_meses)
    End Sub

    Private Sub frmJornadaTrabajadores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub LaborableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaborableToolStripMenuItem.Click
        Dim _hashMeses As New HashSet(Of Integer)
        For Each _celda As DataGridViewCell In dgwJornadas.SelectedCells
            If _celda.ColumnIndex <> 0 Then
                Dim _dia As Integer = _celda.ColumnIndex
                Dim _mes As Integer = _celda.RowIndex
                _celda.Style.BackColor = lbDiaLaborable.BackColor
                _hashMeses.Add(_mes)
            End If
        Next
        dgwJornadas.ClearSelection()

        ' Convertimos el HashSet a List y ordenamos
        Dim _meses As List(Of Integer) = _hashMeses.ToList()
        _meses.Sort()
        GuardarMeses(_meses)
    End Sub

    Private Sub FestivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FestivoToolStripMenuItem.Click
        Dim _hashMeses As New HashSet(Of Integer)
        For Each _celda As DataGridViewCell In dgwJornadas.SelectedCells
            If _celda.ColumnIndex <> 0 Then
                Dim _dia As Integer = _celda.ColumnIndex
                Dim _mes As Integer = _celda.RowIndex
                _celda.Style.BackColor = lbDiaFestivo.BackColor
                _hashMeses.Add(_mes)
            End If
        Next
        dgwJornadas.ClearSelection()

        ' Convertimos el HashSet a List y ordenamos
        Dim _meses As List(Of Integer) = _hashMeses.ToList()
        _meses.Sort()
        GuardarMeses(_meses)

    End Sub

    Private Sub btnSincronizar_Click(sender As Object, e As EventArgs) Handles btnSincronizar.Click
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 5

        actualizarCuadrante()

        frmProgreso.Close()
    End Sub

    Private Sub actualizarCuadrante()
        'Procedimiento que comprueba las jornadas registradas del trabajador en el ejercicio
        'y actualiza el cuadrante de jornada con P=presente, M=presente más, N=presente menos o A=ausente
        Dim _ejercicio As Integer = Convert.ToInt32(udEjercicio.Value)
        Dim _idtrabajador As Integer = txtTrabajador.SelectedValue

        'Si se ha seleccionado trabajador y NO tiene cuadrante se obtiene el valor por defecto
        Dim tb As DataTable = consultar("SELECT * FROM rrhh_jornadasTrabajador WHERE idobrero=" & _idtrabajador & " AND ejercicio=" & _ejercicio & " ORDER BY mes", bdEmpresaServer)
        ' With no rows for the year, default months are created first. The UPDATEs below then have
        ' rows to change.
        If tb.Rows.Count = 0 Then
            generarCalendario()
        End If

        'SE ACTUALIZARÁ EL VALOR HASTA EL MES Y Y DÍA DE LA FECHA ACTUAL
        'Se obtienen los registros NO actualizados anteriormente
        Dim _sql = "SELECT j.fecha, CONCAT(o.nombre,' ',o.apellido1,' ',o.apellido2) AS trabajador, j.horaInicio, j.horaFin, SUM(ROUND(TIME_TO_SEC(TIMEDIFF(j.horaFin, j.horaInicio)) / 3600, 2)) AS horas_trabajadas
FROM rrhh_jornadas j JOIN rrhh_obreros o ON j.idobrero=o.id WHERE j.fecha BETWEEN '" & _ejercicio & "-01-01' AND '" & _ejercicio & "-12-31' AND o.id=" & _idtrabajador & " AND j.actualizadoCuadrante=0
GROUP BY j.fecha ORDER BY j.fecha"
        Dim tbj As DataTable = consultar(_sql, bdEmpresaServer)
        ' Steps 1 to 3 of the progress bar are set here. Its maximum of 5 is set by the caller.
        frmProgreso.progreso(1)

        If tbj.Rows.Count > 0 Then
            'Obtiene las jornadas definidas en el trabajador
            Dim tbCalendario As DataTable = consultar("SELECT * FROM rrhh_obreros_jornadas
WHERE idobrero=" & _idtrabajador & " AND (jornada1<>'' OR jornada2<>''  OR jornada3<>'') ORDER BY id", bdEmpresaServer)

            'Recorre los días y verifica las horas definidas en el día
            For I As Integer = 0 To tbj.Rows.Count - 1
                Dim _fecha As Date = tbj.Rows(I).Item("fecha")
                Dim _mes As Integer = _fecha.Month
                Dim _dia As Integer = _fecha.Day
                ' This is the sum for the date of each record's hours, rounded to two decimals.
                ' Example: 08:00-12:30 plus 15:00-17:00 gives 4.5 + 2 = 6.5.
                Dim _horas As Decimal = tbj.Rows(I).Item("horas_trabajadas")

                Dim _diaSemana = StrConv(quitarAcentos(_fecha.ToString("dddd", New Globalization.CultureInfo("es-ES"))), VbStrConv.ProperCase)
                Dim _laboral As DataRow() = tbCalendario.Select("dia='" & _diaSemana & "'")
                'Si existe definido el trabajador comprueba las horas
                'SI TIENE LAS MISMAS HORAS SE MARCA COMO JORNADA NORMAL P='PRESENTE'
                'SI TIENE MÁS HORAS SE MARCA COMO M='PRESENTE MÁS'
                'SI TIENE MENOS HORAS SE MARCA COMO N='PRESENTE MENOS'

                If _laboral.Length Then
                    ' When several schedule rows share the weekday, only the first one's hours are
                    ' used.
                    Dim _min As Decimal = _laboral(0).Item("horas")
                    Dim _val = "P"
                    ' Hours are compared with the "horas" of the first schedule row for that
                    ' weekday. Equal gives P, more gives M, less gives N.
                    Select Case _horas - _min
                        Case Is > 0
                            _val = "M"
                        Case Is < 0
                            _val = "N"
                    End Select

                    ' MySQL INSERT(str, pos, 1, val) is 1-based, so position _dia overwrites
                    ' exactly that day's character. Example: day 3 replaces the third character of
                    ' the month string.
                    execSql("UPDATE rrhh_jornadasTrabajador SET jornadas = INSERT(jornadas, " & _dia & ", 1, '" & _val & "') WHERE idobrero =" & _idtrabajador & " AND ejercicio =" & _ejercicio & " AND mes =" & _mes & "", bdEmpresaServer)
                End If
            Next I
            ' This flags every clock-in row of the year for this worker, not only those in tbj. A
            ' later run then skips them and does not rewrite the day marks again.
            execSql("UPDATE rrhh_jornadas SET actualizadoCuadrante=True WHERE fecha BETWEEN '" & _ejercicio & "-01-01' AND '" & _ejercicio & "-12-31' AND idobrero=" & _idtrabajador & "", bdEmpresaServer)
        End If
        frmProgreso.progreso(2)

        'ACTUALIZA A AUSENTES (A) LOS DÍAS LABORABLES SIN ASISTENCIA
        Dim _fechaActual = Date.Now
        Dim _listaJornadas As DataTable = consultar("SELECT * FROM rrhh_jornadasTrabajador WHERE ejercicio=" & _ejercicio & " AND idobrero=" & _idtrabajador & "", bdEmpresaServer)
        For iFila As Integer = 0 To _listaJornadas.Rows.Count - 1
            Dim _id As Integer = _listaJornadas.Rows(iFila).Item("id")
            Dim _jornada As String = _listaJornadas.Rows(iFila).Item("jornadas")

            'Se actualiza el valor por defecto de días ausentes
            If CInt(_listaJornadas.Rows(iFila).Item("ejercicio")) < _fechaActual.Year Then
                ' Only L changes. F, V, P, M, N and 0 are kept, so days with attendance or set by
                ' hand are not marked absent.
                _jornada = _jornada.Replace("L", "A")
            Else
                Dim _mes As Integer = _listaJornadas.Rows(iFila).Item("mes")
                'Para meses anteriores se actualizan los días laborables sin asistencia al tipo A=Ausente
                If _mes < _fechaActual.Month Then
                    _jornada = _jornada.Replace("L", "A")
                ElseIf _mes = _fechaActual.Month Then 'Para el mes actual hasta el día actual
                    Dim _dia As Integer = _fechaActual.Day
                    ' The day number doubles as a length, so characters 0 to _dia-1 (days 1 up to
                    ' today) have L turned into A and the rest of the month is kept. Example: on
                    ' the 15th the first 15 characters change and days 16 to 31 stay L. The string
                    ' must hold at least _dia characters, which the 31-character strings from
                    ' generarCalendario do.
                    _jornada = _jornada.Substring(0, _dia).Replace("L", "A") & _jornada.Substring(_dia)

                End If
            End If
            execSql("UPDATE rrhh_jornadasTrabajador SET jornadas='" & _jornada & "' WHERE id=" & _id & "", bdEmpresaServer)
        Next
        frmProgreso.progreso(3)

    End Sub

    Private Sub frmJornadaTrabajadores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
