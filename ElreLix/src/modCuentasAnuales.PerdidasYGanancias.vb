' Writes the profit-and-loss section of an annual-accounts XML document as a flat run of Clave
' elements, each holding a Codigo and a Valor. For each group of account codes it calls sqlPyg for
' the given ejercicio and reads the first row's ejer_1 and ejer_0 columns. It negates and formats
' both, writing ejer_1 under a five-digit code and ejer_0 under the same code with a trailing 9.
' The same negated amounts feed running Decimal subtotals, which are written after their groups
' and then chained into later totals. Progress goes through the BackgroundWorker, rising from 68
' to 90 as the pairs are written.
Imports System.ComponentModel
Imports System.Xml

Partial Module modCuentasAnuales

    ''' <summary>
    ''' documentoXml must already be inside an open parent element, because this routine only
    ''' appends sibling Clave elements and closes each element it opens. bgwLegalizacion must have
    ''' WorkerReportsProgress enabled, otherwise ReportProgress throws InvalidOperationException.
    ''' Every block reads dt.Rows(0), so sqlPyg must return at least one row with ejer_1 and ejer_0
    ''' columns for every list. If it does not, an IndexOutOfRangeException stops the section after
    ''' some elements have already been written.
    ''' </summary>
    Private Sub cuentaPyG(documentoXml As XmlTextWriter, ejercicio As Integer,
                          bgwLegalizacion As BackgroundWorker)

        ' Everything goes through this one writer, and the nested With blocks further down refer
        ' to the same object, so element order in the output is simply the order of the calls
        ' below.
        With documentoXml
            ' The account codes go to sqlPyg as one comma-separated string. dt is replaced by each
            ' later query, so only the current group's row is ever read.
            Dim dt As DataTable = sqlPyg("700,701,702,703,704,705,706,708,709,705", ejercicio)
            ' ejer_1 and ejer_0 hold the formatted text of the current group only. Every branch
            ' below reassigns both, so a null in one group never carries over the previous group's
            ' value.
            Dim ejer_1 As String
            Dim ejer_0 As String
            ' The P pair accumulates the twelve groups written from 40100 to 41300. The N pair
            ' starts at zero and later receives P and then F.
            Dim totalEJER_1P As Decimal
            Dim totalEJER_0P As Decimal
            Dim totalEJER_1N As Decimal
            Dim totalEJER_0N As Decimal

            ' Values are negated before use. A column value of -2500.75 is written as 2500.75 and
            ' adds 2500.75 to the total, while a positive 300 is written and summed as -300. The
            ' negation acts on the Object taken from the DataRow, so it relies on late binding,
            ' and the result is converted to Decimal when it is added to the total.
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ' A DBNull column produces an empty Valor and leaves the total untouched, so a
                ' missing amount appears as empty text rather than as zero.
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            ' Each Clave pairs WriteStartElement with WriteEndElement. If one of the pair is
            ' dropped, every later element is nested wrongly or the writer ends in an invalid
            ' state.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40100")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "401009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            ' Progress climbs by one after each code pair. If a block is moved or inserted, the
            ' later calls need renumbering to keep the sequence increasing.
            bgwLegalizacion.ReportProgress(68)

            ' Same read, negate, format and sum pattern as the first group. Only the account list,
            ' the Codigo pair and the progress value change from block to block.
            dt = sqlPyg("71,6930,7930", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40200")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "402009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(69)

            dt = sqlPyg("73", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40300")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "403009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(70)

            ' The account lists differ in length and mix three- and four-digit codes. Each list is
            ' still handled by a single sqlPyg call, and only the first row of its result is read,
            ' so a group's amount is whatever that row carries.
            dt = sqlPyg("600,601,602,607,608,609,61,6932,6933,606,7931,7932,7933", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40400")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "404009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(71)

            dt = sqlPyg("740,747,75", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40500")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "405009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(72)

            dt = sqlPyg("64,7950,7957", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40600")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "406009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(73)

            dt = sqlPyg("62,631,634,636,639,650,694,695,794,7954", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40700")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "407009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(74)

            dt = sqlPyg("68", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40800")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "408009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(75)

            dt = sqlPyg("746", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "40900")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "409009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(76)

            dt = sqlPyg("7951,7952,7955", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "41000")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "410009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(77)

            dt = sqlPyg("670,671,672,690,691,692,770,771,772,790,791,792", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "41100")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "411009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(78)

            dt = sqlPyg("778,678", ejercicio)
            If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                totalEJER_1P += -dt.Rows(0)("ejer_1")
            Else
                ejer_1 = ""
            End If
            If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                totalEJER_0P += -dt.Rows(0)("ejer_0")
            Else
                ejer_0 = ""
            End If
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "41300")
            .WriteElementString("Valor", ejer_1)
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "413009")
            .WriteElementString("Valor", ejer_0)
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(79)


            ' This is the subtotal of the twelve groups above. Unlike the group lines, it is
            ' written even when every group was null. CStr(0) gives "0", so the total shows a zero
            ' while its groups show empty text.
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "49100")
            .WriteElementString("Valor", formatoDecimalDb(CStr(totalEJER_1P)))
            .WriteEndElement()
            .WriteStartElement("Clave")
            .WriteElementString("Codigo", "491009")
            .WriteElementString("Valor", formatoDecimalDb(CStr(totalEJER_0P)))
            .WriteEndElement()

            bgwLegalizacion.ReportProgress(80)

            ' N starts at zero, so after these lines it equals P. The F total is added to it
            ' later, before 49300 is written.
            totalEJER_1N += totalEJER_1P
            totalEJER_0N += totalEJER_0P

            ' This nested With uses the same writer. Its real effect is to scope totalEJER_1F and
            ' totalEJER_0F, which exist only inside this block.
            With documentoXml
                dt = sqlPyg("760,761,762,767,769", ejercicio)
                ' The F totals start at zero here and collect the five queried groups written from
                ' 41400 to 41800. None of these amounts reach the P totals.
                Dim totalEJER_1F As Decimal = 0
                Dim totalEJER_0F As Decimal = 0
                If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                    ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                    totalEJER_1F += -dt.Rows(0)("ejer_1")
                Else
                    ejer_1 = ""
                End If
                If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                    ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                    totalEJER_0F += -dt.Rows(0)("ejer_0")
                Else
                    ejer_0 = ""
                End If
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "41400")
                .WriteElementString("Valor", ejer_1)
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "414009")
                .WriteElementString("Valor", ejer_0)
                .WriteEndElement()

                bgwLegalizacion.ReportProgress(81)

                ' No query runs here. The 41490 pair reuses the strings just written for 41400 and
                ' 414009, so both pairs carry identical text, and nothing more is added to the F
                ' totals.
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "41490")
                .WriteElementString("Valor", ejer_1)
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "414909")
                .WriteElementString("Valor", ejer_0)
                .WriteEndElement()

                bgwLegalizacion.ReportProgress(82)

                ' As with the first F group, the negated amounts go into the F totals, not into P.
                dt = sqlPyg("660,661,662,664,665,669", ejercicio)
                If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                    ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                    totalEJER_1F += -dt.Rows(0)("ejer_1")
                Else
                    ejer_1 = ""
                End If
                If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                    ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                    totalEJER_0F += -dt.Rows(0)("ejer_0")
                Else
                    ejer_0 = ""
                End If
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "41500")
                .WriteElementString("Valor", ejer_1)
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "415009")
                .WriteElementString("Valor", ejer_0)
                .WriteEndElement()

                bgwLegalizacion.ReportProgress(83)

                ' This list puts a 6xx code and a 7xx code in one call, so the group's row carries
                ' whatever combined figure sqlPyg returns for both. The negation is applied once,
                ' to that figure.
                dt = sqlPyg("663,763", ejercicio)
                If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                    ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                    totalEJER_1F += -dt.Rows(0)("ejer_1")
                Else
                    ejer_1 = ""
                End If
                If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                    ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                    totalEJER_0F += -dt.Rows(0)("ejer_0")
                Else
                    ejer_0 = ""
                End If
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "41600")
                .WriteElementString("Valor", ejer_1)
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "416009")
                .WriteElementString("Valor", ejer_0)
                .WriteEndElement()

                bgwLegalizacion.ReportProgress(84)

                dt = sqlPyg("668,768", ejercicio)
                If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                    ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                    totalEJER_1F += -dt.Rows(0)("ejer_1")
                Else
                    ejer_1 = ""
                End If
                If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                    ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                    totalEJER_0F += -dt.Rows(0)("ejer_0")
                Else
                    ejer_0 = ""
                End If
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "41700")
                .WriteElementString("Valor", ejer_1)
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "417009")
                .WriteElementString("Valor", ejer_0)
                .WriteEndElement()

                bgwLegalizacion.ReportProgress(85)

                ' This is the longest of the F lists. Its negated amounts are the last ones added
                ' to the F totals before 49200 is written.
                dt = sqlPyg("666,667,673,675,696,697,698,699,766,773,775,796,797,798,799", ejercicio)
                If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                    ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                    totalEJER_1F += -dt.Rows(0)("ejer_1")
                Else
                    ejer_1 = ""
                End If
                If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                    ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                    totalEJER_0F += -dt.Rows(0)("ejer_0")
                Else
                    ejer_0 = ""
                End If
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "41800")
                .WriteElementString("Valor", ejer_1)
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "418009")
                .WriteElementString("Valor", ejer_0)
                .WriteEndElement()

                bgwLegalizacion.ReportProgress(86)

                ' 49200 is the sum of the five queried F groups. Like 49100, it is written as "0"
                ' even if all five groups were null.
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "49200")
                .WriteElementString("Valor", formatoDecimalDb(CStr(totalEJER_1F)))
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "492009")
                .WriteElementString("Valor", formatoDecimalDb(CStr(totalEJER_0F)))
                .WriteEndElement()

                bgwLegalizacion.ReportProgress(87)

                ' Example: with P at 1200.00 and F at -150.00 in the ejer_1 column, totalEJER_1N
                ' becomes 1050.00, which is the value 49300 receives.
                totalEJER_1N += totalEJER_1F
                totalEJER_0N += totalEJER_0F
            End With

            ' This Clave is opened on documentoXml directly and closed by the first
            ' WriteEndElement inside the next With. Keep the start and end calls together if
            ' either block is moved.
            documentoXml.WriteStartElement("Clave")
            documentoXml.WriteElementString("Codigo", "49300")
            documentoXml.WriteElementString("Valor", formatoDecimalDb(CStr(totalEJER_1N)))

            With documentoXml
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "493009")
                .WriteElementString("Valor", formatoDecimalDb(CStr(totalEJER_0N)))
                .WriteEndElement()

                bgwLegalizacion.ReportProgress(88)

                ' A starts from the full N total and then adds only the 630,633,638 group, so
                ' 49500 equals 49300 plus that group's negated amount.
                Dim totalEjer_1A As Decimal = 0
                Dim totalEjer_0A As Decimal = 0
                totalEjer_1A += totalEJER_1N
                totalEjer_0A += totalEJER_0N

                ' Example: if the ejer_1 column here is 262.50, 41900 shows -262.50, and with N at
                ' 1050.00, 49500 becomes 787.50. A null column leaves A equal to N, and 41900 gets
                ' an empty Valor.
                dt = sqlPyg("630,633,638", ejercicio)
                If Not IsDBNull(dt.Rows(0)("ejer_1")) Then
                    ejer_1 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_1")))
                    totalEjer_1A += -dt.Rows(0)("ejer_1")
                Else
                    ejer_1 = ""
                End If
                If Not IsDBNull(dt.Rows(0)("ejer_0")) Then
                    ejer_0 = formatoDecimalDb(CStr(-dt.Rows(0)("ejer_0")))
                    totalEjer_0A += -dt.Rows(0)("ejer_0")
                Else
                    ejer_0 = ""
                End If
                ' 41900 is written with this group's own figures, not with the A total. The
                ' running A total appears only at 49500.
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "41900")
                .WriteElementString("Valor", ejer_1)
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "419009")
                .WriteElementString("Valor", ejer_0)
                .WriteEndElement()
                bgwLegalizacion.ReportProgress(89)

                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "49500")
                .WriteElementString("Valor", formatoDecimalDb(CStr(totalEjer_1A)))
                .WriteEndElement()
                .WriteStartElement("Clave")
                .WriteElementString("Codigo", "495009")
                .WriteElementString("Valor", formatoDecimalDb(CStr(totalEjer_0A)))
                .WriteEndElement()
                ' This is the last progress report of the section, and 90 is the highest value
                ' reported here.
                bgwLegalizacion.ReportProgress(90)

            End With
        End With
    End Sub

End Module
