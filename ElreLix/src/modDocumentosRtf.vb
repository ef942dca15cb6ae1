Imports System.IO
Imports System.Text

''' <summary>
''' Documentos de texto (contratos, certificados, memoria) que se abren con Word: cada párrafo es
''' una línea, y los que empiezan por "#" van en negrita y centrados como título.
''' </summary>
Module modDocumentosRtf

    Friend Sub guardarRtf(ruta As String, ParamArray parrafos() As String)
        Dim sb As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 Times New Roman;}}\f0\fs24" & vbCrLf)
        For Each p As String In parrafos
            Dim titulo As Boolean = p.StartsWith("#")
            sb.Append(If(titulo, "\pard\qc\sb240\sa240\b ", "\pard\qj\sa160 "))
            For Each c As Char In If(titulo, p.Substring(1), p)
                Select Case c
                    Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(c)
                    Case vbLf(0) : sb.Append("\line ")
                    Case vbTab(0) : sb.Append("\tab ")
                    Case vbCr(0)
                    Case Else : sb.Append(If(AscW(c) < 128, c.ToString, "\u" & AscW(c) & "?"))
                End Select
            Next
            sb.Append(If(titulo, "\b0\par" & vbCrLf, "\par" & vbCrLf))
        Next
        File.WriteAllText(ruta, sb.Append("}").ToString, Encoding.ASCII)
    End Sub

    ''' <summary>Nombre completo de una persona o empresa: nombre y apellidos, o el comercial.</summary>
    Friend Function nombreCompleto(r As DataRow) As String
        Dim n As String = (r("nombre") & " " & r("apellido1") & " " & r("apellido2")).ToString.Trim
        Return If(n = "" AndAlso r.Table.Columns.Contains("nombrecomercial"), r("nombrecomercial").ToString, n)
    End Function

    ''' <summary>Dirección en una línea: vía, calle, número, piso y puerta, código postal y población.</summary>
    Friend Function direccionCompleta(r As DataRow) As String
        Dim d As String = (r("via") & " " & r("direccion") & " " & r("numero") & " " & r("piso") & r("puerta")).ToString.Trim
        Return (d & ", " & r("codigopostal") & " " & r("poblacion") & If(r("provincia").ToString = "", "", " (" & r("provincia") & ")")).Trim(" "c, ","c)
    End Function
    ''' <summary>
    ''' Certificado del primer representante de la empresa (el órgano de administración si no hay
    ''' ninguno) de que la junta general aprobó las cuentas anuales del ejercicio.
    ''' </summary>
    Friend Sub certificadoAprobacionCuentas(rwEmpresa As DataRow, ejercicio As Integer, fechaJunta As String, ruta As String)
        Dim repre As DataTable = modConexionServer.consultar("SELECT * FROM empresa_representantes WHERE idempresa=@p0 ORDER BY orden", bdComunServer, rwEmpresa("id"))
        Dim firmante As String = If(repre.Rows.Count = 0, "El órgano de administración", nombreCompleto(repre.Rows(0)) & ", con NIF " & repre.Rows(0)("cif") & ", " & repre.Rows(0)("cargo"))
        guardarRtf(ruta, "#CERTIFICADO DE APROBACIÓN DE LAS CUENTAS ANUALES",
            firmante & " de " & nombreCompleto(rwEmpresa) & ", con NIF " & rwEmpresa("cif") & " y domicilio en " & direccionCompleta(rwEmpresa) & ",",
            "#CERTIFICA",
            "Que la Junta General celebrada el " & fechaJunta & " aprobó las cuentas anuales del ejercicio " & ejercicio & " y la propuesta de aplicación del resultado.",
            "Y para que así conste, expide el presente certificado en " & rwEmpresa("poblacion") & ", a " & Date.Today.ToShortDateString & ".")
    End Sub
End Module
