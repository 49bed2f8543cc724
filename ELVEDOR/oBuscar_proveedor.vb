Class oBuscar_proveedor


    Public Shared NUMERO As Integer

    ''' <summary>
    ''' Returns the chosen supplier number, or 0 when cancelled; NUMERO keeps the same value.
    ''' </summary>
    Public Shared Function Buscar() As Integer

        With frmBuscar_proveedores

            .ShowDialog()

            If .CANCELADO = False Then
                NUMERO = .NUMERO
            Else
                NUMERO = 0
            End If

            .Dispose()

        End With

        Return NUMERO

    End Function


End Class
