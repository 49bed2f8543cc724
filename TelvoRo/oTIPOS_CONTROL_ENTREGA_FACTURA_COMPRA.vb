' Builds and fills the TIPOS_CONTROL_ENTREGA_FACTURA_COMPRA lookup table, whose rows pair each
' TiposControlEntregaFacturaCompraENUM code with a description and a longer comment. CREATE
' executes the table DDL inside the caller's transaction and hands the same transaction to
' INICIALIZA, which wipes the table and writes three seed rows via INSERT. The lookup functions do
' not use that transaction. Each one opens, uses and disposes its own connection to fetch one
' column by code.
Imports System.Data.SqlClient


Public Class oTIPOS_CONTROL_ENTREGA_FACTURA_COMPRA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' COMENTARIOS holds up to 512 characters here, against 255 in TIPOS_ACTIVIDAD; a longer
        ' value cannot be stored.
        sql = "CREATE TABLE TIPOS_CONTROL_ENTREGA_FACTURA_COMPRA " &
              "(" &
              "TIPO TINYINT NOT NULL, " &
              "DESCRIPCION NVARCHAR(50), " &
              "COMENTARIOS NVARCHAR(512), " &
              "CONSTRAINT PK_TIPOS_CONTROL_ENTREGA_FACTURA_COMPRA PRIMARY KEY (TIPO)" &
              ")"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposControlEntregaFacturaCompraENUM, ByVal descripcion As String, ByVal comentarios As String)
        Dim sql As String
        sql = "INSERT INTO TIPOS_CONTROL_ENTREGA_FACTURA_COMPRA " &
              "(TIPO, DESCRIPCION, COMENTARIOS) VALUES " &
              "(@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' Parameters keep the comment text out of the SQL string, so quotes in it need no
            ' escaping.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposControlEntregaFacturaCompraENUM) As String
        Dim sql As String
        Dim descripcion As String
        ' The code is pasted into the statement as its number, for example a member with value 1
        ' gives "WHERE TIPO = 1"; no parameter is involved.
        sql = "SELECT DESCRIPCION FROM TIPOS_CONTROL_ENTREGA_FACTURA_COMPRA WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                ' Read advances to the single row that the primary key allows, and the lower-case
                ' column name still resolves through a case-insensitive lookup.
                dr.Read()
                descripcion = dr.Item("descripcion").ToString()
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As TiposControlEntregaFacturaCompraENUM) As String
        Dim sql As String
        Dim comentarios As String
        sql = "SELECT COMENTARIOS FROM TIPOS_CONTROL_ENTREGA_FACTURA_COMPRA WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                ' A NULL COMENTARIOS is returned as an empty string, since DBNull.ToString yields
                ' one.
                comentarios = dr.Item(0).ToString()
                dr.Close()
            End Using
        End Using
        Return comentarios
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' Clearing first makes INICIALIZA repeatable: after it runs, the table holds exactly the
        ' three rows below.
        sql = "DELETE FROM TIPOS_CONTROL_ENTREGA_FACTURA_COMPRA"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposControlEntregaFacturaCompraENUM.Preguntar, "PREGUNTAR", "El sistema preguntará en cada comprobante el tipo de control de entrega de los productos que va a facturar.")
        INSERT(trs, TiposControlEntregaFacturaCompraENUM.Factura, "FACTURA", "Los productos ingresan al stock con la factura..")
        INSERT(trs, TiposControlEntregaFacturaCompraENUM.RecepcionCompra, "RECEPCION DE COMPRA", "Los productos ingresan al stock con la Recepción de compra.")
    End Sub

End Class
