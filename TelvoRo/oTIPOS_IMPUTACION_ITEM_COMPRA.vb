''' <summary>
''' Keeps a lookup table that pairs mTiposGeneral.TiposImputacionItemCompraENUM values with a
''' description and a comment. CREATE runs the DDL and then INICIALIZA on the caller's transaction.
''' INICIALIZA deletes all rows and writes three fixed rows through INSERT_REMITO, the only insert
''' routine the code calls. SELECT_DESCRIPCION and SELECT_COMENTARIOS each read one column for a
''' given value over a fresh connection from mDB.CADENA_CONEXION_SQLSERVER. The readers are not part
''' of that transaction.
''' </summary>
Public Class oTIPOS_IMPUTACION_ITEM_COMPRA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE TIPOS_IMPUTACION_ITEM_COMPRA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(512), CONSTRAINT PK_TIPOS_IMPUTACION_ITEM_COMPRA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding in the same transaction ties the table's creation to its three rows: both commit
        ' or neither does.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT_REMITO(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposImputacionItemCompraENUM, ByVal descripcion As String, ByVal comentarios As String)
        Dim SQL As String = "INSERT INTO TIPOS_IMPUTACION_ITEM_COMPRA (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            ' The value goes into a TINYINT key and must fit 0–255. DESCRIPCION holds at most 50
            ' characters and COMENTARIOS at most 512; SQL Server rejects longer text.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposImputacionItemCompraENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The numeric value of tipo is joined into the query. A matching row must exist,
            ' because .Item is read whatever Read returned.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_IMPUTACION_ITEM_COMPRA WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' The reader resolves "descripcion" against DESCRIPCION through its
                    ' case-insensitive fallback.
                    R = .Item("descripcion").ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As mTiposGeneral.TiposImputacionItemCompraENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COMENTARIOS FROM TIPOS_IMPUTACION_ITEM_COMPRA WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' Column 0 is COMENTARIOS. A NULL value comes back as an empty string.
                    R = .Item(0).ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Clearing the table first makes INICIALIZA repeatable on a populated table.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_IMPUTACION_ITEM_COMPRA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        oTIPOS_IMPUTACION_ITEM_COMPRA.INSERT_REMITO(trs, mTiposGeneral.TiposImputacionItemCompraENUM.NoImputa, "NO IMPUTA", "El usuario ingresa manualmente.")
        oTIPOS_IMPUTACION_ITEM_COMPRA.INSERT_REMITO(trs, mTiposGeneral.TiposImputacionItemCompraENUM.OrdenCompra, "ORDEN DE COMPRA", "Imputa una órden de compra indicada en la cabecera de este comprobante.")
        oTIPOS_IMPUTACION_ITEM_COMPRA.INSERT_REMITO(trs, mTiposGeneral.TiposImputacionItemCompraENUM.ComprobanteRecepcion, "COMPROBANTE DE RECEPCION", "Imputa un comprobante de recepción.")
    End Sub

End Class
