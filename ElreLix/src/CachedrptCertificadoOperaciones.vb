' Declares a component with only an empty constructor, kept out of the designer toolbox by
' ToolboxItem(False).
Imports System.ComponentModel

<ToolboxItem(False)> _
Public Class CachedrptCertificadoOperaciones
  Inherits Component

  Public Sub New()

  End Sub

End Class
