Class oBuscar_almacen


    Public Shared NUMERO As Int16

    ''' <summary>
    ''' Returns the chosen warehouse number, or 0 when cancelled; NUMERO keeps the same value.
    ''' The list opens on numero_inicial when it is one of the company's warehouses.
    ''' </summary>
    Public Shared Function Buscar(Optional ByVal numero_inicial As Int16 = Int16.MinValue) As Int16

        With frmBuscar_almacenes

            .PARAMETRO_NUMERO = numero_inicial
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
