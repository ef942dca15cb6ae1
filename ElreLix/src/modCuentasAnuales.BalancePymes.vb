' Turns account balances for one ejercicio into a two-column balance sheet, written as Clave
' elements on one XmlTextWriter. Each line runs one sqlSituacion query over a list of account
' codes, formats its ejer_1 and ejer_0 cells with formatoDecimalDb and adds them to Decimal
' running totals. Those totals give subtotals, which are written after their parts and then folded
' into the next level up. Assets build 11000 and 12000 into 10000; equity and liabilities build
' 21000, 22000 and 23000 into 20000, then add 31000 and 32000 into 30000, with every queried
' amount from 21110 onward negated. A BackgroundWorker gets a progress value after each line.
Imports ElreLix.modFunciones_comunes

Partial Module modCuentasAnuales

    ''' <summary>
    ''' Writes the balance sheet as a flat run of sibling Clave elements, each with a Codigo and a
    ''' Valor. The method never opens or closes an enclosing element or the document, so the caller
    ''' must have the writer positioned inside the container and must close it afterwards. Every
    ''' account group produces two elements. The five-digit code carries the ejer_1 column, and the
    ''' same code with a trailing 9 (or "p" in two cases) carries ejer_0. Output order is exactly
    ''' the order of the calls below.
    ''' </summary>
    Private Sub balancePymes(ByVal documentoXml As System.Xml.XmlTextWriter,
                           ByVal ejercicio As Integer, ByVal bgwLegalizacion As System.ComponentModel.BackgroundWorker)

        ' Every XmlTextWriter variable in this method is assigned documentoXml. They are separate
        ' names for one writer, not separate outputs, so elements written through any of them
        ' interleave in call order.
        Dim xmlInmovilizado As System.Xml.XmlTextWriter = documentoXml

        ' Each sqlSituacion call is expected to return at least one row with the columns ejer_1
        ' and ejer_0, and only Rows(0) is read. An empty table throws IndexOutOfRangeException at
        ' the first Rows(0), and a missing column throws ArgumentException. Nothing written before
        ' the failure is rolled back.
        Dim elCursor As DataTable = sqlSituacion("20,280,290", ejercicio)
        ' valor1 and valor0 are shared by every block. Each block assigns both on every path
        ' before they are written, so a value can never carry over from the previous account
        ' group.
        Dim valor1, valor0 As String
        ' Totals whose names end in 1 (or plain Ejer) sum only ejer_1 cells, and those ending in 0
        ' sum only ejer_0 cells, so each pair gives the two columns of one line. In a Dim list
        ' that ends in As Decimal, every listed name is Decimal. Decimal sums keep decimal amounts
        ' without binary rounding, and a sum outside Decimal's range throws OverflowException
        ' instead of wrapping.
        Dim totEjercicio1, totEjercicio0 As Decimal

        totEjercicio1 = 0
        totEjercicio0 = 0

        ' A DBNull result writes an empty Valor element and adds nothing to the running total. The
        ' subtotal lines are formatted from a Decimal, so a section whose parts are all DBNull
        ' still gets formatDecimalDb(0) rather than an empty value. The IsDBNull test must come
        ' before the unary minus used in the equity and liability blocks, because negating DBNull
        ' throws.
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            ' For example, an ejer_1 cell of 250 is formatted here for code 11100 and then moves
            ' totEjercicio1 from 0 to 250. The cell is read twice through Item, once for the text
            ' and once for the sum, so the written value and the added value come from the same
            ' row and column.
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            ' Adding the Object returned by Item to a Decimal is late-bound. It compiles only with
            ' Option Strict Off, and it converts whatever numeric type the column holds at run
            ' time. A non-numeric value throws here, after the element for this line has been
            ' formatted but before it is written.
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            ' With no value for this column the line is still written, with a Valor element that
            ' holds no text. The number and order of Clave elements therefore stay the same
            ' whether or not the query found data.
            valor1 = ""
        End If
        ' The two columns are tested separately. A row with ejer_1 = 80 and ejer_0 = DBNull writes
        ' 80 under 11100 and an empty Valor under 111009, and it adds 80 only to totEjercicio1.
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            ' The addition is late-bound like the one above. Whatever numeric type the cell holds,
            ' the result is converted back to Decimal when it is stored in totEjercicio0.
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        ' Pairing rule: the code without the trailing 9 takes valor1, which comes from ejer_1. The
        ' code with the trailing 9 takes valor0, which comes from ejer_0. Swapping them puts the
        ' two years under each other's codes.
        xmlInmovilizado.WriteStartElement("Clave")
        ' Each Clave gets exactly two children, Codigo then Valor. WriteEndElement closes the
        ' Clave, so the next block starts a sibling rather than a child.
        xmlInmovilizado.WriteElementString("Codigo", "11100")
        xmlInmovilizado.WriteElementString("Valor", valor1)
        xmlInmovilizado.WriteEndElement()

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "111009")
        xmlInmovilizado.WriteElementString("Valor", valor0)
        xmlInmovilizado.WriteEndElement()
        ' BackgroundWorker.ReportProgress throws InvalidOperationException unless the worker has
        ' WorkerReportsProgress set to True. The percentages reported in this method rise from 11
        ' to 66, leaving the rest of the range for other steps of the filing.
        bgwLegalizacion.ReportProgress(11)

        ' Every line block from here on follows the same steps: query, test and read ejer_1, test
        ' and read ejer_0, write the two Clave elements, report progress. Blocks differ only in
        ' the account list, the code, the total they feed and, from equity on, the sign.
        elCursor = sqlSituacion("21,281,291,23", ejercicio)
        ' elCursor now refers to the table from the new query. The previous table is not read
        ' again, so each block sees only its own accounts.
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "11200")
        xmlInmovilizado.WriteElementString("Valor", valor1)
        xmlInmovilizado.WriteEndElement()

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "112009")
        xmlInmovilizado.WriteElementString("Valor", valor0)
        xmlInmovilizado.WriteEndElement()
        bgwLegalizacion.ReportProgress(12)

        ' Code 11300 works like 11200. Its two cells are formatted as returned and added, without
        ' negation, into totEjercicio.
        elCursor = sqlSituacion("22,282,292", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "11300")
        xmlInmovilizado.WriteElementString("Valor", valor1)
        xmlInmovilizado.WriteEndElement()

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "113009")
        xmlInmovilizado.WriteElementString("Valor", valor0)
        xmlInmovilizado.WriteEndElement()
        bgwLegalizacion.ReportProgress(13)

        ' The account list reaches sqlSituacion as one comma-separated string. Only the first row
        ' of the result is read, so 11400 shows one figure per column, however many accounts the
        ' list names.
        elCursor = sqlSituacion("240,2404,2413,2414,2423,2424,2493,2494,293,2943,2944,2953,2954", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "11400")
        xmlInmovilizado.WriteElementString("Valor", valor1)
        xmlInmovilizado.WriteEndElement()

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "114009")
        xmlInmovilizado.WriteElementString("Valor", valor0)
        xmlInmovilizado.WriteEndElement()
        bgwLegalizacion.ReportProgress(14)

        ' To change which accounts feed 11500, edit this literal. The 11000 and 10000 totals
        ' follow on their own, because they are built from whatever the query returns.
        elCursor = sqlSituacion("2405,2415,2425,2495,250,251,252,253,254,255,257,258,259,26,2945,2955,297,298", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "11500")
        xmlInmovilizado.WriteElementString("Valor", valor1)
        xmlInmovilizado.WriteEndElement()

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "115009")
        xmlInmovilizado.WriteElementString("Valor", valor0)
        xmlInmovilizado.WriteEndElement()
        bgwLegalizacion.ReportProgress(15)

        ' Code 11600 queries a single account and is the last term of 11000. A line added to the
        ' non-current section must be placed before the 11000 write to be counted in it.
        elCursor = sqlSituacion("474", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "11600")
        xmlInmovilizado.WriteElementString("Valor", valor1)
        xmlInmovilizado.WriteEndElement()

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "116009")
        xmlInmovilizado.WriteElementString("Valor", valor0)
        xmlInmovilizado.WriteEndElement()
        bgwLegalizacion.ReportProgress(16)

        ' Code 11000 = 11100 + 11200 + 11300 + 11400 + 11500 + 11600, counting only lines whose
        ' cells were not DBNull. For example, 200 + 100 + 50 + 100 + 30 + 20 = 500, the
        ' non-current figure used in the 10000 example.
        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "11000")
        xmlInmovilizado.WriteElementString("Valor", formatoDecimalDb(totEjercicio1))
        xmlInmovilizado.WriteEndElement()

        xmlInmovilizado.WriteStartElement("Clave")
        xmlInmovilizado.WriteElementString("Codigo", "110009")
        ' totEjercicio0 is read here before the reset below, so 110009 is the ejer_0 sum of 111009
        ' through 116009.
        xmlInmovilizado.WriteElementString("Valor", formatoDecimalDb(totEjercicio0))
        xmlInmovilizado.WriteEndElement()

        ' Despite the name, after the addition at the end of the current-asset section these two
        ' variables hold total assets. They are the values written under 10000 and 100009. Decimal
        ' locals start at zero, so the first += acts as an assignment.
        Dim totalNoCorrienteEjer1 As Decimal
        Dim totalNoCorrienteEjer0 As Decimal

        ' This adds the non-current figure (code 11000) into the asset total before totEjercicio
        ' is reset for the current-asset section. Moving the reset above these two lines would
        ' drop 11000 from 10000.
        totalNoCorrienteEjer1 += totEjercicio1
        totalNoCorrienteEjer0 += totEjercicio0

        ' This reports 16 again, the same value as after 11600, so progress does not move between
        ' these two calls.
        bgwLegalizacion.ReportProgress(16)

        ' This is the same writer again. The current-asset section continues directly after the
        ' non-current section.
        Dim xmlActivoCorriente As System.Xml.XmlTextWriter = documentoXml

        ' Code 12200 is the first current-asset line. Running its query before the reset is
        ' harmless: the query fills only elCursor, and the reset touches only totEjercicio.
        elCursor = sqlSituacion("30,31,32,33,34,35,36,39,407", ejercicio)
        ' totEjercicio is reused as the current-asset total (code 12000). The reset must stay
        ' after the previous section has been copied into totalNoCorrienteEjer1 and
        ' totalNoCorrienteEjer0.
        totEjercicio1 = 0
        totEjercicio0 = 0
        ' For example, an ejer_1 of 40 here makes totEjercicio1 equal to 40, the first term of the
        ' 12000 example.
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12200")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "122009")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(18)

        ' totMaterial1 and totMaterial0 hold code 12300, the group of 12380, 12370 and 12390. They
        ' are kept apart from totEjercicio so that 12300 can be written on its own before it joins
        ' 12000.
        Dim totMaterial1, totMaterial0 As Decimal

        ' Code 12380 adds into totMaterial, not into totEjercicio. Its formatted cells are also
        ' reused for 12382 just below, so the query result must stay in valor1 and valor0 until
        ' those writes.
        elCursor = sqlSituacion("430,431,432,433,434,435,436,437,490,493", ejercicio)
        ' The reset sits just before the first addition, so totMaterial holds nothing from earlier
        ' in the method.
        totMaterial1 = 0
        totMaterial0 = 0
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            ' This amount reaches 12000 only through the fold of totMaterial after 12300 has been
            ' written, not by a direct addition.
            totMaterial1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totMaterial0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12380")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "123809")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()

        ' Code 12382 is written from the same valor1 and valor0 as 12380. The amounts reach
        ' totMaterial only once, in the block above. A separate addition for 12382 would count
        ' these accounts twice in 12300, 12000 and 10000.
        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12382")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "123829")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(19)

        ' Code 12370 is written after 12380 and 12382 although its number is lower; output order
        ' follows the calls, not the codes. Its amount still joins totMaterial, so 12300 includes
        ' it.
        elCursor = sqlSituacion("5580", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totMaterial1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totMaterial0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12370")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "123709")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(20)

        ' Code 12390 is the third and last part of totMaterial before 12300 is written. For
        ' example, an ejer_1 of 30 here takes totMaterial1 from 130 to 160.
        elCursor = sqlSituacion("44,460,470,471,472,473,5531,5533,544", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totMaterial1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totMaterial0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12390")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "123909")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(21)

        ' Code 12300 = 12380 + 12370 + 12390. For example, 120 + 10 + 30 = 160.
        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12300")
        xmlActivoCorriente.WriteElementString("Valor", formatoDecimalDb(totMaterial1))
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "123009")
        xmlActivoCorriente.WriteElementString("Valor", formatoDecimalDb(totMaterial0))
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(22)

        ' totMaterial is folded into totEjercicio only after 12300 has been written. Adding it
        ' earlier would not change 12000, but adding it a second time anywhere would.
        totEjercicio1 += totMaterial1
        totEjercicio0 += totMaterial0

        ' Code 12400 adds straight into totEjercicio, which already holds 12200 and 12300. For
        ' example, 40 + 160 + 20 gives 220 after this block.
        elCursor = sqlSituacion("5303,5304,5313,5314,5323,5324,5333,5334,5343,5344,5353,5354,5393,5394,5523,5524,593,5943,5944,5953,5954", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12400")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "124009")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(23)

        ' Code 12500 also adds directly into totEjercicio. With the running total at 220, an
        ' ejer_1 of 30 brings it to 250.
        elCursor = sqlSituacion("5305,5315,5325,5335,5345,5355,5395,540,541,542,543,545,546,547,548,549,5590,5593,565,566,5945,5955,597,598", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12500")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "125009")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(24)

        ' Code 12600 continues the same running total; in the 12000 example, 250 + 10 gives 260.
        elCursor = sqlSituacion("480,567", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12600")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "126009")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(25)

        ' Code 12700 is the last term of 12000; 260 + 40 gives the 300 written next. A line placed
        ' after the 12000 write would not be counted in it.
        elCursor = sqlSituacion("57", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_1"))
            totEjercicio1 += elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(elCursor.Rows(0).Item("ejer_0"))
            totEjercicio0 += elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "12700")
        xmlActivoCorriente.WriteElementString("Valor", valor1)
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "127009")
        xmlActivoCorriente.WriteElementString("Valor", valor0)
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(26)

        ' Code 12000 = 12200 + 12300 + 12400 + 12500 + 12600 + 12700. For example, 40 + 160 + 20 +
        ' 30 + 10 + 40 = 300.
        xmlActivoCorriente.WriteStartElement("Clave")
        ' Because of the reset before 12200, totEjercicio holds only current assets here, so the
        ' written 12000 does not include 11000.
        xmlActivoCorriente.WriteElementString("Codigo", "12000")
        xmlActivoCorriente.WriteElementString("Valor", formatoDecimalDb(totEjercicio1))
        xmlActivoCorriente.WriteEndElement()

        xmlActivoCorriente.WriteStartElement("Clave")
        xmlActivoCorriente.WriteElementString("Codigo", "120009")
        xmlActivoCorriente.WriteElementString("Valor", formatoDecimalDb(totEjercicio0))
        xmlActivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(27)

        ' Code 10000 = 11000 + 12000. For example, 500 of non-current assets and 300 of current
        ' assets give 800.
        totalNoCorrienteEjer1 += totEjercicio1
        totalNoCorrienteEjer0 += totEjercicio0

        ' The Clave element opened here through documentoXml is closed two lines down through
        ' xmlTotalActivo. Both names refer to the same writer object, so the start and end calls
        ' still pair up. If either is switched to a different writer, this element stays open and
        ' every later Clave nests inside it.
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "10000")
        documentoXml.WriteElementString("Valor", formatoDecimalDb(totalNoCorrienteEjer1))
        Dim xmlTotalActivo As System.Xml.XmlTextWriter = documentoXml
        xmlTotalActivo.WriteEndElement()

        ' Code 100009 is the ejer_0 total of assets, built in totalNoCorrienteEjer0 by the same
        ' two additions that built 10000.
        xmlTotalActivo.WriteStartElement("Clave")
        xmlTotalActivo.WriteElementString("Codigo", "100009")
        xmlTotalActivo.WriteElementString("Valor", formatoDecimalDb(totalNoCorrienteEjer0))
        xmlTotalActivo.WriteEndElement()
        bgwLegalizacion.ReportProgress(28)

        ' This is the same writer; the equity section starts here. All amounts from here on are
        ' written negated.
        Dim xmlPatrimonio As System.Xml.XmlTextWriter = documentoXml

        ' Code 21110 opens the equity section. No asset total is carried into the equity and
        ' liability totals, which start from zero.
        elCursor = sqlSituacion("100,101,102", ejercicio)
        Dim TotalCorrienteEjer, TotalCorrienteEjer0,
            totalEjercicioComerciales, totalEjercicio0Comerciales,
            totalEjercicioCreditos, totalEjercicio0Creditos As Decimal

        ' The 21000 totals are zeroed here, before any line of the section adds to them, and
        ' nothing later in the method resets them.
        totalEjercicioCreditos = 0
        totalEjercicio0Creditos = 0
        ' TotalCorrienteEjer and TotalCorrienteEjer0 hold code 21100 (21110 + 21120), not a
        ' current-asset figure. totalEjercicioCreditos and totalEjercicio0Creditos hold code
        ' 21000.
        TotalCorrienteEjer = 0
        TotalCorrienteEjer0 = 0
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            ' From equity onward every amount is negated before it is formatted and before it is
            ' added. A query result of -12000.50 is written and totalled as 12000.50, and a result
            ' of 300 becomes -300. Each section total is built from the negated figures, so the
            ' signs of the subtotals match the lines they sum.
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            ' For example, an ejer_1 of -3000 writes 3000 under 21110 and raises
            ' TotalCorrienteEjer from 0 to 3000. The minus is applied late-bound to the Object
            ' returned by Item, and the result is then added to the Decimal total.
            TotalCorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            ' The ejer_0 cell is negated the same way and goes into TotalCorrienteEjer0, so both
            ' columns of 21110 use the same sign convention.
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            TotalCorrienteEjer0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        ' The negation does not change the pairing: 21110 still carries ejer_1, and 211109 carries
        ' ejer_0.
        xmlPatrimonio.WriteElementString("Codigo", "21110")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "211109")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(29)

        ' Code 21120 is the second and last part of 21100. For example, a result of -500 writes
        ' 500 and brings TotalCorrienteEjer from 3000 to 3500.
        elCursor = sqlSituacion("1030,1040", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            TotalCorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            TotalCorrienteEjer0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21120")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "211209")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(30)

        ' Code 21100 = 21110 + 21120 after negation. For example, query results of -3000 and -500
        ' give 3500.
        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21100")
        xmlPatrimonio.WriteElementString("Valor", formatoDecimalDb(TotalCorrienteEjer))
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "211009")
        xmlPatrimonio.WriteElementString("Valor", formatoDecimalDb(TotalCorrienteEjer0))
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(31)

        ' 21110 and 21120 reach 21000 only through this single fold of 21100. Adding them to 21000
        ' in their own blocks as well would count them twice.
        totalEjercicioCreditos += TotalCorrienteEjer
        totalEjercicio0Creditos += TotalCorrienteEjer0

        ' Code 21200 has no subtotal of its own, so its negated amount goes straight into the
        ' 21000 total.
        elCursor = sqlSituacion("110", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalEjercicioCreditos += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalEjercicio0Creditos += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21200")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "212009")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(32)

        ' totalEjercicioComerciales collects 21350 and 21360 into 21300. It is reset here,
        ' immediately before its first use.
        elCursor = sqlSituacion("112,1141", ejercicio)
        totalEjercicioComerciales = 0
        totalEjercicio0Comerciales = 0
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalEjercicioComerciales += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalEjercicio0Comerciales += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21350")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "213509")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(33)

        ' Code 21360 is the second part of totalEjercicioComerciales. For example, a result of
        ' -100 adds 100 to the 400 from 21350, giving the 500 written for 21300.
        elCursor = sqlSituacion("113,1140,1142,1143,1144,115,119", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalEjercicioComerciales += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalEjercicio0Comerciales += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21360")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "213609")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(34)

        ' Code 21300 = 21350 + 21360. For example, 400 + 100 = 500.
        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21300")
        xmlPatrimonio.WriteElementString("Valor", formatoDecimalDb(totalEjercicioComerciales))
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "213009")
        xmlPatrimonio.WriteElementString("Valor", formatoDecimalDb(totalEjercicio0Comerciales))
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(35)

        ' Code 21300 is folded into 21000 after it has been written, and before 21400 adds to the
        ' same total.
        totalEjercicioCreditos += totalEjercicioComerciales
        totalEjercicio0Creditos += totalEjercicio0Comerciales

        ' Code 21400 adds its negated amount directly into 21000, like 21200, and so do 21500
        ' through 21800 below.
        elCursor = sqlSituacion("108,109", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalEjercicioCreditos += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalEjercicio0Creditos += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21400")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "214009")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(36)

        ' Code 21500 takes the same direct path into totalEjercicioCreditos and
        ' totalEjercicio0Creditos.
        elCursor = sqlSituacion("120,121", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalEjercicioCreditos += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalEjercicio0Creditos += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21500")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "215009")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(37)

        ' Code 21600 reads one account and adds straight into 21000.
        elCursor = sqlSituacion("118", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalEjercicioCreditos += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalEjercicio0Creditos += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21600")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "216009")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(38)

        ' Code 21700 also reads one account. A DBNull here writes empty Valor elements and leaves
        ' the 21000 totals unchanged.
        elCursor = sqlSituacion("129", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalEjercicioCreditos += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalEjercicio0Creditos += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21700")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "217009")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(39)

        ' Code 21800 is the last term of 21000, so it must stay before the 21000 write to be
        ' included.
        elCursor = sqlSituacion("557", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalEjercicioCreditos += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalEjercicio0Creditos += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "21800")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "218009")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(40)

        ' Code 21000 = 21100 + 21200 + 21300 + 21400 + 21500 + 21600 + 21700 + 21800. Each term is
        ' negated and included only when its query returned a value.
        xmlPatrimonio.WriteStartElement("Clave")
        ' With example figures 350, 100, 150, 50, 20, 10, 10 and 10 for 21100 through 21800, the
        ' total written here is 700, the 21000 term in the 20000 example.
        xmlPatrimonio.WriteElementString("Codigo", "21000")
        xmlPatrimonio.WriteElementString("Valor", formatoDecimalDb(totalEjercicioCreditos))
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "210009")
        xmlPatrimonio.WriteElementString("Valor", formatoDecimalDb(totalEjercicio0Creditos))
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(41)

        ' These variables hold code 20000: the 21000 total plus 22000 and 23000. They start at
        ' zero as Decimal locals.
        Dim totalDelActivoEjer, totalDelActivoEjer0 As Decimal

        ' 21000 enters 20000 here, after 21000 has been written and before 22000 and 23000 add
        ' their negated amounts.
        totalDelActivoEjer += totalEjercicioCreditos
        totalDelActivoEjer0 += totalEjercicio0Creditos

        ' Code 22000 is a direct term of 20000 with no subtotal. For example, a result of -50
        ' writes 50 and adds 50, taking the total from 700 to 750.
        elCursor = sqlSituacion("133,1340,137", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalDelActivoEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalDelActivoEjer0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "22000")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "220009")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(42)

        ' Code 23000 is the last direct term of 20000. A further -50 takes the total to the 800
        ' written next.
        elCursor = sqlSituacion("130,131,132", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalDelActivoEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalDelActivoEjer0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "23000")
        xmlPatrimonio.WriteElementString("Valor", valor1)
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "230009")
        xmlPatrimonio.WriteElementString("Valor", valor0)
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(43)

        ' Code 20000 = 21000 + 22000 + 23000. For example, 700 + 50 + 50 = 800.
        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "20000")
        xmlPatrimonio.WriteElementString("Valor", formatoDecimalDb(totalDelActivoEjer))
        xmlPatrimonio.WriteEndElement()

        xmlPatrimonio.WriteStartElement("Clave")
        xmlPatrimonio.WriteElementString("Codigo", "200009")
        xmlPatrimonio.WriteElementString("Valor", formatoDecimalDb(totalDelActivoEjer0))
        xmlPatrimonio.WriteEndElement()
        bgwLegalizacion.ReportProgress(44)

        ' totalPatrimonioEjer and totalPatrimonio0Ejer accumulate code 30000. They start with
        ' 20000, and 31000 and 32000 are added later in that order.
        Dim totalPatrimonioEjer, totalPatrimonio0Ejer As Decimal
        totalPatrimonioEjer += totalDelActivoEjer
        totalPatrimonio0Ejer += totalDelActivoEjer0

        ' This is the same writer; the non-current liability section starts here.
        Dim xmlPasivoNoCorriente As System.Xml.XmlTextWriter = documentoXml

        ' totalPasivoNoCorrienteEjer and totalPasivoNoCorriente0 hold code 31000, the non-current
        ' liability total.
        Dim totalPasivoNoCorrienteEjer, totalPasivoNoCorriente0,
            totalDeudasLargoEjer, totalDeudasLargo0 As Decimal

        ' Code 31100 is added directly into 31000. Only 31220, 31230 and 31290 pass through the
        ' 31200 subtotal.
        elCursor = sqlSituacion("14", ejercicio)
        ' The 31000 totals are zeroed after the 31100 query and before its amounts are added, so
        ' 31100 is their first term. For example, a result of -20 makes totalPasivoNoCorrienteEjer
        ' 20.
        totalPasivoNoCorrienteEjer = 0
        totalPasivoNoCorriente0 = 0
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalPasivoNoCorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalPasivoNoCorriente0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31100")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "311009")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(45)

        ' totalDeudasLargoEjer and totalDeudasLargo0 collect 31220, 31230 and 31290 into 31200.
        ' They are reset here before their first use.
        elCursor = sqlSituacion("1605,170", ejercicio)
        totalDeudasLargoEjer = 0
        totalDeudasLargo0 = 0
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            ' For example, a result of -60 here makes totalDeudasLargoEjer 60, the first term of
            ' the 31200 example.
            totalDeudasLargoEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalDeudasLargo0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31220")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "312209")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(46)

        ' Code 31230 is the second part of 31200. For example, -20 here takes totalDeudasLargoEjer
        ' from 60 to 80.
        elCursor = sqlSituacion("1625,174", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalDeudasLargoEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalDeudasLargo0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31230")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "312309")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(47)

        ' Code 31290 closes the 31200 group. A further -20 takes the running sum from 80 to 100.
        elCursor = sqlSituacion("1615,1635,171,172,173,175,176,177,178,179,180,185,189", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalDeudasLargoEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalDeudasLargo0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31290")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "312909")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(48)

        ' Code 31200 = 31220 + 31230 + 31290. For example, 60 + 20 + 20 = 100.
        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31200")
        xmlPasivoNoCorriente.WriteElementString("Valor", formatoDecimalDb(totalDeudasLargoEjer))
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "312009")
        xmlPasivoNoCorriente.WriteElementString("Valor", formatoDecimalDb(totalDeudasLargo0))
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(49)

        ' 31200 joins 31000 once, after it has been written and before 31300 adds directly. With
        ' the example figures, 20 + 100 gives 120.
        totalPasivoNoCorrienteEjer += totalDeudasLargoEjer
        totalPasivoNoCorriente0 += totalDeudasLargo0

        ' This line and the next two (31400, 31500) have no subtotal of their own. Each adds its
        ' negated amount straight into 31000.
        elCursor = sqlSituacion("1603,1604,1613,1614,1623,1624,1633,1634", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalPasivoNoCorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalPasivoNoCorriente0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If
        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31300")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "313009")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(50)

        ' Code 31400 reads a single account and adds directly into 31000; with the example
        ' figures, 130 + 10 gives 140.
        elCursor = sqlSituacion("479", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalPasivoNoCorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalPasivoNoCorriente0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If
        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31400")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        ' The ejer_0 code for this line is 31400p, not 314009. It is written as this exact
        ' literal, so anything that reads the output by code must look for 31400p.
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31400p")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(51)

        ' Code 31500 is the last term of 31000, and like 31400 its ejer_0 code ends in p. Its
        ' example 10 brings the total to 150.
        elCursor = sqlSituacion("181", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalPasivoNoCorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalPasivoNoCorriente0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If
        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31500")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31500p")
        xmlPasivoNoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(52)

        ' This reports 53 straight after 52, with no output between the two calls.
        bgwLegalizacion.ReportProgress(53)

        ' Code 31000 = 31100 + 31200 + 31300 + 31400 + 31500. For example, 20 + 100 + 10 + 10 + 10
        ' = 150.
        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "31000")
        xmlPasivoNoCorriente.WriteElementString("Valor", formatoDecimalDb(totalPasivoNoCorrienteEjer))
        xmlPasivoNoCorriente.WriteEndElement()

        xmlPasivoNoCorriente.WriteStartElement("Clave")
        xmlPasivoNoCorriente.WriteElementString("Codigo", "310009")
        xmlPasivoNoCorriente.WriteElementString("Valor", formatoDecimalDb(totalPasivoNoCorriente0))
        xmlPasivoNoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(54)

        ' Code 31000 joins 20000 in the 30000 total. Code 32000 is added after the
        ' current-liability section.
        totalPatrimonioEjer += totalPasivoNoCorrienteEjer
        totalPatrimonio0Ejer += totalPasivoNoCorriente0

        ' This is the same writer; the current-liability section starts here.
        Dim xmlPasivoCorriente As System.Xml.XmlTextWriter = documentoXml

        ' Code 32200 opens the current-liability section and is a direct term of 32000.
        elCursor = sqlSituacion("499,529", ejercicio)
        ' Despite the name, totalnocorrienteEjer and totalnocorriente0 hold code 32000, the
        ' current-liability total.
        Dim totalnocorrienteEjer, totalnocorriente0,
            totalDeudasCortoEjer, totalDeudasCorto0,
            totalAcreedoresEjer, totalAcreedores0 As Decimal

        ' These are zeroed after the 32200 query and before its amounts are added. For example, a
        ' result of -20 makes totalnocorrienteEjer 20.
        totalnocorrienteEjer = 0
        totalnocorriente0 = 0
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalnocorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalnocorriente0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32200")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "322009")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(55)

        ' totalDeudasCortoEjer and totalDeudasCorto0 collect 32320, 32330 and 32390 into 32300.
        ' They are reset here before their first use.
        elCursor = sqlSituacion("5105,520,527", ejercicio)
        totalDeudasCortoEjer = 0
        totalDeudasCorto0 = 0
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            ' For example, a result of -30 here makes totalDeudasCortoEjer 30, the first term of
            ' the 32300 example.
            totalDeudasCortoEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalDeudasCorto0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32320")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "323209")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(56)

        ' Code 32330 adds to the 32300 group. For example, -10 takes totalDeudasCortoEjer from 30
        ' to 40.
        elCursor = sqlSituacion("5125,524", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalDeudasCortoEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalDeudasCorto0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32330")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "323309")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(57)

        ' Code 32390 is the last part of 32300 and uses the longest account list in the method. A
        ' result of -20 brings the group to 60.
        elCursor = sqlSituacion("1034,1044,190,192,194,500,501,505,506,509,5115,5135,5145,521,522,523,525,526,528,551,5520,5521,5525,5530,5532,555,5565,5566,5595,5598,560,561,569", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalDeudasCortoEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalDeudasCorto0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32390")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "323909")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(58)

        ' Code 32300 = 32320 + 32330 + 32390. For example, 30 + 10 + 20 = 60.
        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32300")
        xmlPasivoCorriente.WriteElementString("Valor", formatoDecimalDb(totalDeudasCortoEjer))
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "323009")
        xmlPasivoCorriente.WriteElementString("Valor", formatoDecimalDb(totalDeudasCorto0))
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(59)

        ' Code 32300 is folded into 32000 after being written, and before 32400 adds to the same
        ' total.
        totalnocorrienteEjer += totalDeudasCortoEjer
        totalnocorriente0 += totalDeudasCorto0

        ' Code 32400 has no subtotal and adds its negated amount directly into 32000.
        elCursor = sqlSituacion("5103,5104,5113,5114,5123,5124,5133,5134,5143,5144,5523,5524,5563,5564", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            ' With the example figures, 32200 and 32300 give 20 + 60 = 80 before this line, and an
            ' amount of 30 here brings it to 110.
            totalnocorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalnocorriente0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32400")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "324009")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(60)

        ' totalAcreedoresEjer and totalAcreedores0 collect 32580 and 32590 into 32500. They are
        ' reset here before their first use.
        elCursor = sqlSituacion("400,401,403,404,405,406", ejercicio)
        totalAcreedoresEjer = 0
        totalAcreedores0 = 0
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            ' 32580's amount enters totalAcreedoresEjer here, once. For example, -80 from the
            ' query adds 80.
            totalAcreedoresEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalAcreedores0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If
        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32580")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "325809")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()

        ' Code 32582 repeats the valor1 and valor0 of 32580. The amounts enter totalAcreedores
        ' only once, in the block above. Adding them again here would count them twice in 32500,
        ' 32000 and 30000.
        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32582")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "325829")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(61)

        ' Code 32590 is the second and last part of 32500. For example, -40 adds 40 to the 80 from
        ' 32580, giving 120.
        elCursor = sqlSituacion("41,438,465,466,475,476,477", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            totalAcreedoresEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalAcreedores0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If
        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32590")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "325909")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(62)

        ' Code 32500 = 32580 + 32590. Code 32582 is not part of this sum. For example, 80 + 40 =
        ' 120.
        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32500")
        xmlPasivoCorriente.WriteElementString("Valor", formatoDecimalDb(totalAcreedoresEjer))
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "325009")
        xmlPasivoCorriente.WriteElementString("Valor", formatoDecimalDb(totalAcreedores0))
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(63)
        ' Code 32500 is folded into 32000 after being written. Only 32600 remains to be added
        ' afterwards.
        totalnocorrienteEjer += totalAcreedoresEjer
        totalnocorriente0 += totalAcreedores0

        ' Code 32600 adds its negated amount directly into 32000.
        elCursor = sqlSituacion("485,568", ejercicio)
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_1")) Then
            valor1 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_1"))
            ' With the example figures, 110 + 120 gives 230 before this line, and 20 here gives
            ' the 250 written for 32000.
            totalnocorrienteEjer += -elCursor.Rows(0).Item("ejer_1")
        Else
            valor1 = ""
        End If
        If Not IsDBNull(elCursor.Rows(0).Item("ejer_0")) Then
            valor0 = formatoDecimalDb(-elCursor.Rows(0).Item("ejer_0"))
            totalnocorriente0 += -elCursor.Rows(0).Item("ejer_0")
        Else
            valor0 = ""
        End If

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32600")
        xmlPasivoCorriente.WriteElementString("Valor", valor1)
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "326009")
        xmlPasivoCorriente.WriteElementString("Valor", valor0)
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(64)

        ' Code 32000 = 32200 + 32300 + 32400 + 32500 + 32600. For example, 20 + 60 + 30 + 120 + 20
        ' = 250.
        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "32000")
        xmlPasivoCorriente.WriteElementString("Valor", formatoDecimalDb(totalnocorrienteEjer))
        xmlPasivoCorriente.WriteEndElement()

        xmlPasivoCorriente.WriteStartElement("Clave")
        xmlPasivoCorriente.WriteElementString("Codigo", "320009")
        xmlPasivoCorriente.WriteElementString("Valor", formatoDecimalDb(totalnocorriente0))
        xmlPasivoCorriente.WriteEndElement()
        bgwLegalizacion.ReportProgress(65)

        ' Code 32000 is the last component of 30000, which is written next.
        totalPatrimonioEjer += totalnocorrienteEjer
        totalPatrimonio0Ejer += totalnocorriente0

        ' As with code 10000, this Clave is opened through documentoXml and closed through
        ' xmlTotalPasivo. Both are the same writer, so the pair matches. Here 30000 = 20000 +
        ' 31000 + 32000, for example 800 + 150 + 250 = 1200.
        documentoXml.WriteStartElement("Clave")
        documentoXml.WriteElementString("Codigo", "30000")
        ' 10000 and 30000 are never compared here; each is written as computed from its own
        ' totals.
        documentoXml.WriteElementString("Valor", formatoDecimalDb(totalPatrimonioEjer))
        Dim xmlTotalPasivo As System.Xml.XmlTextWriter = documentoXml
        xmlTotalPasivo.WriteEndElement()

        ' Code 300009 is the ejer_0 counterpart, built in totalPatrimonio0Ejer by the same three
        ' additions as 30000.
        xmlTotalPasivo.WriteStartElement("Clave")
        xmlTotalPasivo.WriteElementString("Codigo", "300009")
        xmlTotalPasivo.WriteElementString("Valor", formatoDecimalDb(totalPatrimonio0Ejer))
        xmlTotalPasivo.WriteEndElement()
        ' 66 is the last progress value reported here. The method returns with the writer just
        ' after the 300009 Clave, and any enclosing element is still open for the caller to close.
        bgwLegalizacion.ReportProgress(66)
    End Sub

End Module
