' Defines and seeds the table of cost concept types: expense items, raw material, sale items and a
' catch-all for uncoded costs. CREATE runs the DDL inside the caller's transaction and then calls
' INICIALIZA. INICIALIZA deletes all rows and writes the four standard ones through INSERT.
' SELECT_DESCRIPCION looks up one name on its own connection, outside that transaction.
Imports TelvoRo.mDB

Public Class oTIPOS_CONCEPTO_COSTO

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)


        Dim strSQL As String = "CREATE TABLE TIPOS_CONCEPTO_COSTO " _
                                   & "(TIPO TINYINT NOT NULL, " _
                                   & "DESCRIPCION NVARCHAR(50), " _
                                   & "COMENTARIOS NVARCHAR(255), " _
                                   & "CONSTRAINT PK_TIPOS_CONCEPTO_COSTO PRIMARY KEY (TIPO))"


        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Needs trs with an open connection. A duplicate TIPO, or text longer than the column sizes of
    ''' 50 and 255, makes ExecuteNonQuery throw, and rolling back is left to the caller.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As TiposConceptoCostoENUM,
                             descripcion As String, comentarios As String)

        Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONCEPTO_COSTO (TIPO, DESCRIPCION, COMENTARIOS)" _
                                                   & " VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)

            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            oCmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)

            oCmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(tipo As TiposConceptoCostoENUM) As String

        Dim strSQL As String = "SELECT DESCRIPCION FROM TIPOS_CONCEPTO_COSTO WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                Dim reader As SqlClient.SqlDataReader = oCmd.ExecuteReader
                ' Read's result is not checked, so an unknown TIPO throws at the Item access on
                ' the next line.
                reader.Read()

                ' The lowercase name resolves to DESCRIPCION through the reader's case-insensitive
                ' fallback, and a NULL value reads as an empty string.
                SELECT_DESCRIPCION = reader.Item("descripcion").ToString

                reader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Resets and reloads the table. TIPO is the primary key, so removing everything first is what
    ''' lets this run on a table that already holds the standard rows.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONCEPTO_COSTO", trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INSERT(trs, TiposConceptoCostoENUM.ConceptoGasto, "CONCEPTO DE GASTO", "Concepto de gastos ingresados por compras.")
        INSERT(trs, TiposConceptoCostoENUM.MateriaPrima, "MATERIA PRIMA", "Materia prima ingresada mediante un registro en tiques de bascula.")
        INSERT(trs, TiposConceptoCostoENUM.ItemVenta, "ITEM VENTA", "Items retirados del almacen de stock usualmente con remitos de venta de consumo.")
        INSERT(trs, TiposConceptoCostoENUM.Otros, "OTROS", "Conceptos no codificados como Sueldos, impuestos, etc.")

    End Sub

End Class
