' Stores and reads the invoice lines of a receipt, keyed by REGISTRO_CUIT, receipt REGISTRO,
' NUMERO_LOCAL_FACTURA and REGISTRO_FACTURA, and carries each line's IMPORTE onto
' VENTAS_FACTURAS.IMPORTE_PAGADO. Writes run on the caller's transaction, while the count and
' amount lookups each open their own connection. Every statement filters on the REGISTRO_CUIT
' value in scope, never on a row's own value. For one receipt, INSERT must come before
' APLICAR_IMPUTACIONES, and REVERTIR_IMPUTACIONES before DELETE, because the apply and revert
' steps read the stored lines to learn which invoices to change and by how much.
Option Explicit On
Option Strict On

Public Class oRECIBOS_FACTURAS
    ''' <summary>
    ''' Returns IMPORTE exactly as stored. There is no WHERE clause, so as written the query reads
    ''' every row of the table.
    ''' </summary>
    Private Shared SQL_MONEDA_EMISION As String = "
            SELECT 
            REGISTRO_CUIT,
            REGISTRO,
            NUMERO_LOCAL_FACTURA,
            REGISTRO_FACTURA,
            RENGLON,
            IMPORTE,
            DESCRIPCION,
            TIPO_MONEDA,
            COTIZACION_MONEDA_FACTURA,
            COTIZACION_MONEDA_RECIBO 
            FROM RECIBOS_FACTURAS
      "

    ''' <summary>
    ''' Same columns in the same order, but IMPORTE is multiplied by COTIZACION_MONEDA_FACTURA and
    ''' keeps the alias IMPORTE, so readers bind by the same name. For example, a line of 100 at a
    ''' rate of 350 comes back as 35000, and a NULL rate gives a NULL IMPORTE.
    ''' </summary>
    Private Shared SQL_MONEDA_LOCAL As String = "
            SELECT 
            REGISTRO_CUIT,
            REGISTRO,
            NUMERO_LOCAL_FACTURA,
            REGISTRO_FACTURA,
            RENGLON,
            IMPORTE * COTIZACION_MONEDA_FACTURA AS IMPORTE,
            DESCRIPCION,
            TIPO_MONEDA,
            COTIZACION_MONEDA_FACTURA,
            COTIZACION_MONEDA_RECIBO
            FROM RECIBOS_FACTURAS
      "

    ''' <summary>
    ''' Picks one of the two column layouts by conversion mode; both return identical column names,
    ''' so the result can be read the same way in either mode.
    ''' </summary>
    Public Shared ReadOnly Property [SQL](ByVal tipo_conversion_monetaria As mTiposGeneral.TiposConversionMonetariaENUM) As String
        Get
            Dim salida As String
            ' Only MonedaLocal selects the converted query; any other enum value falls through to
            ' the unconverted one.
            If tipo_conversion_monetaria = mTiposGeneral.TiposConversionMonetariaENUM.MonedaLocal Then
                salida = oRECIBOS_FACTURAS.SQL_MONEDA_LOCAL
            Else
                salida = oRECIBOS_FACTURAS.SQL_MONEDA_EMISION
            End If
            Return salida
        End Get
    End Property

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        ' The primary key spans receipt and invoice, so one receipt can hold at most one line per
        ' invoice. A second INSERT for the same pair fails, and the failure surfaces in the
        ' caller's transaction.
        Dim sql As String = "CREATE TABLE RECIBOS_FACTURAS (REGISTRO_CUIT INTEGER Not NULL, REGISTRO INTEGER Not NULL, NUMERO_LOCAL_FACTURA TINYINT Not NULL, REGISTRO_FACTURA INT, RENGLON SMALLINT, IMPORTE MONEY, DESCRIPCION NVARCHAR(200), TIPO_MONEDA TINYINT, COTIZACION_MONEDA_FACTURA MONEY, COTIZACION_MONEDA_RECIBO MONEY, CONSTRAINT PK_RECIBOS_FACTURAS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal dsRECIBOS As DataSetVENTAS_RECIBOS)
        ' Writes one INSERT per row of the dataset's RECIBOS_FACTURAS table, whatever the row's
        ' state. An empty table inserts nothing.
        For Each r As DataSetVENTAS_RECIBOS.RECIBOS_FACTURASRow In dsRECIBOS.RECIBOS_FACTURAS
            Using cmd As New SqlClient.SqlCommand("INSERT INTO RECIBOS_FACTURAS (REGISTRO_CUIT, REGISTRO, NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, RENGLON, IMPORTE, DESCRIPCION, TIPO_MONEDA, COTIZACION_MONEDA_FACTURA, COTIZACION_MONEDA_RECIBO ) VALUES (@REGISTRO_CUIT, @REGISTRO, @NUMERO_LOCAL_FACTURA, @REGISTRO_FACTURA, @RENGLON, @IMPORTE, @DESCRIPCION, @TIPO_MONEDA, @COTIZACION_MONEDA_FACTURA, @COTIZACION_MONEDA_RECIBO)", trs.Connection, trs)
                ' The CUIT and receipt number come from outside the row, so every inserted line is
                ' attached to the receipt being saved, not to whatever the row holds.
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", r.NUMERO_LOCAL_FACTURA)
                cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", r.REGISTRO_FACTURA)
                cmd.Parameters.AddWithValue("@RENGLON", r.RENGLON)
                cmd.Parameters.AddWithValue("@IMPORTE", r.IMPORTE)
                cmd.Parameters.AddWithValue("@DESCRIPCION", r.DESCRIPCION)
                cmd.Parameters.AddWithValue("@TIPO_MONEDA", r.TIPO_MONEDA)
                cmd.Parameters.AddWithValue("@COTIZACION_MONEDA_FACTURA", r.COTIZACION_MONEDA_FACTURA)
                cmd.Parameters.AddWithValue("@COTIZACION_MONEDA_RECIBO", r.COTIZACION_MONEDA_RECIBO)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        ' Removes every invoice line of the receipt. Run REVERTIR_IMPUTACIONES first, or the
        ' amounts already added to the invoices can no longer be found and subtracted.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM RECIBOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Counts receipt lines that point at one invoice. When the flag is False, lines belonging to
    ''' annulled receipts are left out of the count.
    ''' </summary>
    Public Shared Function SELECT_COUNT_REGISTRO_FACTURA(ByVal numero_local_factura As Byte, ByVal registro_factura As Long, ByVal incluye_registros_recibos_anulados As Boolean) As Long
        Dim salida As Long
        ' Uses its own connection rather than a caller's transaction.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            If incluye_registros_recibos_anulados Then
                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM RECIBOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA", cn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
                    cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
                    ' COUNT(*) always yields one row, so the scalar is never empty; it is read as
                    ' Integer and then widened into the Long result.
                    salida = CInt(cmd.ExecuteScalar)
                End Using
            Else
                ' The join to RECIBOS by CUIT and receipt REGISTRO keeps only lines whose receipt
                ' has ANULADO = 0.
                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM RECIBOS_FACTURAS INNER JOIN RECIBOS ON RECIBOS.REGISTRO_CUIT = RECIBOS_FACTURAS.REGISTRO_CUIT AND RECIBOS.REGISTRO = RECIBOS_FACTURAS.REGISTRO WHERE RECIBOS_FACTURAS.REGISTRO_CUIT = @REGISTRO_CUIT AND RECIBOS_FACTURAS.NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND RECIBOS_FACTURAS.REGISTRO_FACTURA = @REGISTRO_FACTURA AND RECIBOS.ANULADO = 0", cn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
                    cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    ' Read is not checked because COUNT(*) returns exactly one row, even when
                    ' nothing matches.
                    dr.Read()
                    salida = CLng(dr.Item(0))
                    dr.Close()
                End Using
            End If
        End Using
        Return salida
    End Function

    ''' <summary>
    ''' Walks every stored line of the receipt and adds its raw IMPORTE, with no currency
    ''' conversion, to the matching invoice's IMPORTE_PAGADO. Running it twice for the same receipt
    ''' adds the amounts twice.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACIONES(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM RECIBOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            While dr.Read
                ' The invoice is matched by NUMERO_LOCAL and REGISTRO taken from the line. If an
                ' invoice paid 200 gets a line of 50, it becomes 250. When no invoice matches, the
                ' update simply changes zero rows.
                Using cmdAct As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET IMPORTE_PAGADO = IMPORTE_PAGADO + @IMPORTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
                    cmdAct.Parameters.AddWithValue("@IMPORTE", dr.Item("IMPORTE"))
                    cmdAct.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmdAct.Parameters.AddWithValue("@NUMERO_LOCAL", dr.Item("NUMERO_LOCAL_FACTURA"))
                    cmdAct.Parameters.AddWithValue("@REGISTRO", dr.Item("REGISTRO_FACTURA"))
                    cmdAct.ExecuteNonQuery()
                End Using
            End While
            End Using

        End Using
    End Sub

    ''' <summary>
    ''' Mirror of APLICAR_IMPUTACIONES: subtracts each line's IMPORTE from the invoice, so applying
    ''' and then reverting the same stored lines restores IMPORTE_PAGADO. It must run while the
    ''' lines still exist.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACIONES(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM RECIBOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            While dr.Read
                ' With the lines unchanged, an invoice moved from 200 to 250 by an apply returns
                ' to 200.
                Using cmdAct As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET IMPORTE_PAGADO = IMPORTE_PAGADO - @IMPORTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
                    cmdAct.Parameters.AddWithValue("@IMPORTE", dr.Item("IMPORTE"))
                    cmdAct.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmdAct.Parameters.AddWithValue("@NUMERO_LOCAL", dr.Item("NUMERO_LOCAL_FACTURA"))
                    cmdAct.Parameters.AddWithValue("@REGISTRO", dr.Item("REGISTRO_FACTURA"))
                    cmdAct.ExecuteNonQuery()
                End Using
            End While
            End Using

        End Using
    End Sub

    ''' <summary>
    ''' Returns the amount one receipt applied to one invoice. The primary key allows at most one
    ''' matching row.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE(ByVal registro As Integer, ByVal numero_local_factura As Byte, ByVal registro_factura As Long) As Decimal
        Dim salida As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE FROM RECIBOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
                cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' A missing line reads as 0, the same value as a line stored with zero.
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

End Class
