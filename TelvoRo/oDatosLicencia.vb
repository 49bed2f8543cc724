' Holds the licence expiry date and checks dates against it with a 90-day margin.
' TIPO_CONTOL_LICENCIA picks the source date: the fixed CONST_FECHA_VENCE_CONSTANTE for CONSTANTE,
' and FECHA_VENCE_LICENCIA_VARIABLE for any other value.
Imports Sylania_Mensajes_Pantalla.oMessageBox

Public Class oDatosLicencia

    Public Const TIPO_CONSTANTE As String = "CONSTANTE"
    Public Const TIPO_HARDKEY As String = "HARDKEY"
    Public Const TIPO_FINGERPRINT As String = "FINGERPRINT"

    Public Shared CONST_FECHA_VENCE_CONSTANTE As Date = #6/30/2099#
    ''' <summary>
    ''' Starts as HARDKEY, so the variable date applies. Until FECHA_VENCE_LICENCIA_VARIABLE is set
    ''' it holds Date's default minimum value, which LICENCIA_VENCIDA treats as expired for almost
    ''' any date.
    ''' </summary>
    Public Shared TIPO_CONTOL_LICENCIA As String = TIPO_HARDKEY
    Public Shared FECHA_VENCE_LICENCIA_VARIABLE As Date

    Public Shared Function [FECHA_LICENCIA]() As Date
        If TIPO_CONTOL_LICENCIA = TIPO_CONSTANTE Then
            Return CONST_FECHA_VENCE_CONSTANTE
        Else
            Return FECHA_VENCE_LICENCIA_VARIABLE
        End If
    End Function

    ''' <summary>
    ''' A date exactly 90 days past the expiry still passes; one day later an error is shown and the
    ''' function returns True.
    ''' </summary>
    Public Shared Function [LICENCIA_VENCIDA](ByVal fecha As Date) As Boolean
        'Retorna True Si Ya Esta Vencida.

        If TIPO_CONTOL_LICENCIA = TIPO_CONSTANTE Then
            If fecha > CONST_FECHA_VENCE_CONSTANTE.AddDays(90) Then
                MostrarError("La fecha excede la licencia de uso." & vbNewLine & vbNewLine & "Comuníquese al soporte técnico 555-0100 o soporte@ejemplo.example.", "Control de licencia 'no hk'.", "", Nothing)
                Return True
            Else
                Return False
            End If
        Else
            If fecha > FECHA_VENCE_LICENCIA_VARIABLE.AddDays(90) Then
                MostrarError("La fecha excede la licencia de uso. " & vbNewLine & _
                    "Comuníquese al soporte técnico 555-0100 o soporte@ejemplo.example", "HARDKEY > Control de fechas por llave electrónica.", "", Nothing)
                Return True
            Else
                Return False
            End If
        End If
    End Function

End Class
