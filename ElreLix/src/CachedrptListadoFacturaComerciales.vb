''' <summary>
''' Empty component with no members or state, hidden from the designer toolbox by
''' ToolboxItem(False).
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoFacturaComerciales
    Inherits System.ComponentModel.Component

End Class
