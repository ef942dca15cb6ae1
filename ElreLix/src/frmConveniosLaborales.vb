' Manages collective labour agreements through three chained grids: choosing an agreement loads
' its categories, and choosing a category loads that category's salary table for the year shown in
' the year box. Each grid receives its parent's id, and for tables also the year, before it
' reloads. The year starts from the main form's year box, and changing it reloads the tables. Two
' buttons run bulk SQL over every category of the selected agreement for that year, copying the
' previous year's tables or raising amounts by a percentage, then reload the tables. On closing,
' each grid with pending changes offers to save them.
Public Partial Class frmConveniosLaborales ' Convenios colectivos: convenio, categorías y tablas salariales por ejercicio
    Public Sub New()
        InitializeComponent()
        modAsesoriaUI.estiloAsesoria(Me)
        ' Convenios
        With Me.gConvenios
            .Titulo = "Convenios" : .Tabla = "rrhh_convenios" : .BaseDatos = bdComunServer : .Orden = "nombre"
            .Desplegable("ambito", "ESTATAL", "Estatal", "AUTONOMICO", "Autonómico", "PROVINCIAL", "Provincial", "EMPRESA", "De empresa")
            .Titulos("codigo") = "Código REGCON" : .Titulos("nombre") = "Nombre" : .Titulos("ambito") = "Ámbito"
            .Titulos("provincia") = "Provincia / C. autónoma" : .Titulos("vigenciaDesde") = "Vigente desde" : .Titulos("vigenciaHasta") = "Vigente hasta"
            .Titulos("boletin") = "Boletín" : .Titulos("fechaPublicacion") = "Publicado" : .Titulos("url") = "Enlace"
            .Titulos("jornadaAnualHoras") = "Jornada anual (h)" : .Titulos("numPagas") = "Nº pagas"
            .Titulos("complementoITComun") = "Complemento IT común %" : .Titulos("complementoITProfesional") = "Complemento IT profesional %"
            .Titulos("observaciones") = "Observaciones" : .Anchos("nombre") = 320
        End With
        ' Categorías del convenio seleccionado
        AddHandler Me.gConvenios.FilaCambiada, Sub(f)
                                                   ' The agreement id is set before Cargar so the load
                                                   ' sees it; with no agreement selected (IdActual 0)
                                                   ' the category grid is disabled.
                                                   Me.gCategorias.ValoresFijos("idconvenio") = Me.gConvenios.IdActual
                                                   Me.gCategorias.Enabled = Me.gConvenios.IdActual > 0
                                                   Me.gCategorias.Cargar()
                                               End Sub
        With Me.gCategorias
            .Titulo = "Categorías" : .Tabla = "rrhh_convenio_categorias" : .BaseDatos = bdComunServer : .Orden = "codigo, categoria"
            desplegableGrupos(Me.gCategorias, "grupoCotizacion")
            .Titulos("codigo") = "Código" : .Titulos("categoria") = "Categoría / grupo profesional" : .Titulos("grupoCotizacion") = "Grupo de cotización"
            .Anchos("categoria") = 280
        End With
        ' Moving between categories reloads the salary table for the newly selected category.
        AddHandler Me.gCategorias.FilaCambiada, Sub(f) cargarTablas()
        ' Tablas salariales: de la categoría seleccionada y del ejercicio del recuadro
        With Me.gTablas
            .Titulo = "Tabla salarial" : .Tabla = "rrhh_convenio_tablas" : .BaseDatos = bdComunServer : .Orden = "codigoConcepto"
            .Desplegable("periodicidad", "MENSUAL", "Mensual", "DIARIO", "Diario", "ANUAL", "Anual", "HORA", "Por hora")
            .Titulos("codigoConcepto") = "Código concepto (rrhh_conceptos)" : .Titulos("concepto") = "Concepto" : .Titulos("periodicidad") = "Periodicidad"
            .Titulos("importe") = "Importe" : .Anchos("concepto") = 220
        End With
        ' The year box starts at the main form's year and is read again on every reload and bulk
        ' action.
        Me.udEjercicio.Value = CInt(frmPrincipal.udEjercicio.Value)
        AddHandler Me.udEjercicio.ValueChanged, Sub() Me.cargarTablas()
        AddHandler Me.btnCopiarAnterior.Click, Sub() Me.copiarAnterior()
        AddHandler Me.btnSubirPorcentaje.Click, Sub() Me.subirPorcentaje()
        AddHandler Me.btnAbrirEnlace.Click, Sub() Me.abrirEnlace()
        AddHandler Me.Load, Sub()
                                ' Splitters are sized in proportion to the form, e.g. a height of
                                ' 700 gives 294.
                                Me.splitPrincipal.SplitterDistance = CInt(Me.Height * 0.42)
                                Me.splitAbajo.SplitterDistance = CInt(Me.Width * 0.45)
                                Me.gConvenios.Cargar()
                            End Sub
        ' Aviso al cerrar si hay cambios sin guardar en las grillas
        AddHandler Me.FormClosing, Sub(s, e)
                                       ' Each grid with changes gets its own prompt; the close is
                                       ' never cancelled, so answering No drops that grid's
                                       ' changes.
                                       For Each g In {Me.gConvenios, Me.gCategorias, Me.gTablas}
                                           If g.HayCambios AndAlso MsgBox(String.Format("Hay cambios sin guardar en «{0}». ¿Guardarlos?", g.Titulo), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then g.Guardar()
                                       Next
                                   End Sub
    End Sub
    ''' <summary> Carga las tablas de la categoría seleccionada, para el ejercicio del recuadro. </summary>
    Private Sub cargarTablas()
        Me.gTablas.ValoresFijos("idconvenio") = Me.gConvenios.IdActual
        Me.gTablas.ValoresFijos("idcategoria") = Me.gCategorias.IdActual
        Me.gTablas.ValoresFijos("ejercicio") = CInt(Me.udEjercicio.Value)
        Me.gTablas.Enabled = Me.gCategorias.IdActual > 0
        Me.gTablas.Cargar()
    End Sub
    ''' <summary> Copia las tablas salariales del convenio del ejercicio anterior al del recuadro (sustituyendo cualquiera existente). </summary>
    Private Sub copiarAnterior()
        ' Both bulk actions need a selected agreement, since their SQL filters only by agreement
        ' and year.
        If Me.gConvenios.IdActual = 0 Then Exit Sub
        Dim ej As Integer = CInt(Me.udEjercicio.Value)
        ' For year 2024 this copies the 2023 rows into 2024, across every category of the
        ' agreement, not just the selected one.
        If MsgBox(String.Format("Se copiarán las tablas {0} de este convenio a {1} (sustituyendo las de {2}). ¿Continuar?", ej - 1, ej, ej), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Aviso") <> MsgBoxResult.Yes Then Exit Sub
        ' Deleting first keeps a rerun from duplicating rows; if the previous year has no rows,
        ' the target year is left empty.
        execSql("DELETE FROM rrhh_convenio_tablas WHERE idconvenio=" & Me.gConvenios.IdActual & " AND ejercicio=" & ej, bdComunServer)
        execSql("INSERT INTO rrhh_convenio_tablas (idconvenio, idcategoria, ejercicio, codigoConcepto, concepto, periodicidad, importe) " &
                "SELECT idconvenio, idcategoria, " & ej & ", codigoConcepto, concepto, periodicidad, importe FROM rrhh_convenio_tablas " &
                "WHERE idconvenio=" & Me.gConvenios.IdActual & " AND ejercicio=" & (ej - 1), bdComunServer)
        ' The reload shows the new rows for the selected category.
        Me.cargarTablas()
    End Sub
    ''' <summary> Sube un porcentaje el importe de todas las tablas salariales de este convenio en el ejercicio indicado. </summary>
    Private Sub subirPorcentaje()
        If Me.gConvenios.IdActual = 0 Then Exit Sub
        Dim pc As Decimal
        ' A dot is turned into a comma before parsing, so "2.5" is read as 2,5; a cancelled,
        ' unparsable or zero entry does nothing. A negative value lowers the amounts.
        If Decimal.TryParse(InputBox(String.Format("Porcentaje de subida para todas las tablas {0} de este convenio:", Me.udEjercicio.Value), "Subida salarial", "0").Replace(".", ","), pc) AndAlso pc <> 0 Then
            ' The quotes around the formatted value are trimmed so it enters the formula as a
            ' plain number; 1200.00 raised 2.5% becomes ROUND(1200*1.025, 2) = 1230.00.
            execSql("UPDATE rrhh_convenio_tablas SET importe=ROUND(importe*(1+" & GrillaTabla.SqlValor(pc).Trim("'"c) & "/100),2) WHERE idconvenio=" & Me.gConvenios.IdActual &
                    " AND ejercicio=" & Me.udEjercicio.Value, bdComunServer)
            Me.cargarTablas()
        End If
    End Sub
    ''' <summary> Abre en el navegador el enlace del convenio seleccionado. </summary>
    Private Sub abrirEnlace()
        Dim f As DataRow = Me.gConvenios.FilaActual
        ' Nothing happens with no selected row or a blank link.
        If f Is Nothing OrElse f("url").ToString().Trim() = "" Then Exit Sub
        Try
            ' UseShellExecute lets the system open the link with its default handler, e.g. the
            ' browser for a web address.
            Process.Start(New ProcessStartInfo(f("url").ToString().Trim()) With {.UseShellExecute = True})
        Catch ex As Exception
            ' A failure to open the link is shown as a warning and goes no further.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Aviso")
        End Try
    End Sub
End Class
