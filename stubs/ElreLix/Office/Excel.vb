' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): no Office can be had here.
' The cells live in an EPPlus (OfficeOpenXml) workbook in memory, so values and formulas written
' are handed back when read; SaveAs writes the workbook (or a CSV) to the given file,
' Workbooks.Open reads an .xlsx back, and Visible = True writes a never-saved workbook to the
' temp folder. Formatting calls are accepted and change no value.
Imports System.IO
Imports System.Runtime.InteropServices
Imports OfficeOpenXml

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlBorderWeight
        xlThin = 1
        xlMedium = 2
        xlThick = 3
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = 1
    End Enum

    Public Enum XlBordersIndex
        xlEdgeTop = 1
        xlEdgeBottom = 2
    End Enum

    Public Enum XlFileFormat
        ''' <summary>
        ''' In Excel xlCSV is 6 and xlWorkbookNormal is -4143; SaveAs here compares numbers with 2,
        ''' so a literal 6 passed as FileFormat writes an .xlsx.
        ''' </summary>
        xlCSV = 2
        xlWorkbookNormal = 1
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    Public Enum XlDirection
        ''' <summary>
        ''' In Excel xlUp is -4162, and xlCenter, xlLeft and xlRight are -4108, -4131 and -4152.
        ''' </summary>
        xlUp = 1
    End Enum

    Public Enum Constants
        xlCenter = 1
        xlLeft = 2
        xlRight = 3
    End Enum

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Friend numLibros As Integer
        Private _visible As Boolean

        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public Property UserControl As Boolean

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Showing Excel shows its workbooks: one never saved is written to the temp folder.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each libro As Workbook In Workbooks
                        If libro.FullName = "" Then libro.guardar(Path.Combine(Path.GetTempPath(), libro.Name & ".xlsx"), False)
                    Next
                End If
            End Set
        End Property

        Public Function InchesToPoints(Inches As Double) As Double
            Return Inches * 72
        End Function

        ''' <summary>
        ''' Empty body: nothing is closed or released, unlike Excel's Quit.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly app As Application
        Friend ReadOnly lista As New List(Of Workbook)

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        Public Function Add(Optional Template As Object = Nothing) As Workbook
            app.numLibros += 1
            Dim libro As New Workbook(app, New ExcelPackage(), "Libro" & app.numLibros)
            libro.Worksheets.Add()
            lista.Add(libro)
            Return libro
        End Function

        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
            Dim ruta As String = Filename.Replace("\"c, Path.DirectorySeparatorChar)
            Dim libro As New Workbook(app, New ExcelPackage(New MemoryStream(File.ReadAllBytes(ruta))), Path.GetFileName(ruta))
            libro.FullName = Path.GetFullPath(ruta)
            lista.Add(libro)
            Return libro
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lista.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly paquete As ExcelPackage

        Public ReadOnly Property Application As Application
        Public ReadOnly Property Worksheets As Sheets
        Public Property Name As String
        Public Property FullName As String = ""

        Friend Sub New(app As Application, paquete As ExcelPackage, nombre As String)
            Application = app
            Me.paquete = paquete
            Name = nombre
            Worksheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property

        ''' <summary>Writes the workbook; with no extension in Filename, .csv or .xlsx is added as the format asks.</summary>
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing,
                          Optional ReadOnlyRecommended As Object = Nothing, Optional CreateBackup As Object = Nothing, Optional AccessMode As Object = Nothing,
                          Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing, Optional TextCodepage As Object = Nothing,
                          Optional TextVisualLayout As Object = Nothing, Optional Local As Object = Nothing)
            Dim csv As Boolean = IsNumeric(FileFormat) AndAlso CInt(FileFormat) = XlFileFormat.xlCSV
            Dim ruta As String = CStr(Filename).Replace("\"c, Path.DirectorySeparatorChar)
            If Path.GetExtension(ruta) = "" Then ruta &= If(csv, ".csv", ".xlsx")
            If csv Then
                Dim regional As Boolean = TypeOf Local Is Boolean AndAlso CBool(Local)
                guardarCsv(ruta, If(regional, Globalization.CultureInfo.CurrentCulture, Globalization.CultureInfo.InvariantCulture))
            Else
                guardar(ruta, True)
            End If
        End Sub

        Public Sub Save()
            If FullName = "" Then SaveAs(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Name)) Else guardar(FullName, False)
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' Without SaveChanges True, changes are dropped silently, where Excel asks the user
            ' about an unsaved workbook when alerts are on.
            If TypeOf SaveChanges Is Boolean AndAlso CBool(SaveChanges) Then Save()
            Application.Workbooks.lista.Remove(Me)
        End Sub

        ''' <summary>Writes the file with the formulas' results, as Excel keeps them.</summary>
        Friend Sub guardar(ruta As String, renombrar As Boolean)
            Try
                paquete.Workbook.Calculate()
            Catch
            End Try
            paquete.SaveAs(New FileInfo(ruta))
            FullName = Path.GetFullPath(ruta)
            If renombrar Then Name = Path.GetFileName(ruta)
        End Sub

        Private Sub guardarCsv(ruta As String, cultura As Globalization.CultureInfo)
            Dim hoja As ExcelWorksheet = Worksheets(1).hoja
            Dim separador As String = If(cultura Is Globalization.CultureInfo.InvariantCulture, ",", cultura.TextInfo.ListSeparator)
            Dim texto As New Text.StringBuilder
            If hoja.Dimension IsNot Nothing Then
                For r As Integer = 1 To hoja.Dimension.End.Row
                    Dim campos As New List(Of String)
                    For c As Integer = 1 To hoja.Dimension.End.Column
                        Dim v As Object = Worksheets(1).Cells(r, c).Value
                        Dim campo As String = If(TypeOf v Is Date, hoja.Cells(r, c).Text, Convert.ToString(v, cultura))
                        If campo.Contains(separador) OrElse campo.Contains("""") OrElse campo.Contains(vbLf) Then campo = """" & campo.Replace("""", """""") & """"
                        campos.Add(campo)
                    Next
                    texto.AppendLine(String.Join(separador, campos))
                Next
            End If
            File.WriteAllText(ruta, texto.ToString(), Text.Encoding.Default)
            FullName = Path.GetFullPath(ruta)
            Name = Path.GetFileName(ruta)
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly libro As Workbook
        Friend ReadOnly lista As New List(Of Worksheet)

        Friend Sub New(libro As Workbook)
            Me.libro = libro
            For Each h As ExcelWorksheet In libro.paquete.Workbook.Worksheets
                lista.Add(New Worksheet(libro))
            Next
        End Sub

        ''' <summary>A sheet by its position (from 1) or by its name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                ' A name that matches no sheet gives Nothing here, unlike Excel, which raises an
                ' error.
                If TypeOf Index Is String Then Return lista.Find(Function(h) h.Name = CStr(Index))
                Return lista(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return lista.Count
            End Get
        End Property

        ''' <summary>
        ''' Before is ignored, and without After the new sheet goes last, where Excel puts it before
        ''' the active sheet.
        ''' </summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Worksheet
            Dim n As Integer = lista.Count + 1
            While libro.paquete.Workbook.Worksheets("Hoja" & n) IsNot Nothing
                n += 1
            End While
            libro.paquete.Workbook.Worksheets.Add("Hoja" & n)
            Dim hoja As New Worksheet(libro)
            lista.Add(hoja)
            If TypeOf After Is Worksheet AndAlso After IsNot lista(lista.Count - 2) Then
                libro.paquete.Workbook.Worksheets.MoveAfter(hoja.Name, CType(After, Worksheet).Name)
                lista.Remove(hoja)
                lista.Insert(lista.IndexOf(CType(After, Worksheet)) + 1, hoja)
            End If
            Return hoja
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lista.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly libro As Workbook

        Public ReadOnly Property PageSetup As New PageSetup

        Friend Sub New(libro As Workbook)
            Me.libro = libro
        End Sub

        ''' <summary>The EPPlus sheet at this sheet's position in the workbook.</summary>
        Friend ReadOnly Property hoja As ExcelWorksheet
            Get
                Return libro.paquete.Workbook.Worksheets(libro.Worksheets.lista.IndexOf(Me) + 1)
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return libro.Application
            End Get
        End Property

        Public Property Name As String
            Get
                Return hoja.Name
            End Get
            Set(value As String)
                hoja.Name = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, ExcelPackage.MaxRows, ExcelPackage.MaxColumns)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, ExcelPackage.MaxRows, ExcelPackage.MaxColumns, Excel.Range.FILAS)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, ExcelPackage.MaxRows, ExcelPackage.MaxColumns, Excel.Range.COLUMNAS)
            End Get
        End Property

        ''' <summary>A range by its address ("A1", "A1:B2", "A:A") or the block between two corners.</summary>
        Default Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim a As Range = rango(Cell1), b As Range = If(Cell2 Is Nothing, a, rango(Cell2))
                Return New Range(Me, Math.Min(a.r1, b.r1), Math.Min(a.c1, b.c1), Math.Max(a.r2, b.r2), Math.Max(a.c2, b.c2))
            End Get
        End Property

        Private Function rango(celda As Object) As Range
            If TypeOf celda Is Range Then Return CType(celda, Range)
            Dim d As New ExcelAddress(CStr(celda))
            Return New Range(Me, d.Start.Row, d.Start.Column, d.End.Row, d.End.Column)
        End Function

        Public ReadOnly Property UsedRange As Range
            Get
                Dim d As ExcelAddressBase = hoja.Dimension
                If d Is Nothing Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, d.Start.Row, d.Start.Column, d.End.Row, d.End.Column)
            End Get
        End Property

        ''' <summary>
        ''' Empty body: the sheet is not protected, so Locked and Password have no effect, unlike
        ''' Excel.
        ''' </summary>
        Public Sub Protect(Optional Password As Object = Nothing)
        End Sub

        Public Sub Delete()
            libro.paquete.Workbook.Worksheets.Delete(hoja)
            libro.Worksheets.lista.Remove(Me)
        End Sub
    End Class

    Public Class Range
        Implements IEnumerable
        Friend Const CELDAS As Integer = 0, FILAS As Integer = 1, COLUMNAS As Integer = 2
        Friend ReadOnly h As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, modo As Integer

        ''' <summary>
        ''' These values are kept only on this Range object and never reach the workbook, so a new
        ''' Range for the same cells reads them as Nothing, unlike Excel.
        ''' </summary>
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property WrapText As Object
        Public Property ColumnWidth As Object
        Public Property RowHeight As Object
        Public Property Locked As Object
        Public ReadOnly Property Font As New Font
        Public ReadOnly Property Borders As New Borders

        Friend Sub New(h As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional modo As Integer = CELDAS)
            Me.h = h : Me.r1 = r1 : Me.c1 = c1 : Me.r2 = r2 : Me.c2 = c2 : Me.modo = modo
        End Sub

        Private ReadOnly Property bloque As ExcelRange
            Get
                Return h.hoja.Cells(r1, c1, r2, c2)
            End Get
        End Property

        ''' <summary>Cells(row, column) from this range's corner; on Rows or Columns, the row or column by number (or letters).</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                If modo = FILAS Then Return New Range(h, r1 + CInt(RowIndex) - 1, c1, r1 + CInt(RowIndex) - 1, c2)
                If modo = COLUMNAS Then
                    If IsNumeric(RowIndex) Then Return New Range(h, r1, c1 + CInt(RowIndex) - 1, r2, c1 + CInt(RowIndex) - 1)
                    Dim d As New ExcelAddress(If(CStr(RowIndex).Contains(":"), CStr(RowIndex), RowIndex & ":" & RowIndex))
                    Return New Range(h, r1, d.Start.Column, r2, d.End.Column)
                End If
                Dim f As Integer = CInt(RowIndex) - 1, c As Integer = 0
                If ColumnIndex Is Nothing Then
                    c = f Mod (c2 - c1 + 1) : f \= (c2 - c1 + 1)
                Else
                    c = CInt(ColumnIndex) - 1
                End If
                Return New Range(h, r1 + f, c1 + c, r1 + f, c1 + c)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(h, r1, c1, r2, c2)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(h, r1, c1, r2, c2, FILAS)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(h, r1, c1, r2, c2, COLUMNAS)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(h, r1, 1, r2, ExcelPackage.MaxColumns, FILAS)
            End Get
        End Property

        ''' <summary>Inserts as many whole rows as this range has above its first row: the rows below move down, formulas follow them, and the new rows take the format of the row above.</summary>
        Public Sub Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing)
            ' Shift and CopyOrigin are not read; Excel's Insert on part of a row shifts only those
            ' cells, where this always inserts whole rows.
            h.hoja.InsertRow(r1, r2 - r1 + 1, If(r1 > 1, r1 - 1, 0))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return If(modo = FILAS, r2 - r1 + 1, If(modo = COLUMNAS, c2 - c1 + 1, (r2 - r1 + 1) * (c2 - c1 + 1)))
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return r1
            End Get
        End Property

        ''' <summary>The value of a single cell (a formula's result), or a 1-based array for a block.</summary>
        Public Property Value As Object
            Get
                If r1 = r2 AndAlso c1 = c2 Then Return leer(r1, c1)
                Dim datos As Array = Array.CreateInstance(GetType(Object), {r2 - r1 + 1, c2 - c1 + 1}, {1, 1})
                For r As Integer = r1 To r2
                    For c As Integer = c1 To c2
                        datos.SetValue(leer(r, c), r - r1 + 1, c - c1 + 1)
                    Next
                Next
                Return datos
            End Get
            Set(value As Object)
                Dim datos As Array = TryCast(value, Array)
                For r As Integer = r1 To r2
                    For c As Integer = c1 To c2
                        If datos Is Nothing Then
                            escribir(r, c, value)
                        ElseIf datos.Rank = 2 Then
                            ' Cells beyond the array's bounds keep their old values, where Excel
                            ' fills them with #N/A.
                            If r - r1 <= datos.GetUpperBound(0) - datos.GetLowerBound(0) AndAlso c - c1 <= datos.GetUpperBound(1) - datos.GetLowerBound(1) Then escribir(r, c, datos.GetValue(datos.GetLowerBound(0) + r - r1, datos.GetLowerBound(1) + c - c1))
                        ElseIf c - c1 <= datos.GetUpperBound(0) - datos.GetLowerBound(0) Then
                            escribir(r, c, datos.GetValue(datos.GetLowerBound(0) + c - c1))
                        End If
                    Next
                Next
            End Set
        End Property

        ''' <summary>As Value, with dates as their serial numbers.</summary>
        Public ReadOnly Property Value2 As Object
            Get
                Dim v As Object = Value, datos As Array = TryCast(v, Array)
                If datos Is Nothing Then Return If(TypeOf v Is Date, CDate(v).ToOADate(), v)
                For r As Integer = 1 To datos.GetLength(0)
                    For c As Integer = 1 To datos.GetLength(1)
                        If TypeOf datos.GetValue(r, c) Is Date Then datos.SetValue(CDate(datos.GetValue(r, c)).ToOADate(), r, c)
                    Next
                Next
                Return datos
            End Get
        End Property

        Public ReadOnly Property Text As Object
            Get
                ' Only the first cell's text is returned, where Excel gives Null for a block whose
                ' cells show different texts.
                Return h.hoja.Cells(r1, c1).Text
            End Get
        End Property

        Private Function leer(r As Integer, c As Integer) As Object
            Dim celda As ExcelRange = h.hoja.Cells(r, c)
            If celda.Formula <> "" Then
                Try
                    celda.Calculate()
                Catch
                End Try
            End If
            Return celda.Value
        End Function

        ''' <summary>Writes one cell as typed input: text that starts with "=" is a formula unless the cell is formatted as text, and "" empties the cell.
        ''' Inside a merged block only its first cell keeps a value.</summary>
        Private Sub escribir(r As Integer, c As Integer, v As Object)
            If Not esPrimeraCombinada(r, c) Then Return
            Dim celda As ExcelRange = h.hoja.Cells(r, c)
            If TypeOf v Is String AndAlso CStr(v).StartsWith("=") AndAlso celda.Style.Numberformat.Format <> "@" Then
                celda.Formula = CStr(v).Substring(1)
            Else
                celda.Value = If(IsDBNull(v) OrElse "".Equals(v), Nothing, v)
                If TypeOf v Is Date AndAlso celda.Style.Numberformat.NumFmtID = 0 Then celda.Style.Numberformat.Format = "dd/mm/yyyy"
            End If
        End Sub

        Private Function esPrimeraCombinada(r As Integer, c As Integer) As Boolean
            Dim combinada As String = h.hoja.MergedCells(r, c)
            If combinada Is Nothing Then Return True
            Dim d As New ExcelAddress(combinada)
            Return d.Start.Row = r AndAlso d.Start.Column = c
        End Function

        ''' <summary>Merges the block (each row on its own when Across); as with alerts off, the values past the first cell are dropped.</summary>
        Public Sub Merge(Optional Across As Object = Nothing)
            Dim porFilas As Boolean = TypeOf Across Is Boolean AndAlso CBool(Across)
            For r As Integer = r1 To If(porFilas, r2, r1)
                Dim hasta As Integer = If(porFilas, r, r2)
                If r = hasta AndAlso c1 = c2 Then Continue For
                For f As Integer = r To hasta
                    For c As Integer = c1 To c2
                        If f <> r OrElse c <> c1 Then h.hoja.Cells(f, c).Value = Nothing
                    Next
                Next
                Try
                    h.hoja.Cells(r, c1, hasta, c2).Merge = True
                Catch ex As InvalidOperationException
                End Try
            Next
        End Sub

        Public Property MergeCells As Object
            Get
                Return bloque.Merge
            End Get
            Set(value As Object)
                If CBool(value) Then Merge() Else bloque.Merge = False
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return h.hoja.Cells(r1, c1).Style.Numberformat.Format
            End Get
            Set(value As Object)
                bloque.Style.Numberformat.Format = CStr(value)
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(bloque)
            End Get
        End Property

        ''' <summary>For Excel.XlDirection.xlUp: the last filled cell going up the column from this cell.</summary>
        Public Function [End](Direction As XlDirection) As Range
            Dim ultima As Integer = If(h.hoja.Dimension Is Nothing, 1, h.hoja.Dimension.End.Row + 1)
            Dim r As Integer = Math.Min(r1, ultima)
            Dim vacia = Function(f As Integer) h.hoja.Cells(f, c1).Value Is Nothing
            If r > 1 AndAlso Not vacia(r) AndAlso Not vacia(r - 1) Then
                While r > 1 AndAlso Not vacia(r - 1)
                    r -= 1
                End While
            Else
                If r > 1 Then r -= 1
                While r > 1 AndAlso vacia(r)
                    r -= 1
                End While
            End If
            Return New Range(h, r, c1, r, c1)
        End Function

        ''' <summary>
        ''' Empty body: no border is drawn, unlike Excel.
        ''' </summary>
        Public Sub BorderAround(Optional LineStyle As Object = Nothing, Optional Weight As Object = Nothing, Optional ColorIndex As Object = Nothing, Optional Color As Object = Nothing)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim lista As New List(Of Range)
            For i As Integer = 1 To Count
                lista.Add(Item(i))
            Next
            Return lista.GetEnumerator()
        End Function
    End Class

    Public Class Font
        Public Property Name As Object
        Public Property Size As Object
        Public Property Bold As Object
        Public Property Color As Object
    End Class

    ''' <summary>The fill colour, kept in the file, as Excel's number (red + green * 256 + blue * 65536).</summary>
    Public Class Interior
        Private ReadOnly celdas As ExcelRange

        Friend Sub New(celdas As ExcelRange)
            Me.celdas = celdas
        End Sub

        Public Property Color As Object
            Get
                Dim rgb As String = celdas.Style.Fill.BackgroundColor.Rgb
                If String.IsNullOrEmpty(rgb) Then Return 16777215
                Dim c As System.Drawing.Color = System.Drawing.Color.FromArgb(Convert.ToInt32(rgb, 16))
                Return System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(c.R, c.G, c.B))
            End Get
            Set(value As Object)
                celdas.Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                celdas.Style.Fill.BackgroundColor.SetColor(System.Drawing.ColorTranslator.FromOle(CInt(value)))
            End Set
        End Property
    End Class

    Public Class Borders
        Public Property LineStyle As Object
        Public Property Weight As Object

        Default Public ReadOnly Property Item(Index As XlBordersIndex) As Border
            Get
                ' A new Border is returned on each call, so values set on it are lost, and no
                ' border reaches the file.
                Return New Border
            End Get
        End Property
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object
    End Class

    Public Class PageSetup
        Public Property LeftMargin As Double
        Public Property RightMargin As Double
        Public Property TopMargin As Double
        Public Property BottomMargin As Double
        Public Property HeaderMargin As Double
        Public Property FooterMargin As Double
    End Class

End Namespace
