''' <summary>
''' Holds one Friend procedure, exportacionActiva, whose empty body does nothing.
''' </summary>
Module modSubcuentasProgramaciones

    Friend Sub exportacionActiva()
    End Sub

End Module
