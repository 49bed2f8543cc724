' Stand-in for mHARDKEY, oHARDKEY and oHash8 of Fenix_Driver_HARDKey, the driver of the hardware key (a device,
' not to be had). Written from its callers (ELVEDOR frmHabilitacionLicenciaUsoManual and
' frmHabilitacionLicenciausoRemota). It stands for a machine with no key attached: no serial is read, no date
' is written, and HashFecha gives no number that a licence could pass with.

Public Module mHARDKEY

    Public HARDKEY_MENSAJE_ERROR As String = "No hay ninguna llave HARDKey conectada."

End Module

Public Class oHARDKEY

    ''' <summary>
    ''' With no key there is no serial: the result is empty.
    ''' </summary>
    Public Shared Function LeerNumeSerieHARDKey() As String
        HARDKEY_MENSAJE_ERROR = "No hay ninguna llave HARDKey conectada: no se pudo leer su número de serie."
        Return ""
    End Function

    Public Shared Function CambiarFechaVencimientoLicenciaUsoHARDKey(ByVal fecha As Date) As Boolean
        HARDKEY_MENSAJE_ERROR = "No hay ninguna llave HARDKey conectada: no se pudo grabar la fecha de vencimiento."
        Return False
    End Function

End Class

Public Class oHash8

    ''' <summary>
    ''' Without a key there is no verification number: the result is a NUL character, which no text box
    ''' holds, so no number typed in matches it.
    ''' </summary>
    Public Shared Function HashFecha(ByVal fecha As Date, ByVal serial As String) As String
        Return vbNullChar
    End Function

End Class
