' Stand-in for the Crystal Reports engine, which can't be had here. It renders no layout: the
' templates are blank placeholders, so ExportToDisk writes a PDF of the text that shows what the job
' handed in (template, parameters, data rows), one line per text line (stubs/ElreLix/Pdf/TextoPdf.vb),
' and PrintToPrinter sends that text to the printer with lp, or writes it beside the job when no
' printer takes it.
Imports System.Collections.Specialized
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Global.CrystalDecisions.Shared

    Public Enum ExportFormatType
        PortableDocFormat
    End Enum

    Public Enum ParameterValueKind
        NumberParameter
        CurrencyParameter
        BooleanParameter
        DateParameter
        StringParameter
        DateTimeParameter
        TimeParameter
    End Enum

End Namespace

Namespace Global.CrystalDecisions.CrystalReports.Engine

    Public Class ParameterFieldDefinition
        Public Property ParameterValueKind As CrystalDecisions.Shared.ParameterValueKind
    End Class

    ''' <summary>The parameter definitions of a template. A blank template defines none.</summary>
    Public Class ParameterFieldDefinitions
        Default Public ReadOnly Property Item(clave As Object) As ParameterFieldDefinition
            Get
                Throw New ArgumentException("La plantilla no define el parámetro " & Convert.ToString(clave))
            End Get
        End Property
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

    ''' <summary>Subreports of a blank template: each one is there as soon as it is named.</summary>
    Public Class Subreports
        Private ReadOnly lista As New List(Of ReportDocument)

        Default Public ReadOnly Property Item(nombre As String) As ReportDocument
            Get
                Dim s = lista.Find(Function(r) r.Name = nombre)
                If s Is Nothing Then s = New ReportDocument With {.Name = nombre} : lista.Add(s)
                Return s
            End Get
        End Property

        Default Public ReadOnly Property Item(indice As Integer) As ReportDocument
            Get
                If indice < lista.Count Then Return lista(indice)
                Return Item("#" & indice.ToString(CultureInfo.InvariantCulture))
            End Get
        End Property

        Friend ReadOnly Property Todos As List(Of ReportDocument)
            Get
                Return lista
            End Get
        End Property
    End Class

    Public Class ReportDocument
        Implements IDisposable

        Private plantilla As String = ""
        Private ReadOnly parametros As New OrderedDictionary
        Private tablas As New List(Of DataTable)

        Public Property Name As String = ""
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property Subreports As New Subreports

        ''' <summary>
        ''' Reads the file only so that a missing or unreadable path still throws; the bytes are
        ''' discarded and no report definition is parsed, unlike Crystal Reports, which loads the
        ''' report's layout and parameters.
        ''' </summary>
        Public Sub Load(ruta As String)
            File.ReadAllBytes(ruta)
            plantilla = ruta
            Name = Path.GetFileNameWithoutExtension(ruta)
        End Sub

        ''' <summary>
        ''' Accepts any parameter name and keeps it in call order, because no template is parsed;
        ''' Crystal Reports rejects a name that the report does not define.
        ''' </summary>
        Public Sub SetParameterValue(nombre As String, valor As Object)
            parametros(nombre) = valor
        End Sub

        Public Sub SetParameterValue(indice As Integer, valor As Object)
            parametros(indice) = valor
        End Sub

        Public Sub SetParameterValue(nombre As String, valor As Object, subinforme As String)
            Subreports(subinforme).SetParameterValue(nombre, valor)
        End Sub

        Public Sub SetDataSource(conjunto As DataSet)
            tablas = conjunto.Tables.Cast(Of DataTable).ToList()
        End Sub

        Public Sub SetDataSource(tabla As DataTable)
            tablas = New List(Of DataTable) From {tabla}
        End Sub

        Public Sub ExportToDisk(formato As CrystalDecisions.Shared.ExportFormatType, ruta As String)
            ElreLix.Stubs.TextoPdf.Escribir(ruta, ("Formato: " & formato.ToString() & vbCrLf & Texto()).Split({vbCrLf, vbLf}, StringSplitOptions.None))
        End Sub

        ''' <summary>
        ''' The collate flag and the page range are ignored in this stub, while Crystal Reports uses
        ''' them to collate copies and to limit which pages are printed.
        ''' </summary>
        Public Sub PrintToPrinter(copias As Integer, intercalar As Boolean, paginaInicio As Integer, paginaFin As Integer)
            Dim salida = "Impresora: " & PrintOptions.PrinterName & vbCrLf & "Copias: " & copias & vbCrLf & Texto()
            Try
                Dim lp As New ProcessStartInfo("lp", If(PrintOptions.PrinterName = "", "", "-d """ & PrintOptions.PrinterName & """ ") & "-n " & copias) With {
                    .UseShellExecute = False, .RedirectStandardInput = True}
                Using p = Process.Start(lp)
                    p.StandardInput.Write(salida)
                    p.StandardInput.Close()
                    p.WaitForExit()
                    If p.ExitCode = 0 Then Return
                End Using
            Catch ex As ComponentModel.Win32Exception
            End Try
            ' No printer: the text goes beside the job (the job file's folder in command-line mode).
            Dim args = Environment.GetCommandLineArgs()
            Dim carpeta = If(args.Length = 2, Path.GetDirectoryName(Path.GetFullPath(args(1))), Environment.CurrentDirectory)
            File.WriteAllText(Path.Combine(carpeta, Name & "." & Date.Now.ToString("yyyyMMdd-HHmmss-fff") & ".impresion.txt"), salida, Encoding.UTF8)
        End Sub

        Public Sub Close()
            parametros.Clear()
            tablas.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Private Function Texto() As String
            Dim sb As New StringBuilder
            If plantilla <> "" Then sb.AppendLine("Informe: " & Path.GetFileName(plantilla))
            Escribir(sb, "")
            For Each s In Subreports.Todos
                sb.AppendLine("Subinforme: " & s.Name)
                s.Escribir(sb, "  ")
            Next
            Return sb.ToString()
        End Function

        Private Sub Escribir(sb As StringBuilder, sangria As String)
            sb.AppendLine(sangria & "Parámetros:")
            For Each p As DictionaryEntry In parametros
                sb.AppendLine(sangria & "  " & p.Key & " = " & Valor(p.Value))
            Next
            For Each t In tablas
                sb.AppendLine(sangria & "Datos " & t.TableName & " (" & t.Rows.Count & " filas):")
                sb.AppendLine(sangria & "  " & String.Join(" | ", t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                For Each r As DataRow In t.Rows
                    sb.AppendLine(sangria & "  " & String.Join(" | ", r.ItemArray.Select(AddressOf Valor)))
                Next
            Next
        End Sub

        Private Shared Function Valor(v As Object) As String
            If TypeOf v Is Byte() Then Return "(" & CType(v, Byte()).Length & " bytes)"
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function
    End Class

End Namespace
