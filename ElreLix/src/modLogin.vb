''' <summary>
''' Builds permission grids one row per section of an area, and decodes per-section permission
''' digits into the three checkbox cells of each row. Each cargar routine adds rows in a fixed
''' order, writes the section label into cell 1 and hands the row and its index to habilitarCheck.
''' habilitarCheck gets three flags from traducirPermiso by reading the digit at that index of the
''' permission string: 4 means list, 2 means add and 1 means remove. It then hides or locks cells 2,
''' 3 and 4, and pre-ticks the allowed ones when nuevo is True. cargarPermiso applies the same
''' digit-to-checkbox mapping to a row directly, and every grid passed in needs at least five
''' columns because cells 1 to 4 are addressed by index.
''' </summary>
Module modLogin

    ''' <summary>
    ''' Fills the sales-side grid with eleven sections, so positions 0 to 10 of permisos are read.
    ''' The row index j doubles as the digit position. Writing to .Rows(j) right after Rows.Add
    ''' assumes the grid holds no rows on entry; otherwise labels and flags land on earlier rows.
    ''' </summary>
    Friend Sub cargarModuloIngresos(dgvIngresos As DataGridView, permisos As String, nuevo As Boolean)
        With dgvIngresos
            ' j is both the row to fill and the character of permisos that traducirPermiso reads
            ' for it, so inserting a section here shifts every later section onto a different
            ' digit.
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Clientes"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Presupuestos"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 2
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Partes de trabajo"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 3
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Albaranes"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 4
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Facturas"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 5
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Recibos"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 6
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Remesas"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 7
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Pendientes"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 8
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Pedidos"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 9
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Facturas proforma"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 10
            .Rows.Add()
            .Rows(j).Cells(1).Value = "TPV"
            habilitarCheck(.Rows(j), permisos, j, nuevo)
        End With
    End Sub
    ''' <summary>
    ''' Eight sections read positions 0 to 7 of permisos. These routines pass the literal index,
    ''' which matches j on each row, so the two must be kept in step when rows are moved.
    ''' </summary>
    Friend Sub cargarModuloExtintores(dgvExtintores As DataGridView, permisos As String, nuevo As Boolean)
        With dgvExtintores
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Contrato de mantenimiento"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Tareas"
            habilitarCheck(.Rows(j), permisos, 1, nuevo)

            j = 2
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Partes de trabajo"
            habilitarCheck(.Rows(j), permisos, 2, nuevo)

            j = 3
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Certificado de operaciones"
            habilitarCheck(.Rows(j), permisos, 3, nuevo)

            j = 4
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Inspección de extintores"
            habilitarCheck(.Rows(j), permisos, 4, nuevo)

            j = 5
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Inspección de BIES"
            habilitarCheck(.Rows(j), permisos, 5, nuevo)

            j = 6
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Inspeccion Señalizacion"
            habilitarCheck(.Rows(j), permisos, 6, nuevo)

            j = 7
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Inspección Alarmas"
            habilitarCheck(.Rows(j), permisos, 7, nuevo)
        End With
    End Sub
    ''' <summary>
    ''' Only positions 0 and 1 of permisos are read. Any longer string is ignored beyond them, and a
    ''' shorter one yields no access for the missing section, because traducirPermiso catches the
    ''' out-of-range Substring.
    ''' </summary>
    Friend Sub cargarModuloAcademia(dgvAcademia As DataGridView, permisos As String, nuevo As Boolean)
        With dgvAcademia
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Cursos"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Grupos"
            habilitarCheck(.Rows(j), permisos, 1, nuevo)
        End With
    End Sub
    ''' <summary>
    ''' Five sections read positions 0 to 4 of permisos. A digit of 8 or 9 at any position matches
    ''' no case in traducirPermiso and leaves that section fully denied.
    ''' </summary>
    Friend Sub cargarModuloHospedaje(dgvHospedaje As DataGridView, permisos As String, nuevo As Boolean)
        With dgvHospedaje
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Tarifa de precios"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Habitaciones"
            habilitarCheck(.Rows(j), permisos, 1, nuevo)

            j = 2
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Reservas"
            habilitarCheck(.Rows(j), permisos, 2, nuevo)

            j = 3
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Parte de viajeros"
            habilitarCheck(.Rows(j), permisos, 3, nuevo)

            j = 4
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Ordenanza"
            habilitarCheck(.Rows(j), permisos, 4, nuevo)
        End With
    End Sub
    ''' <summary>
    ''' Two sections read positions 0 and 1 of permisos, in the same pattern as the other routines.
    ''' </summary>
    Friend Sub cargarModuloVehiculosLogistica(dgvVehiculosLogistica As DataGridView, permisos As String, nuevo As Boolean)
        With dgvVehiculosLogistica
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Rutas"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Planificación"
            habilitarCheck(.Rows(j), permisos, 1, nuevo)
        End With
    End Sub
    ''' <summary>
    ''' Six general sections. Here the index is passed as j rather than as a literal, with the same
    ''' effect: row k reads character k of permisos.
    ''' </summary>
    Friend Sub cargarGeneral(dgvGeneral As DataGridView, permisos As String, nuevo As Boolean)
        With dgvGeneral
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Permisos"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Empresas"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 2
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Datos"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 3
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Productos"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 4
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Notificaciones"
            habilitarCheck(.Rows(j), permisos, j, nuevo)

            j = 5
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Notificaciones a clientes"
            habilitarCheck(.Rows(j), permisos, j, nuevo)
        End With
    End Sub
    ''' <summary>
    ''' Nine sections read positions 0 to 8 of permisos, one digit per row in the order listed.
    ''' </summary>
    Friend Sub cargarModuloObligaciones(dgvObligaciones As DataGridView, permisos As String, nuevo As Boolean)
        With dgvObligaciones
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Modelo 111"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Modelo 115"
            habilitarCheck(.Rows(j), permisos, 1, nuevo)

            j = 2
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Modelo 130"
            habilitarCheck(.Rows(j), permisos, 2, nuevo)

            j = 3
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Modelo 131"
            habilitarCheck(.Rows(j), permisos, 3, nuevo)

            j = 4
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Modelo 303"
            habilitarCheck(.Rows(j), permisos, 4, nuevo)

            j = 5
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Modelo 309"
            habilitarCheck(.Rows(j), permisos, 5, nuevo)

            j = 6
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Modelo 349"
            habilitarCheck(.Rows(j), permisos, 6, nuevo)

            j = 7
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Modelo 347"
            habilitarCheck(.Rows(j), permisos, 7, nuevo)

            j = 8
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Legalizacion de libros"
            habilitarCheck(.Rows(j), permisos, 8, nuevo)
        End With
    End Sub
    ''' <summary>
    ''' A single section, so only the first character of permisos matters here.
    ''' </summary>
    Friend Sub cargarModuloComunicaciones(dgvComunicaciones As DataGridView, permisos As String, nuevo As Boolean)
        With dgvComunicaciones
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Cargar documentos"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

        End With
    End Sub
    ''' <summary>
    ''' Eight sections read positions 0 to 7 of permisos. Rows 4 and 5 carry the same label but read
    ''' different digits, so each keeps its own flags.
    ''' </summary>
    Friend Sub cargarModuloContabilidad(dgvContabilidad As DataGridView, permisos As String, nuevo As Boolean)
        With dgvContabilidad
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Cuentas"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Apuntes"
            habilitarCheck(.Rows(j), permisos, 1, nuevo)

            j = 2
            .Rows.Add()
            .Rows(j).Cells(1).Value = "PyG"
            habilitarCheck(.Rows(j), permisos, 2, nuevo)

            j = 3
            .Rows.Add()
            .Rows(j).Cells(1).Value = "SS"
            habilitarCheck(.Rows(j), permisos, 3, nuevo)

            j = 4
            .Rows.Add()
            .Rows(j).Cells(1).Value = "BS"
            habilitarCheck(.Rows(j), permisos, 4, nuevo)

            j = 5
            .Rows.Add()
            .Rows(j).Cells(1).Value = "BS"
            habilitarCheck(.Rows(j), permisos, 5, nuevo)

            j = 6
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Inmobilizado"
            habilitarCheck(.Rows(j), permisos, 6, nuevo)

            j = 7
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Interprete de documentos"
            habilitarCheck(.Rows(j), permisos, 7, nuevo)

        End With
    End Sub
    ''' <summary>
    ''' Four sections read positions 0 to 3 of permisos.
    ''' </summary>
    Friend Sub cargarModuloRrhh(dgvRrhh As DataGridView, permisos As String, nuevo As Boolean)
        With dgvRrhh
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Obreros"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Nominas"
            habilitarCheck(.Rows(j), permisos, 1, nuevo)

            j = 2
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Recibos"
            habilitarCheck(.Rows(j), permisos, 2, nuevo)

            j = 3
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Jornadas"
            habilitarCheck(.Rows(j), permisos, 3, nuevo)

        End With
    End Sub
    ''' <summary>
    ''' Three sections read positions 0 to 2 of permisos.
    ''' </summary>
    Friend Sub cargarModuloGastos(dgvGastos As DataGridView, permisos As String, nuevo As Boolean)
        With dgvGastos
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Proveedores"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)

            j = 1
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Compras"
            habilitarCheck(.Rows(j), permisos, 1, nuevo)

            j = 2
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Recibos"
            habilitarCheck(.Rows(j), permisos, 2, nuevo)

        End With
    End Sub
    ''' <summary>
    ''' A single section governed by the first character of permisos.
    ''' </summary>
    Friend Sub cargarModuloAlmacen(dgvAlmacen As DataGridView, permisos As String, nuevo As Boolean)
        With dgvAlmacen
            Dim j As Integer = 0
            .Rows.Add()
            .Rows(j).Cells(1).Value = "Stock"
            habilitarCheck(.Rows(j), permisos, 0, nuevo)
        End With
    End Sub
    ''' <summary>
    ''' Applies one section's decoded flags to its row. A denied list flag locks cell 2 and hides
    ''' the whole row. A denied add or remove flag only locks cell 3 or 4 and leaves the row
    ''' visible. With nuevo True each allowed cell is ticked; with nuevo False the cell values are
    ''' left as they are, and cargarPermiso can set them afterwards. Allowed cells are never
    ''' unlocked here, so an earlier ReadOnly setting stays in force.
    ''' </summary>
    Private Sub habilitarCheck(dataGridViewRow As DataGridViewRow, permiso As String, seccion As Integer, nuevo As Boolean)
        ' traducirPermiso always returns three comma-separated words, so the split yields exactly
        ' three entries.
        Dim lista As String() = traducirPermiso(permiso, seccion).Split(",")
        Dim bloquearlista As Boolean = True
        ' The If conditions convert the strings "True" and "False" implicitly to Boolean.
        If lista(0) Then bloquearlista = False
        Dim bloquearAltas As Boolean = True
        If lista(1) Then bloquearAltas = False
        Dim bloquearBajas As Boolean = True
        If lista(2) Then bloquearBajas = False
        ' Example: a digit of 3 decodes to "False,True,True". Cell 2 is locked and the row is
        ' hidden, even though cells 3 and 4 stay editable.
        If bloquearlista Then
            dataGridViewRow.Cells(2).ReadOnly = True
            dataGridViewRow.Visible = False
        Else
            If nuevo Then
                dataGridViewRow.Cells(2).Value = True
            End If
        End If
        If bloquearAltas Then
            dataGridViewRow.Cells(3).ReadOnly = True
        Else
            If nuevo Then
                dataGridViewRow.Cells(3).Value = True
            End If
        End If
        If bloquearBajas Then
            dataGridViewRow.Cells(4).ReadOnly = True
        Else
            If nuevo Then
                dataGridViewRow.Cells(4).Value = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the three checkboxes from a single permission value: cell 2 holds the 4 bit, cell 3 the
    ''' 2 bit and cell 4 the 1 bit. Example: 5 = 4 + 1 ticks cells 2 and 4 and clears cell 3.
    ''' </summary>
    Friend Sub cargarPermiso(dataGridViewRow As DataGridViewRow, permiso As Double)
        ' Only whole values from 0 to 7 match a case. Anything else, such as 8 or 2.5, leaves all
        ' three cells unchanged instead of clearing them.
        Select Case permiso
            Case 7
                dataGridViewRow.Cells(2).Value = True
                dataGridViewRow.Cells(3).Value = True
                dataGridViewRow.Cells(4).Value = True
            Case 6
                dataGridViewRow.Cells(2).Value = True
                dataGridViewRow.Cells(3).Value = True
                dataGridViewRow.Cells(4).Value = False
            Case 5
                dataGridViewRow.Cells(2).Value = True
                dataGridViewRow.Cells(3).Value = False
                dataGridViewRow.Cells(4).Value = True
            Case 4
                dataGridViewRow.Cells(2).Value = True
                dataGridViewRow.Cells(3).Value = False
                dataGridViewRow.Cells(4).Value = False
            Case 3
                dataGridViewRow.Cells(2).Value = False
                dataGridViewRow.Cells(3).Value = True
                dataGridViewRow.Cells(4).Value = True
            Case 2
                dataGridViewRow.Cells(2).Value = False
                dataGridViewRow.Cells(3).Value = True
                dataGridViewRow.Cells(4).Value = False
            Case 1
                dataGridViewRow.Cells(2).Value = False
                dataGridViewRow.Cells(3).Value = False
                dataGridViewRow.Cells(4).Value = True
            Case 0
                dataGridViewRow.Cells(2).Value = False
                dataGridViewRow.Cells(3).Value = False
                dataGridViewRow.Cells(4).Value = False
        End Select
    End Sub
    ''' <summary>
    ''' Decodes the digit at position seccion (counted from 0) of permiso into "list,add,remove"
    ''' words using the same bit weights as cargarPermiso. Example: permiso "7406" with seccion 2
    ''' reads "0" and yields all False; with seccion 3 it reads "6" = 4 + 2 and yields
    ''' "True,True,False".
    ''' </summary>
    Friend Function traducirPermiso(permiso As String, seccion As Integer) As String
        ' The all-denied default is returned whenever no case below replaces it.
        Dim resultado As String = "False,False,False"
        ' Val reads the leading numeric part of the whole string. An empty, all-zero or
        ' non-numeric string therefore denies every section without looking at individual digits,
        ' while "0004" still passes because its value is 4.
        If Val(permiso) > 0 Then
            Try
                ' Substring throws when seccion is at or past the string's length, and CInt throws
                ' on a non-digit character. Both cases fall into the Catch below.
                Select Case CInt(permiso.ToString.Substring(seccion, 1))
                    Case 7
                        resultado = "True,True,True"
                    Case 6
                        resultado = "True,True,False"
                    Case 5
                        resultado = "True,False,True"
                    Case 4
                        resultado = "True,False,False"
                    Case 3
                        resultado = "False,True,True"
                    Case 2
                        resultado = "False,True,False"
                    Case 1
                        resultado = "False,False,True"
                    Case 0
                        resultado = "False,False,False"
                End Select
            Catch ex As Exception
                ' A string too short for this section, or a non-numeric character, gives no access
                ' rather than an error.
                resultado = "False,False,False"
            End Try
        End If
        ' A digit of 8 or 9 matches no case, so it also returns the all-False default.
        Return resultado
    End Function

End Module
