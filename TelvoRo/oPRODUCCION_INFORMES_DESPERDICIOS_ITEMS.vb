''' <summary>
''' Stores the line rows of a report in PRODUCCION_INFORMES_DESPERDICIOS_ITEMS, keyed by
''' REGISTRO_CUIT, the header's REGISTRO and CODIGO. The header class drives it on the caller's
''' transaction: INSERT writes every ITEMS row of a typed dataset, DELETE clears all lines of one
''' report, and the header's UPDATE chains the two to rewrite lines. UPDATE_CODIGO_ITEM renames an
''' item code across every report of the current REGISTRO_CUIT.
''' </summary>
Public Class oPRODUCCION_INFORMES_DESPERDICIOS_ITEMS

    ''' <summary>
    ''' CODIGO is part of the primary key, so each item code may appear at most once per report, and
    ''' as a key column it cannot hold NULL.
    ''' </summary>
    Public Shared Sub [CREATE](trs As SqlClient.SqlTransaction)

        Dim str As String


        str = "CREATE TABLE PRODUCCION_INFORMES_DESPERDICIOS_ITEMS (
         REGISTRO_CUIT INTEGER NOT NULL,  
         REGISTRO INTEGER NOT NULL,  
         CODIGO NVARCHAR(12),  
         DESCRIPCION NVARCHAR(255),  
         UNIDAD_MEDIDA NVARCHAR(30),  
         CANTIDAD REAL,  
         NUMERO_ALMACEN SMALLINT,  
         NUMERO_LOTE NVARCHAR(12),  
         NUMERO_PROVEEDOR INTEGER,  
         CONSTRAINT PK_PRODUCCION_INFORMES_DESPERDICIOS_ITEMS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, CODIGO))"

        Using cmd As New SqlClient.SqlCommand(str, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub


    ''' <summary>
    ''' Issues one INSERT per ITEMS row on the caller's transaction, so an empty table writes
    ''' nothing. Two rows with the same CODIGO violate the primary key and throw, and the
    ''' transaction is left for the caller to roll back.
    ''' </summary>
    Public Shared Sub INSERT(ByRef trs As SqlClient.SqlTransaction, registro As Integer, ds As DataSetPRODUCCION_INFORMES_DESPERDICIOS)


        For Each dr As DataSetPRODUCCION_INFORMES_DESPERDICIOS.ITEMSRow In ds.ITEMS

            Using cmd As New SqlClient.SqlCommand("INSERT INTO PRODUCCION_INFORMES_DESPERDICIOS_ITEMS (REGISTRO_CUIT, REGISTRO, CODIGO, DESCRIPCION, UNIDAD_MEDIDA, CANTIDAD, NUMERO_ALMACEN, NUMERO_LOTE, NUMERO_PROVEEDOR) VALUES (@REGISTRO_CUIT, @REGISTRO, @CODIGO, @DESCRIPCION, @UNIDAD_MEDIDA, @CANTIDAD, @NUMERO_ALMACEN,@NUMERO_LOTE, @NUMERO_PROVEEDOR)", trs.Connection, trs)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@CODIGO", dr.CODIGO)
                cmd.Parameters.AddWithValue("@DESCRIPCION", dr.DESCRIPCION)
                cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", dr.UNIDAD_MEDIDA)
                cmd.Parameters.AddWithValue("@CANTIDAD", dr.CANTIDAD)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", dr.NUMERO_ALMACEN)
                cmd.Parameters.AddWithValue("@NUMERO_LOTE", dr.NUMERO_LOTE)
                ' Integer.MinValue in NUMERO_PROVEEDOR means no value and is stored as NULL; the
                ' other fields are written exactly as they come.
                If dr.NUMERO_PROVEEDOR <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", dr.NUMERO_PROVEEDOR)
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
                End If

                cmd.ExecuteNonQuery()

            End Using

        Next

    End Sub


    ''' <summary>
    ''' Removes every line of the report; the header's UPDATE calls it before rewriting the lines,
    ''' and the header's DELETE calls it before removing the header.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, registro As Integer)

        Dim str As String

        str = "DELETE 
                            FROM PRODUCCION_INFORMES_DESPERDICIOS_ITEMS 
                            WHERE 
                            REGISTRO_CUIT = @REGISTRO_CUIT AND 
                            REGISTRO = @REGISTRO"

        Using cmd As New SqlClient.SqlCommand(str, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Changes CODIGO on every line of the current REGISTRO_CUIT that carries codigo_viejo. If a
    ''' report already has a line with codigo_nuevo, the key is violated and the whole statement
    ''' fails. Stock entries already written are not changed here.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(trs As SqlClient.SqlTransaction, codigo_viejo As String, codigo_nuevo As String)

        Using cmd As New SqlClient.SqlCommand("UPDATE PRODUCCION_INFORMES_DESPERDICIOS_ITEMS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)

            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class
