' Keeps the lines by which one receipt (REGISTRO) imputes amounts against the pay-on-account
' balance of other receipts (REGISTRO_RECIBO). Each line's IMPORTE is added to or subtracted from
' RECIBOS.IMPORTE_PAGO_A_CUENTA_IMPUTADO of the target receipt. Writes run on the caller's
' transaction; the count and amount queries open their own connection. As with the invoice lines,
' INSERT must precede APLICAR_IMPUTACIONES and REVERTIR must precede DELETE, since both the apply
' and revert steps read the stored lines.
Option Explicit On
Option Strict On
Public Class oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        ' The table has no primary key, so duplicate lines for the same receipt pair are accepted.
        ' REGISTRO_RECIBO, RENGLON and IMPORTE may be NULL.
        Dim sql As String = "CREATE TABLE RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA (REGISTRO_CUIT INT NOT NULL, REGISTRO INT NOT NULL, REGISTRO_RECIBO INT, RENGLON SMALLINT, IMPORTE MONEY)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        'esta relación con recibos puede ser muchos a muchos, por lo tanto podrían haber muchas lineas en esta tabla con el mismo registro
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA_REGISTRO_CUIT_REGISTRO ON RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' This second index serves lookups from the imputed receipt's side, such as
        ' SELECT_COUNT_REGISTRO_RECIBO.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA_REGISTRO_CUIT_REGISTRO_RECIBO ON RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA (REGISTRO_CUIT, REGISTRO_RECIBO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts every row of the dataset table under the given receipt number and the CUIT in scope;
    ''' an empty table inserts nothing.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal dsRECIBOS As DataSetVENTAS_RECIBOS)
        For Each r As DataSetVENTAS_RECIBOS.RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow In dsRECIBOS.RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA
            Using cmd As New SqlClient.SqlCommand("INSERT INTO RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA (REGISTRO_CUIT, REGISTRO, REGISTRO_RECIBO, RENGLON, IMPORTE) VALUES (@REGISTRO_CUIT, @REGISTRO, @REGISTRO_RECIBO, @RENGLON, @IMPORTE)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@REGISTRO_RECIBO", r.REGISTRO_RECIBO)
                cmd.Parameters.AddWithValue("@RENGLON", r.RENGLON)
                cmd.Parameters.AddWithValue("@IMPORTE", r.IMPORTE)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub


    ''' <summary>
    ''' Deletes all imputation lines of the receipt. Call REVERTIR first, or the imputed totals on
    ''' the target receipts keep amounts that can no longer be traced back.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Takes back every imputation made by the receipt: each line's amount is subtracted from its
    ''' target receipt's IMPORTE_PAGO_A_CUENTA_IMPUTADO. Several lines naming the same target each
    ''' subtract their own amount.
    ''' </summary>
    Public Shared Sub REVERTIR(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            While dr.Read
                ' A NULL importe makes CDec throw an InvalidCastException, which stops the loop
                ' part way through.
                Dim imp As Decimal = CDec(dr.Item("importe"))

                ' For example, a target at 420 with a line of 120 drops back to 300.
                Using cmd_act As New SqlClient.SqlCommand("UPDATE RECIBOS SET IMPORTE_PAGO_A_CUENTA_IMPUTADO = IMPORTE_PAGO_A_CUENTA_IMPUTADO - @IMPORTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
                    cmd_act.Parameters.AddWithValue("@IMPORTE", imp)
                    cmd_act.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd_act.Parameters.AddWithValue("@REGISTRO", dr.Item("REGISTRO_RECIBO"))
                    cmd_act.ExecuteNonQuery()
                End Using
            End While
            dr.Close()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Counts the lines whose target is the given receipt, meaning how often its pay-on-account
    ''' balance has been drawn on.
    ''' </summary>
    Public Shared Function SELECT_COUNT_REGISTRO_RECIBO(ByVal registro_recibo As Long, ByVal incluye_registros_recibos_anulados As Boolean) As Long
        Dim salida As Long
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            If incluye_registros_recibos_anulados Then
                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_RECIBO = @REGISTRO_RECIBO", cn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO_RECIBO", registro_recibo)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    salida = CLng(dr.Item(0))
                    dr.Close()
                End Using
            Else
                ' Here the join to RECIBOS uses REGISTRO, the imputing receipt, so only
                ' imputations made by receipts with ANULADO = 0 are counted.
                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA INNER JOIN RECIBOS ON RECIBOS.REGISTRO_CUIT = RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_CUIT AND RECIBOS.REGISTRO = RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO WHERE RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_CUIT = @REGISTRO_CUIT AND RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_RECIBO = @REGISTRO_RECIBO AND RECIBOS.ANULADO = 0", cn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO_RECIBO", registro_recibo)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    salida = CLng(dr.Item(0))
                    dr.Close()
                End Using

            End If
        End Using
        Return salida
    End Function

    ''' <summary>
    ''' For the lines of one imputing receipt, counts how many of their target receipts are annulled
    ''' (ANULADO = 1). The result is 0 when there are none.
    ''' </summary>
    Public Shared Function SELECT_COUNT_ANULADOS(ByVal registro As Integer) As Long
        Dim salida As Long
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' Unlike the count above, this join uses REGISTRO_RECIBO, so the annulled flag tested
            ' belongs to the target receipt.
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA INNER JOIN RECIBOS ON RECIBOS.REGISTRO_CUIT = RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_CUIT AND RECIBOS.REGISTRO = RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_RECIBO WHERE RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_CUIT = @REGISTRO_CUIT AND RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO = @REGISTRO AND RECIBOS.ANULADO = 1", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                salida = CLng(cmd.ExecuteScalar)
            End Using
        End Using
        Return salida
    End Function

    ''' <summary>
    ''' Returns the amount the receipt imputed against one target receipt, or 0 when no such line
    ''' exists.
    ''' </summary>
    Public Shared Function SELECT_MONTO(ByVal registro As Integer, ByVal registro_recibo_imputado As Integer) As Decimal
        Dim salida As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE FROM RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND REGISTRO_RECIBO = @REGISTRO_RECIBO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@REGISTRO_RECIBO", registro_recibo_imputado)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' With no key on the table, several matching lines are possible; only the first
                ' row read is used, and SQL Server does not define which row that is without an
                ' ORDER BY.
                If dr.Read Then
                    salida = CDec(dr.Item(0))
                Else
                    salida = 0
                End If
                dr.Close()
            End Using
        End Using
        Return salida
    End Function

    ''' <summary>
    ''' Adds each line's amount to its target receipt's IMPORTE_PAGO_A_CUENTA_IMPUTADO. Calling it
    ''' twice for one receipt counts the amounts twice.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACIONES(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            While dr.Read
                Dim imp As Decimal = CDec(dr.Item("importe"))
                ' A target at 300 with a line of 120 becomes 420. A target receipt that does not
                ' exist is skipped, since the update matches no row.
                Using cmdAct As New SqlClient.SqlCommand("UPDATE RECIBOS SET IMPORTE_PAGO_A_CUENTA_IMPUTADO = IMPORTE_PAGO_A_CUENTA_IMPUTADO + @IMPORTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
                    cmdAct.Parameters.AddWithValue("@IMPORTE", imp)
                    cmdAct.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmdAct.Parameters.AddWithValue("@REGISTRO", dr.Item("REGISTRO_RECIBO"))
                    cmdAct.ExecuteNonQuery()
                End Using
            End While
            dr.Close()
            End Using

        End Using
    End Sub

End Class
