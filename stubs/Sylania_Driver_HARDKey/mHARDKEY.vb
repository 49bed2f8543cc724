' Stand-in for mHARDKEY of Sylania_Driver_HARDKey, the driver of the hardware key (a device, not to be had).
' Written from its caller (ELVEDOR frmConfiguracionhARDKey). It stands for a machine with no key attached:
' every connection fails and leaves its reason in HARDKEY_MENSAJE_ERROR.

Public Module mHARDKEY

    Public HARDKEY_MENSAJE_ERROR As String = "No hay ninguna llave HARDKey conectada."

    Public Function HARDKEYConectarLOCALOK(ByVal conexion As Integer) As Boolean
        HARDKEY_MENSAJE_ERROR = "No se encontró la llave HARDKey en este equipo."
        Return False
    End Function

    Public Function HARDKEYConectarHLANOK(ByVal conexion As Integer) As Boolean
        HARDKEY_MENSAJE_ERROR = "No se encontró la llave HARDKey en la red local."
        Return False
    End Function

    Public Function HARDKEYConectarIPOK(ByVal conexion As Integer, ByVal ip As String) As Boolean
        HARDKEY_MENSAJE_ERROR = "No se encontró la llave HARDKey en la dirección " & ip & "."
        Return False
    End Function

    ''' <summary>
    ''' No connection is ever opened, so there is nothing to close.
    ''' </summary>
    Public Sub HARDKeyFinConexion(ByVal conexion As Integer)
    End Sub

End Module
