''' <summary>
''' Form class that declares no members or event handlers.
''' </summary>
Public Class frmContruccion

End Class
