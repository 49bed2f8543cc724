Module mBuscarCuadrillero

    ''' <summary>
    ''' Returns the number of the crew leader chosen in frmBuscarCuadrillero, or 0 when cancelled.
    ''' </summary>
    Public Function BuscarCuadrilleroFacil() As Integer

        Dim RESULTADO As Integer = 0

        With frmBuscarCuadrillero

            .ShowDialog()

            If Not .CANCELADO Then
                RESULTADO = .PARAMETRO_NUMERO
            End If

            .Dispose()

        End With

        Return RESULTADO

    End Function

End Module
