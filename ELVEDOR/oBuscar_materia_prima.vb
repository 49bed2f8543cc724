Friend Class oBuscar_materia_prima
    ' Uso: busca y devuelve una materia prima.
    ' Fecha: 07/07/2011

    Public Shared CODIGO As String

    Public Shared Function Buscar() As String
        Dim RESULTADO As String = ""

        ' instanciar formulario de búsqueda 
        With My.Forms.frmBuscar_materia_prima
            ' necesario para que, si cancela, no devuelva nada.
            .Cancelado = True

            .ShowDialog()

            If Not .Cancelado Then
                RESULTADO = .codigo
            Else
                RESULTADO = ""
            End If

            .Dispose()
        End With

        CODIGO = RESULTADO
        Return RESULTADO
    End Function

End Class
