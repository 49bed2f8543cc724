Module mBuscar_chacra

    ''' <summary>
    ''' Returns the chosen farm number, or 0 when cancelled.
    ''' </summary>
    Public Function BuscarChacra() As Integer

        Dim RESULTADO As Integer = 0

        With frmBuscar_chacras

            .ShowDialog()

            If Not .CANCELADO Then
                RESULTADO = .NUMERO
            End If

            .Dispose()

        End With

        Return RESULTADO

    End Function

End Module
