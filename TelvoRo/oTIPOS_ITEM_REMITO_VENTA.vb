' Creates and seeds TIPOS_ITEM_REMITO_VENTA, pairing each TiposItemRemitoVentaENUM code with a
' description. CREATE runs on the caller's transaction and calls INICIALIZA, which empties the
' table and adds two rows through INSERT. DESCRIPCION returns the stored text for a code over its
' own connection.
Imports System.Data.SqlClient

Public Class oTIPOS_ITEM_REMITO_VENTA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' The primary key is named PK_TIPOS_CONCEPTO_REMITO_VENTA, not after this table, which
        ' matters for any statement that refers to it by name.
        sql = "CREATE TABLE TIPOS_ITEM_REMITO_VENTA " &
                "(TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), " &
                "CONSTRAINT PK_TIPOS_CONCEPTO_REMITO_VENTA PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposItemRemitoVentaENUM, ByVal descripcion As String)
        Dim sql As String
        ' The code is written into the SQL text as its number, so only the description travels as
        ' a parameter.
        sql = "INSERT INTO TIPOS_ITEM_REMITO_VENTA " &
              "(TIPO, DESCRIPCION) VALUES " &
              "(" & tipo & ", @DESCRIPCION)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' If turns a Nothing description into an empty string, so the parameter always carries
            ' a value.
            cmd.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, ""))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function DESCRIPCION(ByVal tipo As TiposItemRemitoVentaENUM) As String
        Dim sql As String
        Dim texto As String
        sql = "SELECT DESCRIPCION FROM TIPOS_ITEM_REMITO_VENTA WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                ' Column 0 is the only column selected, and one Read suffices because TIPO is
                ' unique.
                texto = dr.Item(0).ToString()
                dr.Close()
            End Using
        End Using
        Return texto
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "DELETE FROM TIPOS_ITEM_REMITO_VENTA"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposItemRemitoVentaENUM.ItemVenta, "ITEM DE VENTA")
        INSERT(trs, TiposItemRemitoVentaENUM.NoCodificado, "NO CODIFICADO")
    End Sub
End Class
