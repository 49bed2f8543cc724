''' <summary>
''' Holds byte-sized billing document types numbered from one, so zero matches no member.
''' </summary>
Public Module mDMTiposComprobanteFacturacion


    Public Enum DMTiposFacturacionENUM As Byte
        Factura = 1
        F1001 = 2
    End Enum

End Module
