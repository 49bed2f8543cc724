' Adjusts the paid amount of the invoice that a credit note record is linked to, inside a
' transaction supplied by the caller. Each method first reads the record's linked invoice key and
' its IMPORTE_PAGADO from VENTAS_FACTURAS and negates that amount. It then updates the linked
' invoice row, and a record with no linked invoice changes nothing. Applying subtracts the
' record's amount from the invoice and reverting adds it back, so the two calls cancel out when
' the record's amount is unchanged between them.
Imports System.Data.SqlClient

Partial Public Class oVENTAS_FACTURAS

    Public Shared Sub INSERT_APLICAR()

    End Sub

    ''' <summary>
    ''' Every query runs on the transaction's connection and filters by mDB.REGISTRO_CUIT as well as
    ''' the local number and register. The linked invoice is therefore found only when it carries
    ''' the same REGISTRO_CUIT as the record.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACION_FACTURA_NC(trs As SqlTransaction, numero_local As Byte, registro As Integer)
        Dim numero_local_factura As Byte
        Dim registro_factura As Integer
        Dim importe_pagado As Decimal
        '-----------------------------------------------------------------------
        ' OBTENGO SI EL REGISTRO YA TIENE UNA FACTURA IMPUTADA
        '-----------------------------------------------------------------------
        Using cmd As New SqlCommand("SELECT NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, IMPORTE_PAGADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            dr.Read()
            If dr.Item("REGISTRO_FACTURA") IsNot DBNull.Value Then
                numero_local_factura = dr.Item("NUMERO_LOCAL_FACTURA")
                registro_factura = dr.Item("REGISTRO_FACTURA")
                ' The stored amount is negated so that the UPDATE below can add it. A record with
                ' IMPORTE_PAGADO 150 yields -150.
                importe_pagado = -CDec(dr.Item("IMPORTE_PAGADO"))
            Else
                numero_local_factura = 0
                ' Integer.MinValue marks a record with no linked invoice, and the update step
                ' below is skipped for it.
                registro_factura = Integer.MinValue
            End If
            ' The reader is closed before the UPDATE runs, because an open reader on the same
            ' connection can block a second command there.
            dr.Close()
        End Using
        '-----------------------------------------------------------------------
        ' LE RESTO AL IMPORTE_PAGADO DE LA FACTURA RELACIONADA LO DEL REGISTRO
        '-----------------------------------------------------------------------
        If registro_factura <> Integer.MinValue Then
            Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET IMPORTE_PAGADO = IMPORTE_PAGADO + @IMPORTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
                ' Adding the negated amount lowers the invoice's paid total: with -150, an invoice
                ' at IMPORTE_PAGADO 1000 ends at 850.
                cmd.Parameters.AddWithValue("@IMPORTE", importe_pagado)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_factura)
                cmd.Parameters.AddWithValue("@REGISTRO", registro_factura)
                cmd.ExecuteNonQuery()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Performs the same lookup as APLICAR_IMPUTACION_FACTURA_NC and applies the opposite change.
    ''' It restores the invoice exactly only if the record's IMPORTE_PAGADO has not changed since it
    ''' was applied.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACION_FACTURA_NC(trs As SqlTransaction, numero_local As Byte, registro As Integer)
        Dim numero_local_factura As Byte
        Dim registro_factura As Integer
        Dim importe_pagado As Decimal
        '-----------------------------------------------------------------------
        ' OBTENGO SI EL REGISTRO YA TIENE UNA FACTURA IMPUTADA
        '-----------------------------------------------------------------------
        Using cmd As New SqlCommand("SELECT NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, IMPORTE_PAGADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            dr.Read()
            If dr.Item("REGISTRO_FACTURA") IsNot DBNull.Value Then
                numero_local_factura = dr.Item("NUMERO_LOCAL_FACTURA")
                registro_factura = dr.Item("REGISTRO_FACTURA")
                importe_pagado = -CDec(dr.Item("IMPORTE_PAGADO"))
            Else
                numero_local_factura = 0
                registro_factura = Integer.MinValue
            End If
            dr.Close()
        End Using
        '-----------------------------------------------------------------------
        ' LE SUMO AL IMPORTE_PAGADO DE LA FACTURA RELACIONADA LO DEL REGISTRO
        '-----------------------------------------------------------------------
        If registro_factura <> Integer.MinValue Then
            Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET IMPORTE_PAGADO = IMPORTE_PAGADO - @IMPORTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
                ' Subtracting the negated amount adds it back: with -150, an invoice at 850
                ' returns to 1000.
                cmd.Parameters.AddWithValue("@IMPORTE", importe_pagado)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_factura)
                cmd.Parameters.AddWithValue("@REGISTRO", registro_factura)
                cmd.ExecuteNonQuery()
            End Using
        End If
    End Sub

End Class
