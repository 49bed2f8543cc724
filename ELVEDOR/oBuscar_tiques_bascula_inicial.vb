' Runs the ticket search in a loop. It shows the filter form, queries SQL Server for this
' REGISTRO_CUIT's tickets using that filter, and lists them in frmBuscar_tiques_bascula2. The loop
' ends with the chosen REGISTRO, or with 0 when the filter form is cancelled. Cancelling the
' result list reopens the filter form.
Imports TelvoRo.mDB

Imports System.Data.SqlClient
Imports System.Data


Class oBuscar_tiques_bascula_inicial

    Public Shared REGISTRO As Integer

    Public Shared Function Buscar() As Integer

        Dim busco As Boolean

        busco = False
        ' busco becomes True only when a ticket is picked or the filter form is cancelled.
        Do

            With frmBuscar_tiques_bascula_inicial1

                .ShowDialog()

                If Not .CANCELADO Then

                    Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                        cn.Open()

                        ' SQL_WHERE is never empty here, so the text after " AND " always holds a
                        ' condition.
                        Using da As New SqlDataAdapter(TelvoRo.oTIQUES_BASCULA_INICIAL.SQL & " WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & .SQL_WHERE, cn)
                            ' All three parameters are added every time, whether or not SQL_WHERE
                            ' uses them.
                            da.SelectCommand.Parameters.AddWithValue("@CONDUCTOR", "%" & .txtConductor.Text & "%")
                            da.SelectCommand.Parameters.AddWithValue("@DOMINIO", "%" & .txtDominio.Text & "%")
                            da.SelectCommand.Parameters.AddWithValue("@DOMINIO_ACOPLADO", "%" & .txtDominio_acoplado.Text & "%")

                            Dim dt As New DataTable

                            da.Fill(dt)

                            With frmBuscar_tiques_bascula2

                                Dim DTS As New BindingSource
                                DTS.DataSource = dt
                                ' Rows are shown ordered by date, then by REGISTRO.
                                DTS.Sort = "FECHA, REGISTRO"

                                .dg.AutoGenerateColumns = False
                                .dg.DataSource = DTS

                            End With

                            frmBuscar_tiques_bascula2.ShowDialog()

                            ' On cancel, busco stays False and the loop shows the filter form
                            ' again.
                            If Not frmBuscar_tiques_bascula2.CANCELADO Then
                                REGISTRO = frmBuscar_tiques_bascula2.PARAMETRO_REGISTRO
                                busco = True
                            End If

                            frmBuscar_tiques_bascula2.Dispose()

                        End Using
                    End Using
                Else
                    busco = True
                    REGISTRO = 0
                End If

                ' The filter form's default instance is disposed on every pass, so the next pass
                ' gets a fresh form with cleared fields.
                .Dispose()

            End With


        Loop Until busco

        Return REGISTRO

    End Function

End Class
