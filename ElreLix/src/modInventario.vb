''' <summary>
''' Rebuilds per-product stock totals in alm_inventario from one source chosen by tipo, and only
''' when the active user's permisoAlmacen or the company's modMecanica field is true. The project
''' and sales cases both store, in ventas, project units plus delivery-note units, and each uses the
''' latest value of its own sync column to choose which products to recompute. The purchase case
''' recomputes every purchased product on each call. In every case a product's row is inserted if
''' missing and otherwise overwritten, so totals replace rather than accumulate. A tipo matching no
''' case does nothing.
''' </summary>
Module modInventario
    Friend Sub inventario(tipo As String)
        If RWUSUARIOACTIVO("permisoAlmacen") OrElse RWEMPRESA("modMecanica") Then
            ' Taken once so every row written in this run carries the same mark, which a later
            ' call reads back through MAX as its cut-off.
            Dim d As String = formatoFechaHoraDb(Date.Now)
            Dim dat As DataTable, dat1 As DataTable, where As String = ""
            Select Case tipo
                Case "proyecto"
                    ' With no mark yet, or an empty table, where stays empty and every material
                    ' with a nonzero id is recomputed.
                    dat = consultar("SELECT MAX(sincronizadoProyectos) sincronizado FROM alm_inventario", bdEmpresaServer)
                    If dat.Rows.Count > 0 AndAlso Not IsDBNull(dat.Rows(0).Item("sincronizado")) Then
                        where = "AND pyt_ejecucion_proyectos.sincronizado>'" & formatoFechaHoraDb(CDate(dat.Rows(0).Item("sincronizado"))) & "'"
                    End If
                    ' The subquery only picks which materials changed since the mark; the outer
                    ' SUM covers all of each material's rows. ventas holds every output, so the
                    ' material's delivery-note units are added, and the result is a full total that
                    ' replaces the stored value rather than adding to it.
                    dat1 = consultar("SELECT pyt_ejecucion_proyectos_tareas_Materiales.idMaterial, SUM(pyt_ejecucion_proyectos_tareas_Materiales.uds) + (SELECT COALESCE(SUM(ing_albaranespartidas.cantidad), 0) FROM ing_albaranespartidas WHERE ing_albaranespartidas.idproducto=pyt_ejecucion_proyectos_tareas_Materiales.idMaterial) salidas " &
                                     "FROM pyt_ejecucion_proyectos_tareas_Materiales " &
                                     "WHERE pyt_ejecucion_proyectos_tareas_Materiales.idMaterial IN ( " &
                                     "SELECT DISTINCT pyt_ejecucion_proyectos_tareas_Materiales.idMaterial FROM pyt_ejecucion_proyectos_tareas_Materiales " &
                                     "JOIN pyt_ejecucion_proyectos_tareas ON pyt_ejecucion_proyectos_tareas_Materiales.idproyectoejecucionTarea=pyt_ejecucion_proyectos_tareas.id " &
                                     "JOIN pyt_ejecucion_proyectos ON pyt_ejecucion_proyectos_tareas.idproyectoejecucion = pyt_ejecucion_proyectos.id " &
                                     "WHERE pyt_ejecucion_proyectos_tareas_Materiales.idMaterial<>0 " & where & ") GROUP BY pyt_ejecucion_proyectos_tareas_Materiales.idMaterial", bdEmpresaServer)
                    ' Each row holds one material id and its total units, for example 12 with 3 +
                    ' 5 = 8 used in projects and 2 sold gives 10.
                    For x As Integer = 0 To dat1.Rows.Count - 1
                        Dim idprod As Integer = dat1.Rows(x).Item("idMaterial")
                        Dim salidas As String = formatoDecimalDb(dat1.Rows(x).Item("salidas"))
                        ' Each material costs one existence query plus one insert or update, so
                        ' the work grows with the number of changed materials.
                        If consultar("SELECT * FROM alm_inventario WHERE idproducto=" & idprod & "", bdEmpresaServer).Rows.Count = 0 Then
                            ' An insert that throws is swallowed, so that material gets no row in
                            ' this run and the loop moves on.
                            Try
                                execSql("INSERT INTO alm_inventario (idproducto, ventas, sincronizadoProyectos) VALUES (" & idprod & ", '" & salidas & "', '" & d & "')", bdEmpresaServer)
                            Catch ex As Exception
                            End Try

                        Else
                            ' Only ventas and sincronizadoProyectos are written; purchase columns
                            ' and sincronizadoVentas keep their values.
                            execSql("UPDATE alm_inventario SET ventas='" & salidas & "', sincronizadoProyectos='" & d & "' WHERE idproducto=" & idprod & " ", bdEmpresaServer)
                        End If
                    Next

                ' Unlike the other cases there is no cut-off, so every product with any purchase
                ' line is recomputed on each call.
                Case "Compra"
                    ' Se suman todas las compras del producto que no están en la papelera: el total
                    ' sustituye al guardado, como en los otros casos.
                    Dim sql As String = "SELECT gast_compras_productos.idproducto, " &
                                        "SUM(CASE WHEN COALESCE(gast_compras.papelera, 0) = 0 THEN gast_compras_productos.cantidad ELSE 0 END) AS compras, " &
                                        "MAX(CASE WHEN COALESCE(gast_compras.papelera, 0) = 0 THEN gast_compras_productos.precio ELSE 0 END) AS precio, " &
                                        "gast_compras_productos.dto " &
                                        "FROM gast_compras_productos " &
                                        "JOIN gast_compras ON gast_compras_productos.idcompra = gast_compras.id " &
                                        "WHERE gast_compras_productos.idproducto <> 0 " &
                                        "GROUP BY gast_compras_productos.idproducto"

                    ' Because the JOIN keeps trashed purchases, a product whose lines are all in
                    ' the trash still returns a row with compras 0, which clears its stored total;
                    ' with kept lines of 4 and 6 and a trashed line of 3, compras is 10. precio is
                    ' the MAX over the kept lines' prices, with trashed lines entering as 0.
                    Dim dat2 As DataTable = consultar(sql, bdEmpresaServer)
                    For x As Integer = 0 To dat2.Rows.Count - 1
                        Dim idprod As Integer = dat2.Rows(x).Item("idproducto")
                        Dim compras As String = formatoDecimalDb(dat2.Rows(x).Item("compras"))
                        Dim precio As String = formatoDecimalDb(dat2.Rows(x).Item("precio"))
                        Dim dto As String = formatoDecimalDb(dat2.Rows(x).Item("dto"))

                        ' Verificamos si existe el registro
                        Dim existe = consultar("SELECT * FROM alm_inventario WHERE idproducto=" & idprod, bdEmpresaServer)
                        ' The purchase mark comes from the database server clock through NOW(),
                        ' not from d, and nothing in this method reads sincronizadoCompras back.
                        If existe.Rows.Count = 0 Then
                            ' Insertar
                            execSql("INSERT INTO alm_inventario (idproducto, compras, precioCompra, dtoCompra, sincronizadoCompras) 
                                   VALUES (" & idprod & ", '" & compras & "', '" & precio & "', '" & dto & "', NOW())", bdEmpresaServer)
                        Else
                            ' Actualizar
                            execSql("UPDATE alm_inventario 
                                   SET compras = '" & compras & "' , precioCompra = '" & precio & "', dtoCompra='" & dto & "', sincronizadoCompras = NOW()
                                   WHERE idproducto = " & idprod, bdEmpresaServer)
                        End If
                    Next


                Case "Venta"
                    ' The sales cut-off reads sincronizadoVentas, separate from the project mark,
                    ' and is compared against ing_albaranes.sincronizado.
                    dat = consultar("SELECT MAX(sincronizadoVentas) sincronizado FROM alm_inventario", bdEmpresaServer)
                    If dat.Rows.Count > 0 AndAlso Not IsDBNull(dat.Rows(0).Item("sincronizado")) Then
                        where = "AND ing_albaranes.sincronizado>'" & formatoFechaHoraDb(CDate(dat.Rows(0).Item("sincronizado"))) & "'"
                    End If
                    ' As in the project case, the subquery only chooses which products to
                    ' recompute, and the SUM is over all their delivery-note lines, plus the units
                    ' used in projects.
                    dat1 = consultar("SELECT ing_albaranespartidas.idproducto, SUM(ing_albaranespartidas.cantidad) + (SELECT COALESCE(SUM(pyt_ejecucion_proyectos_tareas_Materiales.uds), 0) FROM pyt_ejecucion_proyectos_tareas_Materiales WHERE pyt_ejecucion_proyectos_tareas_Materiales.idMaterial=ing_albaranespartidas.idproducto) ventas " &
                                     "FROM ing_albaranespartidas WHERE ing_albaranespartidas.idproducto IN ( " &
                                     "SELECT DISTINCT ing_albaranespartidas.idproducto FROM ing_albaranespartidas JOIN ing_albaranes ON ing_albaranespartidas.idalbaran = ing_albaranes.id " &
                                     "WHERE ing_albaranespartidas.idproducto<>0 " & where & " ) GROUP BY ing_albaranespartidas.idproducto", bdEmpresaServer)
                    ' The total written here equals the project case's total for the same product,
                    ' so whichever case ran last, ventas holds the same combined figure; with 8
                    ' units on delivery notes and 2 used in projects it is 10.
                    For x As Integer = 0 To dat1.Rows.Count - 1
                        Dim idprod As Integer = dat1.Rows(x).Item("idproducto")
                        Dim ventas As String = formatoDecimalDb(dat1.Rows(x).Item("ventas"))
                        If consultar("SELECT * FROM alm_inventario WHERE idproducto=" & idprod & "", bdEmpresaServer).Rows.Count = 0 Then
                            ' As in the project case, a failed insert is ignored.
                            Try
                                execSql("INSERT INTO alm_inventario (idproducto, ventas, sincronizadoVentas) VALUES (" & idprod & ", '" & ventas & "', '" & d & "')", bdEmpresaServer)
                            Catch ex As Exception
                            End Try

                        Else
                            ' sincronizadoProyectos is left untouched, so the project case keeps
                            ' its own cut-off.
                            execSql("UPDATE alm_inventario SET ventas='" & ventas & "', sincronizadoVentas='" & d & "' WHERE idproducto=" & idprod & " ", bdEmpresaServer)
                        End If
                    Next

            End Select
        End If
    End Sub

End Module
