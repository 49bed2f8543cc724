''' <summary>
''' Opens frmBuscar_clientes modally, then returns and stores its NUMERO, or 0 when the search was
''' cancelled.
''' </summary>
Class oBuscar_cliente


    Public Shared NUMERO As Integer

    Public Shared Function Buscar() As Integer

        With frmBuscar_clientes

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
