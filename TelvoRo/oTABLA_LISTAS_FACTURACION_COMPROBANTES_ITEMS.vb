''' <summary>
''' Defines the TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS table and renames item codes in it for
''' the current REGISTRO_CUIT. Both methods work on the caller's transaction, so their changes
''' commit or roll back with the rest of that work.
''' </summary>
Public Class oTABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS

    ' *****************************************************************************************
    ' ESTRUCTURA DE TABLA
    ' *****************************************************************************************
    Public Shared Sub [CREATE](ByVal trs As SqlClient.SqlTransaction)

        ' creo la tabla
        Dim sql_texto As String = "CREATE TABLE TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS (" & _
                                    "REGISTRO_CUIT INT NOT NULL, " & _
                                    "REGISTRO_LISTA SMALLINT, " & _
                                    "REGISTRO_COMPROBANTE INT, " & _
                                    "CODIGO NVARCHAR(12), " & _
                                    "DESCRIPCION NVARCHAR(255), " & _
                                    "CANTIDAD FLOAT, " & _
                                    "PRECIO MONEY, " & _
                                    "PORCENTAJE_BONIFICACION REAL, " & _
                                    "TIPO_ITEM_STOCK NVARCHAR(50), " & _
                                    "F_ALTA DATETIME, " & _
                                    "F_MODI DATETIME, " & _
                                    "USUARIO NVARCHAR(30)" & _
                                    ")"
        ' creo comando para crear tabla
        Using cmd As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            ' The table has no primary key, so it accepts duplicate item rows as they come.
            cmd.ExecuteNonQuery()
        End Using

        ' le creo un índice
        sql_texto = "CREATE INDEX IX_TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS_REGISTRO_CUIT_CODIGO ON TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS " & _
                    "(REGISTRO_CUIT, CODIGO)"
        Using cmd2 As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            ' This index covers exactly the two columns that UPDATE_CODIGO_ITEM filters on.
            cmd2.ExecuteNonQuery()
        End Using

    End Sub
    ' ----------------------------------------------------------------------------------------

    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, _
                                         ByVal codigo_viejo As String, _
                                         ByVal codigo_nuevo As String)
        ' Renames every row that has the old code under the current REGISTRO_CUIT, across all
        ' lists and comprobantes, while F_MODI and USUARIO stay as they were. An old code with no
        ' rows changes nothing. CODIGO is NVARCHAR(12), so under SQL Server's default settings a
        ' longer new code makes the statement fail.
        Dim sql As String = "UPDATE TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS SET " & _
                            "CODIGO = @CODIGO_NUEVO " & _
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                            "AND CODIGO = @CODIGO_VIEJO"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
