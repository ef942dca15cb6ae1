' Holds state shared across this partial module: a string, a MySQL connection, a Double and a
' Boolean, all private.
Imports System.Data.Common
Imports System.Reflection
Imports MailKit.Net.Imap
Imports MailKit.Net.Pop3
Imports Microsoft.VisualBasic.ApplicationServices
Imports MySql.Data.MySqlClient

Partial Module modBaseServerEmpresa
    Dim bdEmpresa As String
    Private conexion As MySqlConnection
    Dim versionActual As Double
    Private ing_version As Boolean

End Module
