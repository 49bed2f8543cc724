' Stores the item lines of production reports in PRODUCCION_INFORMES_PRODUCCION_ITEMS: it creates
' the table, inserts one registro's items, deletes them and renames an item code. Every method
' runs on the transaction's connection, so the caller decides whether the work is committed or
' rolled back. Every method except CREATE limits rows to mDB.REGISTRO_CUIT, which is read when the
' call runs.
Imports System.Data.SqlClient

Public Class oPRODUCCION_INFORMES_PRODUCCION_ITEMS

    Public Shared Sub CREATE(trs As SqlTransaction)

        Dim sql$

        ' The key (REGISTRO_CUIT, REGISTRO, CODIGO) allows each code only once per registro. SQL
        ' Server also makes key columns NOT NULL, so an item needs a CODIGO.
        sql = "CREATE TABLE PRODUCCION_INFORMES_PRODUCCION_ITEMS (" &
                    "REGISTRO_CUIT INTEGER NOT NULL, " &
                    "REGISTRO INTEGER NOT NULL, " &
                    "CODIGO NVARCHAR(12), " &
                    "DESCRIPCION NVARCHAR(255), " &
                    "UNIDAD_MEDIDA NVARCHAR(30), " &
                    "CANTIDAD REAL, " &
                    "NUMERO_LOTE NVARCHAR(12), " &
                    "NUMERO_ALMACEN SMALLINT, " &
                    "CONSTRAINT PK_PRODUCCION_INFORMES_PRODUCCION_ITEMS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, CODIGO))"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub INSERT(ByRef trs As SqlTransaction, registro%, ds As DataSetPRODUCCION_INFORMES_PRODUCCION)

        ' This runs one INSERT per ITEMS row, and an empty ITEMS table writes nothing. If ds.ITEMS
        ' repeats a CODIGO, ExecuteNonQuery throws a key violation and the caller's transaction
        ' has to be rolled back.
        For Each rowDB In ds.ITEMS
            Using cmd As New SqlCommand("INSERT INTO PRODUCCION_INFORMES_PRODUCCION_ITEMS " &
                                        "(REGISTRO_CUIT, REGISTRO, CODIGO, DESCRIPCION, UNIDAD_MEDIDA, CANTIDAD, NUMERO_LOTE, NUMERO_ALMACEN) " &
                                        "VALUES " &
                                        "(@REGISTRO_CUIT, @REGISTRO, @CODIGO, @DESCRIPCION, @UNIDAD_MEDIDA, @CANTIDAD, @NUMERO_LOTE, @NUMERO_ALMACEN)", trs.Connection, trs)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                cmd.Parameters.AddWithValue("@CODIGO", rowDB.CODIGO)
                cmd.Parameters.AddWithValue("@DESCRIPCION", rowDB.DESCRIPCION)
                cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", rowDB.UNIDAD_MEDIDA)
                cmd.Parameters.AddWithValue("@CANTIDAD", rowDB.CANTIDAD)
                cmd.Parameters.AddWithValue("@NUMERO_LOTE", rowDB.NUMERO_LOTE)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", rowDB.NUMERO_ALMACEN)

                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    Public Shared Sub DELETE(trs As SqlTransaction, registro%)
        ' Removes every item row of the registro inside the current REGISTRO_CUIT. No rows
        ' matching is not an error.
        Dim sql$ = "DELETE 
                            FROM PRODUCCION_INFORMES_PRODUCCION_ITEMS 
                            WHERE 
                            REGISTRO_CUIT = @REGISTRO_CUIT AND 
                            REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE_CODIGO(trs As SqlTransaction, codigo_viejo$, codigo_nuevo$)

        ' Renames the code in every registro of the current REGISTRO_CUIT. If a registro already
        ' holds both codes, the key is violated and the whole statement fails.
        Using cmd As New SqlCommand("UPDATE PRODUCCION_INFORMES_PRODUCCION_ITEMS SET CODIGO = @CODIGO_NUEVO " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
