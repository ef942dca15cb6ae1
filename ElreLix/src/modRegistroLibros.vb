' Builds a company's yearly legal books as Excel workbooks through Office automation, from a
' BackgroundWorker that receives progress reports. generar writes the journal workbook first and
' then the inventory workbook. The inventory routine appends one worksheet per statement, fills
' each through a helper given the company row and year, removes the default sheet and saves into
' the given folder.
Imports Microsoft.Office.Interop

Partial Module modRegistroLibros

    Friend Sub generar(rwEmpresa As DataRow, ejercicio As Integer, ruta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker)
        generarDiarioExcel(rwEmpresa, ejercicio, ruta, bgwLegalizacion)
        generarInventario(rwEmpresa, ejercicio, ruta, bgwLegalizacion)
    End Sub
    Private Sub generarInventario(rwEmpresa As DataRow, ejercicio As Integer, ruta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker)

        Dim Excel As New Excel.Application
        ' Turning alerts off keeps the sheet deletion and an overwriting SaveAs from opening
        ' confirmation dialogs, which would stall a background run with nobody to answer them.
        Excel.DisplayAlerts = False

        Dim wbBook As Excel.Workbook = Excel.Workbooks.Add()

        Try

        ' Pestaña Balance de apertura
        Dim wsAperturaDetallada As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsAperturaDetallada.Name = "Balance de apertura"
        ' Each Add passes the current last sheet as the After argument, so tabs end up in the same
        ' order as these calls.
        balanceApertura(wsAperturaDetallada, rwEmpresa, ejercicio)
        ' The four period sheets and the opening and closing sheets report fixed progress values
        ' 13 to 18 here, one step per finished sheet.
        bgwLegalizacion.ReportProgress(13)

        ' Pestaña Enero-marzo
        Dim wsEneroMarzo As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsEneroMarzo.Name = "Enero - marzo " & ejercicio
        balanceEneroMarzo(wsEneroMarzo, rwEmpresa, ejercicio)
        bgwLegalizacion.ReportProgress(14)

        ' Pestaña Enero-junio
        Dim wsEneroJunio As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsEneroJunio.Name = "Enero - junio " & ejercicio
        balanceEneroJunio(wsEneroJunio, rwEmpresa, ejercicio)
        bgwLegalizacion.ReportProgress(15)

        ' Pestaña Enero-septiembre
        Dim wsEneroSeptiembre As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsEneroSeptiembre.Name = "Enero - septiembre " & ejercicio
        balanceEneroSeptiembre(wsEneroSeptiembre, rwEmpresa, ejercicio)
        bgwLegalizacion.ReportProgress(16)

        ' Pestaña Enero-diciembre
        Dim wsEneroDiciembre As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsEneroDiciembre.Name = "Enero - diciembre " & ejercicio
        balanceEneroDiciembre(wsEneroDiciembre, rwEmpresa, ejercicio)
        bgwLegalizacion.ReportProgress(17)

        ' Pestaña Balance de cierre
        Dim wsAperturaCierre As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsAperturaCierre.Name = "Balance de cierre"
        balanceCierre(wsAperturaCierre, rwEmpresa, ejercicio)
        bgwLegalizacion.ReportProgress(18)

        ' Pestaña Activo
        Dim wsActivo As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsActivo.Name = "Activo"
        ' The Activo, Pasivo, PyG and ECPN_B helpers receive the worker themselves, and nothing is
        ' reported at this level after them.
        balanceSituacionActivo(wsActivo, rwEmpresa, ejercicio, bgwLegalizacion)

        ' Pestaña Pasivo
        Dim wsPasivo As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsPasivo.Name = "Pasivo"
        balanceSituacionPasivo(wsPasivo, rwEmpresa, ejercicio, bgwLegalizacion)

        ' Pestaña Pérdidas y ganancias
        Dim wsPyG As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsPyG.Name = "Pérdidas y ganancias"
        cuentaPyG(wsPyG, rwEmpresa, ejercicio, bgwLegalizacion)

        ' Pestaña ECPN_B
        Dim wsC As Excel.Worksheet = wbBook.Worksheets.Add(, wbBook.Worksheets(wbBook.Worksheets.Count))
        wsC.Name = "ECPN_B"
        ecpn_b(wsC, rwEmpresa, ejercicio, bgwLegalizacion)

        ' The default sheet is removed only after the others exist, because a workbook must keep
        ' at least one sheet; the lookup relies on it being named Hoja1.
        CType(wbBook.Sheets("Hoja1"), Excel.Worksheet).Delete()

        wbBook.SaveAs(ruta & "/INVENT_CUENTAS_" & ejercicio)

        Finally
        ' Quitting in Finally closes the Excel process even when a helper throws, and the
        ' exception still reaches the caller.
        Excel.Quit()
        End Try
        wbBook = Nothing

    End Sub
End Module
