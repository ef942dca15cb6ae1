Imports ElreLix.InformesCrystal

''' <summary>
''' Parte de viajeros de una reserva: el titular y sus huéspedes en el informe rptParteViajeros3.
''' </summary>
Module modHospedaje
    Dim impresorapredeterminada As New Printing.PrinterSettings

    Private Function parteViajeros(idReserva As Integer) As rptParteViajeros3
        Dim informe As New rptParteViajeros3
        informe.SetDataSource(consultar("SELECT r.id, r.numero, r.entrada, r.salida, c.tipodocumento, c.cif, c.nombre, c.apellido1, c.apellido2, c.fechanacimiento, c.sexo, r.checkin " &
            "FROM hpd_reservas r JOIN ing_clientes c ON r.idcliente=c.id WHERE r.id=@p0 UNION ALL " &
            "SELECT r.id, r.numero, r.entrada, r.salida, c.tipodocumento, c.cif, IFNULL(c.nombre, h.nombre), IFNULL(c.apellido1, h.apellido1), IFNULL(c.apellido2, h.apellido2), c.fechanacimiento, c.sexo, r.checkin " &
            "FROM hpd_huespedes h JOIN hpd_reservas r ON h.idreserva=r.id LEFT JOIN ing_clientes c ON h.idcliente=c.id WHERE r.id=@p0 AND h.nombre NOT LIKE 'Huesped%'", bdEmpresaServer, idReserva))
        informe.SetParameterValue("img", obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        Return informe
    End Function

    ''' <summary>
    ''' Da la salida a las reservas con entrada registrada cuya fecha de salida ya pasó.
    ''' </summary>
    Friend Sub chekoutAutomatico()
        execSql("UPDATE hpd_reservas SET checkout=salida WHERE papelera=0 AND checkin<>'0001-01-01' AND checkout='0001-01-01' AND salida<CURDATE()", bdEmpresaServer)
    End Sub

    Friend Sub imprimirParteViajeros(idReserva As Integer)
        Dim informe As rptParteViajeros3 = parteViajeros(idReserva)
        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
    End Sub

    ''' <summary>
    ''' "Guardar" exporta el parte a ruta; con otra opción se guarda como
    ''' C:\partes_viajeros_pdf\reserva_id_fecha.pdf (donde lo busca la reserva) y se abre.
    ''' </summary>
    Friend Sub parteviajerosPdf(idReserva As Integer, ruta As String, opcionPdf As String)
        If opcionPdf = "Guardar" And ruta = "" Then Exit Sub
        If opcionPdf <> "Guardar" Then
            System.IO.Directory.CreateDirectory("C:\partes_viajeros_pdf\")
            ruta = "C:\partes_viajeros_pdf\reserva_" & idReserva & "_" & Format(Date.Now, "yyyyMMddHHmmss") & ".pdf"
        End If
        Dim informe As rptParteViajeros3 = parteViajeros(idReserva)
        Dim destino As New DiskFileDestinationOptions With {.DiskFileName = ruta}
        With informe.ExportOptions
            .DestinationOptions = destino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
        If opcionPdf <> "Guardar" Then Process.Start(New ProcessStartInfo(ruta) With {.UseShellExecute = True})
    End Sub
End Module
