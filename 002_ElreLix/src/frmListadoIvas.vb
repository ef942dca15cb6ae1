Imports MySql.Data
Imports MySql.Data.MySqlClient
''' <summary>
''' Lists rates by start date; the first column has zero width, so stays hidden.
''' </summary>
Public Class frmListadoIvas
End Class
