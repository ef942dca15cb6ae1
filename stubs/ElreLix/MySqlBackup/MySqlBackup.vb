' Sustituto pequeño de MySqlBackup (MySqlBackup.NET sobre MySql.Data, que NuGet no sirve para
' MySql.Data): solo lo que frmCopiaSeguridad llama. Vuelca a un .sql la estructura y las filas de
' todas las tablas de la base de datos abierta en la conexión del comando.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Global.MySql.Data.MySqlClient
    Public Class MySqlBackup
        Private ReadOnly cmd As MySqlCommand

        Public Sub New(cmd As MySqlCommand)
            Me.cmd = cmd
        End Sub

        Public Sub ExportToFile(ruta As String)
            If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
            Using sw As New StreamWriter(ruta, False, New UTF8Encoding(False))
                sw.WriteLine("SET FOREIGN_KEY_CHECKS=0;")
                ' Only base tables are written; MySqlBackup.NET's ExportToFile also exports views,
                ' stored routines, triggers and events by default.
                For Each tabla As String In Consultar("SHOW FULL TABLES WHERE Table_type='BASE TABLE'").AsEnumerable().Select(Function(r) CStr(r(0))).ToList()
                    Dim q = "`" & tabla.Replace("`", "``") & "`"
                    sw.WriteLine("DROP TABLE IF EXISTS " & q & ";")
                    sw.WriteLine(CStr(Consultar("SHOW CREATE TABLE " & q).Rows(0)(1)) & ";")
                    For Each fila As DataRow In Consultar("SELECT * FROM " & q).Rows
                        ' Each row gets its own INSERT, unlike MySqlBackup.NET, which packs
                        ' several rows into one INSERT statement.
                        sw.WriteLine("INSERT INTO " & q & " VALUES (" & String.Join(",", fila.ItemArray.Select(AddressOf Valor)) & ");")
                    Next
                Next
                sw.WriteLine("SET FOREIGN_KEY_CHECKS=1;")
            End Using
        End Sub

        Private Function Consultar(sql As String) As DataTable
            cmd.CommandText = sql
            Dim dt As New DataTable
            Using r = cmd.ExecuteReader()
                dt.Load(r)
            End Using
            Return dt
        End Function

        Private Shared Function Valor(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return "NULL"
            If TypeOf v Is Byte() Then Return "0x" & BitConverter.ToString(DirectCast(v, Byte())).Replace("-", "")
            If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
            If TypeOf v Is DateTime Then Return "'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
            If Not TypeOf v Is String AndAlso IsNumeric(v) Then Return DirectCast(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Return "'" & MySqlHelper.EscapeString(v.ToString()) & "'"
        End Function
    End Class
End Namespace
