' Builds the academy's printed documents and looks up teaching materials. For diplomas, the Word
' template next to the executable is copied to a fixed temp file, its «FIELD» markers are filled
' from one enrollment row and the active company, and it is saved; then the copy is either shown
' in Word or printed and closed. The attendance sheet fills a report object with the group's
' students and company header parameters and prints it. Both printing paths use the printer held
' in the module-level PrinterSettings.
Imports Microsoft.Office.Interop.Word
Imports System.Drawing.Printing
Imports System.IO


Module modAcademia

    ''' <summary>
    ''' A PrinterSettings created without arguments points at the system default printer; its name
    ''' is reused by the attendance report and by Word when printing diplomas.
    ''' </summary>
    Private impresorapredeterminada As New PrinterSettings

    ''' <summary>
    ''' Returns the id of the material whose description equals the trimmed text, inserting a new
    ''' row first when none matches, so callers always get a usable id. For example, " Tiza " looks
    ''' up 'Tiza' and creates it if missing.
    ''' </summary>
    Friend Function idMaterial(material As String) As Integer
        Dim m As String = material.Trim, id As Integer
        ' Backslashes and single quotes are doubled so the text can sit inside the quoted SQL
        ' literals below; O'Brien becomes O''Brien.
        Dim mSql As String = m.Replace("\", "\\").Replace("'", "''")

        Dim dt As DataTable = consultar("SELECT * FROM materiales_academia WHERE descripcion='" & mSql & "'", bdComunServer)
        If dt.Rows.Count = 0 Then
            execSql("INSERT INTO materiales_academia (descripcion) VALUES ('" & mSql & "')", bdComunServer)
            ' The new id is read back by description; if several rows share it, the first returned
            ' row wins.
            id = consultar("SELECT id FROM materiales_academia WHERE descripcion='" & mSql & "'", bdComunServer).Rows(0)(0)
        Else
            id = dt.Rows(0)("id")
        End If
        Return id
    End Function

    ''' <summary>
    ''' Opens the filled diploma in a visible Word instance for the user to review or print; Word is
    ''' left open and is not closed here.
    ''' </summary>
    Friend Sub diploma(idFormacion As Integer)
        Dim word As New Microsoft.Office.Interop.Word.Application

        Dim doc As Document
        Dim telmerix As String
        telmerix = "diploma1.docx"
        ' The same temp path is used by imprimirDiploma, so any earlier copy is deleted before the
        ' template is copied over it.
        Dim source As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\diploma.docx"
        If File.Exists(source) Then
            File.Delete(source)
        End If
        ' The template diploma1.docx must sit in the application folder; only the temp copy is
        ' modified, so the template stays clean.
        FileCopy(My.Application.Info.DirectoryPath & "\" & telmerix, source)
        doc = word.Documents.Open(source)

        generarDiploma(idFormacion, doc)

        doc.Save()

        word.Visible = True
    End Sub

    ''' <summary>
    ''' Prints one attendance sheet for a group, with students sorted by surnames then name and the
    ''' active company's details in the header.
    ''' </summary>
    Friend Sub imprimirControlAsistencia(fecha As String, jornada As String, docente As String, idGrupo As Integer)
        ' Rows(0) expects the active company and the group to exist; an empty result throws here.
        Dim empresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
        Dim grupo As DataRow = consultar("SELECT * FROM acd_grupos WHERE id=" & idGrupo & "", bdEmpresaServer).Rows(0)

        Dim alumnos As DataTable = consultar("SELECT (ing_clientes.cif) dni, CONCAT(ing_clientes.apellido1,' ',ing_clientes.apellido2,', ',ing_clientes.nombre) alumno " &
                                            "FROM acd_gruposAlumnos JOIN ing_clientes ON acd_gruposAlumnos.idAlumno=ing_clientes.id " &
                                            "WHERE idgrupo=" & idGrupo & " ORDER BY CONCAT(ing_clientes.apellido1,' ',ing_clientes.apellido2,', ',ing_clientes.nombre)", bdEmpresaServer)

        ' The address is built only from non-empty parts. Example: via "C/", direccion "Mayor",
        ' numero "5", piso "2", puerta "A" gives "C/ Mayor, 5 2A".
        Dim dir As String = ""
        If empresa.Item("via") <> "" Then
            dir &= empresa.Item("via")
        End If
        If empresa.Item("direccion") <> "" Then
            dir = (dir & " " & empresa.Item("direccion")).ToString.Trim
        End If
        If empresa.Item("numero") <> "" Then
            dir &= ", " & empresa.Item("numero")
        End If
        If empresa.Item("escalera") <> "" Then
            dir &= " " & empresa.Item("escalera")
        End If
        If empresa.Item("piso") <> "" Then
            dir &= " " & empresa.Item("piso")
        End If
        If empresa.Item("puerta") <> "" Then
            dir &= empresa.Item("puerta")
        End If

        ' Example: "28001", "Madrid", "Madrid", "España" gives "28001 Madrid (Madrid) España".
        Dim ciudad As String = ""
        If empresa.Item("codigopostal") <> "" Then
            ciudad &= empresa.Item("codigopostal")
        End If
        If empresa.Item("poblacion") <> "" Then
            ciudad &= " " & empresa.Item("poblacion")
        End If
        If empresa.Item("provincia") <> "" Then
            ciudad &= " (" & empresa.Item("provincia") & ")"
        End If
        If empresa.Item("pais") <> "" Then
            ciudad &= " " & empresa.Item("pais")
        End If

        ' Contact parts are joined with "- ", so a missing first phone leaves the text starting
        ' with "- ".
        Dim telefonos As String = ""
        If empresa.Item("telefono") <> "" Then
            telefonos &= "Tefl.: " & empresa.Item("telefono")
        End If
        If empresa.Item("telefono2") <> "" Then
            telefonos &= "- " & empresa.Item("telefono2")
        End If
        If empresa.Item("fax") <> "" Then
            telefonos &= "- Fax: " & empresa.Item("fax")
        End If
        If empresa.Item("email") <> "" Then
            telefonos &= "- Email: " & empresa.Item("email")
        End If

        Dim cif As String = empresa.Item("cif")

        Dim rptControlAsistencia As New rptControlAsistencia
        rptControlAsistencia.SetDataSource(alumnos)

        ' The logo is chosen by the group's activity, not by the company.
        rptControlAsistencia.SetParameterValue("img", obtenerLogo(grupo("idactividad")))
        rptControlAsistencia.SetParameterValue("prmNombreEmpresa", empresa.Item("nombre") & " " & empresa.Item("apellido1") & " " & empresa.Item("apellido2"))
        rptControlAsistencia.SetParameterValue("prmCifEmpresa", cif)
        rptControlAsistencia.SetParameterValue("prmDireccionEmpresa", dir)
        rptControlAsistencia.SetParameterValue("prmPoblacionEmpresa", ciudad)
        rptControlAsistencia.SetParameterValue("prmContactoEmpresa", telefonos)

        rptControlAsistencia.SetParameterValue("rptFecha", fecha)
        rptControlAsistencia.SetParameterValue("rptJornada", jornada)
        rptControlAsistencia.SetParameterValue("rptDocente", docente)

        rptControlAsistencia.printoptions.printername = impresorapredeterminada.PrinterName

        ' One copy, uncollated; start and end page 0 print every page.
        rptControlAsistencia.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Each list item's text is a student id; the matching enrollment row for this group is found
    ''' and its diploma printed, and the item index (not a percentage) is reported to the background
    ''' worker.
    ''' </summary>
    Friend Sub imprimirDiplomas(bwProcesos As System.ComponentModel.BackgroundWorker, idGrupo As Integer, lvAlumnos As ListView)
        For i As Integer = 0 To lvAlumnos.Items.Count - 1
            ' The item text is converted implicitly, so non-numeric text throws.
            Dim idAlumno As Integer = lvAlumnos.Items(i).Text
            imprimirDiploma(consultar("SELECT * FROM acd_gruposAlumnos WHERE idgrupo=" & idGrupo & " AND idAlumno=" & idAlumno & "", bdEmpresaServer).Rows(0)("id"))
            bwProcesos.ReportProgress(i)
        Next
    End Sub

    ''' <summary>
    ''' Prepares the diploma the same way as diploma, but prints it on the default printer and shuts
    ''' Word down afterwards.
    ''' </summary>
    Friend Sub imprimirDiploma(idFormacion As Integer)
        Dim word As New Microsoft.Office.Interop.Word.Application
        Dim doc As Document
        Dim telmerix As String
        telmerix = "diploma1.docx"
        Dim source As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\diploma.docx"
        If File.Exists(source) Then
            File.Delete(source)
        End If

        FileCopy(My.Application.Info.DirectoryPath & "\" & telmerix, source)
        doc = word.Documents.Open(source)

        generarDiploma(idFormacion, doc)

        doc.Save()

        'Imprimir
        word.WordBasic.FilePrintSetup(1, impresorapredeterminada.PrinterName, DoNotSetAsSysDefault:=True)
        ' Background printing is off, so the call returns only once Word has spooled the job;
        ' closing before that could cancel printing.
        word.Application.PrintOut(False)
        ' The document was saved just before, so closing does not prompt.
        doc.Close()
        word.Quit()

    End Sub


    ''' <summary>
    ''' Rellena la plantilla del diploma con los datos de la formación (fila de acd_gruposAlumnos):
    ''' cada marca «CAMPO» del documento se sustituye por su valor.
    ''' </summary>
    Private Sub generarDiploma(idFormacion As Integer, doc As Document)
        ' Horas is theory plus practice hours; Rows(0) requires the enrollment id to exist.
        Dim f As DataRow = modConexionServer.consultar("SELECT ing_clientes.*, acd_cursos.nombre curso, (acd_cursos.horasTeoria+acd_cursos.horasPractica) horas, acd_cursos.modalidad, acd_grupos.fechaInicio, acd_grupos.fechaFin FROM acd_gruposAlumnos JOIN ing_clientes ON acd_gruposAlumnos.idAlumno=ing_clientes.id JOIN acd_grupos ON acd_gruposAlumnos.idgrupo=acd_grupos.id JOIN acd_cursos ON acd_grupos.idcurso=acd_cursos.id WHERE acd_gruposAlumnos.id=@p0", bdEmpresaServer, idFormacion).Rows(0)
        Dim empresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=@p0", bdComunServer, IDEMPRESAACTIVA).Rows(0)
        ' Missing start or end dates become empty text; dates use the current culture's short
        ' format, and «FECHA» is today.
        Dim campos As New Dictionary(Of String, String) From {
            {"«ALUMNO»", nombreCompleto(f)}, {"«DNI»", f("cif").ToString}, {"«CURSO»", f("curso").ToString},
            {"«HORAS»", f("horas").ToString}, {"«MODALIDAD»", f("modalidad").ToString},
            {"«FECHA_INICIO»", If(IsDBNull(f("fechaInicio")), "", CDate(f("fechaInicio")).ToShortDateString)},
            {"«FECHA_FIN»", If(IsDBNull(f("fechaFin")), "", CDate(f("fechaFin")).ToShortDateString)},
            {"«EMPRESA»", nombreCompleto(empresa)}, {"«CIF_EMPRESA»", empresa("cif").ToString},
            {"«FECHA»", Date.Today.ToShortDateString}}
        For Each campo In campos
            ' Each marker is replaced everywhere in the main text story; markers placed in
            ' headers, footers or text boxes are outside Content.
            doc.Content.Find.Execute(FindText:=campo.Key, ReplaceWith:=campo.Value, Replace:=WdReplace.wdReplaceAll)
        Next
    End Sub

    ''' <summary>
    ''' Sends the PDF to its associated application with the shell "print" verb, waits up to ten
    ''' seconds, then asks that application's window to close.
    ''' </summary>
    Private Sub imprimirPdf(rutaPdf As String)
        Dim Proced As New Process()
        With Proced
            .StartInfo.CreateNoWindow = False
            .StartInfo.Verb = "print"
            .StartInfo.FileName = rutaPdf
            .StartInfo.UseShellExecute = True
            .Start()
            .WaitForExit(10000)
            .CloseMainWindow()
            .Close()
        End With
    End Sub

End Module
