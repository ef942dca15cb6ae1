' Loads a previously saved return into this form, and computes a few box values from the company's
' ledger. cargarModeloPresentado reads the company row and its activity and representative tables,
' then copies each casillaNN column from the first row of the given table into the form's
' same-named casilla fields, and finally hands off to cargarModelo. The two query helpers each sum
' ledger amounts for one calendar year, filtered by operation types taken from the shared
' operaciones_fiscales table. They write the totals into casilla230 and casilla110.
' totalvolumendeoperaciones adds casilla99, 103, 104, 105 and 110 into casilla108, so it only
' gives a current total once those fields hold their final values.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO
Imports VB = Microsoft.VisualBasic
Imports System.Data

Partial Public Class frmModelo390
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    ' Función: cargarModeloPresentado
    ' Parámetros:   tbmodelo - tabla con el modelo que selecciona el usuario para abrir
    '------------------------------------------------------------------------------
    Private Sub cargarModeloPresentado(tbmodelo As DataTable)
        ' The progress window is opened before any work and closed at the end on both paths.
        ' Maximum is 96 because the method makes exactly 96 progress steps: 3 for company data, 91
        ' for the copied fields, and 2 around cargarModelo. The bar therefore ends full, and
        ' adding or removing a step requires changing this number.
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = 96

        Dim progreso As Integer = 0
        ' The checkbox on frmMod303_390 is ticked before the row count is checked, so it ends up
        ' checked even when the table is empty and nothing is loaded.
        frmMod303_390.chModeloPresentado.Checked = True

        ' With an empty table the form data is left untouched and the progress window simply opens
        ' and closes.
        If tbmodelo.Rows.Count > 0 Then

            Dim rwEmpresa As DataRow
            ' Rows(0) requires the active company to exist in empresas; if the query returns no
            ' row, indexing throws before anything is loaded.
            rwEmpresa = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)

            ' Activities are limited to the GENERAL regime, and descending order on principal puts
            ' the principal activity first. Both tables are form-level fields filled here because
            ' cargarActividades and cargarRepresentantes are called without arguments right after.
            tbActividades = consultar("SELECT * FROM empresa_actividades WHERE idempresa=" & IDEMPRESAACTIVA & "  AND regimen='GENERAL' ORDER BY principal DESC", bdComunServer)
            tbRepresentantes = consultar("SELECT * FROM empresa_representantes WHERE idempresa=" & IDEMPRESAACTIVA & " AND cargo LIKE '%Representante%'", bdComunServer)

            progreso += 1
            frmProgreso.progreso(progreso)
            cargarDatosEmpresa(rwEmpresa)

            progreso += 1
            frmProgreso.progreso(progreso)
            cargarActividades()

            progreso += 1
            frmProgreso.progreso(progreso)
            cargarRepresentantes()

            ' Only row 0 of tbmodelo is read; any further rows are ignored.
            txtEjercicio.Text = tbmodelo.Rows(0)("ejercicio")

            progreso += 1
            frmProgreso.progreso(progreso)
            ' Each block below follows the same pattern: advance the bar by one, then copy the
            ' column into the field with the identical name. Adding a box needs a matching column,
            ' a field, a new block and a higher Maximum.
            casilla01 = tbmodelo.Rows(0)("casilla01")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla02 = tbmodelo.Rows(0)("casilla02")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla03 = tbmodelo.Rows(0)("casilla03")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla04 = tbmodelo.Rows(0)("casilla04")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla05 = tbmodelo.Rows(0)("casilla05")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla06 = tbmodelo.Rows(0)("casilla06")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla21 = tbmodelo.Rows(0)("casilla21")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla22 = tbmodelo.Rows(0)("casilla22")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla23 = tbmodelo.Rows(0)("casilla23")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla24 = tbmodelo.Rows(0)("casilla24")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla25 = tbmodelo.Rows(0)("casilla25")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla26 = tbmodelo.Rows(0)("casilla26")

            progreso += 1
            frmProgreso.progreso(progreso)
            ' Boxes are copied in table order rather than numeric order. No value depends on
            ' another here, so reordering the blocks is harmless, but each one still counts toward
            ' the 96 steps.
            casilla545 = tbmodelo.Rows(0)("casilla545")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla546 = tbmodelo.Rows(0)("casilla546")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla547 = tbmodelo.Rows(0)("casilla547")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla548 = tbmodelo.Rows(0)("casilla548")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla551 = tbmodelo.Rows(0)("casilla551")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla552 = tbmodelo.Rows(0)("casilla552")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla27 = tbmodelo.Rows(0)("casilla27")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla28 = tbmodelo.Rows(0)("casilla28")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla29 = tbmodelo.Rows(0)("casilla29")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla30 = tbmodelo.Rows(0)("casilla30")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla33 = tbmodelo.Rows(0)("casilla33")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla34 = tbmodelo.Rows(0)("casilla34")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla35 = tbmodelo.Rows(0)("casilla35")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla36 = tbmodelo.Rows(0)("casilla36")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla599 = tbmodelo.Rows(0)("casilla599")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla600 = tbmodelo.Rows(0)("casilla600")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla601 = tbmodelo.Rows(0)("casilla601")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla602 = tbmodelo.Rows(0)("casilla602")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla43 = tbmodelo.Rows(0)("casilla43")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla44 = tbmodelo.Rows(0)("casilla44")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla47 = tbmodelo.Rows(0)("casilla47")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla190 = tbmodelo.Rows(0)("casilla190")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla191 = tbmodelo.Rows(0)("casilla191")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla603 = tbmodelo.Rows(0)("casilla603")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla604 = tbmodelo.Rows(0)("casilla604")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla605 = tbmodelo.Rows(0)("casilla605")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla606 = tbmodelo.Rows(0)("casilla606")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla48 = tbmodelo.Rows(0)("casilla48")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla49 = tbmodelo.Rows(0)("casilla49")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla196 = tbmodelo.Rows(0)("casilla196")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla197 = tbmodelo.Rows(0)("casilla197")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla611 = tbmodelo.Rows(0)("casilla611")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla612 = tbmodelo.Rows(0)("casilla612")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla613 = tbmodelo.Rows(0)("casilla613")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla614 = tbmodelo.Rows(0)("casilla614")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla50 = tbmodelo.Rows(0)("casilla50")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla51 = tbmodelo.Rows(0)("casilla51")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla214 = tbmodelo.Rows(0)("casilla214")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla215 = tbmodelo.Rows(0)("casilla215")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla627 = tbmodelo.Rows(0)("casilla627")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla628 = tbmodelo.Rows(0)("casilla628")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla629 = tbmodelo.Rows(0)("casilla629")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla630 = tbmodelo.Rows(0)("casilla630")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla56 = tbmodelo.Rows(0)("casilla56")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla57 = tbmodelo.Rows(0)("casilla57")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla220 = tbmodelo.Rows(0)("casilla220")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla221 = tbmodelo.Rows(0)("casilla221")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla631 = tbmodelo.Rows(0)("casilla631")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla632 = tbmodelo.Rows(0)("casilla632")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla633 = tbmodelo.Rows(0)("casilla633")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla634 = tbmodelo.Rows(0)("casilla634")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla58 = tbmodelo.Rows(0)("casilla58")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla59 = tbmodelo.Rows(0)("casilla59")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla587 = tbmodelo.Rows(0)("casilla587")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla588 = tbmodelo.Rows(0)("casilla588")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla635 = tbmodelo.Rows(0)("casilla635")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla636 = tbmodelo.Rows(0)("casilla636")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla637 = tbmodelo.Rows(0)("casilla637")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla638 = tbmodelo.Rows(0)("casilla638")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla597 = tbmodelo.Rows(0)("casilla597")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla598 = tbmodelo.Rows(0)("casilla598")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla639 = tbmodelo.Rows(0)("casilla639")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla62 = tbmodelo.Rows(0)("casilla62")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla64 = tbmodelo.Rows(0)("casilla64")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla65 = tbmodelo.Rows(0)("casilla65")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla84 = tbmodelo.Rows(0)("casilla84")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla85 = tbmodelo.Rows(0)("casilla85")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla86 = tbmodelo.Rows(0)("casilla86")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla95 = tbmodelo.Rows(0)("casilla95")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla97 = tbmodelo.Rows(0)("casilla97")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla98 = tbmodelo.Rows(0)("casilla98")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla662 = tbmodelo.Rows(0)("casilla662")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla99 = tbmodelo.Rows(0)("casilla99")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla103 = tbmodelo.Rows(0)("casilla103")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla104 = tbmodelo.Rows(0)("casilla104")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla105 = tbmodelo.Rows(0)("casilla105")

            progreso += 1
            frmProgreso.progreso(progreso)
            casilla110 = tbmodelo.Rows(0)("casilla110")

            progreso += 1
            frmProgreso.progreso(progreso)
            ' casilla108 is taken as stored in the saved row. It is not recomputed through
            ' totalvolumendeoperaciones, so it keeps whatever total was saved, even if the other
            ' boxes differ.
            casilla108 = tbmodelo.Rows(0)("casilla108")

            progreso += 1
            frmProgreso.progreso(progreso)
            ' casilla230 likewise comes from the saved row; adquisicionesinterioresexentas is not
            ' called while loading.
            casilla230 = tbmodelo.Rows(0)("casilla230")

            progreso += 1
            frmProgreso.progreso(progreso)
            ' cargarModelo runs only after every casilla field has been assigned, so anything it
            ' does sees the complete loaded set. The step after it brings the bar to 96.
            cargarModelo()

            progreso += 1
            frmProgreso.progreso(progreso)
        End If

        ' Reached whether or not rows were loaded, so the progress window never stays open after a
        ' normal return.
        frmProgreso.Close()

    End Sub

    ''' <summary>
    ''' Recomputes casilla230 as the summed base of ledger entries in calendar year año whose
    ''' operation type matches the received, VAT-exempt domestic types in operaciones_fiscales.
    ''' </summary>
    Private Sub adquisicionesinterioresexentas(año As Integer)

        ' where starts as Nothing; VB treats Nothing as equal to "" in the comparison below and as
        ' empty when concatenating, so the first pass opens the group.
        Dim where As String

        Dim tbsiglas As DataTable = consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='Interiores Exentas de I.V.A.' And origen='Fact. Recibida'", bdComunServer)

        ' Builds one OR group from the matching operation ids. For ids 4 and 7 the result is " AND
        ' ( cont_apuntes.idtipooperacion=4 OR cont_apuntes.idtipooperacion=7)".
        For i = 0 To tbsiglas.Rows.Count - 1
            If where = "" Then
                where &= " AND ("
            Else
                where &= " OR "
            End If
            where &= " cont_apuntes.idtipooperacion=" & tbsiglas.Rows(i)("id") & ""
        Next
        ' The parenthesis is closed only if it was opened. When no operation types match, no type
        ' filter is added, and the sum covers every basecalculo=1 entry in the year.
        If where <> "" Then where &= ")"

        ' For año = Y the date range is 'Y-01-01' to 'Y-12-31'. The join to cont_subcuentas adds
        ' no columns but keeps only entries whose subaccount exists. Only entries flagged
        ' basecalculo=1 are summed.
        tbAdquisicionesinterioresexentas = consultar("SELECT SUM(cont_apuntes.importe) base FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' " & where & " And cont_apuntes.basecalculo=1", bdEmpresaServer)

        If tbAdquisicionesinterioresexentas.Rows.Count > 0 Then
            ' SUM over zero matching rows still returns one row, with a NULL base. In that case
            ' casilla230 keeps its previous value instead of being set to zero.
            If Not IsDBNull(tbAdquisicionesinterioresexentas.Rows(0)("base")) Then
                casilla230 = tbAdquisicionesinterioresexentas.Rows(0)("base")
            End If
        End If

    End Sub

    Private Sub totalvolumendeoperaciones()
        ' Plain addition of five fields, with no database access. For example, casilla99 = 1000,
        ' casilla110 = 200 and the others 0 give casilla108 = 1200. It must be called after
        ' casilla110 and the other addends are final.
        casilla108 = casilla99 + casilla103 + casilla104 + casilla105 + casilla110
    End Sub

    ''' <summary>
    ''' Recomputes casilla110 with the same year and filter logic as adquisicionesinterioresexentas.
    ''' It selects issued-invoice operation types described as not subject or reverse charge.
    ''' </summary>
    Private Sub operacionesnosujetasporreglasdelocalizacionoconinversiondelsujetopasivo(año As Integer)

        ' Same Nothing-as-empty behaviour as in the previous helper: the first matching id opens
        ' the " AND (" group.
        Dim where As String

        Dim tbsiglas As DataTable = consultar("SELECT * FROM operaciones_fiscales WHERE descripcion='No sujetas o Inv. Sujeto Pasivo' And origen='Fact. Expedida'", bdComunServer)

        For i = 0 To tbsiglas.Rows.Count - 1
            If where = "" Then
                where &= " AND ("
            Else
                where &= " OR "
            End If
            where &= " cont_apuntes.idtipooperacion=" & tbsiglas.Rows(i)("id") & ""
        Next
        ' Without any matching operation types the filter is dropped, and the sum spans all
        ' basecalculo=1 entries for the year.
        If where <> "" Then where &= ")"

        ' Same year range and join as the exempt-acquisitions query, run against the company
        ' database rather than the shared one.
        tbOperacionesnosujetasporreglasdelocalizacionoconinversiondelsujetopasivo = consultar("SELECT SUM(cont_apuntes.importe) base FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id WHERE cont_asientos.fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' " & where & " And cont_apuntes.basecalculo=1", bdEmpresaServer)

        If tbOperacionesnosujetasporreglasdelocalizacionoconinversiondelsujetopasivo.Rows.Count > 0 Then
            ' A NULL sum, meaning no matching entries, leaves casilla110 unchanged, so a value
            ' from an earlier load or calculation survives.
            If Not IsDBNull(tbOperacionesnosujetasporreglasdelocalizacionoconinversiondelsujetopasivo.Rows(0)("base")) Then
                ' The box gets the opposite sign of the ledger sum: a summed base of -500 stores
                ' 500 in casilla110, which then feeds totalvolumendeoperaciones with that sign.
                casilla110 = -tbOperacionesnosujetasporreglasdelocalizacionoconinversiondelsujetopasivo.Rows(0)("base")
            End If
        End If

    End Sub

End Class
