Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient

' Lo que comparten las pruebas: las llamadas al programa por su nombre (sus módulos son Friend), su
' conexión con MariaDB (base_app apuntando al servidor de pruebas) y una base de empresa de prueba
' nueva para cada prueba que la pide.
Friend Module PruebasBd
    Friend ReadOnly Programa As Assembly = GetType(ElreLix.frmPrincipal).Assembly
    Friend ReadOnly Usuario As String = If(Environment.GetEnvironmentVariable("ELRELIX_DB_USER"), "elrelix")
    Friend ReadOnly Clave As String = If(Environment.GetEnvironmentVariable("ELRELIX_DB_PASS"), "elrelix")
    Private Const TODO As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Private bd As String = ""

    ' Un método de un módulo del programa (por su nombre) o de un objeto; Miembro lee igual un campo
    ' o una propiedad, y Fijar pone el valor de un campo de un módulo.
    Friend Function Llamar(objeto As Object, metodo As String, ParamArray args() As Object) As Object
        Dim tipo As Type = If(TypeOf objeto Is String, Programa.GetType("ElreLix." & objeto, True), objeto.GetType())
        Return tipo.InvokeMember(metodo, BindingFlags.InvokeMethod Or TODO, Nothing, If(TypeOf objeto Is String, Nothing, objeto), args)
    End Function

    Friend Function Miembro(objeto As Object, nombre As String) As Object
        Dim tipo As Type = If(TypeOf objeto Is String, Programa.GetType("ElreLix." & objeto, True), objeto.GetType())
        Dim o = If(TypeOf objeto Is String, Nothing, objeto)
        Dim p = tipo.GetProperty(nombre, TODO)
        Return If(p IsNot Nothing, p.GetValue(o), tipo.GetField(nombre, TODO).GetValue(o))
    End Function

    Friend Sub Fijar(modulo As String, campo As String, valor As Object)
        Programa.GetType("ElreLix." & modulo, True).GetField(campo, TODO).SetValue(Nothing, valor)
    End Sub

    ' base_app apunta al servidor de pruebas, como lo guarda frmEditarConexion; extra añade otros
    ' campos de control (", version='1.00'").
    Friend Sub ConectarBaseApp(Optional version As String = Nothing)
        Llamar("modConexionApp", "conexionBdApp")
        Dim valores As New List(Of Object) From {Usuario, Clave}
        If version IsNot Nothing Then valores.Add(version)
        Llamar("modConexionApp", "execSql", "UPDATE control SET servidor='127.0.0.1', usuarioservidor=?, contrasenaservidor=?, puertoservidor=3306" & If(version Is Nothing, "", ", version=?"), valores.ToArray())
    End Sub

    ' Crea de nuevo la base «usuario_god_emp_pruebas_nombre» y la deja como la de la empresa activa.
    ' Las conexiones libres de las bases de pruebas anteriores se cierran: el pool las guarda unos
    ' minutos, y una tras otra pasan del máximo de conexiones del servidor.
    Friend Sub Empresa(nombre As String)
        MySqlConnection.ClearAllPools()
        ConectarBaseApp()
        bd = ""
        Sql("CREATE DATABASE IF NOT EXISTS " & Usuario & "_god_comun")
        Sql("DROP DATABASE IF EXISTS " & Usuario & "_god_emp_pruebas_" & nombre)
        Sql("CREATE DATABASE " & Usuario & "_god_emp_pruebas_" & nombre)
        bd = Usuario & "_god_emp_pruebas_" & nombre
        Llamar("modConexionServer", "conectar")
        Programa.GetType("ElreLix.modConexionServer").GetField("bdEmpresaServer").SetValue(Nothing, bd)
    End Sub

    ' Atiende la ventana hasta que se cumple la condición, o 20 segundos.
    Friend Sub Esperar(condicion As Func(Of Boolean))
        Dim limite = Date.Now.AddSeconds(20)
        Do Until condicion() OrElse Date.Now > limite
            Windows.Forms.Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Friend Sub Sql(texto As String)
        Using cn As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=" & Usuario & ";Pwd=" & Clave & ";Charset=utf8mb4" & If(bd = "", "", ";Database=" & bd))
            cn.Open()
            Using cmd As New MySqlCommand(texto, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' WinForms work on an STA thread, as the program runs it. Mono's WinForms context posts to one
    ' control of the first thread that used it in the process, gone once an earlier test ended:
    ' here the program's BackgroundWorkers report back to this thread, as to its only one.
    Friend Sub EnSta(prueba As Action)
        Dim fallo As Exception = Nothing
        Dim hilo As New Thread(Sub()
                                   Dim campo = GetType(Windows.Forms.WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.NonPublic Or BindingFlags.Static)
                                   Dim previo = campo.GetValue(Nothing), propio As New Windows.Forms.Control()
                                   propio.CreateControl()
                                   campo.SetValue(Nothing, propio)
                                   Try
                                       prueba()
                                   Catch ex As Exception
                                       fallo = ex
                                   End Try
                                   campo.SetValue(Nothing, previo)
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        hilo.Join()
        If fallo IsNot Nothing Then Throw New Exception(fallo.ToString())
    End Sub

    ' Every permission slot at 7 (read and write), every module and store on, no other null: the SET
    ' list for a row of «tabla» of the common database «comun».
    Friend Function TodoPermitido(comun As String, tabla As String) As String
        Dim columnas As New List(Of String)
        Using cn As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=" & Usuario & ";Pwd=" & Clave)
            cn.Open()
            Using cmd As New MySqlCommand("SELECT COLUMN_NAME, DATA_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA=@b AND TABLE_NAME=@t AND COLUMN_NAME<>'id'", cn)
                cmd.Parameters.AddWithValue("@b", comun)
                cmd.Parameters.AddWithValue("@t", tabla)
                Using lector = cmd.ExecuteReader()
                    While lector.Read()
                        Dim c = lector.GetString(0), tipo = lector.GetString(1)
                        If c.StartsWith("permiso") Then
                            columnas.Add("`" & c & "`=REPEAT('7', 25)")
                        ElseIf (c.StartsWith("mod") OrElse c.StartsWith("alm")) AndAlso tipo = "tinyint" Then
                            columnas.Add("`" & c & "`=1")
                        ElseIf tipo.Contains("char") OrElse tipo.Contains("text") Then
                            columnas.Add("`" & c & "`=COALESCE(`" & c & "`, '')")
                        ElseIf tipo.Contains("int") OrElse tipo = "decimal" OrElse tipo = "double" Then
                            columnas.Add("`" & c & "`=COALESCE(`" & c & "`, 0)")
                        End If
                    End While
                End Using
            End Using
        End Using
        Return String.Join(", ", columnas)
    End Function

    ' Las globales del programa que pone una clase de pruebas, con sus valores de antes, que
    ' Devolver vuelve a poner (en el Dispose de la clase).
    Friend Class GlobalesPrevias
        Private ReadOnly previos As New Dictionary(Of FieldInfo, Object)

        Friend Sub Poner(modulo As String, campo As String, valor As Object)
            Dim f = Programa.GetType("ElreLix." & modulo, True).GetField(campo, TODO)
            If Not previos.ContainsKey(f) Then previos(f) = f.GetValue(Nothing)
            f.SetValue(Nothing, valor)
        End Sub

        Friend Sub Devolver()
            For Each p In previos
                p.Key.SetValue(Nothing, p.Value)
            Next
            previos.Clear()
        End Sub
    End Class

    ' Cierra los avisos (MsgBox) que salgan mientras corre «accion», o les da «respuesta» si la hay.
    Friend Sub SinAvisos(accion As Action, Optional respuesta As Windows.Forms.DialogResult = Windows.Forms.DialogResult.None)
        Using t As New Windows.Forms.Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToArray()
                                       If respuesta = Windows.Forms.DialogResult.None Then f.Close() Else f.DialogResult = respuesta
                                   Next
                               End Sub
            t.Start()
            accion()
        End Using
    End Sub
End Module
