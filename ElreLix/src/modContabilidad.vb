' Generates and maintains double-entry bookkeeping in MySQL: entry headers in cont_asientos, their
' lines in cont_apuntes and the subaccounts they post to in cont_subcuentas. The entries come from
' issued and received invoices, collections, payments, payroll and capital-income settlements, and
' further helpers fill the entry editor's ListView. The document-posting routines all follow one
' order: find the asiento by origen and idorigen, then either update its header and delete its old
' lines or insert a new header, and only then insert fresh lines, so re-posting a document
' replaces its lines instead of duplicating them. Lines use positive importe for debe and negative
' for haber, and their subaccounts mostly come from idSubcuentaPorIdOrigen, which creates a
' missing subaccount with the next free code. In the ListView, column 1 holds the subaccount id, 2
' its label, 3 the line concept, 4 debe and 5 haber.
Imports MySql.Data.MySqlClient

Module modContabilidad
    ''' <summary>
    ''' Total length of a padded account code. formatoCuentaContable fills the gap between the group
    ''' and the subaccount suffix with zeros up to this length, so changing it changes every code
    ''' built or looked up through that function.
    ''' </summary>
    Public DIGITOSCUENTACONTABLE As Integer = 8

    ''' <summary>
    ''' Hand-off value that importarRemesa reads after frmListadoRemesas closes; only a non-zero
    ''' value makes it import that remesa. This module itself only reads it.
    ''' </summary>
    Friend idRemesaImportacion As Integer = 0
    ''' <summary>
    ''' Same hand-off for importarPagoNominas and frmListadoRemesasNominas: a non-zero id selects
    ''' the payroll remesa whose payments are expanded into lines.
    ''' </summary>
    Friend idPagoNominasImportacion As Integer = 0

    ''' <summary>
    ''' Turns a dotted code into a fixed-length one. The part before the dot is the group and the
    ''' part after it the subaccount number, and zeros are inserted between them until the total
    ''' reaches DIGITOSCUENTACONTABLE.
    ''' </summary>
    Friend Function formatoCuentaContable(cuenta As String) As String
        Dim contador As Integer = DIGITOSCUENTACONTABLE
        Dim grupo As String
        Dim subcuenta As String
        ' Split always yields at least one element, so grupo is the whole input when there is no
        ' dot; a missing second element is caught below and becomes an empty suffix.
        Dim cuenta1 = cuenta.Split(".")

        Try
            grupo = cuenta1(0)
        Catch ex As Exception
            grupo = ""
        End Try

        Try
            subcuenta = cuenta1(1)
        Catch ex As Exception
            subcuenta = ""
        End Try


        ' Appends one '0' character per missing digit. With 8 digits, '430.1' needs 8 - (3+1) = 4
        ' zeros and gives '430'+'0000'+'1' = '43000001', while '572' gets five zeros and gives
        ' '57200000'. If group and suffix already reach the length, the range is empty and nothing
        ' is padded.
        For i As Integer = 1 To contador - (grupo.Length + subcuenta.Length)
            grupo &= 0
        Next

        ' Codes longer than DIGITOSCUENTACONTABLE come back unshortened, just without the dot.
        formatoCuentaContable = grupo & subcuenta
    End Function
    ''' <summary>
    ''' Finds the account in cont_cuentas that a subaccount code belongs to. Candidate accounts
    ''' share its first three characters, and a row is accepted when the subaccount code begins with
    ''' that account's trimmed code. Returns Nothing when no row matches.
    ''' </summary>
    Friend Function CuentaContable(subcuenta As String) As Cuenta
        Dim cuentaEncontrada As Cuenta = Nothing

        ' The code needs at least three characters for Substring. The LIKE prefix only narrows the
        ' candidates; the real test is in the loop.
        Dim tbl = consultar("SELECT * FROM cont_cuentas WHERE cuenta LIKE '" & subcuenta.Substring(0, 3) & "%'", bdEmpresaServer)

        Dim tama As Integer = tbl.Rows.Count

        If tama > 0 Then
            For i As Integer = 0 To tama - 1
                ' Takes as many characters as the stored account has, so '4751' against '47510003'
                ' compares '4751' with '4751'. The loop does not stop on a hit, so when several
                ' accounts match (say '475' and '4751') the one appearing later in the result set
                ' wins. A stored account longer than the subaccount makes Substring throw.
                If subcuenta.Substring(0, tbl.Rows(i).Item("cuenta").ToString.Trim.Length) =
                        tbl.Rows(i).Item("cuenta").ToString.Trim Then
                    cuentaEncontrada = New Cuenta(tbl.Rows(i).Item("id"), tbl.Rows(i).Item("cuenta"), tbl.Rows(i).Item("descripcion"),
                        tbl.Rows(i).Item("subgrupo"), tbl.Rows(i).Item("grupo"))
                End If
            Next
        End If

        Return cuentaEncontrada
    End Function
    ''' <summary>
    ''' Returns True when the code is still free and False when a cont_subcuentas row already has
    ''' exactly this code, so callers read True as "may be created".
    ''' </summary>
    Friend Function comprobarDuplicidadCuenta(subcuenta As String) As Boolean
        comprobarDuplicidadCuenta = True
        Dim Tabla As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & subcuenta & "'", bdEmpresaServer)
        If Tabla.Rows.Count > 0 Then
            comprobarDuplicidadCuenta = False
        End If
    End Function
    ''' <summary>
    ''' Looks for an existing customer or supplier subaccount in the same group that belongs to a
    ''' party with the given CIF and returns its code. Returns an empty string if there is none or
    ''' if the group is not 430, 440, 400 or 410.
    ''' </summary>
    Friend Function comprobarDuplicidadCif(subcuenta As String, cif As String) As String
        comprobarDuplicidadCif = ""
        ' Only the three-digit group matters from here on, and a code shorter than three
        ' characters throws. Groups 430 and 440 join ing_clientes, and 400 and 410 join
        ' gast_proveedores, in each case through cont_subcuentas.idorigen.
        subcuenta = subcuenta.Substring(0, 3)
        Select Case subcuenta
            Case "430"
                ' The CIF is escaped through textoSql before it goes into the quoted literal. When
                ' several subaccounts match, the first returned row is used.
                Dim Tabla As DataTable = consultar("SELECT * FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id WHERE subcuenta LIKE '" & subcuenta & "%' AND ing_clientes.cif='" & textoSql(cif) & "' ", bdEmpresaServer)
                If Tabla.Rows.Count > 0 Then
                    comprobarDuplicidadCif = Tabla.Rows(0).Item("subcuenta")
                End If
            Case "440"
                Dim Tabla As DataTable = consultar("SELECT * FROM cont_subcuentas JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id WHERE subcuenta LIKE '" & subcuenta & "%' AND ing_clientes.cif='" & textoSql(cif) & "' ", bdEmpresaServer)
                If Tabla.Rows.Count > 0 Then
                    comprobarDuplicidadCif = Tabla.Rows(0).Item("subcuenta")
                End If
            Case "400"
                Dim Tabla As DataTable = consultar("SELECT * FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE subcuenta LIKE '" & subcuenta & "%' AND gast_proveedores.cif='" & textoSql(cif) & "' ", bdEmpresaServer)
                If Tabla.Rows.Count > 0 Then
                    comprobarDuplicidadCif = Tabla.Rows(0).Item("subcuenta")
                End If
            Case "410"
                Dim Tabla As DataTable = consultar("SELECT * FROM cont_subcuentas JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE subcuenta LIKE '" & subcuenta & "%' AND gast_proveedores.cif='" & textoSql(cif) & "' ", bdEmpresaServer)
                If Tabla.Rows.Count > 0 Then
                    comprobarDuplicidadCif = Tabla.Rows(0).Item("subcuenta")
                End If
        End Select
    End Function
    ''' <summary>
    ''' Keeps a short most-recently-used list of line concepts per subaccount in
    ''' cont_subcuentas_conceptos, ordered by prioridad with 1 as the most recent. Blank concepts
    ''' are ignored.
    ''' </summary>
    Friend Sub guardarConceptoCuenta(idSubCuenta As String, concepto As String)
        If concepto.Trim <> "" Then
            Dim num As Integer = 2
            Dim nuevaLinea As Boolean = True
            ' Rows come back in their current priority order, which the loop below relies on to
            ' renumber them.
            Dim Tabla As DataTable = consultar("SELECT * FROM cont_subcuentas_conceptos WHERE idsubcuenta=" & idSubCuenta & " ORDER BY prioridad", bdEmpresaServer)
            ' A row equal to the concept is promoted to priority 1, and every other row is
            ' renumbered 2, 3, ... in its previous order. Example: A(1), B(2), C(3) with concept C
            ' gives C=1, A=2, B=3. The comparison is exact, so a concept differing only in case or
            ' spacing counts as new.
            For i As Integer = 0 To Tabla.Rows.Count - 1
                If concepto = Tabla.Rows(i).Item("concepto") Then
                    execSql("UPDATE cont_subcuentas_conceptos SET prioridad=1 WHERE id=" & Tabla.Rows(i).Item("id") & "", bdEmpresaServer)
                    nuevaLinea = False
                Else
                    execSql("UPDATE cont_subcuentas_conceptos SET prioridad=" & num & " WHERE id=" & Tabla.Rows(i).Item("id") & "", bdEmpresaServer)
                    num += 1
                End If
            Next
            ' With exactly five stored rows, the fifth row of the original order is removed. That
            ' is the row a new concept would push to priority 6, so the list stays at five
            ' entries.
            If Tabla.Rows.Count = 5 Then
                execSql("DELETE FROM cont_subcuentas_conceptos WHERE id=" & Tabla.Rows(4).Item("id") & "", bdEmpresaServer)

            End If
            ' Only a concept not found above is inserted, directly at priority 1, and it is passed
            ' as parameter @p0 rather than concatenated.
            If nuevaLinea Then
                execSql("INSERT INTO cont_subcuentas_conceptos (idsubcuenta, concepto, prioridad) VALUES (" & idSubCuenta & ", @p0, 1) ", bdEmpresaServer, concepto)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Suggests the balancing line for an entry being edited in the ListView. When the first row's
    ''' text column is empty, it adds up debe (column 4) and haber (column 5) of all rows and
    ''' returns '|concept|debe|haber|', with only the side needed to square the entry filled. Any
    ''' other case returns an empty string.
    ''' </summary>
    Friend Function asistente(lvAsiento As ListView) As String
        ' The ListView must hold at least one row, because row 0 is read unconditionally.
        Dim cuenta = lvAsiento.Items(0).Text
        Dim salida As String = ""
        If cuenta = "" Then
            Dim debe As Double = 0
            Dim haber As Double = 0
            Dim pendiente As Double = 0
            ' Blank cells are skipped. Non-blank ones are converted from their displayed text to
            ' Double by implicit conversion, so they must be numbers in the current culture's
            ' format.
            For i As Integer = 0 To lvAsiento.Items.Count - 1
                If lvAsiento.Items(i).SubItems(4).Text <> "" Then
                    debe += lvAsiento.Items(i).SubItems(4).Text
                End If
                If lvAsiento.Items(i).SubItems(5).Text <> "" Then
                    haber += lvAsiento.Items(i).SubItems(5).Text
                End If
            Next
            ' A positive result means debe exceeds haber.
            pendiente = debe - haber
            Dim importetotalDebe As String = ""
            Dim importetotalHaber As String = ""
            ' More haber than debe needs the difference in debe, and vice versa. Example: debe 150
            ' and haber 100 give pendiente 50, which goes in the haber slot. A balanced entry
            ' (pendiente 0) leaves both slots empty.
            Select Case True
                Case pendiente < 0
                    importetotalDebe = FormatNumber(Math.Abs(pendiente))
                Case pendiente > 0
                    importetotalHaber = FormatNumber(Math.Abs(pendiente))
            End Select
            ' The concept is copied from column 3 of the last row, so the suggested line reuses
            ' the latest description. Pipes separate the four fields and also open and close the
            ' string.
            salida = "|" & lvAsiento.Items(lvAsiento.Items.Count - 1).SubItems(3).Text & "|" & importetotalDebe & "|" & importetotalHaber & "|"

        End If
        asistente = salida
    End Function
    ''' <summary>
    ''' Proposes the counterpart account for a customer or supplier subaccount from its three-digit
    ''' group. 430 uses the activity's cuentaIngresos or 700, 440 uses 750, 400 uses the activity's
    ''' cuentaGastos or 600, and 410 uses 629, each padded by formatoCuentaContable. Empty input or
    ''' any other group returns an empty string.
    ''' </summary>
    Friend Function cargarContrapartida(subcuenta As String, rwActividad As DataRow) As String
        cargarContrapartida = ""
        If subcuenta <> "" Then
            ' A non-empty code shorter than three characters throws here.
            subcuenta = subcuenta.Substring(0, 3)

            Select Case subcuenta
                Case "430"
                    Dim ingresos As String = "700"
                    ' Only the 430 and 400 branches read rwActividad, so it can be any row that
                    ' has cuentaIngresos and cuentaGastos columns; a null column keeps the
                    ' default. Example: 430 with a null cuentaIngresos returns '70000000'.
                    If Not IsDBNull(rwActividad("cuentaIngresos")) Then
                        ingresos = rwActividad("cuentaIngresos")
                    End If
                    cargarContrapartida = formatoCuentaContable(ingresos)
                Case "440"
                    cargarContrapartida = formatoCuentaContable("750")
                Case "400"
                    Dim gastos = "600"
                    If Not IsDBNull(rwActividad("cuentaGastos")) Then
                        gastos = rwActividad("cuentaGastos")
                    End If
                    cargarContrapartida = formatoCuentaContable(gastos)
                Case "410"
                    cargarContrapartida = formatoCuentaContable("629")
            End Select
        End If
    End Function
    ''' <summary>
    ''' Loads a subaccount by exact code into a SubCuenta, adding the plan-of-accounts description
    ''' of its group and a document-type label. If the subaccount does not exist, the user is asked
    ''' whether to create it; on yes, frmEditarSubCuenta opens modally with the code filled in and
    ''' the table is read again. Returns Nothing when the user declines or the form did not create
    ''' it.
    ''' </summary>
    Friend Function cargarSubcuenta(strCuenta As String) As SubCuenta
        cargarSubcuenta = Nothing
        Dim concepto As String = ""
        Dim origen As String = "Apunte"
        ' The label defaults to 'Apunte'. Groups 430/440 map to 'Fact. Expedida' and 400/410 to
        ' 'Fact. Recibida', the same origen strings the posting routines store on cont_asientos.
        If strCuenta.Length >= 3 Then
            Select Case strCuenta.Substring(0, 3)
                Case "430"
                    origen = "Fact. Expedida"
                Case "440"
                    origen = "Fact. Expedida"
                Case "400"
                    origen = "Fact. Recibida"
                Case "410"
                    origen = "Fact. Recibida"
            End Select
        End If

        ' The group description comes from pgc2008 in the common database, matched by the first
        ' three characters, and the first matching row wins. This line needs at least three
        ' characters even though the Select above guards shorter input.
        Dim tblPGC = consultar("SELECT * FROM pgc2008 WHERE cuenta Like '" & strCuenta.Substring(0, 3) & "%'", bdComunServer)

        If tblPGC.Rows.Count > 0 Then
            concepto = tblPGC.Rows(0).Item("descripcion")
        End If

        ' Exact match on the full code, so the code is expected to be padded already.
        Dim tblSubCuentas = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta ='" & strCuenta & "'", bdEmpresaServer)

        If tblSubCuentas.Rows.Count > 0 Then
            Dim contraPartida As String = ""
            Dim iva As String = ""
            Dim retencion As String = ""
            Dim modelos As String = ""
            ' Nullable columns default to empty strings before they are handed to the SubCuenta
            ' constructor.
            If Not IsDBNull(tblSubCuentas.Rows(0).Item("contrapartida")) Then
                contraPartida = tblSubCuentas.Rows(0).Item("contrapartida")
            End If
            If Not IsDBNull(tblSubCuentas.Rows(0).Item("tipoiva")) Then
                iva = tblSubCuentas.Rows(0).Item("tipoiva")
            End If
            If Not IsDBNull(tblSubCuentas.Rows(0).Item("tiporetencion")) Then
                retencion = tblSubCuentas.Rows(0).Item("tiporetencion")
            End If
            If Not IsDBNull(tblSubCuentas.Rows(0).Item("modelos")) Then
                modelos = tblSubCuentas.Rows(0).Item("modelos")
            End If
            ' Two concepts are passed: the subaccount's own concepto from the row and the group
            ' description found in pgc2008. Likewise, both the stored origen and the computed
            ' label are passed.
            cargarSubcuenta = New SubCuenta(tblSubCuentas.Rows(0).Item("id"), tblSubCuentas.Rows(0).Item("idorigen"), tblSubCuentas.Rows(0).Item("idtipooperacion"), tblSubCuentas.Rows(0).Item("subcuenta"),
                                            tblSubCuentas.Rows(0).Item("concepto"), concepto, tblSubCuentas.Rows(0).Item("origen"), origen, contraPartida, iva, retencion, modelos, tblSubCuentas.Rows(0).Item("recargo"))
        Else

            ' The dialog is modal, so execution resumes only after the form closes; that is why
            ' the table can be queried again straight after ShowDialog.
            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                With frmEditarSubCuenta
                    .txtSubCuenta.Text = strCuenta
                    .cargarIvasRetenciones()
                    .ShowDialog()
                End With
                tblSubCuentas = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta ='" & strCuenta & "'", bdEmpresaServer)
                If tblSubCuentas.Rows.Count > 0 Then
                    Dim contraPartida As String = ""
                    Dim iva As String = ""
                    Dim retencion As String = ""
                    Dim modelos As String = ""
                    ' In this path recargo is always passed as False instead of the stored column.
                    Dim recargo As Boolean = False
                    If Not IsDBNull(tblSubCuentas.Rows(0).Item("contrapartida")) Then
                        contraPartida = tblSubCuentas.Rows(0).Item("contrapartida")
                    End If
                    If Not IsDBNull(tblSubCuentas.Rows(0).Item("tipoiva")) Then
                        iva = tblSubCuentas.Rows(0).Item("tipoiva")
                    End If
                    If Not IsDBNull(tblSubCuentas.Rows(0).Item("tiporetencion")) Then
                        retencion = tblSubCuentas.Rows(0).Item("tiporetencion")
                    End If
                    If Not IsDBNull(tblSubCuentas.Rows(0).Item("modelos")) Then
                        modelos = tblSubCuentas.Rows(0).Item("modelos")
                    End If
                    cargarSubcuenta = New SubCuenta(tblSubCuentas.Rows(0).Item("id"), tblSubCuentas.Rows(0).Item("idorigen"), tblSubCuentas.Rows(0).Item("idtipooperacion"), tblSubCuentas.Rows(0).Item("subcuenta"),
                                            tblSubCuentas.Rows(0).Item("concepto"), concepto, tblSubCuentas.Rows(0).Item("origen"), origen, contraPartida, iva, retencion, modelos, recargo)
                End If
            End If
        End If


    End Function
    Friend Function NuevaCuenta(subCuenta As String, concepto As String) As Integer

        Dim nombreGrupo As String = ""
        Dim nombreCuenta As String = ""

        Dim tblcuentas = consultar("SELECT * FROM cont_cuentas WHERE cuenta LIKE '" & subCuenta.Substring(0, 2) & "%'", bdEmpresaServer)

        If tblcuentas.Rows.Count > 0 Then
            nombreGrupo = tblcuentas.Rows(0).Item("subgrupo")
            nombreCuenta = tblcuentas.Rows(0).Item("grupo")
        End If

        ' The insert and LAST_INSERT_ID run in one command, so the id read back is that of this
        ' insert. Only the first three characters of the code become the account.
        Dim cuenta As Integer = consultar("INSERT INTO cont_cuentas (descripcion, subgrupo, cuenta, grupo) VALUES (@p0, '" & nombreGrupo & "', '" & subCuenta.Substring(0, 3) & "', '" & nombreCuenta & "'); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer, concepto).Rows(0).Item("MaxDeId")
        Return cuenta


    End Function
    Friend Function nuevaSubcuenta(tipoDocumento As String) As String

    End Function
    ''' <summary>
    ''' Fills a ComboBox with fiscal operation types for a document type. An empty type yields one
    ''' blank row with id 0. Otherwise the operaciones_fiscales rows whose origen equals the type
    ''' are loaded in id order, preceded by that blank row when valor0 is True.
    ''' </summary>
    Friend Sub operacionesFiscales(txtTipoOperacion As Windows.Forms.ComboBox, tipoDocumento As String, valor0 As Boolean)
        Dim Tabla As New DataTable("operaciones_fiscales")
        Tabla.Columns.Add("id", GetType(Integer))
        Tabla.Columns.Add("descripcion")
        Dim rwT As DataRow = Tabla.NewRow()
        If tipoDocumento = "" Then
            rwT = Tabla.NewRow()
            rwT("id") = 0
            rwT("descripcion") = ""
            Tabla.Rows.Add(rwT)
        Else


            ' Rows come from the common database and are copied one by one into the local table,
            ' so the blank row can be put in front of them.
            Dim Tabla0 As DataTable = consultar("SELECT * FROM operaciones_fiscales WHERE origen='" & tipoDocumento & "' ORDER BY id ", bdComunServer)
            If valor0 Then
                rwT = Tabla.NewRow()
                rwT("id") = 0
                rwT("descripcion") = ""
                Tabla.Rows.Add(rwT)
            End If
            For i As Integer = 0 To Tabla0.Rows.Count - 1
                rwT = Tabla.NewRow()
                rwT("id") = Tabla0.Rows(i).Item("id")
                rwT("descripcion") = Tabla0.Rows(i).Item("descripcion")
                Tabla.Rows.Add(rwT)
            Next
        End If
        ' The whole table is bound as the data source: SelectedValue then yields the id and the
        ' text shows descripcion, with 0 standing for no selection.
        txtTipoOperacion.DataSource = Tabla
        txtTipoOperacion.ValueMember = "id"
        txtTipoOperacion.DisplayMember = "descripcion"
    End Sub
    ''' <summary>
    ''' Returns the id of the tax subaccount to pair with a base line. Concepto 'iva' or 're' with a
    ''' counterpart starting with 7 picks 477, and anything else picks 472; 'ret' picks 473 for a 7
    ''' counterpart and 4751 otherwise. Each code is padded (so '4751' becomes '47510000') and
    ''' loaded through cargarSubcuenta, which may ask the user to create it.
    ''' </summary>
    Friend Function idSubCuentaPorContrapartida(contrapartida As String, concepto As String) As Integer
        Dim subcuentaContrapartida As SubCuenta = Nothing
        Select Case concepto
            Case "iva"
                ' Only the first digit of the counterpart matters, so the counterpart must not be
                ' empty. Digit 6 and any digit other than 7 take the same branch.
                Select Case contrapartida.Substring(0, 1)
                    Case "6"
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("472"))
                    Case "7"
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("477"))
                    Case Else
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("472"))
                End Select
            Case "re"
                Select Case contrapartida.Substring(0, 1)
                    Case "6"
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("472"))
                    Case "7"
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("477"))
                    Case Else
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("472"))
                End Select
            Case "ret"
                Select Case contrapartida.Substring(0, 1)
                    Case "6"
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("4751"))
                    Case "7"
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("473"))
                    Case Else
                        subcuentaContrapartida = cargarSubcuenta(formatoCuentaContable("4751"))
                End Select
        End Select
        ' A concepto other than the three handled, or a subaccount the user chose not to create,
        ' leaves the variable Nothing, and reading Id then throws.
        Return subcuentaContrapartida.Id
    End Function
    ''' <summary>
    ''' Undoes the matching (cotejo) of every line in an asiento. For each of its lines with a
    ''' non-zero idcontejo, all lines carrying that same match id are reset to 0, which also frees
    ''' the partner lines in other asientos.
    ''' </summary>
    Friend Sub quitarCotejos(idAsiento As Integer)
        Dim tblApuntes As DataTable = consultar("SELECT * FROM cont_apuntes WHERE idasiento=" & idAsiento & " AND idcontejo<>0", bdEmpresaServer)
        For i As Integer = 0 To tblApuntes.Rows.Count - 1
            execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & tblApuntes.Rows(i).Item("idcontejo") & "", bdEmpresaServer)
        Next
    End Sub
    ''' <summary>
    ''' Posts an issued invoice as an asiento with origen 'Fact. Expedida' and idorigen equal to the
    ''' invoice id. It writes one debit line to the customer's 430 subaccount for the invoice total.
    ''' Then, per IVA/retention group, it writes credits to 700 for the base and to 477 for the IVA
    ''' quota, an optional surcharge line, and a credit to 473 for the retention. Nothing is written
    ''' if the invoice has no group with a non-zero base.
    ''' </summary>
    Friend Sub facturaIngresos(idFactura As Integer)
        ' Invoice lines are grouped by IVA and retention rate, so each rate pair becomes one row
        ' with summed base, IVA quota and retention quota. HAVING keeps only this invoice and
        ' drops groups whose base adds up to zero. The regimen comes from the activity table in
        ' the shared database whose name is built from USUARIOSERVIDOR.
        Dim sql As String = "SELECT ing_facturaspartidas.idfactura, Sum(ing_facturaspartidas.total) base_imp, " &
            "ing_facturaspartidas.iva, Sum(ing_facturaspartidas.cuotaiva) AS SumaDecuotaiva, ing_facturas.recargo, " &
            "ing_facturaspartidas.retencion, SUM(ing_facturaspartidas.cuotaretencion) SumaDecuotaRetencion, " &
            "ing_facturas.fecha, ing_facturas.numero, ing_facturas.serie, ing_facturas.idactividad, ing_facturas.idcliente, " &
            "CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) cliente, ing_facturas.total, " &
            USUARIOSERVIDOR & "_god_comun.empresa_actividades.regimen,  ing_facturas.igic " &
    "FROM ing_facturas JOIN ing_facturaspartidas ON ing_facturas.Id = ing_facturaspartidas.idfactura JOIN ing_clientes ON ing_facturas.idcliente=ing_clientes.id JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_facturas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id " &
 "GROUP BY ing_facturaspartidas.idfactura, ing_facturaspartidas.iva, ing_facturaspartidas.retencion, ing_facturas.fecha, ing_facturas.numero, ing_facturas.serie, ing_facturas.idcliente " &
"HAVING (((ing_facturaspartidas.idfactura)=" & idFactura & ") And ((Sum( ing_facturaspartidas.total))<>0)) " &
"ORDER BY ing_facturaspartidas.iva "
        Dim rstFactura As DataTable = consultar(sql, bdEmpresaServer)
        If rstFactura.Rows.Count <> 0 Then
            Dim idasiento As Integer = 0
            ' An existing asiento for this invoice is reused, so re-posting an edited invoice
            ' keeps the same asiento id.
            Dim tblAsiento As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen='Fact. Expedida' AND idorigen=" & idFactura & "", bdEmpresaServer)
            If tblAsiento.Rows.Count > 0 Then
                idasiento = tblAsiento.Rows(0).Item("id")
            End If
            ' The date is converted once to the database format and is also passed to
            ' recargoValor, so the surcharge rate is looked up for the invoice date.
            Dim fecha As String = formatoFechaDb(rstFactura.Rows(0).Item("fecha"))
            Dim concepto As String = ""
            '===========================Cabecera==================================
            If idasiento = 0 Then
                ' The document number is numero followed by serie, passed as @p0. LAST_INSERT_ID
                ' in the same command returns the new header id that every line below needs.
                idasiento = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, documento, idactividad) VALUES ('" & fecha & "', 'Fact. Expedida', " & idFactura & ", " & rstFactura.Rows(0).Item("idcliente") & ", @p0, " & rstFactura.Rows(0).Item("idactividad") & "); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer, rstFactura.Rows(0).Item("numero") & rstFactura.Rows(0).Item("serie")).Rows(0).Item("MaxDeId")
            Else
                execSql("UPDATE cont_asientos SET fecha='" & formatoFechaDb(rstFactura.Rows(0).Item("fecha")) & "', idsujeto=" & rstFactura.Rows(0).Item("idcliente") & ", documento=@p0, idactividad=" & rstFactura.Rows(0).Item("idactividad") & " WHERE id=" & idasiento & "", bdEmpresaServer, rstFactura.Rows(0).Item("numero") & rstFactura.Rows(0).Item("serie"))
                ' Old lines are removed before the new ones are written; otherwise the asiento
                ' would hold both.
                execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idasiento & "", bdEmpresaServer)
            End If

            '============================================CLIENTE==========================
            Dim importe As String = "0"
            Dim basecalculo As String = "0"
            Dim iva As String = "0"
            Dim retencion As String = "0"
            Dim subcuenta As Integer = 0
            Dim linea = 0
            Dim modelos = "347"
            Dim tipoOperacion As Integer = 0

            ' Example: invoice 25 of a customer named X gives 'Fact. Expedida nº 25 X'.
            ' saldarPorCaja later recognises this prefix and rewrites it into a collection
            ' concept.
            concepto = "Fact. Expedida nº " & rstFactura.Rows(0).Item("numero") & " " & rstFactura.Rows(0).Item("cliente")
            importe = formatoDecimalDb(rstFactura.Rows(0).Item("total"))
            ' Finds or creates the subaccount under 430 tied to this customer id, naming it after
            ' the customer when it has to be created.
            subcuenta = idSubcuentaPorIdOrigen("430", rstFactura.Rows(0).Item("idcliente"), rstFactura.Rows(0).Item("cliente"))
            ' Values map by position. The literal false lands in the basecalculo column (base
            ' lines get true), while the variables basecalculo, iva and retencion fill the iva, re
            ' and ret columns. The customer line carries modelos 347 and linea 0.
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & tipoOperacion & ", false, '" & formatoDecimalDb(basecalculo) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(retencion) & "', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
            ' Flags the customer subaccount as unreviewed after each posting.
            execSql("UPDATE cont_subcuentas SET revisado=False WHERE id=" & subcuenta & "", bdEmpresaServer)

            ' All lines of one rate group share the same linea number, starting at 1. modelos is
            ' cleared after the customer line.
            linea += 1
            modelos = ""
            ' Worked example: one group with base 1000, IVA 21% and quota 210, in an invoice
            ' totalling 1210. It gives 430 +1210 on linea 0, then 700 -1000 and 477 -210 on linea
            ' 1, so debe and haber are both 1210.
            For i As Integer = 0 To rstFactura.Rows.Count - 1
                '========================Cuenta ingresos=====================
                subcuenta = idSubcuentaPorIdOrigen("700", 0, "")
                '------------------inserto registro-----------------
                importe = formatoDecimalDb(-rstFactura.Rows(i).Item("base_imp"))
                ' Despite its name, this variable holds the IVA rate of the group. It is written
                ' into the iva column and decides the operation type below.
                basecalculo = formatoDecimalDb(rstFactura.Rows(i).Item("iva"))
                ' When the invoice carries a surcharge, iva takes the rate that recargoValor
                ' returns for this IVA rate and date. That value is stored in the re column and
                ' used for the surcharge amount.
                If rstFactura.Rows(i).Item("recargo") <> 0 Then  'AÑADIDO 17-03-2025
                    iva = recargoValor(rstFactura.Rows(i).Item("iva"), fecha, 0)
                End If
                retencion = formatoDecimalDb(rstFactura.Rows(i).Item("retencion"))

                ' IGIC invoices get models 420/425/347 and operation type 3. Otherwise a non-zero
                ' rate gives type 1, with models 303/390/347 only for activities in the GENERAL
                ' regimen, and a zero rate gives type 4.
                If rstFactura.Rows(i).Item("igic") Then
                    modelos = "420,425,347"
                    tipoOperacion = 3
                Else
                    If Val(basecalculo) <> 0 Then
                        If rstFactura.Rows(0).Item("regimen") = "GENERAL" Then
                            modelos = "303,390,347"
                        End If
                        tipoOperacion = 1
                    Else
                        tipoOperacion = 4
                    End If
                End If
                ' The base line is marked true in basecalculo and credited with the negated base.
                ' It carries the rates so tax reports can use it.
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & tipoOperacion & ", true, '" & basecalculo & "', '" & formatoDecimalDb(iva) & "', '" & retencion & "', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
                ' The IVA line posts to the 477 subaccount with idorigen 0 and is skipped for a
                ' zero quota.
                If rstFactura.Rows(i).Item("SumaDecuotaiva") <> 0 Then
                    '========================Cuenta Iva=====================
                    subcuenta = idSubcuentaPorIdOrigen("477", 0, "")
                    '------------------inserto registro-----------------
                    importe = formatoDecimalDb(-rstFactura.Rows(i).Item("SumaDecuotaiva"))
                    execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & tipoOperacion & ", false, '" & basecalculo & "', '0', '0', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
                    ' The surcharge line reuses the 477 subaccount chosen just above. Example:
                    ' base 1000 with a surcharge rate of 5.2 gives -(1000 × 5.2) / 100 = -52.
                    If rstFactura.Rows(i).Item("recargo") <> 0 Then
                        importe = formatoDecimalDb(-((rstFactura.Rows(i).Item("base_imp") * iva) / 100))
                        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & tipoOperacion & ", false,  '0', '" & formatoDecimalDb(iva) & "', '0', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
                    End If

                End If
                ' Retention posts the negated summed retention quota to 473, storing the retention
                ' rate in ret and no models.
                If rstFactura.Rows(i).Item("SumaDecuotaRetencion") <> 0 Then
                    '========================Cuenta Retencion=====================
                    subcuenta = idSubcuentaPorIdOrigen("473", 0, "")
                    '------------------inserto registro-----------------
                    importe = formatoDecimalDb(-rstFactura.Rows(i).Item("SumaDecuotaRetencion"))
                    modelos = ""
                    execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & tipoOperacion & ", false,  '0',  '0', '" & retencion & "', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
                End If
                ' The next rate group gets the next linea number.
                linea += 1
            Next
            Encolar(idasiento)
        End If
    End Sub
    ''' <summary>
    ''' Classifies a foreign party's operation by its country. Customers default to 'Exportaciones'
    ''' and become 'Entregas intracomunitarias' for a listed EU country; suppliers default to
    ''' 'Importaciones' and become 'Adquisiciones Intracomunitarias de bienes'. Any other origen
    ''' returns an empty string.
    ''' </summary>
    Friend Function tipoOperacionExtranjero(ByVal pais As String, origen As String) As String
        ' The country must equal an entry exactly as written here, including accents and capitals.
        ' Entries are not trimmed after the split.
        Dim paisesCEE() As String = "AUSTRIA, BÉLGICA,BULGARIA,CHIPRE,REPÚBLICA CHECA,ALEMANIA,DINAMARCA,ESTONIA,GRECIA,FINLANDIA,FRANCIA,GRAN BRETAÑA,CROACIA,HUNGRIA,IRLANDA,ITALIA,LITUANIA,LUXENBURGO,LETONIA,MALTA,HOLANDA,POLONIA,PORTUGAL,RUMANÍA,SUECIA,ESLOVENIA,REPÚBLICA ESLOVACA".Split(",")
        Dim tipoOperacionActual As String = ""
        Select Case origen
            Case "cliente"
                tipoOperacionActual = "Exportaciones"
                For Each pais1 As String In paisesCEE
                    If pais1 = pais Then
                        tipoOperacionActual = "Entregas intracomunitarias"
                    End If
                Next
            Case "proveedor"
                tipoOperacionActual = "Importaciones"
                For Each pais1 As String In paisesCEE
                    If pais1 = pais Then
                        tipoOperacionActual = "Adquisiciones Intracomunitarias de bienes"
                        Exit For
                    End If
                Next
        End Select

        Return tipoOperacionActual
    End Function
    ''' <summary>
    ''' Posts a receipt collection as origen 'Cobro recibo'. The customer's 430 subaccount is
    ''' credited with the amount, and either cash (570) or the bank subaccount named by the
    ''' collection's fuente is debited, both on linea 0. The collection must exist, because row 0 is
    ''' read without a count check.
    ''' </summary>
    Friend Sub cobroFacturaIngresos(idcobro As Integer)
        Dim sql As String = "SELECT ing_reciboscobros.*, " &
            "CONCAT(ing_facturas.numero, ing_facturas.serie) numerofactura, ing_recibos.idcliente, " &
            "CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) cliente, ing_recibos.idactividad " &
    "FROM ing_reciboscobros " &
    "JOIN ing_recibos ON ing_reciboscobros.idrecibo=ing_recibos.id " &
    "JOIN ing_facturas ON ing_recibos.idfactura=ing_facturas.id " &
    "JOIN ing_clientes ON ing_facturas.idcliente=ing_clientes.id " &
    "WHERE ing_reciboscobros.id=" & idcobro & ""
        ' The query joins collection, receipt, invoice and customer to get the invoice number
        ' (numero plus serie), the customer name and the activity.
        Dim rstFactura As DataTable = consultar(sql, bdEmpresaServer)
        Dim idasiento As Integer = 0
        ' Same reuse rule as for invoices: an earlier asiento for this collection is updated and
        ' emptied rather than duplicated.
        Dim tblAsiento As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen='Cobro recibo' AND idorigen=" & idcobro & "", bdEmpresaServer)
        If tblAsiento.Rows.Count > 0 Then
            idasiento = tblAsiento.Rows(0).Item("id")
        End If
        Dim fecha As String = formatoFechaDb(rstFactura.Rows(0).Item("fecha"))
        Dim concepto As String = ""
        '===========================Cabecera==================================
        If idasiento = 0 Then
            idasiento = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, documento, idactividad) VALUES ('" & fecha & "', 'Cobro recibo', " & idcobro & ", '', " & rstFactura.Rows(0).Item("idactividad") & "); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0).Item("MaxDeId")
        Else
            execSql("UPDATE cont_asientos SET fecha='" & formatoFechaDb(rstFactura.Rows(0).Item("fecha")) & "', documento='', idactividad=" & rstFactura.Rows(0).Item("idactividad") & " WHERE id=" & idasiento & "", bdEmpresaServer)
            execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idasiento & "", bdEmpresaServer)
        End If

        '============================================CLIENTE==========================
        Dim importe As String = "0"
        Dim subcuenta As Integer = 0
        Dim linea = 0

        concepto = "COBRO N/FACTURA " & rstFactura.Rows(0).Item("numerofactura") & " " & rstFactura.Rows(0).Item("cliente")
        ' Negative, because the customer's receivable decreases.
        importe = formatoDecimalDb(-rstFactura.Rows(0).Item("importe"))
        subcuenta = idSubcuentaPorIdOrigen("430", rstFactura.Rows(0).Item("idcliente"), rstFactura.Rows(0).Item("cliente"))
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & linea & ") ", bdEmpresaServer, concepto)

        '============================================CAJA/BANCO==========================

        concepto = "COBRO N/FACTURA " & rstFactura.Rows(0).Item("numerofactura") & " " & rstFactura.Rows(0).Item("cliente")
        importe = formatoDecimalDb(-rstFactura.Rows(0).Item("importe"))
        ' The literal fuente 'CAJA' selects the cash subaccount. Any other value is treated as a
        ' bank account identifier and resolved or created by idIban.
        If rstFactura.Rows(0).Item("fuente") = "CAJA" Then
            subcuenta = idSubcuentaPorIdOrigen("570", 0, "")
        Else
            subcuenta = idIban(rstFactura.Rows(0).Item("fuente"))
        End If
        ' This assignment replaces the negated value computed above, so the bank line is a
        ' positive debit equal to the collected amount. Example: collecting 1210 gives 430 -1210
        ' and bank +1210.
        importe = formatoDecimalDb(rstFactura.Rows(0).Item("importe"))
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & linea & ") ", bdEmpresaServer, concepto)

    End Sub
    ''' <summary>
    ''' Posts a received invoice as origen 'Fact. Recibida'. The supplier subaccount is credited
    ''' with the total. Then, for each calculation row, the expense subaccount is debited with the
    ''' base, 472 is debited with the IVA and surcharge amounts, and 4751 is credited with the
    ''' retention. Nothing is written when the expense has no calculation rows.
    ''' </summary>
    Friend Sub facturaGastos(idFactura As Integer)

        ' Each gast_gastoscalculo row carries one base with its IVA, surcharge and retention
        ' rates, and the header columns repeat on every row.
        Dim sql As String = "SELECT gast_gastoscalculo.idgasto, gast_gastos.idtipogasto, " &
            "gast_gastoscalculo.base, gast_gastoscalculo.tipoiva, gast_gastoscalculo.tipore, gast_gastoscalculo.tiporet, " &
            "gast_gastos.fecha, gast_gastos.numero, gast_gastos.idactividad, gast_gastos.idproveedor, " &
            "CONCAT(gast_proveedores.nombre,' ',gast_proveedores.apellido1,' ',gast_proveedores.apellido2) proveedor, gast_gastos.total " &
    "FROM gast_gastos JOIN gast_gastoscalculo ON gast_gastos.id=gast_gastoscalculo.idgasto " &
    "JOIN gast_proveedores ON gast_gastos.idproveedor=gast_proveedores.id " &
    "WHERE gast_gastos.id=" & idFactura & ""
        Dim rstFactura As DataTable = consultar(sql, bdEmpresaServer)
        If rstFactura.Rows.Count <> 0 Then
            Dim idasiento As Integer = 0
            Dim tblAsiento As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen='Fact. Recibida' AND idorigen=" & idFactura & "", bdEmpresaServer)
            If tblAsiento.Rows.Count > 0 Then
                idasiento = tblAsiento.Rows(0).Item("id")
            End If
            Dim fecha As String = formatoFechaDb(rstFactura.Rows(0).Item("fecha"))
            Dim concepto As String = ""
            '===========================Cabecera==================================
            If idasiento = 0 Then

                ' The supplier's invoice number alone is the document, converted to text for
                ' parameter @p0.
                idasiento = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, documento, idactividad) VALUES ('" & fecha & "', 'Fact. Recibida', " & idFactura & ", " & rstFactura.Rows(0).Item("idproveedor") & ", @p0, " & rstFactura.Rows(0).Item("idactividad") & "); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer, rstFactura.Rows(0).Item("numero").ToString).Rows(0).Item("MaxDeId")

            Else
                execSql("UPDATE cont_asientos SET fecha='" & formatoFechaDb(rstFactura.Rows(0).Item("fecha")) & "', idsujeto=" & rstFactura.Rows(0).Item("idproveedor") & ", documento=@p0, idactividad=" & rstFactura.Rows(0).Item("idactividad") & " WHERE id=" & idasiento & "", bdEmpresaServer, rstFactura.Rows(0).Item("numero").ToString)
                execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idasiento & "", bdEmpresaServer)
            End If


            '============================================PROVEEDOR==========================
            Dim importe As String = "0"
            Dim basecalculo As String = "0"
            Dim iva As String = "0"
            Dim retencion As String = "0"
            Dim subcuenta As Integer = 0
            Dim linea = 0
            Dim modelos = "347"
            Dim tipoOperacion As Integer = 0

            concepto = "FACT. RECIBIDA Nº " & rstFactura.Rows(0).Item("numero") & " " & rstFactura.Rows(0).Item("proveedor")
            importe = formatoDecimalDb(-rstFactura.Rows(0).Item("total"))
            ' The expense type decides the supplier group: types 600 to 619 use 400, and 620 to
            ' 629 use 410. Any other type leaves subcuenta at 0.
            Select Case rstFactura.Rows(0).Item("idtipogasto")
                Case 600 To 619
                    subcuenta = idSubcuentaPorIdOrigen("400", rstFactura.Rows(0).Item("idproveedor"), rstFactura.Rows(0).Item("proveedor"))
                Case 620 To 629
                    subcuenta = idSubcuentaPorIdOrigen("410", rstFactura.Rows(0).Item("idproveedor"), rstFactura.Rows(0).Item("proveedor"))
            End Select

            ' Values map by position as in facturaIngresos: false goes in basecalculo, followed by
            ' the IVA, surcharge and retention rates, which are all still '0' for the supplier
            ' line.
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '" & tipoOperacion & "', false, '" & basecalculo & "', '" & iva & "', '" & retencion & "', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
            linea += 1
            ' Every row posts to the subaccount found by using the header's idtipogasto as an
            ' account code; type 628, for example, looks for a subaccount beginning 628 with
            ' idorigen 0. Example: base 1000, IVA 21% and retention 15% in a 1060 invoice give
            ' supplier -1060, expense +1000, 472 +210 and 4751 -150.
            For i As Integer = 0 To rstFactura.Rows.Count - 1
                '========================Cuenta gastos=====================
                subcuenta = idSubcuentaPorIdOrigen(rstFactura.Rows(0).Item("idtipogasto"), 0, "")
                '------------------inserto registro-----------------
                importe = formatoDecimalDb(rstFactura.Rows(i).Item("base"))
                ' As in facturaIngresos, the names are offset: basecalculo holds the IVA rate, iva
                ' the surcharge rate and retencion the retention rate, matching the iva, re and
                ' ret columns.
                basecalculo = formatoDecimalDb(rstFactura.Rows(i).Item("tipoiva"))
                iva = formatoDecimalDb(rstFactura.Rows(i).Item("tipore"))
                retencion = formatoDecimalDb(rstFactura.Rows(i).Item("tiporet"))

                ' A non-zero IVA rate gives operation type 10 with models 303 and 390; otherwise
                ' it is type 14 with no models. Unlike the issued side, the operation type is
                ' quoted as text in the insert.
                If Val(basecalculo) <> 0 Then
                    modelos = "303,390"
                    tipoOperacion = 10
                Else
                    modelos = ""
                    tipoOperacion = 14
                End If
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '" & tipoOperacion & "', true, '" & basecalculo & "', '" & iva & "', '" & retencion & "', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)

                '========================Cuenta Iva=====================
                If rstFactura.Rows(i).Item("tipoiva") <> 0 Then
                    ' The IVA and surcharge lines both post to the same 472 subaccount. The amount
                    ' is recomputed from base and rate, so 1000 × 21 / 100 = 210.
                    subcuenta = idSubcuentaPorIdOrigen("472", 0, "")
                    '------------------inserto registro-----------------
                    importe = formatoDecimalDb((rstFactura.Rows(i).Item("base") * rstFactura.Rows(i).Item("tipoiva")) / 100)
                    execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '" & tipoOperacion & "', false, '" & basecalculo & "', '0', '0', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
                    ' Surcharge is only considered inside the IVA branch, so a row with zero IVA
                    ' never produces a surcharge line.
                    If rstFactura.Rows(i).Item("tipore") <> 0 Then
                        Dim recargo As Double = rstFactura.Rows(i).Item("tipore")
                        importe = formatoDecimalDb((rstFactura.Rows(i).Item("base") * recargo) / 100)
                        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '" & tipoOperacion & "', false, '0', '" & iva & "', '0', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
                    End If
                End If
                ' Retention is credited to 4751 as a negative amount, so 1000 × 15 / 100 gives
                ' -150.
                If rstFactura.Rows(i).Item("tiporet") <> 0 Then
                    Dim recargo As String = formatoDecimalDb(rstFactura.Rows(i).Item("tiporet"))
                    '========================Cuenta Retencion=====================
                    subcuenta = idSubcuentaPorIdOrigen("4751", 0, "")
                    '------------------inserto registro-----------------
                    importe = formatoDecimalDb(-((rstFactura.Rows(i).Item("base") * rstFactura.Rows(i).Item("tiporet")) / 100))
                    execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, idtipooperacion, basecalculo, iva, re, ret, modelos, linea, idinmobilizado) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '" & tipoOperacion & "', false, '0',  '0', '" & retencion & "', '" & modelos & "', " & linea & ", 0) ", bdEmpresaServer, concepto)
                End If
                linea += 1
            Next
            Encolar(idasiento)
        End If
    End Sub
    ''' <summary>
    ''' Posts a supplier payment as origen 'Pago recibo'. The supplier subaccount (400 or 410 by
    ''' expense type, as in facturaGastos) is debited with the paid amount and cash or bank is
    ''' credited, both on linea 0. The payment row must exist.
    ''' </summary>
    Friend Sub pagoFacturaGastos(idpago As Integer)
        Dim sql As String = "SELECT gast_pagos.*, gast_gastos.idtipogasto, " &
            "CONCAT(gast_gastos.numero) numerofactura, gast_gastos.idproveedor, " &
            "CONCAT(gast_proveedores.nombre,' ', gast_proveedores.apellido1,' ', gast_proveedores.apellido2) proveedor, gast_recibos.idactividad " &
    "FROM gast_pagos " &
    "JOIN gast_recibos ON gast_pagos.idrecibo=gast_recibos.id " &
    "JOIN gast_gastos ON gast_recibos.idgasto=gast_gastos.id " &
    "JOIN gast_proveedores ON gast_gastos.idproveedor=gast_proveedores.id " &
    "WHERE gast_pagos.id=" & idpago & ""
        Dim rstFactura As DataTable = consultar(sql, bdEmpresaServer)
        Dim idasiento As Integer = 0
        ' An earlier asiento for this payment is reused; its header is refreshed and its lines
        ' deleted below.
        Dim tblAsiento As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen='Pago recibo' AND idorigen=" & idpago & "", bdEmpresaServer)
        If tblAsiento.Rows.Count > 0 Then
            idasiento = tblAsiento.Rows(0).Item("id")
        End If
        Dim fecha As String = formatoFechaDb(rstFactura.Rows(0).Item("fecha"))
        Dim concepto As String = ""
        '===========================Cabecera==================================
        If idasiento = 0 Then
            idasiento = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, documento, idactividad) VALUES ('" & fecha & "', 'Pago recibo', " & idpago & ", '', " & rstFactura.Rows(0).Item("idactividad") & "); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0).Item("MaxDeId")
        Else
            execSql("UPDATE cont_asientos SET fecha='" & formatoFechaDb(rstFactura.Rows(0).Item("fecha")) & "', documento='', idactividad=" & rstFactura.Rows(0).Item("idactividad") & " WHERE id=" & idasiento & "", bdEmpresaServer)
            execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idasiento & "", bdEmpresaServer)
        End If


        '============================================PROVEEDOR==========================
        Dim importe As String = "0"
        Dim subcuenta As Integer = 0
        Dim linea = 0

        concepto = "PAGO S/FACTURA " & rstFactura.Rows(0).Item("numerofactura") & " " & rstFactura.Rows(0).Item("proveedor")
        importe = formatoDecimalDb(rstFactura.Rows(0).Item("importe"))
        Select Case rstFactura.Rows(0).Item("idtipogasto")
            Case 600 To 619
                subcuenta = idSubcuentaPorIdOrigen("400", rstFactura.Rows(0).Item("idproveedor"), rstFactura.Rows(0).Item("proveedor"))
            Case 620 To 629
                subcuenta = idSubcuentaPorIdOrigen("410", rstFactura.Rows(0).Item("idproveedor"), rstFactura.Rows(0).Item("proveedor"))
        End Select
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & linea & ") ", bdEmpresaServer, concepto)


        '============================================CAJA/BANCO==========================

        concepto = "PAGO S/FACTURA " & rstFactura.Rows(0).Item("numerofactura") & " " & rstFactura.Rows(0).Item("proveedor")
        importe = formatoDecimalDb(-rstFactura.Rows(0).Item("importe"))
        If rstFactura.Rows(0).Item("fuente") = "CAJA" Then
            subcuenta = idSubcuentaPorIdOrigen("570", 0, "")
        Else
            subcuenta = idIban(rstFactura.Rows(0).Item("fuente"))
        End If
        ' Repeats the negation above, so the bank line is a credit. Example: paying 1060 gives
        ' supplier +1060 and bank -1060.
        importe = formatoDecimalDb(-rstFactura.Rows(0).Item("importe"))
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & linea & ") ", bdEmpresaServer, concepto)

    End Sub
    ''' <summary>
    ''' Returns the subaccount with the padded form of the given code, looked up so that '280'
    ''' becomes '28000000'. When it is missing, it is created with the id and description of the
    ''' first account sharing its three-digit prefix, or with id 0 and an empty concept when no such
    ''' account exists.
    ''' </summary>
    Friend Function buscarSubcuentaNeo(subcuent As String) As SubCuenta
        Dim subCuenta1 As String = formatoCuentaContable(subcuent)
        Dim subcuentaEncontrada As SubCuenta
        Dim Tabla As DataTable = consultar("SELECT  * FROM cont_subcuentas WHERE subcuenta='" & subCuenta1 & "'", bdEmpresaServer)
        If Tabla.Rows.Count > 0 Then
            ' Nullable columns are passed straight to the constructor here. The creation path
            ' below inserts empty strings for them, so the re-read row is complete.
            subcuentaEncontrada = New SubCuenta(Tabla.Rows(0).Item("id"), Tabla.Rows(0).Item("idorigen"), Tabla.Rows(0).Item("idtipooperacion"), Tabla.Rows(0).Item("subcuenta"),
                                      Tabla.Rows(0).Item("concepto"), Tabla.Rows(0).Item("concepto"),
                                      Tabla.Rows(0).Item("origen"), "", Tabla.Rows(0).Item("contrapartida"),
                                           Tabla.Rows(0).Item("tipoiva"),
                                      Tabla.Rows(0).Item("tiporetencion"), Tabla.Rows(0).Item("modelos"), False)
        Else
            Dim idcuenta As Integer = 0
            Dim concepto As String = ""
            Dim TablaCuenta As DataTable = consultar("SELECT * FROM cont_cuentas WHERE cuenta LIKE '" & subCuenta1.Substring(0, 3) & "%'", bdEmpresaServer)
            If TablaCuenta.Rows.Count > 0 Then
                idcuenta = TablaCuenta.Rows(0).Item("id")
                concepto = TablaCuenta.Rows(0).Item("descripcion")
            End If
            execSql("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, tiporetencion, modelos) VALUES (" & idcuenta & ", '" & subCuenta1 & "', '" & concepto & "', '', 0, '', 0, '', '', '')", bdEmpresaServer)
            ' Reading the row again by code gives the generated id. If the insert produced no row,
            ' the result stays Nothing.
            Tabla = consultar("SELECT  * FROM cont_subcuentas WHERE subcuenta='" & subCuenta1 & "'", bdEmpresaServer)
            If Tabla.Rows.Count > 0 Then
                subcuentaEncontrada = New SubCuenta(Tabla.Rows(0).Item("id"), Tabla.Rows(0).Item("idorigen"), Tabla.Rows(0).Item("idtipooperacion"), Tabla.Rows(0).Item("subcuenta"),
                                      Tabla.Rows(0).Item("concepto"), Tabla.Rows(0).Item("concepto"),
                                      Tabla.Rows(0).Item("origen"), "", Tabla.Rows(0).Item("contrapartida"), Tabla.Rows(0).Item("tipoiva"),
                                      Tabla.Rows(0).Item("tiporetencion"), Tabla.Rows(0).Item("modelos"), False)
            End If
        End If
        Return subcuentaEncontrada


    End Function
    ''' <summary>
    ''' Posts a payroll payment as origen 'Pago nomina'. The employee's 465 subaccount is debited
    ''' with the amount and cash or bank is credited, both on linea 0. The payment row must exist.
    ''' </summary>
    Friend Sub pagoNomina(idpago As Integer)
        Dim sql As String = "SELECT rrhh_pagos.*, rrhh_nominas.idobrero, " &
            "CONCAT(rrhh_obreros.nombre,' ', rrhh_obreros.apellido1,' ', rrhh_obreros.apellido2) personal, rrhh_recibos.idactividad " &
    "FROM rrhh_pagos " &
    "JOIN rrhh_recibos ON rrhh_pagos.idrecibo=rrhh_recibos.id " &
    "JOIN rrhh_nominas ON rrhh_recibos.idnomina=rrhh_nominas.id " &
    "JOIN rrhh_obreros ON rrhh_nominas.idobrero=rrhh_obreros.id " &
    "WHERE rrhh_pagos.id=" & idpago & ""
        Dim rstFactura As DataTable = consultar(sql, bdEmpresaServer)
        Dim idasiento As Integer = 0
        Dim tblAsiento As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen='Pago nomina' AND idorigen=" & idpago & "", bdEmpresaServer)
        If tblAsiento.Rows.Count > 0 Then
            idasiento = tblAsiento.Rows(0).Item("id")
        End If
        Dim fecha As String = formatoFechaDb(rstFactura.Rows(0).Item("fecha"))
        Dim concepto As String = ""
        '===========================Cabecera==================================
        If idasiento = 0 Then
            idasiento = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, documento, idactividad) VALUES ('" & fecha & "', 'Pago nomina', " & idpago & ", '', " & rstFactura.Rows(0).Item("idactividad") & "); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0).Item("MaxDeId")
        Else
            execSql("UPDATE cont_asientos SET fecha='" & formatoFechaDb(rstFactura.Rows(0).Item("fecha")) & "', documento='', idactividad=" & rstFactura.Rows(0).Item("idactividad") & " WHERE id=" & idasiento & "", bdEmpresaServer)
            execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idasiento & "", bdEmpresaServer)
        End If

        '============================================PERSONAL==========================
        Dim importe As String = "0"
        Dim subcuenta As Integer = 0
        Dim linea = 0

        concepto = "PAGO NOMINA " & rstFactura.Rows(0).Item("personal")
        importe = formatoDecimalDb(rstFactura.Rows(0).Item("importe"))
        ' The 465 subaccount is per employee, with idorigen equal to the employee id, and is
        ' created with origen 'personal' when missing.
        subcuenta = idSubcuentaPorIdOrigen("465", rstFactura.Rows(0).Item("idobrero"), rstFactura.Rows(0).Item("personal"))
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & linea & ") ", bdEmpresaServer, concepto)


        '============================================CAJA/BANCO==========================

        concepto = "PAGO NOMINA " & rstFactura.Rows(0).Item("personal")
        importe = formatoDecimalDb(-rstFactura.Rows(0).Item("importe"))
        If rstFactura.Rows(0).Item("fuente") = "CAJA" Then
            subcuenta = idSubcuentaPorIdOrigen("570", 0, "")
        Else
            subcuenta = idIban(rstFactura.Rows(0).Item("fuente"))
        End If
        ' Second identical negation, so the bank line is the credit.
        importe = formatoDecimalDb(-rstFactura.Rows(0).Item("importe"))
        execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & linea & ") ", bdEmpresaServer, concepto)

    End Sub
    ''' <summary>
    ''' Accrues a payroll as origen 'Nomina'. The employee's 465 subaccount is credited with the net
    ''' pay, 4751 with withheld IRPF and 476 with TC1. On the debit side, 640 (per employee) takes
    ''' the gross and 642 the employer's social security. Zero amounts are skipped except for the
    ''' gross, and all lines share linea 0.
    ''' </summary>
    Friend Sub nomina(idNomina As Integer)
        Dim sql As String = "SELECT rrhh_nominas.*, " &
            "CONCAT(rrhh_obreros.nombre,' ', rrhh_obreros.apellido1,' ', rrhh_obreros.apellido2) personal " &
    "FROM rrhh_nominas " &
    "JOIN rrhh_obreros ON rrhh_nominas.idobrero=rrhh_obreros.id " &
    "WHERE rrhh_nominas.id=" & idNomina & ""
        Dim rstFactura As DataTable = consultar(sql, bdEmpresaServer)
        If rstFactura.Rows.Count <> 0 Then
            Dim idasiento As Integer = 0
            ' The payroll's earlier asiento is reused if present, so re-posting replaces its
            ' lines.
            Dim tblAsiento As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen='Nomina' AND idorigen=" & idNomina & "", bdEmpresaServer)
            If tblAsiento.Rows.Count > 0 Then
                idasiento = tblAsiento.Rows(0).Item("id")
            End If
            Dim fecha As String = formatoFechaDb(rstFactura.Rows(0).Item("fecha"))
            Dim concepto As String = ""
            '===========================Cabecera==================================
            If idasiento = 0 Then

                idasiento = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, documento, idactividad) VALUES ('" & fecha & "', 'Nomina', " & idNomina & ", " & rstFactura.Rows(0).Item("idobrero") & " , '', " & rstFactura.Rows(0).Item("idactividad") & "); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0).Item("MaxDeId")

            Else
                execSql("UPDATE cont_asientos SET fecha='" & formatoFechaDb(rstFactura.Rows(0).Item("fecha")) & "', idsujeto=" & rstFactura.Rows(0).Item("idobrero") & ", documento='', idactividad=" & rstFactura.Rows(0).Item("idactividad") & " WHERE id=" & idasiento & "", bdEmpresaServer)
                execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idasiento & "", bdEmpresaServer)
            End If


            '============================================PERSONAL==========================
            Dim importe As String = "0"
            Dim subcuenta As Integer = 0
            Dim linea = 0
            ' The concept 'LIQUIDO/name' is what saldarPorCaja turns into 'PAGO NOMINA name', the
            ' same form pagoNomina uses.
            If rstFactura.Rows(0).Item("liquidoPercibir") <> 0 Then
                concepto = "LIQUIDO/" & rstFactura.Rows(0).Item("personal")
                importe = formatoDecimalDb(-rstFactura.Rows(0).Item("liquidoPercibir"))
                subcuenta = idSubcuentaPorIdOrigen("465", rstFactura.Rows(0).Item("idobrero"), rstFactura.Rows(0).Item("personal"))
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, modelos, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '', " & linea & ") ", bdEmpresaServer, concepto)
            End If

            '============================================Hacienda neto==========================
            If rstFactura.Rows(0).Item("tributacionIrpf") <> 0 Then
                ' Withheld IRPF carries models 111 and 190.
                concepto = "IRPF/" & rstFactura.Rows(0).Item("personal")
                importe = formatoDecimalDb(-rstFactura.Rows(0).Item("tributacionIrpf"))
                subcuenta = idSubcuentaPorIdOrigen("4751", 0, "")
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, modelos, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '111,190', " & linea & ") ", bdEmpresaServer, concepto)
            End If


            'SEGUROSOCIAL
            If rstFactura.Rows(0).Item("totalTc1") Then
                ' Reached when totalTc1 is non-zero, through VB's numeric-to-Boolean conversion of
                ' the condition.
                concepto = "TC1/" & rstFactura.Rows(0).Item("personal")
                importe = formatoDecimalDb(-rstFactura.Rows(0).Item("totalTc1"))
                subcuenta = idSubcuentaPorIdOrigen("476", 0, "")
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, modelos, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '', " & linea & ") ", bdEmpresaServer, concepto)

            End If

            ' The gross line is written unconditionally, with models 111 and 190. Example: gross
            ' 1500 with IRPF 150, TC1 100 and net 1250 gives 640 +1500 against 465 -1250, 4751
            ' -150 and 476 -100.
            concepto = "DEVENGADO/" & rstFactura.Rows(0).Item("personal")
            importe = formatoDecimalDb(rstFactura.Rows(0).Item("totalDevengado"))
            subcuenta = idSubcuentaPorIdOrigen("640", rstFactura.Rows(0).Item("idobrero"), rstFactura.Rows(0).Item("personal"))
            execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, modelos, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', '111,190', " & linea & ") ", bdEmpresaServer, concepto)


            ' Same numeric-as-Boolean test as for TC1. The employer contribution is a debit to 642
            ' with no models.
            If rstFactura.Rows(0).Item("seguridadSocialEmpresa") Then
                concepto = "SEG. SOC. EMPRESA/" & rstFactura.Rows(0).Item("personal")
                importe = formatoDecimalDb(rstFactura.Rows(0).Item("seguridadSocialEmpresa"))
                subcuenta = idSubcuentaPorIdOrigen("642", 0, "")
                execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, linea) VALUES (" & idasiento & ", " & subcuenta & ", @p0, '" & importe & "', " & linea & ") ", bdEmpresaServer, concepto)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Posts a capital-income settlement from rcm_liquidaciones as origen 'Capital Mobiliario'. The
    ''' charge account is debited with the gross amount, 4751 is credited with the retention and the
    ''' payee's account with the net, and the asiento id is then stored back on the settlement.
    ''' Unknown settlement ids do nothing.
    ''' </summary>
    Friend Sub rendimientoCapitalMobiliario(idLiquidacion As Integer)
        Dim tabla = consultar("SELECT l.*, TRIM(CONCAT(IFNULL(p.nombre,''),' ',IFNULL(p.apellido1,''),' ',IFNULL(p.apellido2,''))) perceptor " &
                               "FROM rcm_liquidaciones l JOIN rcm_perceptores p ON l.idperceptor=p.id WHERE l.id=" & idLiquidacion, bdEmpresaServer)
        If tabla.Rows.Count = 0 Then Exit Sub

        Dim rw = tabla.Rows(0)
        Dim origen = "Capital Mobiliario"
        ' The date is formatted directly as year-month-day. idactividad may be null, in which case
        ' it becomes 0.
        Dim fecha = CDate(rw.Item("fecha")).ToString("yyyy-MM-dd")
        Dim idperceptor As Integer = CInt(rw.Item("idperceptor"))
        Dim idactividad As Integer = If(IsDBNull(rw.Item("idactividad")), 0, CInt(rw.Item("idactividad")))
        ' Single quotes are removed from the payee name because it is concatenated into SQL text
        ' below.
        Dim perceptor = rw.Item("perceptor").ToString.Replace("'", "")
        Dim clave As String = rw.Item("clave").ToString
        ' Key 'A' yields '123D,193' and any other key yields '123R,193'. The same models go on the
        ' charge and retention lines.
        Dim modelosRcm As String = "123" & If(clave = "A", "D", "R") & ",193"
        Dim tipoRendimiento As String
        ' This label prefixes every line concept: A is DIVIDENDO, B and D are INTERESES, and
        ' anything else is RCM.
        Select Case clave
            Case "A" : tipoRendimiento = "DIVIDENDO"
            Case "B", "D" : tipoRendimiento = "INTERESES"
            Case Else : tipoRendimiento = "RCM"
        End Select
        Dim importeBruto As Decimal = CDec(rw.Item("importe"))
        Dim retencion As Decimal = CDec(rw.Item("retencion"))
        Dim liquido As Decimal = CDec(rw.Item("liquido"))
        Dim porcentaje As Decimal = CDec(rw.Item("porcentaje"))
        Dim cuentaCargo As String = rw.Item("cuentaCargo").ToString.Trim
        ' Blank account fields fall back to per-key defaults from ClavesCapitalMobiliario.
        If cuentaCargo = "" Then cuentaCargo = CapitalMobiliario.ClavesCapitalMobiliario.CuentaCargoPorDefecto(clave)
        Dim cuentaLiquido As String = rw.Item("cuentaLiquido").ToString.Trim
        If cuentaLiquido = "" Then cuentaLiquido = CapitalMobiliario.ClavesCapitalMobiliario.CuentaLiquidoPorDefecto(clave)
        ' Subaccounts are resolved before the asiento is touched, so a missing account reported by
        ' subcuentaCapitalMobiliario aborts the posting without altering an existing asiento.
        ' Retention and net subaccounts are only resolved when their amount is non-zero.
        Dim idSubCuentaCargo As Integer = subcuentaCapitalMobiliario(cuentaCargo, 0, "")
        Dim idSubCuentaRet As Integer = If(retencion <> 0, idSubcuentaPorIdOrigen("4751", 0, ""), 0)
        ' The net subaccount is tied to the payee through idperceptor and is named after them when
        ' it has to be created.
        Dim idSubCuentaLiquido As Integer = If(liquido <> 0, subcuentaCapitalMobiliario(cuentaLiquido, idperceptor, perceptor), 0)
        Dim idAsiento As Integer = 0

        Dim tblAsiento = consultar("SELECT * FROM cont_asientos WHERE origen='" & origen & "' AND idorigen=" & idLiquidacion, bdEmpresaServer)
        If tblAsiento.Rows.Count > 0 Then
            idAsiento = tblAsiento.Rows(0).Item("id")
            execSql("UPDATE cont_asientos SET fecha='" & fecha & "', idsujeto=" & idperceptor & ", documento='', idactividad=" & idactividad & " WHERE id=" & idAsiento, bdEmpresaServer)
            execSql("DELETE FROM cont_apuntes WHERE idasiento=" & idAsiento, bdEmpresaServer)
        Else
            ' The new header id is read back as the largest id with this origen and idorigen,
            ' instead of through LAST_INSERT_ID.
            execSql("INSERT INTO cont_asientos (fecha, origen, idorigen, idsujeto, documento, idactividad) VALUES ('" & fecha & "', '" & origen & "', " & idLiquidacion & ", " & idperceptor & ", '', " & idactividad & ")", bdEmpresaServer)
            idAsiento = consultar("SELECT MAX(id) id FROM cont_asientos WHERE origen='" & origen & "' AND idorigen=" & idLiquidacion, bdEmpresaServer).Rows(0).Item("id")
        End If

        Dim cultura As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        ' Inserts one line of this asiento. The concept is truncated to 150 characters and
        ' stripped of quotes, and amounts are written with InvariantCulture so the decimal
        ' separator is always a dot.
        Dim insertarApunte = Sub(idSubCuenta As Integer, concepto As String, importe As Decimal, modelos As String, ret As Decimal, linea As Integer)
                                 execSql("INSERT INTO cont_apuntes (idasiento, idsubcuenta, concepto, importe, modelos, ret, linea) " &
                                      "VALUES (" & idAsiento & ", " & idSubCuenta & ", '" & Left(concepto, 150).Replace("'", "") & "', '" & importe.ToString(cultura) & "', '" & modelos & "', '" & ret.ToString(cultura) & "', " & linea & ")", bdEmpresaServer)
                             End Sub
        ' Example: gross 100, retention 19 at 19% and net 81 give linea 0 +100, linea 1 -19 with
        ' ret 19, and linea 2 -81.
        insertarApunte(idSubCuentaCargo, tipoRendimiento & "/" & perceptor, importeBruto, modelosRcm, 0, 0)
        If retencion <> 0 Then insertarApunte(idSubCuentaRet, "RET. " & tipoRendimiento & "/" & perceptor, -retencion, modelosRcm, porcentaje, 1)
        If liquido <> 0 Then insertarApunte(idSubCuentaLiquido, "LIQUIDO " & tipoRendimiento & "/" & perceptor, -liquido, "", 0, 2)

        ' Links the settlement to its asiento.
        execSql("UPDATE rcm_liquidaciones SET idasiento=" & idAsiento & " WHERE id=" & idLiquidacion, bdEmpresaServer)
    End Sub
    ''' <summary>
    ''' Resolves a capital-income account code to a subaccount id. An existing subaccount with
    ''' exactly this code wins. Otherwise the longest existing account among the code's first four
    ''' and first three characters becomes the base, and ApplicationException is thrown if neither
    ''' exists.
    ''' </summary>
    Private Function subcuentaCapitalMobiliario(cuenta As String, idPerceptor As Integer, concepto As String) As Integer
        cuenta = cuenta.Trim.Replace("'", "")
        ' Dotted codes are padded first, so '572.3' becomes '57200003'.
        If cuenta.Contains(".") Then cuenta = formatoCuentaContable(cuenta)
        Dim tbl = consultar("SELECT id FROM cont_subcuentas WHERE subcuenta='" & cuenta & "'", bdEmpresaServer)
        If tbl.Rows.Count > 0 Then Return tbl.Rows(0).Item("id")
        Dim cuentaBase As String = ""
        ' Tries n = 4, then n = 3; for '47510001' it checks '4751', then '475'. A code under three
        ' characters makes the range empty and ends in the exception below.
        For n As Integer = Math.Min(4, cuenta.Length) To 3 Step -1
            If consultar("SELECT id FROM cont_cuentas WHERE cuenta='" & cuenta.Substring(0, n) & "'", bdEmpresaServer).Rows.Count > 0 Then
                cuentaBase = cuenta.Substring(0, n)
                Exit For
            End If
        Next
        If cuentaBase = "" Then Throw New ApplicationException("La cuenta " & cuenta & " no existe en el plan contable.")
        ' A code longer than four characters is created as given, named after the payee or else
        ' after the base account, and linked to idPerceptor. Its id is read back with MAX(id).
        If cuenta.Length > 4 Then
            Dim rwCuenta = consultar("SELECT * FROM cont_cuentas WHERE cuenta='" & cuentaBase & "'", bdEmpresaServer).Rows(0)
            Dim descripcion = If(concepto <> "", concepto, rwCuenta.Item("descripcion").ToString.Replace("'", ""))
            execSql("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen) VALUES (" & rwCuenta.Item("id") & ", '" & cuenta & "', '" & descripcion & "', '', " & idPerceptor & ")", bdEmpresaServer)
            Return consultar("SELECT MAX(id) id FROM cont_subcuentas WHERE subcuenta='" & cuenta & "'", bdEmpresaServer).Rows(0).Item("id")
        Else
            ' A bare three- or four-digit code with a payee gets a per-payee subaccount. Cash/bank
            ' (57) and expense or income groups (6, 7) are the exception: they take the first
            ' existing subaccount under the base in code order, or a newly created generic one.
            If idPerceptor <> 0 AndAlso Not cuentaBase.StartsWith("57") AndAlso Not cuentaBase.StartsWith("6") AndAlso Not cuentaBase.StartsWith("7") Then
                Return idSubcuentaPorIdOrigen(cuentaBase, idPerceptor, concepto)
            Else
                Dim tblExistente = consultar("SELECT id FROM cont_subcuentas WHERE subcuenta LIKE '" & cuentaBase & "%' ORDER BY subcuenta LIMIT 1", bdEmpresaServer)
                If tblExistente.Rows.Count > 0 Then Return tblExistente.Rows(0).Item("id")
                Return idSubcuentaPorIdOrigen(cuentaBase, 0, "")
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the id of a subaccount whose code starts with the given account and whose idorigen
    ''' equals the given id (0 for generic accounts), creating it when missing. The account itself
    ''' must exist in cont_cuentas; otherwise reading Rows(0) throws.
    ''' </summary>
    Private Function idSubcuentaPorIdOrigen(cuenta As String, idOrigen As Integer, concepto As String) As Integer
        Dim Tabla As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta Like '" & cuenta & "%' and idorigen=" & idOrigen & "", bdEmpresaServer)
        If Tabla.Rows.Count > 0 Then
            Return Tabla.Rows(0).Item("id")
        Else
            ' The account code is compared unquoted, so MySQL compares it as a number against
            ' cuenta.
            Dim rwcuenta = consultar("SELECT * FROM cont_cuentas WHERE cuenta =" & cuenta & "", bdEmpresaServer).Rows(0)
            Dim idcuenta As Integer = rwcuenta.Item("id")
            If concepto = "" Then concepto = rwcuenta.Item("descripcion")


            Dim subCuenta1 As String
            ' The next code is the highest existing code under the account plus one, computed
            ' numerically by MySQL, so '43000007' gives 43000008. With no subaccounts yet, 430 and
            ' 400 start at '43000001' and '40000001', and every other account starts at the padded
            ' account itself, such as '70000000'.
            Dim rwSubCuenta1 = consultar("SELECT (MAX(subcuenta)+1) nuevaCuenta FROM cont_subcuentas WHERE subcuenta LIKE '" & cuenta & "%'", bdEmpresaServer).Rows(0)
            If Not IsDBNull(rwSubCuenta1.Item("nuevaCuenta")) Then
                subCuenta1 = rwSubCuenta1.Item("nuevaCuenta")
            Else
                If cuenta = "430" Or cuenta = "400" Then
                    subCuenta1 = formatoCuentaContable(cuenta & ".1")
                Else
                    subCuenta1 = formatoCuentaContable(cuenta)
                End If

            End If


            ' The origen label is set only for customers, suppliers and staff; other accounts get
            ' an empty string.
            Dim origen As String = ""
            Select Case cuenta
                Case "430"
                    origen = "cliente"
                Case "400"
                    origen = "proveedor"
                Case "465"
                    origen = "personal"
            End Select
            ' The concept is escaped by textoSql, and the new id comes back from LAST_INSERT_ID in
            ' the same command.
            Return consultar("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen) VALUES (" & idcuenta & ", '" & subCuenta1 & "', '" & textoSql(concepto) & "', '" & origen & "', " & idOrigen & "); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0).Item("MaxDeId")
        End If
    End Function
    ''' <summary>
    ''' Escapes a value for use inside a quoted MySQL literal with MySqlHelper.EscapeString; Nothing
    ''' becomes an empty string.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(valor)
    End Function
    ''' <summary>
    ''' Returns the subaccount for a bank source, matched by a concept equal to the source text.
    ''' When none exists, a new subaccount under 572 is created with that text as concept and origen
    ''' 'cuenta corriente'. It is linked to the company's bank account whose number ends with the
    ''' source's last ten characters, or to 0 if none does.
    ''' </summary>
    Private Function idIban(fuente As String) As Integer
        Dim iddevolver As Integer = 0
        Dim Tabla As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE concepto='" & fuente & "'", bdEmpresaServer)
        If Tabla.Rows.Count > 0 Then
            iddevolver = Tabla.Rows(0).Item("id")
        Else
            'la cuenta no exixtia,
            'obtengo el id de la cuenta
            Dim idcuenta As Integer = consultar("SELECT * FROM cont_cuentas WHERE cuenta ='572'", bdEmpresaServer).Rows(0).Item("id")

            'obtengo el nombre de la nueva cuenta a introducir
            Dim codigoSubcuenta As String
            ' The next 572 code is computed as in idSubcuentaPorIdOrigen: highest plus one, or
            ' '57200001' for the first bank. The 572 account row must already exist, because it is
            ' read without a count check.
            Dim rwSubCuenta1 = consultar("SELECT (MAX(subcuenta)+1) nuevaCuenta FROM cont_subcuentas WHERE subcuenta LIKE '572%'", bdEmpresaServer).Rows(0)
            If Not IsDBNull(rwSubCuenta1.Item("nuevaCuenta")) Then
                codigoSubcuenta = rwSubCuenta1.Item("nuevaCuenta")
            Else
                codigoSubcuenta = formatoCuentaContable("572.1")
            End If


            Dim idcuentaBanco As Integer = 0
            ' Mid is 1-based, so starting at Length - 9 takes the last ten characters; for a
            ' 24-character source that is characters 15 to 24. A source shorter than ten
            ' characters makes Mid throw.
            Dim codigo1 As DataTable = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & IDEMPRESAACTIVA & " And cuentabanco Like '%" & Mid(fuente, fuente.Length - 9, fuente.Length) & "'", bdComunServer)
            If codigo1.Rows.Count > 0 Then
                idcuentaBanco = codigo1.Rows(0).Item("id")
            End If

            ' The new id is read by column position from the LAST_INSERT_ID result.
            iddevolver = consultar("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen) VALUES (" & idcuenta & ", '" & codigoSubcuenta & "', '" & fuente & "', 'cuenta corriente', " & idcuentaBanco & "); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0).Item(0)
        End If
        Return iddevolver
    End Function
    ''' <summary>
    ''' Stores the default posting settings of a subaccount: counterpart, operation type, IVA and
    ''' retention codes for the given date, surcharge flag and models. Any non-empty strRecargo
    ''' means True, and frecuencia is incremented on each call.
    ''' </summary>
    Friend Sub actualizarSubCuenta(idSubcuenta As Integer, contrapartida As String, idTipoOperacion As Integer, iva As String, retencion As String, modelos As String, fecha As String, strRecargo As String)
        Dim tipoiva As String = ivaTipo(iva, fecha)
        Dim tiporetencion As String = retencionTipo(retencion, fecha)
        Dim recargo As Boolean = False
        If strRecargo <> "" Then
            recargo = True
        End If
        ' The Boolean recargo is concatenated as True/False, which MySQL reads as 1/0.
        execSql("UPDATE cont_subcuentas SET contrapartida='" & contrapartida & "', idtipooperacion=" & idTipoOperacion & ", tipoiva='" & tipoiva & "', recargo=" & recargo & ", tiporetencion='" & tiporetencion & "',  modelos='" & modelos & "', frecuencia=frecuencia+1  WHERE id=" & idSubcuenta & " ", bdEmpresaServer)
    End Sub
    ''' <summary>
    ''' Adjusts an operation-type label to whether the document carries IVA. It returns the current
    ''' label for combinations not listed and for document types other than 'Fact. Expedida' and
    ''' 'Fact. Recibida'.
    ''' </summary>
    Friend Function tipoOperacion(tipoOperacionActual As String, iva As String, tipoDocumento As String) As String
        Dim tipoOperacionSalida As String = tipoOperacionActual
        Select Case tipoDocumento
            ' For issued invoices with IVA, any label except 'Canarias, Ceuta y Melilla' becomes
            ' 'Interiores Sujetas a I.V.A.'. Without IVA, only an empty or 'Interiores Sujetas'
            ' label turns into 'Interiores Exentas I.V.A.'.
            Case "Fact. Expedida"
                If iva <> "" Then
                    Select Case tipoOperacionActual
                        Case "Canarias, Ceuta y Melilla"
                            tipoOperacionSalida = "Canarias, Ceuta y Melilla"
                        Case Else
                            tipoOperacionSalida = "Interiores Sujetas a I.V.A."
                    End Select
                Else
                    Select Case tipoOperacionActual
                        Case ""
                            tipoOperacionSalida = "Interiores Exentas I.V.A."
                        Case "Interiores Sujetas a I.V.A."
                            tipoOperacionSalida = "Interiores Exentas I.V.A."
                    End Select
                End If

            ' Received invoices use the spelling 'Interiores Exentas de I.V.A.'. Without IVA, an
            ' empty or deductible label becomes exempt. With IVA, an empty label becomes exempt
            ' and an exempt one becomes 'Interiores I.V.A. deducible'. Callers' labels must match
            ' these strings exactly.
            Case "Fact. Recibida"
                If iva = "" Then
                    Select Case tipoOperacionActual
                        Case ""
                            tipoOperacionSalida = "Interiores Exentas de I.V.A."
                        Case "Interiores I.V.A. deducible"
                            tipoOperacionSalida = "Interiores Exentas de I.V.A."
                        Case "Canarias, Ceuta y Melilla"
                            tipoOperacionSalida = "Canarias, Ceuta y Melilla"
                    End Select
                Else
                    Select Case tipoOperacionActual
                        Case ""
                            tipoOperacionSalida = "Interiores Exentas de I.V.A."
                        Case "Interiores Exentas de I.V.A."
                            tipoOperacionSalida = "Interiores I.V.A. deducible"
                    End Select
                End If

        End Select
        Return tipoOperacionSalida
    End Function
    ''' <summary>
    ''' Looks for an earlier asiento with the same origen, party and document number, dated from
    ''' nine months before fecha up to fecha itself. On a hit it warns the user with that asiento's
    ''' date and returns its id; otherwise it returns 0.
    ''' </summary>
    Friend Function buscarDuplicados(fecha As Date, tipoDocumento As String, numero As String, idsujeto As Integer) As Integer
        Dim retornar As Integer = 0
        Dim desde = formatoFechaDb(fecha.AddMonths(-9))
        Dim hasta = formatoFechaDb(fecha)
        ' Origen and document number travel as parameters @p0 and @p1, and BETWEEN makes the
        ' window inclusive at both ends.
        Dim tbl As DataTable = consultar("SELECT * FROM cont_asientos WHERE origen=@p0 and idsujeto=" & idsujeto & " and documento=@p1 And fecha BETWEEN '" & desde & "' AND '" & hasta & "'", bdEmpresaServer, tipoDocumento, numero)
        If tbl.Rows.Count > 0 Then
            MsgBox("Ya existe un movimiento el " & tbl.Rows(0).Item("fecha") & " con el numero " & numero, vbInformation, "Aviso")
            retornar = tbl.Rows(0).Item("id")
        End If
        Return retornar
    End Function
    ''' <summary>
    ''' Reconciles an IVA value with an operation type. Interior subject, intra-community,
    ''' deductible and reverse-charge-deductible types fill an empty value with the default IVA type
    ''' shown in frmPrincipal.lbTipoIva for the date. Exempt, non-subject, export and import types
    ''' clear it, and unlisted types return it unchanged.
    ''' </summary>
    Friend Function ivaOperacion(tipoOperacion As String, ivaActual As String, fecha As Date) As String
        Dim ivaDevolver As String = ivaActual
        Select Case tipoOperacion
            Case "Interiores Sujetas a I.V.A."
                If ivaActual = "" Then
                    ivaDevolver = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(fecha))
                End If
            Case "Exentas sin derecho a deducción"
                If ivaActual <> "" Then
                    ivaDevolver = ""
                End If
            Case "Exentas con derecho a deducción"
                If ivaActual <> "" Then
                    ivaDevolver = ""
                End If
            Case "Entregas intracomunitarias"
                If ivaActual = "" Then
                    ivaDevolver = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(fecha))
                End If
            Case "Adquisiciones Intracomunitarias de bienes"
                If ivaActual = "" Then
                    ivaDevolver = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(fecha))
                End If
            Case "Adquisiciones Intracomunitaria de servicios"
                If ivaActual = "" Then
                    ivaDevolver = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(fecha))
                End If
            Case "No sujetas o Inv. Sujeto Pasivo"
                If ivaActual <> "" Then
                    ivaDevolver = ""
                End If
            Case "Exportaciones"
                If ivaActual <> "" Then
                    ivaDevolver = ""
                End If
            Case "Interiores Exentas de I.V.A."
                If ivaActual <> "" Then
                    ivaDevolver = ""

                End If

            Case "Interiores I.V.A. deducible"
                If ivaActual = "" Then
                    ivaDevolver = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(fecha))
                End If

            Case "Importaciones"
                If ivaActual <> "" Then
                    ivaDevolver = ""
                End If

            Case "Deducible por Inv. Sujeto Pasivo"
                If ivaActual = "" Then
                    ivaDevolver = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(fecha))
                End If
        End Select
        Return ivaDevolver

    End Function
    ''' <summary>
    ''' Finds a supplier (for 'Fact. Recibida') or a customer (for 'Fact. Expedida') by CIF and
    ''' returns its id, creating it from the given fields when the CIF is unknown. Other document
    ''' types return 0. An existing party is not updated.
    ''' </summary>
    Friend Function guardarSujeto(tipoDocumento As String, nombrecomercial As String, nombre As String, apellido1 As String, apellido2 As String, via As String, direccion As String, numero As String, escalera As String, piso As String, puerta As String, codigopostal As String, poblacion As String, Provincia As String, Pais As String, cif As String, telefono As String, telefono2 As String, fax As String, email As String, recargo As Boolean, formapago As String, numpagos As Integer, pago1 As String, pago2 As String, pago3 As String, pago4 As String, iban As String, imprimircuentaempresa As Boolean) As Integer
        Dim idSujeto As Integer
        Select Case tipoDocumento
            Case "Fact. Recibida"
                ' Text values go through textoSql; numpagos is quoted, and the Booleans are
                ' concatenated as True/False.
                Dim tbl As DataTable = consultar("SELECT * FROM gast_proveedores WHERE cif='" & textoSql(cif) & "'", bdEmpresaServer)
                If tbl.Rows.Count = 0 Then
                    idSujeto = consultar("INSERT INTO gast_proveedores (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, telefono, telefono2, fax, email, recargo, formapago, numpagos, pago1, pago2, pago3, pago4, iban)VALUES ('" & textoSql(nombrecomercial) & "','" & textoSql(nombre) & "', '" & textoSql(apellido1) & "', '" & textoSql(apellido2) & "',  '" & textoSql(via) & "', '" & textoSql(direccion) & "', '" & textoSql(numero) & "', '" & textoSql(escalera) & "', '" & textoSql(piso) & "', '" & textoSql(puerta) & "', '" & textoSql(codigopostal) & "', '" & textoSql(poblacion) & "', '" & textoSql(Provincia) & "', '" & textoSql(Pais) & "', '" & textoSql(cif) & "', '" & textoSql(telefono) & "', '" & textoSql(telefono2) & "', '" & textoSql(fax) & "','" & textoSql(email) & "', " & recargo & ", '" & textoSql(formapago) & "','" & numpagos & "', '" & textoSql(pago1) & "', '" & textoSql(pago2) & "', '" & textoSql(pago3) & "', '" & textoSql(pago4) & "', '" & textoSql(iban) & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0).Item("MaxDeid")
                Else
                    idSujeto = tbl.Rows(0).Item("id")
                End If
            Case "Fact. Expedida"
                Dim tbl As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & textoSql(cif) & "'", bdEmpresaServer)
                If tbl.Rows.Count = 0 Then
                    idSujeto = consultar("INSERT INTO ing_clientes (nombrecomercial, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, telefono, telefono2, fax, email, recargo, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa)VALUES ('" & textoSql(nombrecomercial) & "', '" & textoSql(nombre) & "', '" & textoSql(apellido1) & "',  '" & textoSql(apellido2) & "', '" & textoSql(via) & "', '" & textoSql(direccion) & "', '" & textoSql(numero) & "', '" & textoSql(escalera) & "', '" & textoSql(piso) & "', '" & textoSql(puerta) & "', '" & textoSql(codigopostal) & "', '" & textoSql(poblacion) & "', '" & textoSql(Provincia) & "', '" & textoSql(Pais) & "', '" & textoSql(cif) & "', '" & textoSql(telefono) & "', '" & textoSql(telefono2) & "', '" & textoSql(fax) & "','" & textoSql(email) & "', " & recargo & ", '" & textoSql(formapago) & "','" & numpagos & "', '" & textoSql(pago1) & "', '" & textoSql(pago2) & "', '" & textoSql(pago3) & "', '" & textoSql(pago4) & "', '" & textoSql(iban) & "', " & imprimircuentaempresa & "); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0).Item("MaxDeid")
                    ' A new customer also gets a first location row in ing_clientes_locales with
                    ' the same address and contact data.
                    execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, telefono, telefono2, fax, email)VALUES (" & idSujeto & ", '" & textoSql(nombrecomercial) & "', '" & textoSql(via) & "', '" & textoSql(direccion) & "', '" & textoSql(numero) & "', '" & textoSql(escalera) & "', '" & textoSql(piso) & "', '" & textoSql(puerta) & "', '" & textoSql(codigopostal) & "', '" & textoSql(poblacion) & "', '" & textoSql(Provincia) & "', '" & textoSql(Pais) & "', '" & textoSql(telefono) & "', '" & textoSql(telefono2) & "', '" & textoSql(fax) & "','" & textoSql(email) & "')", bdEmpresaServer)
                Else
                    idSujeto = tbl.Rows(0).Item("id")
                End If
        End Select

        ' guardarDatos runs on every call, whether the party was found or created.
        guardarDatos(nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, Provincia, Pais, cif, "", telefono, telefono2, fax, email)
        Return idSujeto
    End Function
    ''' <summary>
    ''' Returns the id of the subaccount with exactly this code, inserting it with the given
    ''' settings when missing. IVA and retention values are first turned into their type codes for
    ''' fecha. An existing subaccount keeps its stored settings.
    ''' </summary>
    Friend Function guardarSubcuenta(idcuenta As Integer, subcuenta As String, concepto As String, origen As String, idorigen As String, contrapartida As String, idtipooperacion As Integer, iva As String, recargo As Boolean, retencion As String, modelos As String, fecha As Date) As Integer
        Dim idsubcuenta As Integer

        Dim ivaLetra As String = ivaTipo(iva, formatoFechaDb(fecha))
        Dim retencionLetra As String = retencionTipo(retencion, formatoFechaDb(fecha))


        Dim tbl As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & subcuenta & "'", bdEmpresaServer)
        If tbl.Rows.Count = 0 Then
            ' The concept is parameter @p0. idorigen is concatenated as given, so it must be
            ' numeric text.
            idsubcuenta = consultar("INSERT INTO cont_subcuentas (idcuenta, subcuenta, concepto, origen, idorigen, contrapartida, idtipooperacion, tipoiva, recargo, tiporetencion, modelos) VALUES (" & idcuenta & ", '" & subcuenta & "', @p0, '" & origen & "', " & idorigen & ", '" & contrapartida & "', " & idtipooperacion & ", '" & ivaLetra & "', " & recargo & ", '" & retencionLetra & "', '" & modelos & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer, concepto).Rows(0).Item("MaxDeid")
        Else
            idsubcuenta = tbl.Rows(0).Item("id")
        End If
        Return idsubcuenta
    End Function
    ''' <summary>
    ''' Fills the ListView with the regularisation lines for a year. For each subaccount in groups 6
    ''' and 7, the year's lines are summed and a non-zero balance is added reversed, so posting the
    ''' lines would bring that balance to zero. The concept column reads 'REGULARIZACION'.
    ''' </summary>
    Friend Sub asientoRegularizacion(ejercicio As Integer, lvAsiento As ListView)

        ' The groups are listed as text and joined into a parenthesised OR of LIKE prefixes,
        ' giving (… Like '6%' OR … Like '7%').
        Dim cuentas As String = "6,7"
        Dim cuenta() As String = cuentas.Split(",")
        Dim consulta As String = "("
        For j As Integer = 0 To cuenta.Length - 1
            If j > 0 Then
                consulta &= " OR "
            End If
            consulta &= "cont_subcuentas.subcuenta Like '" & cuenta(j) & "%'"
        Next
        consulta &= ")"

        Dim tbl As DataTable
        ' Lines are selected by asiento date from the first to the last day of the year, then
        ' summed per subaccount and ordered by code.
        Dim sql As String = "SELECT cont_subcuentas.id, cont_subcuentas.subcuenta, cont_subcuentas.concepto, " &
            "Sum(cont_apuntes.importe) saldo " &
            "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
            "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
            "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' AND " & consulta &
            " GROUP BY cont_subcuentas.id, cont_subcuentas.subcuenta, cont_subcuentas.concepto " &
            "ORDER BY cont_subcuentas.subcuenta"
        tbl = consultar(sql, bdEmpresaServer)
        Dim num = tbl.Rows.Count
        If num > 0 Then
            For i As Integer = 0 To num - 1
                If tbl.Rows(i).Item("saldo") <> 0 Then

                    With lvAsiento
                        .Items.Add("")
                        .Items(.Items.Count - 1).SubItems.Add(tbl.Rows(i).Item("id"))
                        .Items(.Items.Count - 1).SubItems.Add("(" & tbl.Rows(i).Item("subCuenta") & ") " & tbl.Rows(i).Item("concepto"))
                        .Items(.Items.Count - 1).SubItems.Add("REGULARIZACION")
                        ' A negative (credit) balance goes into debe and a positive one into
                        ' haber. Example: 70000000 at -5000 adds 5000 in column 4, and 60000000 at
                        ' +3000 adds 3000 in column 5. Zero balances never reach here, so the
                        ' inner checks always pass.
                        If tbl.Rows(i).Item("saldo") < 0 Then
                            If tbl.Rows(i).Item("saldo") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(tbl.Rows(i).Item("saldo"))))
                            End If
                            .Items(.Items.Count - 1).SubItems.Add("")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                            If tbl.Rows(i).Item("saldo") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(tbl.Rows(i).Item("saldo"))))
                            End If

                        End If
                    End With
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same construction as asientoRegularizacion, here for balance-sheet groups 1 to 5 with
    ''' concept 'CIERRE'. Each non-zero yearly balance is added reversed, so the lines would close
    ''' it.
    ''' </summary>
    Friend Sub asientoCierre(ejercicio As Integer, lvAsiento As ListView)

        Dim cuentas As String = "1,2,3,4,5"
        Dim cuenta() As String = cuentas.Split(",")
        Dim consulta As String = "("
        For j As Integer = 0 To cuenta.Length - 1
            If j > 0 Then
                consulta &= " OR "
            End If
            consulta &= "cont_subcuentas.subcuenta Like '" & cuenta(j) & "%'"
        Next
        consulta &= ")"

        Dim tbl As DataTable
        Dim sql As String = "SELECT cont_subcuentas.id, cont_subcuentas.subcuenta, cont_subcuentas.concepto, " &
            "Sum(cont_apuntes.importe) saldo " &
            "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
            "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
            "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' AND " & consulta &
            " GROUP BY cont_subcuentas.id, cont_subcuentas.subcuenta, cont_subcuentas.concepto " &
            "ORDER BY cont_subcuentas.subcuenta"
        tbl = consultar(sql, bdEmpresaServer)
        Dim num = tbl.Rows.Count
        If num > 0 Then
            For i As Integer = 0 To num - 1
                If tbl.Rows(i).Item("saldo") <> 0 Then

                    With lvAsiento
                        .Items.Add("")
                        .Items(.Items.Count - 1).SubItems.Add(tbl.Rows(i).Item("id"))
                        .Items(.Items.Count - 1).SubItems.Add("(" & tbl.Rows(i).Item("subCuenta") & ") " & tbl.Rows(i).Item("concepto"))
                        .Items(.Items.Count - 1).SubItems.Add("CIERRE")
                        ' Reversed placement: credit balances go to debe and debit balances to
                        ' haber.
                        If tbl.Rows(i).Item("saldo") < 0 Then
                            If tbl.Rows(i).Item("saldo") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(tbl.Rows(i).Item("saldo"))))
                            End If
                            .Items(.Items.Count - 1).SubItems.Add("")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                            If tbl.Rows(i).Item("saldo") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(tbl.Rows(i).Item("saldo"))))
                            End If

                        End If
                    End With
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds the opening lines from the previous year's asiento with origen 'Cierre'. Every
    ''' non-zero closing line is added reversed again, with concept '(APERTURA) ' plus the
    ''' subaccount concept, and the closing line's id goes in an extra column 6.
    ''' </summary>
    Friend Sub asientoApertura(ejercicio As Integer, lvAsiento As ListView)
        ' From here on ejercicio is the closing year: opening year N reads the Cierre asiento
        ' dated within N-1, and the warning below also shows N-1.
        ejercicio -= 1

        Dim tblApuntes As DataTable

        tblApuntes = consultar("SELECT cont_subcuentas.id, cont_subcuentas.subcuenta, cont_subcuentas.concepto, " &
                                "cont_apuntes.importe, cont_apuntes.id idcontejo " &
                                "FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento " &
                                "JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id " &
                                "WHERE cont_asientos.origen='Cierre' and cont_asientos.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' " &
                                "ORDER by cont_subcuentas.subcuenta", bdEmpresaServer)
        If tblApuntes.Rows.Count > 0 Then
            With lvAsiento
                For i As Integer = 0 To tblApuntes.Rows.Count - 1
                    If tblApuntes.Rows(i).Item("importe") <> 0 Then

                        .Items.Add("")
                        .Items(.Items.Count - 1).SubItems.Add(tblApuntes.Rows(i).Item("id"))
                        .Items(.Items.Count - 1).SubItems.Add("(" & tblApuntes.Rows(i).Item("subCuenta") & ") " & tblApuntes.Rows(i).Item("concepto"))
                        ' The '(APERTURA)' prefix is what saldarPorCaja recognises to build a
                        ' LIQUIDACION concept.
                        .Items(.Items.Count - 1).SubItems.Add("(APERTURA) " & tblApuntes.Rows(i).Item("concepto"))
                        If tblApuntes.Rows(i).Item("importe") < 0 Then
                            If tblApuntes.Rows(i).Item("importe") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(tblApuntes.Rows(i).Item("importe"))))
                            End If
                            .Items(.Items.Count - 1).SubItems.Add("")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                            If tblApuntes.Rows(i).Item("importe") <> 0 Then
                                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(tblApuntes.Rows(i).Item("importe"))))
                            End If

                        End If
                        ' The query aliases cont_apuntes.id as idcontejo, so column 6 keeps the
                        ' closing line's id for matching.
                        .Items(.Items.Count - 1).SubItems.Add(tblApuntes.Rows(i).Item("idcontejo"))
                    End If
                Next
            End With
        Else
            MsgBox("No existe asiento de cierre en el ejercicio " & ejercicio, vbInformation, "Aviso")
        End If
    End Sub
    ''' <summary>
    ''' Adds the two lines of one depreciation instalment, whose id is the item's text. The
    ''' accumulated-depreciation subaccount (28x) goes in haber and the depreciation expense (68x)
    ''' in debe, both with the instalment's absolute amount and the concept 'AMORTIZACION ' plus the
    ''' asset description.
    ''' </summary>
    Friend Sub asientoAmortizacion(item As ListViewItem, lvAsiento As ListView)
        Dim idAmortizacion As Integer = item.Text
        Dim tblAmortizacion As DataTable = consultar("SELECT cont_subcuentas.subcuenta, cont_inmobilizado.descripcion, " &
                  "cont_inmobilizadoamortizacion.importe " &
"FROM cont_inmobilizado JOIN cont_inmobilizadoamortizacion " &
"ON cont_inmobilizado.id=cont_inmobilizadoamortizacion.idinmobilizado " &
"JOIN cont_subcuentas ON cont_inmobilizado.idsubcuenta=cont_subcuentas.id " &
"WHERE cont_inmobilizadoamortizacion.id=" & idAmortizacion & "", bdEmpresaServer)

        If tblAmortizacion.Rows.Count > 0 Then
            Dim subcuenta1 As SubCuenta
            Dim subcuenta2 As SubCuenta
            Dim concepto As String
            Dim importe As Double
            ' The asset's group picks the pair: 20 gives 280/680, 21 gives 28 plus its second and
            ' third digits with 681, 22 gives 282/682, and 23 gives 281/681. Assets outside 20–23
            ' leave both subaccounts Nothing.
            Select Case tblAmortizacion.Rows(0).Item("subcuenta").ToString.Substring(0, 2)
                Case "20"
                    subcuenta1 = buscarSubcuentaNeo("280")
                    subcuenta2 = buscarSubcuentaNeo("680")
                Case "21"
                    ' Example: asset subaccount '21300001' gives Substring(1, 2) = '13', so the
                    ' code is '2813', padded to '28130000'.
                    subcuenta1 = buscarSubcuentaNeo("28" & tblAmortizacion.Rows(0).Item("subcuenta").ToString.Substring(1, 2))
                    subcuenta2 = buscarSubcuentaNeo("681")
                Case "22"
                    subcuenta1 = buscarSubcuentaNeo("282")
                    subcuenta2 = buscarSubcuentaNeo("682")
                Case "23"
                    subcuenta1 = buscarSubcuentaNeo("281")
                    subcuenta2 = buscarSubcuentaNeo("681")
            End Select
            concepto = "AMORTIZACION " & tblAmortizacion.Rows(0).Item("descripcion")
            importe = Math.Abs(tblAmortizacion.Rows(0).Item("importe"))


            ' The empty column 4 before the amount puts it in haber; a zero amount leaves column 5
            ' absent.
            With lvAsiento
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(subcuenta1.Id)
                .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta1.Subcuenta & ") " & subcuenta1.ConceptoSubcuenta)
                .Items(.Items.Count - 1).SubItems.Add(concepto)
                .Items(.Items.Count - 1).SubItems.Add("")
                If importe <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(importe))
                End If
            End With
            ' The expense line has the amount first, in debe, followed by an empty haber.
            With lvAsiento
                .Items.Add("")
                .Items(.Items.Count - 1).SubItems.Add(subcuenta2.Id)
                .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta2.Subcuenta & ") " & subcuenta2.ConceptoSubcuenta)
                .Items(.Items.Count - 1).SubItems.Add(concepto)
                If importe <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(importe))
                End If
                .Items(.Items.Count - 1).SubItems.Add("")
            End With
        End If
    End Sub
    ''' <summary>
    ''' Settles a pending line through cash. It builds a collection or payment concept from the
    ''' line's concept and creates a new asiento with the reverse amount on the same subaccount and
    ''' the opposite amount on the first 570 subaccount. The original line and the new reverse line
    ''' are then paired through idapunte.
    ''' </summary>
    Friend Sub saldarPorCaja(fecha As String, idActividad As Integer, idsubcuenta As Integer, concepto As String, importe As String, idapunte As Integer)
        ' Removing 'nº' and trimming later turns 'Fact. Expedida nº 25 X' into 'COBRO N/FACTURA 25
        ' X', the same form cobroFacturaIngresos uses.
        concepto = concepto.Replace("nº", "")

        Try
            ' Cases are tested in order, and a concept too short for a Substring throws, which is
            ' caught and ends the call. A concept of 10 to 13 characters passes the first test but
            ' fails the fourteen-character one, so it exits before the LIQUIDO/ case is tried.
            ' Concepts matching no prefix are not settled.
            Select Case True
                Case concepto.Substring(0, 10) = "(APERTURA)"
                    concepto = "LIQUIDACION " & concepto.Replace("(APERTURA)", "").Trim
                Case concepto.Substring(0, 14) = "Fact. Expedida"
                    concepto = "COBRO N/FACTURA " & concepto.Replace("Fact. Expedida", "").Trim
                Case concepto.Substring(0, 14) = "Fact. Recibida"
                    concepto = "PAGO S/FACTURA " & concepto.Replace("Fact. Recibida", "").Trim
                Case concepto.Substring(0, 8) = "LIQUIDO/"
                    concepto = "PAGO NOMINA " & concepto.Replace("LIQUIDO/", "").Trim

                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            ' Any exception from the prefix tests ends the call without writing anything.
            Exit Sub
        End Try
        '=======================================Cuenta Caja/Banco=================================
        Dim idsubcuentaBanco As Integer = 0
        ' The first subaccount starting with 570 is used. If none exists the user may create one,
        ' but the settlement still stops and has to be repeated.
        Dim tblSubCuentas1 As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta LIKE '570%'", bdEmpresaServer)
        If tblSubCuentas1.Rows.Count > 0 Then
            idsubcuentaBanco = tblSubCuentas1.Rows(0).Item("id")
        Else
            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                With frmEditarSubCuenta
                    .txtSubCuenta.Text = formatoCuentaContable("570")
                    .ShowDialog()
                End With
            End If
            Exit Sub
        End If

        '=======================================Asiento=================================
        Dim idasiento As Integer
        ' The new asiento has an empty origen and idorigen 0, so the origen-based lookups of the
        ' posting routines never select it. registro records the creation moment.
        idasiento = consultar("INSERT INTO cont_asientos (fecha, origen, idorigen, idactividad, registro) VALUES ( '" & fecha & "', '', 0, " & idActividad & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS MaxDeid", bdEmpresaServer).Rows(0).Item("MaxDeid")
        '=======================================Apunte subcuenta=================================

        execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe, idcontejo) VALUES (" & idasiento & ", " & idsubcuenta & ",  @p0, '" & formatoDecimalDb(-importe) & "', " & idapunte & ") ", bdEmpresaServer, concepto)

        '=======================================Apunte cuenta banco=================================

        execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & idasiento & ", " & idsubcuentaBanco & ",  @p0, '" & formatoDecimalDb(importe) & "') ", bdEmpresaServer, concepto)
        ' The new reverse line was inserted with idcontejo = idapunte, and the original line now
        ' gets the same value and a cleared incidencia, which pairs the two. Example: a 430 line
        ' of +1210 gets a -1210 line on 430 and +1210 on cash.
        execSql("UPDATE cont_apuntes SET idcontejo=" & idapunte & ", incidencia='' WHERE id=" & idapunte & "", bdEmpresaServer)
    End Sub
    ''' <summary>
    ''' Replaces the selected haber line of the entry being edited with one line per direct-debit
    ''' receipt from an XML file. This happens only when a PmtInf block's total equals the selected
    ''' amount.
    ''' </summary>
    Friend Sub importarXmlRemesa(lvAsiento As ListView, ruta As String)
        ' A selected row with a haber amount is required, and column 1 of row 0 is taken as the
        ' bank subaccount id.
        If lvAsiento.SelectedItems.Count = 0 OrElse lvAsiento.SelectedItems(0).SubItems(5).Text = "" Then Exit Sub


        Dim document As New System.Xml.XmlDocument()

        Try
            document.Load(ruta)
        Catch ex As Exception
            MsgBox("Formato no valido", vbInformation, "Aviso")
            Exit Sub
        End Try

        ' The displayed amount is parsed back through FormatNumber into a Double for an exact
        ' comparison.
        Dim importeTotalRemesa As Double = FormatNumber(lvAsiento.SelectedItems(0).SubItems(5).Text)
        Dim cuentaBanco As Integer = lvAsiento.Items(0).SubItems(1).Text

        Dim lista As Xml.XmlNodeList = document.GetElementsByTagName("PmtInf")
        For Each nodo In lista
            Dim importe As Double
            ' The amount is read by child position: the fifth child, or failing that the fourth.
            ' Dots are replaced by commas, so the parse assumes a culture with a comma decimal
            ' separator.
            Try
                importe = CDbl(nodo.ChildNodes.Item(4).InnerText.Replace(".", ","))
            Catch ex As Exception
                importe = CDbl(nodo.ChildNodes.Item(3).InnerText.Replace(".", ","))
            End Try
            ' Only an exact match replaces the line. Once the receipts of the first matching block
            ' have been added, the sub exits.
            If importeTotalRemesa = importe Then
                Dim index As Integer = lvAsiento.SelectedIndices(0)
                lvAsiento.Items.RemoveAt(index)
                lvAsiento.Refresh()

                '-----------------------Cargo de Recibos de remesas---------------------
                Dim listaRecibos As Xml.XmlNodeList = nodo.GetElementsByTagName("DrctDbtTxInf")
                ' For each receipt, child 1 is the amount and child 4 the text matched against
                ' bank concept rules; child 6 is prefixed to it to form the line concept.
                For Each recibo In listaRecibos
                    Dim importe1 As Double = CDbl(recibo.ChildNodes.Item(1).InnerText.Replace(".", ","))
                    Dim concepto As String = recibo.ChildNodes.Item(4).InnerText
                    concepto.Replace("&ordf;", "")
                    concepto.Replace("&amp;", "")

                    Dim concepto1 As String = recibo.ChildNodes.Item(6).InnerText & " " & concepto
                    ' The counterpart comes from the concept rules of this bank subaccount or from
                    ' the default 555, and finding it may prompt the user to create it.
                    Dim rwContrapartida As DataRow = buscarContrapartidaRecibo(cuentaBanco, concepto)
                    Dim idcontrapartida As Integer = rwContrapartida.Item("id")
                    Dim subcuenta As String = rwContrapartida.Item("subcuenta")
                    Dim conceptocontrapartida As String = rwContrapartida.Item("concepto")

                    '==============INSERTO EN EL LISTVIEW DE LA PANTALLA DE ASIENTOS=====================
                    Dim importereciboabs As Double = Math.Abs(importe1)
                    ' Each receipt goes into haber, the same column as the removed total, so the
                    ' entry's sums stay equal when the receipts add up to it.
                    With lvAsiento
                        .Items.Add("")
                        .Items(.Items.Count - 1).SubItems.Add(idcontrapartida)
                        .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta & ") " & conceptocontrapartida)
                        .Items(.Items.Count - 1).SubItems.Add(concepto1)
                        .Items(.Items.Count - 1).SubItems.Add("")
                        If importereciboabs <> 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(importereciboabs))
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                        End If

                    End With

                Next

                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the selected haber line with the collections of a remesa chosen in
    ''' frmListadoRemesas, one line per receipt on the customer's subaccount. This happens only when
    ''' the remesa total equals the selected amount.
    ''' </summary>
    Friend Sub importarRemesa(lvAsiento As ListView)
        If lvAsiento.SelectedItems.Count = 0 OrElse lvAsiento.SelectedItems(0).SubItems(5).Text = "" Then Exit Sub
        Dim importeTotalRemesa As Double = FormatNumber(lvAsiento.SelectedItems(0).SubItems(5).Text)
        Dim cuentaBanco As Integer = lvAsiento.Items(0).SubItems(1).Text


        '=========================================ELEGIR REMESA===============================
        With frmListadoRemesas
            ' lbDestino tells the list form who called it. After the modal dialog closes, the
            ' chosen id is read from idRemesaImportacion.
            .lbDestino.Text = "asientoApuntesDomiciliacion"
            .ShowDialog()


            If idRemesaImportacion <> 0 Then
                Dim rwremesa As DataRow = consultar("SELECT * FROM ing_remesas WHERE id=" & idRemesaImportacion & "", bdEmpresaServer).Rows(0)
                ' Receipts are joined to cont_subcuentas by customer id with origen 'cliente', so
                ' customers without such a subaccount contribute no line.
                Dim tblRecibos As DataTable = consultar("SELECT cont_subcuentas.id, cont_subcuentas.subcuenta, cont_subcuentas.concepto,  ing_recibos.numero, ing_reciboscobros.importe 
FROM ing_reciboscobros
JOIN ing_recibos ON ing_reciboscobros.idrecibo=ing_recibos.id
JOIN cont_subcuentas ON ing_recibos.idcliente=cont_subcuentas.idorigen
WHERE cont_subcuentas.origen='cliente' AND ing_reciboscobros.idremesa =" & idRemesaImportacion & "", bdEmpresaServer)

                'si todos los recibos estan en la cuenta de clientes
                Dim importetotal As Double = rwremesa.Item("total")
                ' Because of the exact equality test, a remesa is only imported when its stored
                ' total matches the selected line to the cent.
                If importeTotalRemesa = importetotal Then
                    Dim index As Integer = lvAsiento.SelectedIndices(0)
                    lvAsiento.Items.RemoveAt(index)
                    lvAsiento.Refresh()

                    For i As Integer = 0 To tblRecibos.Rows.Count - 1
                        ' A failing row is skipped without a message, so the resulting lines can
                        ' add up to less than the removed total.
                        Try
                            Dim clientedescr As String = tblRecibos.Rows(i).Item("concepto")
                            Dim numeroFactura As String = tblRecibos.Rows(i).Item("numero")
                            Dim conceptoapunte As String = "Cobro Fact. " & numeroFactura & "  " & clientedescr
                            Dim idcontrapartida As Integer = tblRecibos.Rows(i).Item("id")
                            Dim subcuenta As String = tblRecibos.Rows(i).Item("subcuenta")
                            Dim conceptocontrapartida As String = clientedescr
                            Dim importereciboabs As Double = Math.Abs(tblRecibos.Rows(i).Item("importe"))
                            '==============INSERTO EN EL LISTVIEW DE LA PANTALLA DE ASIENTOS=====================
                            With lvAsiento
                                .Items.Add("")
                                .Items(.Items.Count - 1).SubItems.Add(idcontrapartida)
                                .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta & ") " & conceptocontrapartida)
                                .Items(.Items.Count - 1).SubItems.Add(conceptoapunte)
                                .Items(.Items.Count - 1).SubItems.Add("")
                                If importereciboabs <> 0 Then
                                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(importereciboabs))
                                Else
                                    .Items(.Items.Count - 1).SubItems.Add("")
                                End If

                            End With

                        Catch ex As Exception

                        End Try
                    Next

                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Payroll counterpart of importarRemesa. It replaces the selected debe line (column 4) with
    ''' one debe line per payment of the payroll remesa chosen in frmListadoRemesasNominas, each on
    ''' the employee's 'personal' subaccount.
    ''' </summary>
    Friend Sub importarPagoNominas(lvAsiento As ListView)
        If lvAsiento.SelectedItems.Count = 0 OrElse lvAsiento.SelectedItems(0).SubItems(4).Text = "" Then Exit Sub
        Dim importeTotalRemesa As Double = FormatNumber(lvAsiento.SelectedItems(0).SubItems(4).Text)
        Dim cuentaBanco As Integer = lvAsiento.Items(0).SubItems(1).Text


        '=========================================ELEGIR REMESA===============================
        With frmListadoRemesasNominas
            .lbDestino.Text = "asientoApuntes"
            .ShowDialog()


            If idPagoNominasImportacion <> 0 Then
                Dim rwremesa As DataRow = consultar("SELECT * FROM rrhh_remesas WHERE id=" & idPagoNominasImportacion & "", bdEmpresaServer).Rows(0)
                ' Payments reach employees through recibo and nomina and are joined to the
                ' subaccount whose idorigen is the employee and whose origen is 'personal'.
                Dim tblRecibos As DataTable = consultar("SELECT cc.id, cc.subcuenta, cc.concepto, rb.importe
            FROM rrhh_pagos pg
            JOIN rrhh_recibos rb ON pg.idrecibo=rb.id
            JOIN rrhh_nominas nm ON rb.idnomina=nm.id 
            JOIN cont_subcuentas cc ON nm.idobrero=cc.idorigen AND cc.origen='personal'
            WHERE pg.idremesa=" & idPagoNominasImportacion & "", bdEmpresaServer)

                'si todos los recibos estan en la cuenta de personal
                Dim importetotal As Double = rwremesa.Item("total")
                If importeTotalRemesa = importetotal Then
                    Dim index As Integer = lvAsiento.SelectedIndices(0)
                    lvAsiento.Items.RemoveAt(index)
                    lvAsiento.Refresh()

                    For i As Integer = 0 To tblRecibos.Rows.Count - 1
                        Try
                            Dim trabajodescr As String = tblRecibos.Rows(i).Item("concepto")
                            Dim conceptoapunte As String = "Pago nomina. " & trabajodescr
                            Dim idcontrapartida As Integer = tblRecibos.Rows(i).Item("id")
                            Dim subcuenta As String = tblRecibos.Rows(i).Item("subcuenta")
                            Dim conceptocontrapartida As String = trabajodescr
                            Dim importereciboabs As Double = Math.Abs(tblRecibos.Rows(i).Item("importe"))
                            '==============INSERTO EN EL LISTVIEW DE LA PANTALLA DE ASIENTOS=====================
                            With lvAsiento
                                .Items.Add("")
                                .Items(.Items.Count - 1).SubItems.Add(idcontrapartida)
                                .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta & ") " & conceptocontrapartida)
                                .Items(.Items.Count - 1).SubItems.Add(conceptoapunte)
                                ' Amounts go to debe with an empty haber after them, mirroring the
                                ' removed debe line.
                                If importereciboabs <> 0 Then
                                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(importereciboabs))
                                Else
                                    .Items(.Items.Count - 1).SubItems.Add("")
                                End If
                                .Items(.Items.Count - 1).SubItems.Add("")

                            End With

                        Catch ex As Exception

                        End Try
                    Next

                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same replacement as importarXmlRemesa, but from a fixed-width text file: the last line
    ''' carries the total and each detail line carries one receipt.
    ''' </summary>
    Friend Sub importartXTRemesa(lvAsiento As ListView, ruta As String)
        If lvAsiento.SelectedItems.Count = 0 OrElse lvAsiento.SelectedItems(0).SubItems(5).Text = "" Then Exit Sub
        Dim importeTotalRemesa As Double = FormatNumber(lvAsiento.SelectedItems(0).SubItems(5).Text)
        Dim cuentaBanco As Integer = lvAsiento.Items(0).SubItems(1).Text

        Dim lines As String() = System.IO.File.ReadAllLines(ruta)
        ' Characters 2–16 of the last line are the integer part and 17–18 the cents, joined with a
        ' comma. For example, '000000000012345' and '67' give 12345.67 under a comma-decimal
        ' culture.
        Dim importeTotalRemesa1 As Double = CDbl(lines(lines.Length - 1).Substring(2, 15) & "," & lines(lines.Length - 1).Substring(17, 2))
        'si todos los recibos estan en la cuenta de clientes
        If importeTotalRemesa = importeTotalRemesa1 Then
            Dim index As Integer = lvAsiento.SelectedIndices(0)
            lvAsiento.Items.RemoveAt(index)
            lvAsiento.Refresh()


            ' Detail lines run from index 2 to Length - 4, skipping the first two and last three
            ' lines. A line that fails to parse is skipped.
            For i As Long = 2 To lines.Length - 4
                Dim line As String = lines(i)
                Try
                    ' The amount is in characters 88–96 with cents in 97–98, and characters
                    ' 118–187 hold the text used for the counterpart rules.
                    Dim importe As Double = CDbl(line.Substring(88, 9) & "," & line.Substring(97, 2))
                    Dim trabajodescr As String = line.Substring(118, 70).Trim
                    Dim concepto1 As String = "FACTURA " & trabajodescr
                    Dim rwContrapartida As DataRow = buscarContrapartidaRecibo(cuentaBanco, trabajodescr)
                    Dim idcontrapartida As Integer = rwContrapartida.Item("id")
                    Dim subcuenta As String = rwContrapartida.Item("subcuenta")
                    Dim conceptocontrapartida As String = rwContrapartida.Item("concepto")
                    Dim importereciboabs As Double = Math.Abs(importe)

                    '==============INSERTO EN EL LISTVIEW DE LA PANTALLA DE ASIENTOS=====================
                    With lvAsiento
                        .Items.Add("")
                        .Items(.Items.Count - 1).SubItems.Add(idcontrapartida)
                        .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta & ") " & conceptocontrapartida)
                        .Items(.Items.Count - 1).SubItems.Add(concepto1)
                        .Items(.Items.Count - 1).SubItems.Add("")
                        If importereciboabs <> 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(importereciboabs))
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                        End If

                    End With
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Replaces the selected haber line with one line per row of the first worksheet of an Excel
    ''' file, starting at row 7 and stopping at the first empty cell in column C. Unlike the other
    ''' importers, it does not compare totals.
    ''' </summary>
    Friend Sub importarXlsxRemesa(lvAsiento As ListView, ruta As String)
        If lvAsiento.SelectedItems.Count = 0 OrElse lvAsiento.SelectedItems(0).SubItems(5).Text = "" Then Exit Sub
        Dim importeTotalRemesa As Double = FormatNumber(lvAsiento.SelectedItems(0).SubItems(5).Text)
        Dim cuentaBanco As Integer = lvAsiento.Items(0).SubItems(1).Text


        ' CrearExcel supplies the Excel instance, and the workbook is opened through COM interop.
        Dim aplicacion As Microsoft.Office.Interop.Excel.Application = CrearExcel()
        Dim libro As Microsoft.Office.Interop.Excel.Workbook = aplicacion.Workbooks.Open(ruta)
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = libro.Worksheets.Item(1)


        Dim numerodeLinea As Integer = 7
        ' The selected row is removed before the sheet is read, so a failure further down leaves
        ' the entry without it.
        Dim index As Integer = lvAsiento.SelectedIndices(0)
        lvAsiento.Items.RemoveAt(index)
        lvAsiento.Refresh()

        With hoja
            While Not IsNothing(.Range("C" & numerodeLinea).Value)

                ' Column E holds the amount, and column C holds the invoice number used for both
                ' the concept and the counterpart rules.
                Dim importeremesa As Double = CDbl(.Range("E" & numerodeLinea).Value)
                Dim numeroFactura As String = .Range("c" & numerodeLinea).Value
                Dim trabajodescr As String = "FACTURA " & numeroFactura
                Dim rwContrapartida As DataRow = buscarContrapartidaRecibo(cuentaBanco, numeroFactura)
                Dim idcontrapartida As Integer = rwContrapartida.Item("id")
                Dim subcuenta As String = rwContrapartida.Item("subcuenta")
                Dim conceptocontrapartida As String = rwContrapartida.Item("concepto")
                Dim importereciboabs As Double = Math.Abs(importeremesa)
                '==============INSERTO EN EL LISTVIEW DE LA PANTALLA DE ASIENTOS=====================
                With lvAsiento
                    .Items.Add("")
                    .Items(.Items.Count - 1).SubItems.Add(idcontrapartida)
                    .Items(.Items.Count - 1).SubItems.Add("(" & subcuenta & ") " & conceptocontrapartida)
                    .Items(.Items.Count - 1).SubItems.Add(trabajodescr)
                    .Items(.Items.Count - 1).SubItems.Add("")
                    If importereciboabs <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(importereciboabs))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End If

                End With

                numerodeLinea += 1
            End While
        End With

        ' The workbook is closed and Excel quit before the COM wrappers are released, from the
        ' innermost object outward. The forced collection finalises leftover wrappers so the Excel
        ' process can exit.
        libro.Close()
        aplicacion.UserControl = True
        aplicacion.Quit()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(hoja)
        hoja = Nothing
        System.Runtime.InteropServices.Marshal.ReleaseComObject(libro)
        libro = Nothing
        System.Runtime.InteropServices.Marshal.ReleaseComObject(aplicacion)
        aplicacion = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    ''' <summary>
    ''' Chooses the counterpart subaccount row for a bank receipt. The first concept rule of this
    ''' bank subaccount whose text appears in the receipt concept gives the subaccount, and
    ''' otherwise '555' is used; the code is then padded and looked up exactly.
    ''' </summary>
    Private Function buscarContrapartidaRecibo(idSubcuentaBanco As Integer, concepto As String) As DataRow
        '-----------------------Busco cuenta de contrapartida en configuraciones-------------------
        Dim contrapartida As String = "555"
        Dim Tabla As DataTable = consultar("SELECT cont_importar_bancos_conceptos.concepto, cont_subcuentas.subcuenta FROM cont_importar_bancos_conceptos JOIN cont_subcuentas ON cont_importar_bancos_conceptos.idsubcuenta=cont_subcuentas.id WHERE idsubcuentaBanco=" & idSubcuentaBanco & "", bdEmpresaServer)
        For j As Integer = 0 To Tabla.Rows.Count - 1
            ' Contains is case-sensitive, and the first matching rule in result order wins.
            If concepto.Contains(CStr(Tabla.Rows(j).Item("concepto"))) Then
                contrapartida = Tabla.Rows(j).Item("subcuenta")
                Exit For
            End If
        Next
        ' Example: with no matching rule, '555' becomes '55500000'.
        contrapartida = formatoCuentaContable(contrapartida)
        Dim Tabla1 As DataTable = consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & contrapartida & "'", bdEmpresaServer)

        If Tabla1.Rows.Count > 0 Then
            Return Tabla1.Rows(0)
        Else
            ' If the subaccount is missing, the user may create it in frmEditarSubCuenta and the
            ' row is read again; declining returns Nothing.
            If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                With frmEditarSubCuenta
                    .txtSubCuenta.Text = contrapartida
                    .ShowDialog()
                End With
                Return consultar("SELECT * FROM cont_subcuentas WHERE subcuenta='" & contrapartida & "'", bdEmpresaServer).Rows(0)
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Deletes the asiento headers of a source document, but only when the active company has
    ''' accounting enabled (modcontabilidad). This statement removes cont_asientos rows only.
    ''' </summary>
    Friend Sub eliminarAsientos(idorigen As Integer, origen As String)
        If RWEMPRESA.Item("modcontabilidad") Then
            execSql("DELETE FROM cont_asientos WHERE idorigen=" & idorigen & " And origen='" & origen & "'", bdEmpresaServer)
        End If
    End Sub

End Module
