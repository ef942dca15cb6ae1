Imports System.Threading

Module modSiiAutomatico
    'Longitud maxima del mensaje de error guardado en error_sii
    Private Const LARGO_ERROR As Integer = 500

    'Cola global que impide que el envio automatico al SII de dos asientos se
    'solapen y que dos peticiones acaben pisandose el XML y el estado guardado
    Private ReadOnly _cola As New SemaphoreSlim(1, 1)

    'Indica si una empresa lleva el SII (columna empresas.sii)
    Friend Function EmpresaConSii(ByVal rwEmpresa As DataRow) As Boolean
        Try
            If rwEmpresa Is Nothing OrElse Not rwEmpresa.Table.Columns.Contains("sii") Then Return False
            If IsDBNull(rwEmpresa.Item("sii")) Then Return False
            Return CBool(rwEmpresa.Item("sii"))
        Catch
            Return False
        End Try
    End Function

    'Inserta en la cola un asiento recien guardado para su envio al SII
    Friend Sub Encolar(ByVal idAsiento As Integer)
        ' Ids of zero or less are ignored.
        If idAsiento <= 0 Then Exit Sub
        Dim rwEmpresaActual As DataRow = rwEmpresa
        If Not EmpresaConSii(rwEmpresaActual) Then Exit Sub
        ' The database name is read now, before the task starts, so the send goes to the database
        ' that was current when the entry was saved.
        Dim bd As String = bdEmpresaServer
        'Se envia en segundo plano para no bloquear el guardado del asiento
        Task.Run(Sub()
                     _cola.Wait()
                     Try
                         EnviarAsiento(idAsiento, rwEmpresaActual, bd)
                     Catch ex As Exception
                         ' An error while sending ends up stored on the entry instead of escaping
                         ' the task, because GuardarError swallows its own failures.
                         GuardarError(idAsiento, "SII: " & ex.Message, bd)
                     Finally
                         _cola.Release()
                     End Try
                 End Sub)
    End Sub

    'Prepara y envia un asiento al SII si reune todas las condiciones
    Private Sub EnviarAsiento(ByVal idAsiento As Integer, ByVal rwEmpresa As DataRow, ByVal bd As String)
        ' concepto comes from the account of the first base line. modelos joins the models of all
        ' base lines, so one line with 303 is enough. With no base lines modelos reads as "", and
        ' a received invoice is then skipped.
        Const consultaEnvio As String = "SELECT a.id, a.fecha, a.origen, a.revisar, a.cvs_sii, a.error_sii, (SELECT s.concepto FROM cont_apuntes ap JOIN cont_subcuentas s ON ap.idsubcuenta=s.id WHERE ap.idasiento=a.id AND ap.basecalculo=true ORDER BY ap.linea LIMIT 1) concepto, (SELECT GROUP_CONCAT(ap.modelos) FROM cont_apuntes ap WHERE ap.idasiento=a.id AND ap.basecalculo=true) modelos FROM cont_asientos a WHERE a.id="

        Dim tbAsiento As DataTable = consultar(consultaEnvio & idAsiento, bd)
        If tbAsiento.Rows.Count = 0 Then Exit Sub
        Dim rwAsiento As DataRow = tbAsiento.Rows(0)

        Dim origen As String = rwAsiento.Item("origen").ToString
        'Solo los asientos de factura se envian al SII
        If origen <> "Fact. Expedida" AndAlso origen <> "Fact. Recibida" Then Exit Sub
        Dim revisar As Boolean = Not IsDBNull(rwAsiento.Item("revisar")) AndAlso CBool(rwAsiento.Item("revisar"))
        ' Entries that already hold a CSV or are marked as excluded are not resent. Any other
        ' stored error lets the entry be tried again.
        If revisar OrElse rwAsiento.Item("cvs_sii").ToString <> "" OrElse rwAsiento.Item("error_sii").ToString = "Excluido" Then Exit Sub
        'Las facturas recibidas solo afectan a la contabilidad si entran en el modelo 303
        If origen = "Fact. Recibida" AndAlso Not rwAsiento.Item("modelos").ToString.Contains("303") Then Exit Sub

        Dim fecha As Date = CDate(rwAsiento.Item("fecha"))
        ' The exercise is the entry's year and the period its month in two digits, so a March
        ' entry goes as "03".
        Dim registro As New RegistroSii With {
            .IdAsiento = idAsiento,
            .Descripcion = rwAsiento.Item("concepto").ToString,
            .Ejercicio = fecha.Year.ToString,
            .Periodo = fecha.ToString("MM")
        }

        'El XML generado se guarda en la carpeta de datos
        Dim ruta As String = IO.Path.Combine(modProcesos.CarpetaDatos, "sii_auto_" & idAsiento & ".xml")

        Select Case origen
            Case "Fact. Expedida"
                ' The returned summary is not used here.
                modEmitidasAeatSii.EnviarEmitidas(New List(Of RegistroSii) From {registro}, rwEmpresa, bd, ruta)
            Case "Fact. Recibida"
                modRecibidasAeatSii.EnviarRecibidas(New List(Of RegistroSii) From {registro}, rwEmpresa, bd, ruta)
        End Select
    End Sub

    'Guarda el mensaje de error en el asiento para que se vea en la lista de facturas a enviar
    Friend Sub GuardarError(ByVal idAsiento As Integer, ByVal mensaje As String, ByVal bd As String)
        Try
            ' This also clears cvs_sii, so an entry with an error never keeps an earlier CSV.
            execSql("UPDATE cont_asientos SET cvs_sii='', error_sii='" & modClienteAeat.TextoSql(Recortar(mensaje)) & "' WHERE id=" & idAsiento, bd)
        Catch
            'Nada que hacer; el error no deberia tumbar el guardado del asiento
        End Try
    End Sub

    'Limpia el mensaje de error (sin saltos de linea) y lo limita a su longitud maxima
    Friend Function Recortar(ByVal texto As String) As String
        If texto Is Nothing Then Return ""
        ' Each CR and each LF becomes a space, so a CR LF pair turns into two spaces.
        texto = texto.Replace(vbCr, " ").Replace(vbLf, " ")
        Return If(texto.Length > LARGO_ERROR, texto.Substring(0, LARGO_ERROR), texto)
    End Function

    'Convierte a numero (aceptando comas) lo que devuelve la base de datos
    Private Function Numero(ByVal valor As Object) As Double
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0
        ' Val reads "12,50" as 12.5 and returns 0 for text it cannot read.
        If TypeOf valor Is String Then Return Val(CStr(valor).Replace(",", "."))
        Return Convert.ToDouble(valor)
    End Function

    'Una linea de base imponible de un asiento con su IVA y su RE
    Friend Class LineaIvaSii
        ''' <summary>
        ''' Base, Cuota and CuotaRE are kept positive, and the sign lives only in Signo.
        ''' </summary>
        Public Tipo As Double
        Public Base As Double
        Public Cuota As Double
        Public TipoRE As Double
        Public CuotaRE As Double
        Public Isp As Boolean   '16 - Inversion del sujeto pasivo
        Public Signo As Integer '1 normal; -1 factura rectificativa
    End Class

    'Devuelve las lineas de base de calculo del asiento (solo las del modelo 303 si se pide) con su cuota de IVA y de RE
    Friend Function LineasIva(ByVal tbAsiento As DataTable, ByVal soloModelo303 As Boolean) As List(Of LineaIvaSii)
        Dim lineas As New List(Of LineaIvaSii)
        For Each fila As DataRow In tbAsiento.Rows
            If IsDBNull(fila("basecalculo")) OrElse Not CBool(fila("basecalculo")) Then Continue For
            If soloModelo303 AndAlso Not fila("modelos").ToString.Contains("303") Then Continue For
            Dim importe As Double = Numero(fila("importe"))
            ' Zero bases are skipped, so Signo is always 1 or -1.
            If importe = 0 Then Continue For
            Dim signo As Integer = Math.Sign(importe)
            Dim linea As Integer = CInt(Numero(fila("linea")))

            Dim grupo As New LineaIvaSii With {
                .Base = importe * signo,
                .Tipo = Numero(fila("iva")),
                .TipoRE = Numero(fila("re")),
                .Isp = (CInt(Numero(fila("idtipooperacion"))) = 16),
                .Signo = signo
            }

            'Añadimos el IVA o el RE (solo uno de los dos va relleno en cada fila)
            For Each otra As DataRow In tbAsiento.Rows
                If otra Is fila Then Continue For
                If Not IsDBNull(otra("basecalculo")) AndAlso CBool(otra("basecalculo")) Then Continue For
                If CInt(Numero(otra("linea"))) <> linea Then Continue For
                Dim importeOtra As Double = Numero(otra("importe"))
                ' Only rows on the same line with the same sign count, and a zero amount has sign
                ' 0 so it never matches. For example, a base of -100 with a VAT row of -21 gives
                ' Base 100, Cuota 21 and Signo -1.
                If Math.Sign(importeOtra) <> signo Then Continue For
                Dim ivaOtra As Double = Numero(otra("iva"))
                Dim reOtra As Double = Numero(otra("re"))
                ' Rows with both rates set, or neither, add to no quota.
                If ivaOtra <> 0 AndAlso reOtra = 0 Then
                    grupo.Cuota += importeOtra * signo
                ElseIf reOtra <> 0 AndAlso ivaOtra = 0 Then
                    grupo.CuotaRE += importeOtra * signo
                End If
            Next
            lineas.Add(grupo)
        Next
        Return lineas
    End Function

    Friend Function Importe(ByVal valor As Double) As String
        ' By default Math.Round rounds halves to even, so 0.125 gives "0.12". The invariant
        ' culture always writes a dot, as in "21.00".
        Return Math.Round(valor, 2).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    'Registro de una factura a enviar al SII
    Friend Class RegistroSii
        Public IdAsiento As Integer
        Public Descripcion As String
        Public Ejercicio As String
        Public Periodo As String
    End Class
End Module
