' Stores the components of a sales item bundle in TABLA_ITEMS_VENTA_BULTOS, scoped by
' REGISTRO_CUIT. Each row links a bundle code (CODIGO) to one element code (CODIGO_ELEMENTO), with
' a quantity and a price percentage. Writes run on the caller's SqlTransaction, while EXISTE and
' SELECT_CANTIDAD open their own connection. EXISTE can be used to choose between INSERT and
' UPDATE for one pair. UPDATE_CODIGO_ITEM renames a bundle across all of its element rows.
Imports System.Data.SqlClient

Public Class oTABLA_ITEMS_VENTA_BULTOS
    Public Shared ReadOnly Property SQL() As String
        Get
            ' The INNER JOIN matches CODIGO_ELEMENTO against TABLA_ITEMS_VENTA.CODIGO, so only
            ' elements that exist as sales items are listed. No REGISTRO_CUIT filter is applied.
            Return "SELECT TABLA_ITEMS_VENTA_BULTOS.* FROM TABLA_ITEMS_VENTA_BULTOS INNER JOIN TABLA_ITEMS_VENTA ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = TABLA_ITEMS_VENTA_BULTOS.REGISTRO_CUIT AND TABLA_ITEMS_VENTA.CODIGO = TABLA_ITEMS_VENTA_BULTOS.CODIGO_ELEMENTO"
        End Get
    End Property

    '--------------------------------------------------------------
    ' Crea la tabla tabla_ITEMS_VENTA_BULTOS
    '-------------------------------------------------------------- 
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' The three-column key lets a bundle hold many elements, each only once. CANTIDAD is FLOAT
        ' and PORCENTAJE_PRECIO is single-precision REAL, so Decimal values passed in are stored
        ' in binary floating point and may read back slightly different.
        Dim sql As String = "CREATE TABLE TABLA_ITEMS_VENTA_BULTOS (REGISTRO_CUIT INTEGER NOT NULL, CODIGO NVARCHAR(12) NOT NULL, CODIGO_ELEMENTO NVARCHAR(12) NOT NULL, CANTIDAD FLOAT, PORCENTAJE_PRECIO REAL, CONSTRAINT PK_TABLA_ITEMS_VENTA_BULTOS PRIMARY KEY (REGISTRO_CUIT, CODIGO, CODIGO_ELEMENTO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    '--------------------------------------------------------------
    ' Inserta un bulto nuevo (con codigo SKU) para una materia prima base padre, por ejemplo, 
    ' el bulto 5 kg de azucar IAA
    ' Se utiliza para generar los bultos
    '-------------------------------------------------------------- 
    Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                               ByVal codigo As String,
                               ByVal codigo_elemento As String,
                               ByVal cantidad As Decimal,
                               ByVal porcentaje_precio As Decimal)

        ' Inserting a pair that already exists for this REGISTRO_CUIT breaks the primary key and
        ' raises a SqlException.
        Using cmd As New SqlCommand("INSERT INTO TABLA_ITEMS_VENTA_BULTOS (REGISTRO_CUIT, CODIGO, CODIGO_ELEMENTO, CANTIDAD, PORCENTAJE_PRECIO)VALUES (@REGISTRO_CUIT, @CODIGO, @CODIGO_ELEMENTO, @CANTIDAD, @PORCENTAJE_PRECIO)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@CODIGO_ELEMENTO", codigo_elemento)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.Parameters.AddWithValue("@PORCENTAJE_PRECIO", porcentaje_precio)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' codigo_materia_prima is bound to CODIGO_ELEMENTO. Only CANTIDAD and PORCENTAJE_PRECIO
    ''' change, so the key of a row cannot be altered here, and an unknown pair updates nothing
    ''' without error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction,
                               ByVal codigo As String,
                               ByVal codigo_materia_prima As String,
                               ByVal cantidad As Decimal,
                               ByVal porcentaje_precio As Decimal)

        Using cmd As New SqlCommand("UPDATE TABLA_ITEMS_VENTA_BULTOS SET CANTIDAD = @CANTIDAD, PORCENTAJE_PRECIO = @PORCENTAJE_PRECIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_ELEMENTO = @CODIGO_ELEMENTO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@CODIGO_ELEMENTO", codigo_materia_prima)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.Parameters.AddWithValue("@PORCENTAJE_PRECIO", porcentaje_precio)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes every element row of bundle codigo.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal codigo As String)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes only the single element codigo_materia_prima from bundle codigo.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal codigo As String, ByVal codigo_materia_prima As String)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_ELEMENTO = @CODIGO_ELEMENTO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@CODIGO_ELEMENTO", codigo_materia_prima)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    '--------------------------------------------------------------
    ' Funcion que retorna TRUE si el bulto con el codigo_sku existe
    '--------------------------------------------------------------
    Public Shared Function EXISTE(ByVal codigo As String, ByVal codigo_materia_prima As String) As Boolean
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_ELEMENTO = @CODIGO_ELEMENTO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@CODIGO_ELEMENTO", codigo_materia_prima)
                ' The count can only be 0 or 1, because REGISTRO_CUIT plus the bundle and element
                ' codes form the primary key.
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    '--------------------------------------------------------------
    ' Funcion que retorna la cantidad dados el codigo SKU y el codigo_materia_prima
    '-------------------------------------------------------------- 
    Public Shared Function SELECT_CANTIDAD(ByVal codigo As String, ByVal codigo_materia_prima As String) As Decimal
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT CANTIDAD FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_ELEMENTO = @CODIGO_ELEMENTO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@CODIGO_ELEMENTO", codigo_materia_prima)
                ' When no row matches, ExecuteScalar returns Nothing and CDec(Nothing) gives 0, so
                ' a missing pair reads as a quantity of zero.
                Return CDec(cmd.ExecuteScalar()) 'Retorna el primer valor de la primera columna del resultado
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Moves all element rows of bundle codigo_viejo to codigo_nuevo within trs; for example, rows
    ''' (A, X) and (A, Y) become (B, X) and (B, Y). CODIGO_ELEMENTO is not touched, so rows that
    ''' name the old code as an element keep it. If codigo_nuevo already holds one of the same
    ''' elements, the primary key rejects the whole statement.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)
        Using cmd As New SqlCommand("UPDATE TABLA_ITEMS_VENTA_BULTOS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
