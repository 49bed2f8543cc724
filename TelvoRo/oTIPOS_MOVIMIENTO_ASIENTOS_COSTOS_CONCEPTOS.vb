''' <summary>
''' Keeps a lookup table that pairs mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM values
''' with a description and an explanatory comment. CREATE issues the DDL and immediately seeds the
''' table through INICIALIZA, all within the caller's transaction. INICIALIZA clears the table and
''' adds four rows through INSERT, one per value it names. SELECT_DESCRIPCION and SELECT_COMENTARIOS
''' each open a separate connection from mDB.CADENA_CONEXION_SQLSERVER and read one column for a
''' given value. Those reads cannot see rows held only by an uncommitted transaction of the caller.
''' </summary>
Public Class oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(512), CONSTRAINT PK_TIPOS_MOVIMIENTO_COSTOS PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The table and its seed rows share the transaction, so they commit or roll back as a
        ' unit.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM, ByVal descripcion As String, ByVal comentarios As String)
        Dim SQL As String = "INSERT INTO TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            ' The enum is stored in a TINYINT key: its value must be between 0 and 255 and not yet
            ' present. Descriptions beyond 50 characters and comments beyond 512 are rejected by
            ' SQL Server.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The value of tipo is joined into the query as a number. The row must exist, because
            ' Read's result is not checked before .Item is read.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' The lower-case name still matches DESCRIPCION through the reader's
                    ' case-insensitive fallback.
                    R = .Item("descripcion").ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COMENTARIOS FROM TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' Column 0 is COMENTARIOS, the only selected column. A NULL comment comes back
                    ' as an empty string.
                    R = .Item(0).ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Removing every row first lets INICIALIZA run again on a filled table without primary-key
        ' clashes.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The four inserts run in order on the same transaction. If one fails, the caller's
        ' rollback also undoes the DELETE and any earlier inserts.
        oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.AsientoManual, "MANUAL", "Asiento ingresado por el usuario.")
        oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.FacturaGastos, "FACTURA DE COMPRA", "Registrado desde una factura de gastos.")
        oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.RemitoDeConsumo, "REMITO DE CONSUMO", "Registrado desde un remito de venta para consumo propio.")
        oTIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.CostoMercaderiaVendida, "COSTO MERCADERIA VENDIDA", "Registrado desde el resumen de venta.")
    End Sub

End Class
