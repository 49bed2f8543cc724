' Creates, seeds and reads TIPOS_MOVIMIENTO_TESORERIA, mapping each TiposMovimientosTesoreriaENUM
' value to a description. CREATE runs the DDL and then INICIALIZA on the same transaction.
' INICIALIZA deletes all rows and adds five fixed ones through INSERT. SELECT_DESCRIPCION takes a
' raw Int32 key and queries on its own connection.
Imports System.Data.SqlClient
Public Class oTIPOS_MOVIMIENTO_TESORERIA

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = ""
        sSQL = "CREATE TABLE TIPOS_MOVIMIENTO_TESORERIA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_MOVIMIENTO_TESORERIA PRIMARY KEY (TIPO))"
        Using cmdCREATE As New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As mTiposGeneral.TiposMovimientosTesoreriaENUM, ByVal descripcion As String)
        ' Each call inserts one row; a repeated tipo violates PK_TIPOS_MOVIMIENTO_TESORERIA.
        Using cmd As New SqlCommand("INSERT INTO TIPOS_MOVIMIENTO_TESORERIA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Expects TIPO to exist: with no row, Read returns False and the indexer below throws.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Int32) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_MOVIMIENTO_TESORERIA WHERE TIPO = @TIPO", cn)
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
        ' Delete-then-insert keeps the seed repeatable, and every row not in the list below is
        ' removed, including any added by other code.
        Using cmd As New SqlCommand("DELETE FROM TIPOS_MOVIMIENTO_TESORERIA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas, "VENTAS")
        INSERT(trs, mTiposGeneral.TiposMovimientosTesoreriaENUM.ReciboX, "RECIBOS")
        INSERT(trs, mTiposGeneral.TiposMovimientosTesoreriaENUM.Compras, "COMPRAS")
        INSERT(trs, mTiposGeneral.TiposMovimientosTesoreriaENUM.OrdenPago, "PAGOS")
        INSERT(trs, mTiposGeneral.TiposMovimientosTesoreriaENUM.Transaccion, "TESORERIA")
    End Sub
End Class
