''' <summary>
''' Keeps a lookup table that pairs mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM values
''' with a description and a comment. CREATE runs the DDL and then INICIALIZA, both on the caller's
''' transaction. INICIALIZA deletes all rows and writes four fixed rows through INSERT.
''' SELECT_DESCRIPCION and SELECT_COMENTARIOS read one column for a given value over their own
''' connection from mDB.CADENA_CONEXION_SQLSERVER, independent of that transaction. Committing or
''' rolling back is left entirely to whoever owns the transaction.
''' </summary>
Public Class oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(512), CONSTRAINT PK_TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding inside the CREATE's transaction keeps the new table from being committed without
        ' its four rows.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM, ByVal descripcion As String, ByVal comentarios As String)
        Dim SQL As String = "INSERT INTO TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            ' TIPO is a TINYINT primary key, so the enum value must fit 0–255 and be new to the
            ' table. DESCRIPCION is limited to 50 characters and COMENTARIOS to 512.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The enum enters the query as its numeric value. A matching row is required, because
            ' .Item is read even when Read found nothing.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' The name "descripcion" resolves to DESCRIPCION because the reader retries
                    ' the lookup case-insensitively.
                    R = .Item("descripcion").ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COMENTARIOS FROM TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' Column 0 is COMENTARIOS, and a NULL value yields an empty string.
                    R = .Item(0).ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Clearing first makes INICIALIZA repeatable without duplicate-key errors on a populated
        ' table.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' All four inserts share the caller's transaction. A failure in any one leaves the caller
        ' to roll back the DELETE and the earlier rows as well.
        oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.Manual, "MANUAL", "Asiento ingresado por el usuario.")
        oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.OrdenCompra, "ORDEN DE COMPRA", "Destino indicado en una órden de compra.")
        oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.OrdenProvisionInterna, "ORDEN DE PROVISION", "Destino indicado en una órden de provisión interna.")
        oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_DESTINOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.CostoMercaderiaVendida, "COSTO MERCADERIA VENDIDA", "Destino indicado en el punto de venta.")
    End Sub

End Class
