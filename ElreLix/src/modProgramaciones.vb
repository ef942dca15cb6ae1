' Maintenance routines that load Spanish postal-code data into the codigospostales table of the
' common server database through execSql, reading from an XML file, a tab-separated text file and
' an Excel sheet. A fourth routine looks one postal code up on the GeoNames web service and only
' prints the result. The Excel routine matches rows on poblacion values already stored in the
' table. The text import stores upper-cased names that the Excel match compares against.
Imports System.Net.Http
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading.Tasks
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

Imports System.Windows.Forms.Application
Imports Newtonsoft.Json.Linq

Imports System.Console

Module modProgramaciones

	''' <summary>
	''' Entry point; runs only actualizarPermisosPersonal, none of the loaders below.
	''' </summary>
	Sub programar()
		actualizarPermisosPersonal()
	End Sub

    Private Sub actualizarPermisosPersonal()

    End Sub

    Private Sub actualizarCodigosPostales()
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(My.Application.Info.DirectoryPath & "\codigospostales.xml")
        Dim objList As Xml.XmlNodeList
        Dim nodo As Xml.XmlNode
        ' With the default XmlDocument settings, whitespace between elements is dropped, so
        ' ChildNodes(1) is the second child element or text node of each ciudad.
        objList = xmlDoc.GetElementsByTagName("ciudad")
        For Each nodo In objList
            ' If a ciudad element has no codigopostal attribute, GetNamedItem returns Nothing and
            ' the loop stops with an exception.
            Dim codigoPostal As String = nodo.Attributes.GetNamedItem("codigopostal").Value.Trim()
            execSql("UPDATE codigospostales SET poblacion='" & nodo.ChildNodes(1).InnerText.Replace("'", "''") & "' WHERE codigo='" & codigoPostal.Replace("'", "''") & "'", bdComunServer)
            Console.WriteLine(codigoPostal)
        Next
    End Sub
    Private Sub actualizarMunicipiosGeonames()
        Dim ruta As String = "C:\Users\Valdenor\Documents\.PROYECTOS_WINDOWS\ElreLix\municipios_españa.txt"

        ' The file is read twice: once to count lines for the progress total, then streamed.
        ' Skipped short lines still count, so the percentage can finish below 100.
        Dim totalLineas As Integer = File.ReadLines(ruta).Count()
        Dim lineasProcesadas As Integer = 0


        For Each linea As String In File.ReadLines(ruta)
            ' Dividir la línea en columnas usando el tabulador como delimitador
            Dim columnas() As String = linea.Split(vbTab)
            ' Acceder a las columnas específicas
            ' Validar que haya al menos 12 columnas (índice máximo usado es 10)
            If columnas.Length >= 12 Then
                Dim codigoPostal As String = columnas(1).Trim()     ' Eliminar espacios al inicio y final
                Dim ciudad As String = columnas(2).Replace("'", "''").Trim().ToUpper()
                Dim provincia As String = columnas(5).Replace("'", "''").Trim().ToUpper()
                Dim codigoMunicipio As String = columnas(8).Trim()
                ' Commas become dots so coordinates are stored with a dot decimal separator.
                Dim latitud As String = columnas(9).Trim().Replace(",", ".")
                Dim longitud As String = columnas(10).Trim().Replace(",", ".")

                ' Validar código municipio, si viene vacío se saca como NULL para que quite la relación en la BD
                If String.IsNullOrEmpty(codigoMunicipio) Then
                    ' Left unquoted so SQL receives a real NULL rather than the text 'NULL'.
                    codigoMunicipio = "NULL"
                Else
                    codigoMunicipio = "'" & codigoMunicipio & "'"
                End If
                execSql("INSERT INTO codigospostales (codigo, codMunicipio, poblacion, provincia, latitud, longitud) VALUES ('" & codigoPostal & "', " & codigoMunicipio & ", '" & ciudad & "', '" & provincia & "', '" & latitud & "', '" & longitud & "')", bdComunServer)
                lineasProcesadas += 1
                ' VB's / divides as floating point, e.g. 50 / 200 * 100 gives 25. An empty file
                ' never enters the loop, so a zero total is never divided by.
                Console.WriteLine($"Progreso: {lineasProcesadas}/{totalLineas} ({Math.Round(lineasProcesadas / totalLineas * 100, 2)}%)")
            End If
        Next
        Console.WriteLine("Importación finalizada.")
    End Sub

    Private Sub actualizarCodigosMunicipios()
        Dim xlsMun As Excel.Application = CrearExcel()
        Dim xlsWorkMun As Excel.Workbook = Nothing
        Dim xlsSheetMun As Excel.Worksheet
        Try
        xlsWorkMun = xlsMun.Workbooks.Open("C:\Users\Valdenor\Downloads\11codmun.xls")
        xlsSheetMun = xlsWorkMun.Worksheets(1)
        ' Data starts at row 3, and the loop ends at the first row whose column A is empty.
        Dim fila As Integer = 3
        With xlsSheetMun
            Do While (Not IsNothing(.Range("A" & fila).Value))
                ' Columns A and B are joined, e.g. "28" and "079" give "28079". Its first two
                ' characters, "28", then restrict the update to postal codes matching LIKE '28%'.
                Dim codigoMunicipio As String = (.Range("A" & fila).Value & .Range("B" & fila).Value).ToString
                ' Upper-cased to match the upper-case poblacion written by the text import.
                Dim codigoPostal As String = .Range("D" & fila).Value.ToString.ToUpper
                codigoPostal = codigoPostal.Replace("'", "''")
                Dim codigoPostalMun As String = codigoMunicipio.Substring(0, 2)
				execSql("UPDATE codigospostales SET codMunicipio='" & codigoMunicipio & "' WHERE poblacion='" & codigoPostal & "' AND codigo LIKE '" & codigoPostalMun & "%'", bdComunServer)
                Console.WriteLine(codigoPostalMun & " - " & codigoPostal)
                fila += 1
            Loop

        End With
        Finally
        ' The Finally block closes the workbook and quits Excel even if a row throws, so the Excel
        ' process is not left running.
        If xlsWorkMun IsNot Nothing Then xlsWorkMun.Close()
        xlsMun.UserControl = True
        xlsMun.Quit()
        End Try
    End Sub

    Public Async Function ObtenerMunicipioPorCP(codigoPostal As String) As Task
        Dim username As String = "YOUR_GEONAMES_USERNAME"
        Dim url As String = $"http://api.geonames.org/postalCodeLookupJSON?postalcode={codigoPostal}&country=ES&username={username}"

        Using client As New HttpClient()
            Try
                Dim response = Await client.GetAsync(url)
                response.EnsureSuccessStatusCode()
                Dim json = Await response.Content.ReadAsStringAsync()

                Dim jsonObj = JObject.Parse(json)

                ' Extraer la información del municipio
                Dim ciudad As String = jsonObj("postalcodes")(0)("placeName").ToString()
                Dim provincia As String = jsonObj("postalcodes")(0)("adminName1").ToString()

                ' Mostrar la información
                Console.WriteLine($"Código Postal: {codigoPostal}")
                Console.WriteLine($"Municipio: {ciudad}")
                Console.WriteLine($"Provincia: {provincia}")

            Catch ex As Exception
                Console.WriteLine("Error al obtener datos: " & ex.Message)
            End Try
        End Using
    End Function
End Module
