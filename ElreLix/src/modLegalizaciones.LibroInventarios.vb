' Builds an inventory and accounts ledger as an Excel workbook. It adds one worksheet per selected
' report group, hands each sheet to its own filling routine, and reports progress to a
' BackgroundWorker after each sheet. The three query helpers turn a comma-separated list of
' account prefixes into an OR filter. They return either per-account totals for a year and the
' year before, or a single total for one year, from the company database.
Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json.Linq
Imports QRCoder
Imports Spire.Pdf
Imports Spire.Pdf.Grid
Imports Spire.Pdf.HtmlConverter
Imports Spire.Pdf.Widget

Partial Module modLegalizaciones


    ''' <summary>
    ''' Each flag adds its group of sheets. Every sheet is appended after the current last one, so
    ''' tab order follows the call order. Progress values are fixed per sheet (13 to 22), so if the
    ''' first group is skipped the first report is 19.
    ''' </summary>
    Friend Sub generarInventario1(cbBalanceSumasySaldos As Boolean, cbBalanceSituacion As Boolean, cbPerdidasyGanancias As Boolean, cpEcpn As Boolean,
                               ruta As String, ejercicio As Integer, bgwLegalizacion As BackgroundWorker)
        Dim excel As New Excel.Application
        ' Turning alerts off keeps the sheet deletion and SaveAs from opening confirmation
        ' dialogs, which would block a background thread with nobody to answer them.
        excel.DisplayAlerts = False
        Dim libro As Excel.Workbook = excel.Workbooks.Add
        ' The Finally block asks the Excel instance to quit even when a query or a sheet routine
        ' throws, so a failed run does not leave the application open.
        Try
        ' Taking Rows(0) assumes the active company exists; an empty result throws here, and
        ' Finally then closes Excel.
        Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)

        If cbBalanceSumasySaldos = True Then
            Dim hoja As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja.Name = "Balance de apertura"
            balanceApertura(hoja, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(13)
            Dim hoja2 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja2.Name = "Enero - marzo " & ejercicio
            balanceEneroMarzo(hoja2, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(14)
            Dim hoja3 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja3.Name = "Enero - junio " & ejercicio
            balanceEneroJunio(hoja3, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(15)
            Dim hoja4 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja4.Name = "Enero - septiembre " & ejercicio
            balanceEneroSeptiembre(hoja4, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(16)
            Dim hoja5 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja5.Name = "Enero - diciembre " & ejercicio
            balanceEneroDiciembre(hoja5, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(17)
            Dim hoja6 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja6.Name = "Balance de cierre"
            balanceCierre(hoja6, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(18)
        End If
        If cbBalanceSituacion = True Then
            Dim hoja7 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja7.Name = "Activo"
            balanceSituacionActivo(hoja7, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(19)
            Dim hoja8 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja8.Name = "Pasivo"
            balanceSituacionPasivo(hoja8, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(20)
        End If
        If cbPerdidasyGanancias = True Then
            Dim hoja9 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja9.Name = "Pérdidas y ganancias"
            cuentaPyG(hoja9, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(21)
        End If
        If cpEcpn = True Then
            Dim hoja10 As Excel.Worksheet = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja10.Name = "ECPN_B"
            ecpn_b(hoja10, empresa, ejercicio)
            bgwLegalizacion.ReportProgress(22)
        End If

        ' The default sheet is removed only after the report sheets are added, because a workbook
        ' must keep at least one sheet.
        CType(libro.Sheets("Hoja1"), Excel.Worksheet).Delete()

        ' The path joins folder, prefix and year, e.g. ruta "C:\Libros" and ejercicio 2023 give
        ' "C:\Libros/INVENT_CUENTAS_2023".
        libro.SaveAs(ruta & "/INVENT_CUENTAS_" & ejercicio)
        Finally
        excel.Quit()
        End Try
        libro = Nothing
    End Sub

    ''' <summary>
    ''' Returns one row per account matching any prefix. For ejercicio 2023, entries dated in 2022
    ''' are summed into ejer_0 and those dated in 2023 into ejer_1. Closing entries are excluded so
    ''' the balances are not brought back to zero.
    ''' </summary>
    Private Function sqlSituacion(cuentas As String, ejercicio As Integer) As DataTable
        ' Prefixes are not trimmed, so "20, 21" gives a second prefix " 21" with a leading space.
        ' An empty list gives one empty prefix, Like '%', which matches every account.
        Dim CC() As String = cuentas.Split(",")
        Dim w As String
        For i = 0 To CC.Length - 1
            If i > 0 Then w += " OR "
            ' Single quotes are doubled so a prefix cannot end the SQL string literal. For "20,21"
            ' the filter becomes cuenta Like '20%' OR cuenta Like '21%'.
            w += "cont_cuentas.cuenta Like '" & CC(i).Replace("'", "''") & "%'"
        Next
        Dim consulta As String = "SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When YEAR(cont_asientos.fecha)=" & (ejercicio - 1) & " Then cont_apuntes.importe Else 0 End) ejer_0, SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio & " Then cont_apuntes.importe Else 0 End) ejer_1 FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON cont_subcuentas.idcuenta=cont_cuentas.id WHERE cont_asientos.fecha Between '" & (ejercicio - 1) & "-01-01' And '" & ejercicio & "-12-31' AND cont_asientos.origen<>'Cierre' And (" & w & ") GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta"
        Dim dt As DataTable = consultar(consulta, bdEmpresaServer)
        Return dt
    End Function

    ''' <summary>
    ''' Unlike sqlSituacion, the prefixes are matched against the subaccount code, not the account
    ''' code.
    ''' </summary>
    Private Function sqlPyg(cuentas As String, ejercicio As Integer) As DataTable
        Dim CC() As String = cuentas.Split(",")
        Dim w As String
        For i = 0 To CC.Length - 1
            If i > 0 Then w += " OR "
            w += "cont_subcuentas.subcuenta Like '" & CC(i).Replace("'", "''") & "%'"
        Next
        ' Rows are grouped by the first three digits of the subaccount. Regularization entries
        ' are also left out, so the year's income and expense totals are not cancelled.
        Dim consulta As String = "SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When YEAR(cont_asientos.fecha)=" & (ejercicio - 1) & " Then cont_apuntes.importe Else 0 End) ejer_0, SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio & " Then cont_apuntes.importe Else 0 End) ejer_1 FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta WHERE cont_asientos.fecha Between '" & (ejercicio - 1) & "-01-01' And '" & ejercicio & "-12-31' And cont_asientos.origen<>'Cierre' AND cont_asientos.origen<>'Regularizacion' And (" & w & ") GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta"
        Dim dt As DataTable = consultar(consulta, bdEmpresaServer)
        Return dt
    End Function

    ''' <summary>
    ''' Returns a single row with one column, total. If no entry matches, SUM yields NULL, so
    ''' callers see DBNull rather than zero.
    ''' </summary>
    Private Function sqlEcpn(cuentas As String, ejercicio As Integer, origen As String) As DataTable
        Dim CC() As String = cuentas.Split(",")
        Dim w As String
        For i = 0 To CC.Length - 1
            If i > 0 Then w += " OR "
            w += "cont_cuentas.cuenta Like '" & CC(i).Replace("'", "''") & "%'"
        Next
        ' Only "apertura" narrows the sum to opening entries. Any other origen value sums every
        ' non-closing entry of the year.
        Dim o As String = ""
        Select Case origen
            Case "apertura" : o = " And cont_asientos.origen ='Apertura'"
        End Select
        ' The date range covers only ejercicio itself, not the previous year as in the other two
        ' queries.
        Dim consulta As String = "SELECT SUM(cont_apuntes.importe) total FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' " & o & " AND cont_asientos.origen<>'Cierre' And (" & w & ")"
        Dim dt As DataTable = consultar(consulta, bdEmpresaServer)
        Return dt
    End Function

End Module
