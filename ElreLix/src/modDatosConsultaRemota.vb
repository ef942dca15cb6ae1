' Looks up company data for a tax identifier by posting it as JSON to a remote HTTP API and
' deserialising the reply into EmpresaApiResponse. ConsultarEmpresaAsync calls the API only for
' one licence id and returns Nothing for any other. A non-success status is raised as an exception
' carrying the status code and the response body.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading.Tasks
Imports Newtonsoft.Json

Module modDatosConsultaRemota

    ''' <summary>
    ''' One HttpClient is shared by every lookup in the module, so connections are reused instead of
    ''' a new client being created per call.
    ''' </summary>
    Private ReadOnly ClienteHttp As New HttpClient()

    ''' <summary>
    ''' Property names match the JSON keys of the reply. Keys absent from the body leave their
    ''' properties at default values.
    ''' </summary>
    Public Class EmpresaApiResponse
        Public Property nif As String
        Public Property nombre As String
        Public Property via As String
        Public Property direccion As String
        Public Property numero As String
        Public Property escalera As String
        Public Property piso As String
        Public Property puerta As String
        Public Property codigoPostal As String
        Public Property municipio As String
        Public Property provincia As String
        Public Property cnae As String
        Public Property telefono As String
        Public Property telefonoInternacional As String
        Public Property web As String

        ' --- NUEVA INFO DE CONFIANZA ---
        Public Property googleMatch As Boolean
        ''' <summary>
        ''' These hold how closely a search result matched the company; they are filled only when
        ''' the reply includes them.
        ''' </summary>
        Public Property googleConfidence As Double
        Public Property googleResultName As String
        Public Property googleResultAddress As String

    End Class

    Public Async Function ConsultarEmpresaAsync(nif As String) As Task(Of EmpresaApiResponse)

        ' Any other licence id skips the request entirely and falls through to return Nothing, so
        ' callers must handle a null result.
        If modLicencia.IDLICENCIA = 18 Then
            Dim url As String = "https://consultas.example/archivo/api_neo/modelos/datos/datosPorNifRemota.php"

                ' Sends a body of the form {"nif":"..."}.
                Dim payloadObj = New With {.nif = nif}
                Dim jsonPayload = Newtonsoft.Json.JsonConvert.SerializeObject(payloadObj)
                Using contenido As New StringContent(jsonPayload, Encoding.UTF8, "application/json")
                Dim respuesta As HttpResponseMessage

                ' Lanzar la petición contra la API remota
                respuesta = Await ClienteHttp.PostAsync(url, contenido)

                ' The body is read before the status is checked so that it can be included in the
                ' error message.
                Dim cuerpoRespuesta As String = Await respuesta.Content.ReadAsStringAsync()

                If Not respuesta.IsSuccessStatusCode Then
                    Throw New System.Exception("Error HTTP " & CInt(respuesta.StatusCode).ToString() & ": " & cuerpoRespuesta)
                End If

                Dim datosEmpresa As EmpresaApiResponse = JsonConvert.DeserializeObject(Of EmpresaApiResponse)(cuerpoRespuesta)
                Return datosEmpresa
                End Using

        End If

        ' Reached only when the licence check fails; successful and failed requests both leave the
        ' function inside the Using block.
        Return Nothing
    End Function

End Module
