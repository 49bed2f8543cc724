''' <summary>
''' Holds byte-sized reparto states, with Anulado as zero and then Pendiente and Pedido.
''' </summary>
Public Module mAPPTipos

    Public Enum APPDMTiposEstadoRepartoENUM As Byte
        Anulado = 0
        Pendiente = 1
        Pedido = 2
    End Enum

End Module
