' Writes the section 4 movement table for fixed assets and their accumulated depreciation into an
' XML document as a flat run of Clave elements, each holding a Codigo and a Valor. For six groups,
' and for both the given year and the year before, sqlSituacion supplies one row whose ejer_1 and
' ejer_0 columns are read as two balances. Their difference picks one of two change codes by its
' sign. Amounts pass through formatoDecimalDb, and a zero amount becomes an empty value. Every
' element is written at the writer's current position, so the caller must open the enclosing
' element first and close it afterwards.
Imports System.Net.Mail
Imports System.Xml
Imports QRCoder
Imports System.Net.Security

Partial Module modCuentasAnuales
    ''' <summary>
    ''' Writes the Clave elements for section 4 of the notes. First comes an intro text. Then, for
    ''' the current year and for ejercicio - 1, come asset groups 20, "21,23" and 22 and
    ''' depreciation groups 280, 281 and 282. Each group always writes exactly three Clave elements,
    ''' in the order ejer_0 value, change, ejer_1 value. So each year adds 18 elements and the whole
    ''' call writes 37.
    ''' </summary>
    Private Sub memoriaApartado4(documentoXml As XmlTextWriter, ejercicio As Integer)
        ' sql only ever holds the intro text below, and nothing in this method runs it as a query.
        ' tabla is replaced by each sqlSituacion call, so no table outlives the block that reads
        ' it.
        Dim sql As String
        Dim tabla As DataTable
        Dim mValor As String

        ' Here sql is only the text of the intro element, not a query. ejercicio is concatenated
        ' into it as a plain number.
        sql = "El movimiento durante el ejercicio " & ejercicio & " de cada uno de estos epígrafes del balance y de sus correspondientes amortizaciones acumuladas y correcciones valorativas por deterioro de valor acumuladas; son las siguientes:"
        ' The intro element is written before any query runs, so if a later sqlSituacion call
        ' fails, this element is already in the writer's output. WriteElementString escapes markup
        ' characters, so the sentence needs no manual escaping.
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "9059001")
        documentoXml.WriteElementString("Valor", sql)
        documentoXml.WriteEndElement()

        ' All twelve group blocks share these three Decimals. Decimal keeps the subtraction exact,
        ' so a change that nets to zero is exactly zero and lands in the zero-or-negative code.
        Dim mInicio, mEntradas, mBajas, mFinal As Decimal

        ' Rows(0) is read without checking the row count, so sqlSituacion must return at least one
        ' row even for a group with no entries, or this line throws. A DBNull in either column
        ' counts as a zero balance.
        tabla = modCuentasAnuales.sqlSituacion("20", ejercicio)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            ' The cell arrives as Object and is converted to Decimal on assignment. A value in the
            ' column that cannot be read as a number throws here instead of counting as zero.
            mInicio = tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        ' The change is ejer_1 minus ejer_0, so when ejer_0 is the larger value the change is
        ' negative. For example, ejer_1 = 1000 and ejer_0 = 1500 give -500.
        mEntradas = mInicio - mFinal

        With documentoXml
            ' Inside each With block, the .Write calls and the documentoXml.Write calls go to the
            ' same writer. Mixing the two forms changes nothing about the output order.
            .WriteStartElement("Clave")
            ' Asset codes read 920, then a slot digit, then a group digit. Slot 0 holds ejer_0, 1
            ' a positive change, 2 a zero or negative change, and 3 ejer_1. The group digit is 1
            ' for 20, 2 for "21,23" and 3 for 22.
            .WriteElementString("Codigo", "92001")
            ' A zero amount still gets its Clave element, but with an empty Valor instead of a
            ' formatted 0.
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            ' Only one of the two change codes is written per group, chosen by sign. The sign
            ' stays in the value, so the -500 above is written as -500 under 92021. A change of
            ' exactly zero also takes the second code, with an empty Valor.
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92011")
                ' This branch runs only for a positive change, so the nonzero test always passes
                ' here and the value is always formatted. The empty Valor case can arise only in
                ' the Else branch.
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92021")
                ' For group 20 with ejer_1 = 800 and ejer_0 = 800, mEntradas is 0, so this branch
                ' writes Codigo 92021 with an empty Valor.
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            ' The ejer_1 amount is written last in each group even though it is read first above.
            ' Keep this write order when editing a block, because every group in both years
            ' follows it.
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "92031")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' Each branch below assigns both values, so the group 20 figures never reach the "21,23"
        ' output. Group 22 and the later blocks depend on that same reassignment and have no
        ' reset.
        mInicio = 0
        mFinal = 0
        ' "21,23" asks for two groups in a single call, and the one row it returns is reported
        ' under the group digit 2 codes.
        tabla = modCuentasAnuales.sqlSituacion("21,23", ejercicio)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        ' Example: ejer_1 = 5000 and ejer_0 = 4200 give a change of 800. That is positive, so 800
        ' goes under 92012, with 4200 under 92002 and 5000 under 92032.
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "92002")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            ' Group digit 2 appears in every code of this block: 92002, then 92012 or 92022, then
            ' 92032. Only the slot digit tells which figure each element carries.
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92012")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92022")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "92032")
            .WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            .WriteEndElement()
        End With

        ' Group 22 follows the same read, subtract and write steps, with group digit 3 in its
        ' codes.
        tabla = modCuentasAnuales.sqlSituacion("22", ejercicio)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        ' If ejer_1 and ejer_0 are both 0, or both DBNull, all three Valor elements are empty and
        ' the change goes under 92023. The group still contributes its three elements.
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "92003")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92013")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92023")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            ' 92033 ends the asset half of the current year: nine Clave elements from the three
            ' asset groups, after the intro.
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "92033")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' Depreciation balances are negated before use, so the amounts written have the opposite
        ' sign to what sqlSituacion returns. For example, ejer_1 = -300 and ejer_0 = -200 become
        ' 300 and 200, a change of 100 written under 92051.
        tabla = modCuentasAnuales.sqlSituacion("280", ejercicio)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            ' The minus is applied to the Object cell before assignment, which relies on
            ' late-bound unary negation. The DBNull test above keeps DBNull from ever reaching the
            ' minus.
            mInicio = -tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = -tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        ' Example: ejer_1 = -100 and ejer_0 = -250 become 100 and 250, so mEntradas is -150. The
        ' block writes 250 under 92041, -150 under 92071 and 100 under 92081.
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            ' Depreciation codes use different slots: 4 for ejer_0, 5 for a positive change, 7 for
            ' a zero or negative change, and 8 for ejer_1. The last digit is 1, 2 or 3 for 280,
            ' 281 or 282.
            .WriteElementString("Codigo", "92041")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            ' The sign test runs on the negated values, so the code chosen is the opposite of what
            ' the raw figures would pick. In the example above, raw ejer_1 minus ejer_0 is 150,
            ' yet the element goes under 92071.
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92051")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92071")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "92081")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' Group 281 repeats the negate-then-subtract steps of group 280, with last digit 2 in its
        ' codes.
        tabla = modCuentasAnuales.sqlSituacion("281", ejercicio)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = -tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = -tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "92042")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92052")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92072")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "92082")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' Group 282 closes the current-year set. After its three elements, the current year has
        ' written 18 Clave elements.
        tabla = modCuentasAnuales.sqlSituacion("282", ejercicio)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = -tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = -tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "92043")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92053")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "92073")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "92083")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' From here the same six groups repeat for ejercicio - 1, with ejer_0 and ejer_1 taken
        ' relative to that year. Every code is the current-year code with a 9 appended: 92001
        ' becomes 920019 and 92051 becomes 920519. A code changed in one year's set has to be
        ' changed in the other.
        tabla = modCuentasAnuales.sqlSituacion("20", ejercicio - 1)
        ' Only the year argument changes for the prior-year set. The six blocks read the same two
        ' columns and treat DBNull as zero in the same way.
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        ' Example: prior-year ejer_1 = 1200 and ejer_0 = 1000 give 200. That writes 1000 under
        ' 920019, 200 under 920119 and 1200 under 920319.
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "920019")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920119")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920219")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "920319")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' As in the current-year set, every path below assigns both values again after this reset,
        ' and the other prior-year blocks run without one.
        mInicio = 0
        mFinal = 0
        tabla = modCuentasAnuales.sqlSituacion("21,23", ejercicio - 1)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "920029")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            ' The prior-year codes keep the group digit 2 of the current-year "21,23" block, so
            ' 92012 becomes 920129 and 92022 becomes 920229.
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920129")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920229")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "920329")
            .WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            .WriteEndElement()
        End With

        ' Prior-year group 22 writes 920039, then 920139 or 920239, then 920339.
        tabla = modCuentasAnuales.sqlSituacion("22", ejercicio - 1)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "920039")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920139")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920239")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "920339")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' The previous-year depreciation groups are negated the same way as the current-year ones,
        ' so their change also comes out as ejer_1 minus ejer_0 after the sign flip.
        tabla = modCuentasAnuales.sqlSituacion("280", ejercicio - 1)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = -tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = -tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        ' Example: raw ejer_1 = -400 and ejer_0 = -400 become 400 and 400, a change of zero. So
        ' 920719 is written with an empty Valor, while 920419 and 920819 both carry 400.
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "920419")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920519")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920719")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "920819")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' Prior-year 281 uses the current-year 281 codes with 9 appended, running from 920429
        ' through 920829.
        tabla = modCuentasAnuales.sqlSituacion("281", ejercicio - 1)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = -tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = -tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "920429")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920529")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920729")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "920829")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

        ' Prior-year group 282 ends the method. Its 920839 element is the last of the 37 Clave
        ' elements, and the writer is left positioned after it for the caller to continue or close
        ' the parent element.
        tabla = modCuentasAnuales.sqlSituacion("282", ejercicio - 1)
        If Not IsDBNull(tabla.Rows(0)("ejer_1")) Then
            mInicio = -tabla.Rows(0)("ejer_1")
        Else
            mInicio = 0
        End If
        If Not IsDBNull(tabla.Rows(0)("ejer_0")) Then
            mFinal = -tabla.Rows(0)("ejer_0")
        Else
            mFinal = 0
        End If
        mEntradas = mInicio - mFinal

        With documentoXml
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "920439")
            .WriteElementString("Valor", If(mFinal <> 0, modFunciones_comunes.formatoDecimalDb(mFinal), ""))
            .WriteEndElement()
            If mEntradas > 0 Then
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920539")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            Else
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "920739")
                .WriteElementString("Valor", If(mEntradas <> 0, modFunciones_comunes.formatoDecimalDb(mEntradas), ""))
                .WriteEndElement()
            End If
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "920839")
            documentoXml.WriteElementString("Valor", If(mInicio <> 0, modFunciones_comunes.formatoDecimalDb(mInicio), ""))
            documentoXml.WriteEndElement()
        End With

    End Sub

End Module
