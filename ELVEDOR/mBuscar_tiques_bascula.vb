''' <summary>
''' Shows a filter dialog, loads the scale tickets of the current REGISTRO_CUIT that match its
''' SQL_WHERE, and lists them in a second dialog sorted by date and record. Cancelling the result
''' list reopens the filter. The loop ends only on a pick, which returns that record, or on a filter
''' cancel, which returns Integer.MinValue.
''' </summary>
Module mBuscar_tiques_bascula
    Public Function BuscarTiquesBascula() As Integer

        Dim RESULTADO As Integer

        Dim CONTINUAR As Boolean = False

        Do

            With My.Forms.frmBuscar_tiques_bascula1

                .ShowDialog()

                If Not .CANCELADO Then
                    Using CONEXION As New SqlClient.SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                        CONEXION.Open()

                        ' crear adaptador
                        Using ADAPTADOR As New SqlClient.SqlDataAdapter(TelvoRo.oTIQUES_BASCULA.SQL & " WHERE REGISTRO_CUIT = " & TelvoRo.mDB.REGISTRO_CUIT _
                            & " AND " & .SQL_WHERE, CONEXION)
                            ' Each text is wrapped in % so it works as a wildcard pattern for the
                            ' filter's SQL_WHERE.
                            ADAPTADOR.SelectCommand.Parameters.AddWithValue("@CONDUCTOR", "%" & .txtConductor.Text & "%")
                            ADAPTADOR.SelectCommand.Parameters.AddWithValue("@DOMINIO", "%" & .txtDominio.Text & "%")
                            ADAPTADOR.SelectCommand.Parameters.AddWithValue("@DOMINIO_ACOPLADO", "%" & .txtDominio_acoplado.Text & "%")

                            Dim DT As New DataTable

                            ADAPTADOR.Fill(DT)

                            With My.Forms.frmBuscar_tiques_bascula2
                                ' fuente de datos
                                Dim BS As New BindingSource

                                BS.DataSource = DT
                                BS.Sort = "FECHA, REGISTRO"

                                .dg.AutoGenerateColumns = False

                                .dg.DataSource = BS

                                .ShowDialog()

                                ' CONTINUAR stays False when the result list is cancelled, so the
                                ' loop shows the filter dialog again.
                                If Not .CANCELADO Then
                                    RESULTADO = .PARAMETRO_REGISTRO
                                    CONTINUAR = True
                                End If

                                .Dispose()
                            End With
                        End Using
                    End Using
                Else
                    CONTINUAR = True
                    ' Integer.MinValue marks a cancelled search.
                    RESULTADO = Integer.MinValue
                End If

                ' Disposing the default instance makes My.Forms create a new form on the next
                ' pass.
                .Dispose()
            End With

        Loop Until CONTINUAR

        Return RESULTADO

    End Function
End Module
