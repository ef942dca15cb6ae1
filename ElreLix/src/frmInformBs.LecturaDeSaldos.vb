Partial Public Class frmInformBs

    ''' <summary>
    ''' Saldos de cada subcuenta entre las dos fechas, sin el asiento de cierre y con el filtro de
    ''' actividad; todos los apartados del balance se leen de aquí.
    ''' </summary>
    Private Sub CargarSaldos(fechadesde As String, fechahasta As String)
        _saldos = consultar("SELECT cont_subcuentas.subcuenta, MAX(cont_cuentas.cuenta) cuenta, MAX(cont_cuentas.descripcion) descripcion, SUM(cont_apuntes.importe) total " &
            "FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id " &
            "LEFT JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
            "WHERE cont_asientos.fecha BETWEEN @p0 AND @p1 AND cont_asientos.origen<>'Cierre'" & filtradoActividad & " GROUP BY cont_subcuentas.subcuenta", bdEmpresaServer, fechadesde, fechahasta)
    End Sub

    ''' <summary>
    ''' Saldos de las cuentas que empiezan por los códigos dados (separados por comas): una fila por
    ''' código, o por cuenta de tres cifras si el código es más corto. Los códigos quedan como usados.
    ''' </summary>
    Private Function sqlSituacion(cuentas As String, fechadesde As String, fechahasta As String) As DataTable
        Dim tabla As New DataTable
        tabla.Columns.Add("cuenta")
        tabla.Columns.Add("descripcion")
        tabla.Columns.Add("total", GetType(Decimal))
        For Each codigo As String In cuentas.Split(","c)
            _prefijosUsados.Add(codigo)
            For Each r As DataRow In _saldos.Rows
                If Not r("subcuenta").ToString.StartsWith(codigo) Then Continue For
                Dim clave As String = If(codigo.Length < 3, Strings.Left(r("subcuenta").ToString, 3), codigo)
                Dim fila() As DataRow = tabla.Select("cuenta='" & clave & "'")
                If fila.Length = 0 Then
                    tabla.Rows.Add(clave, r("descripcion").ToString, 0D)
                    fila = tabla.Select("cuenta='" & clave & "'")
                End If
                fila(0)("total") = CDec(fila(0)("total")) + If(IsDBNull(r("total")), 0D, CDec(r("total")))
            Next
        Next
        Return tabla
    End Function

    Private Function SaldoPrefijos(prefijos() As String) As Decimal
        Dim suma As Decimal = 0
        For Each r As DataRow In _saldos.Rows
            If Not IsDBNull(r("total")) AndAlso prefijos.Any(Function(p) r("subcuenta").ToString.StartsWith(p)) Then suma += CDec(r("total"))
        Next
        Return suma
    End Function

    ''' <summary>
    ''' Lista las subcuentas con saldo que ningún apartado ha recogido: las deudoras en el activo y
    ''' las acreedoras (con el signo cambiado) en el pasivo, y devuelve sus sumas.
    ''' </summary>
    Private Sub AñadirSinClasificar(ByRef sinClasActivo As Double, ByRef sinClasPasivo As Double)
        For Each r As DataRow In _saldos.Rows
            Dim total As Double = If(IsDBNull(r("total")), 0, CDbl(r("total")))
            If total = 0 OrElse _prefijosUsados.Any(Function(p) r("subcuenta").ToString.StartsWith(p)) Then Continue For
            Dim lista As ListView = If(total > 0, lvListadoActivo, lvListadoPasivo)
            If total > 0 Then sinClasActivo += total Else sinClasPasivo -= total
            lista.Items.Add(lista.Items.Count + 1)
            lista.Items(lista.Items.Count - 1).Font = _cursiva
            lista.Items(lista.Items.Count - 1).SubItems.Add("    (" & r("subcuenta") & ") Sin clasificar")
            lista.Items(lista.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(total)))
        Next
    End Sub

    Private Sub AvisarDescuadre(fechadesde As String, fechahasta As String, descuadre As Decimal)
        MsgBox("El balance del " & fechadesde & " al " & fechahasta & " no cuadra: los saldos suman " & FormatNumber(descuadre) & "." & vbCrLf &
               "Revise los asientos del periodo.", MsgBoxStyle.Exclamation, "Balance de situación")
    End Sub

    Private Function inmovilidazoIntangible(fechadesde As String, fechahasta As String) As Double
        Return apartadoActivo("I. Inmovilizado intangible.", "20,280,290", fechadesde, fechahasta)
    End Function

    Private Function inmovilidadoMaterial(fechadesde As String, fechahasta As String) As Double
        Return apartadoActivo("II. Inmovilizado material.", "21,23,281,291", fechadesde, fechahasta)
    End Function

    Private Function inversionesInmobiliarias(fechadesde As String, fechahasta As String) As Double
        Return apartadoActivo("III. Inversiones inmobiliarias.", "22,282,292", fechadesde, fechahasta)
    End Function

    Private Function inversionesEmpresasGrupo(fechadesde As String, fechahasta As String) As Double
        Return apartadoActivo("IV. Inversiones en empresas del grupo y asociadas a largo plazo.", "2403,2404,2413,2414,2423,2424,2493,2494,293,2943,2944,2953,2954", fechadesde, fechahasta)
    End Function

    ''' <summary>
    ''' Un apartado del activo como inversionesFinanciarasLp: cabecera en negrita con el subtotal y
    ''' una fila por cuenta; sin cuentas no añade nada y devuelve 0.
    ''' </summary>
    Private Function apartadoActivo(titulo As String, grupo As String, fechadesde As String, fechahasta As String) As Double
        Dim tablaCuenta As DataTable = sqlSituacion(grupo, fechadesde, fechahasta)
        Dim suma As Double
        With lvListadoActivo
            If tablaCuenta.Rows.Count <> 0 Then
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).Font = _negrita
                .Items(.Items.Count - 1).SubItems.Add(titulo)
                .Items(.Items.Count - 1).SubItems.Add("")
                Dim x As Integer = .Items.Count - 1
                For Each r As DataRow In tablaCuenta.Rows
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).Font = _cursiva
                    .Items(.Items.Count - 1).SubItems.Add("    (" & r("cuenta") & ") " & r("descripcion"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(r("total")))
                    suma += r("total")
                Next
                .Items.Item(x).SubItems.Item(2).Text = FormatNumber(suma)
            End If
        End With
        Return suma
    End Function

End Class
