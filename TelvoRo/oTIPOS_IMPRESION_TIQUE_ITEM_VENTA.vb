' Keeps the table of print modes for a sale line on the ticket. The three modes are normal,
' quantity and price swapped, and quantity always one; according to their comments, the last two
' are for fuels with internal taxes. CREATE creates the table inside the caller's transaction and
' calls INICIALIZA, which empties it and inserts the rows through INSERT. The SELECT functions
' return the description or the comment for one mode over their own connection, separate from any
' transaction.
Imports TelvoRo.mDB

Public Class oTIPOS_IMPRESION_TIQUE_ITEM_VENTA


    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim strSQL As String = "CREATE TABLE TIPOS_IMPRESION_TIQUE_ITEM_VENTA " _
                               & "(TIPO TINYINT NOT NULL, " _
                               & "DESCRIPCION NVARCHAR(50), " _
                               & "COMENTARIOS NVARCHAR(512), " _
                               & "CONSTRAINT PK_TIPOS_IMPRESION_ITEM_VENTA " _
                               & "PRIMARY KEY (TIPO))"

        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' A duplicate TIPO, or text longer than 50 or 512 characters, makes the insert throw inside
    ''' trs.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As TiposImpresionTiqueItemVentaENUM,
                             descripcion As String, comentarios As String)

        Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_IMPRESION_TIQUE_ITEM_VENTA (TIPO, DESCRIPCION, COMENTARIOS)" _
                                               & " VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)

            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            oCmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)

            oCmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(tipo As TiposImpresionTiqueItemVentaENUM) As String

        Dim strSQL As String = "SELECT DESCRIPCION FROM TIPOS_IMPRESION_TIQUE_ITEM_VENTA WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                Dim reader As SqlClient.SqlDataReader = oCmd.ExecuteReader
                ' When no row matches, Read returns False and the next line throws. A NULL
                ' description returns an empty string.
                reader.Read()

                SELECT_DESCRIPCION = reader.Item("descripcion").ToString

                reader.Close()

            End Using
        End Using
    End Function
    Public Shared Function SELECT_COMENTARIOS(tipo As TiposImpresionTiqueItemVentaENUM) As String

        Dim strSQL As String = "SELECT COMENTARIOS FROM TIPOS_IMPRESION_TIQUE_ITEM_VENTA WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                Dim reader As SqlClient.SqlDataReader = oCmd.ExecuteReader
                reader.Read()

                ' Reads by ordinal 0, the lone COMENTARIOS column. A NULL value becomes an empty
                ' string.
                SELECT_COMENTARIOS = reader.Item(0).ToString

                reader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Emptying the table first is what lets this run again on a seeded table, since TIPO is the
    ''' primary key.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_IMPRESION_TIQUE_ITEM_VENTA", trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INSERT(trs, TiposImpresionTiqueItemVentaENUM.Normal, "NORMAL", "Para todo item de venta.")
        INSERT(trs, TiposImpresionTiqueItemVentaENUM.InvertirCantidadPrecio, "INVERTIDO", "Sólo combustibles con impuestos internos.")
        INSERT(trs, TiposImpresionTiqueItemVentaENUM.CantidadSiempreUno, "CANTIDAD UNO", "Sólo combustibles con impuestos internos.")

    End Sub

End Class
