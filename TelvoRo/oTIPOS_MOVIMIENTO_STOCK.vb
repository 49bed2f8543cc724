' Creates, seeds and reads TIPOS_MOVIMIENTO_STOCK, the lookup of TiposMovimientosStockENUM values
' and their descriptions. CREATE and INICIALIZA share the caller's transaction. INICIALIZA wipes
' the table before reinserting its fixed rows through INSERT, so it doubles as a reset.
' SELECT_DESCRIPCION reads on a separate connection.
Imports System.Data.SqlClient
Public Class oTIPOS_MOVIMIENTO_STOCK

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = ""
        ' TIPO is a TINYINT key, so each enum value kept here must fall in 0–255 and be unique.
        sSQL = "CREATE TABLE TIPOS_MOVIMIENTO_STOCK (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_MOVIMIENTO_STOCK PRIMARY KEY (TIPO))"
        Using cmdCREATE As New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As mTiposGeneral.TiposMovimientosStockENUM, ByVal descripcion As String)
        Using cmd As New SqlCommand("INSERT INTO TIPOS_MOVIMIENTO_STOCK (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Takes an Int32 rather than the enum, so callers can pass a raw stored TIPO; it expects a
    ''' matching row, since the result of Read is not checked before the column is accessed.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Int32) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_MOVIMIENTO_STOCK WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                rdr.Read()
                Dim descripcion As String = rdr("descripcion").ToString()
                rdr.Close()
                Return descripcion
            End Using
        End Using
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        Using cmd As New SqlCommand("DELETE FROM TIPOS_MOVIMIENTO_STOCK", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.FacturaVenta, "FACTURA DE VENTA")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.FacturaCompra, "FACTURA DE COMPRA")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.RemitoVenta, "REMITO DE VENTA")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.RecepcionCompra, "RECEPCION DE COMPRA")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, "ASIENTO DE STOCK")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.Tique, "TIQUE VENTA")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.InformeProduccion, "INFORME DE PRODUCCION")
        ' Libre is stored with an empty description, so SELECT_DESCRIPCION returns "" for it,
        ' which is the same result a NULL column would give through ToString.
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.Libre, "")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.TiqueBasculaCompra, "TIQUE BASCULA DE COMPRA")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.PesajeInterno, "PESAJE INTERNO")
        INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.InformeDesperdicios, "INFORME DE DESPERDICIOS")
    End Sub
End Class
