' Stores and reads the item lines of a purchase reception in COMPRAS_RECEPCION_ITEMS, each line
' keyed by REGISTRO_CUIT, REGISTRO and RENGLON. CREATE, INSERT, DELETE and UPDATE_CODIGO_ITEM run
' on the caller's SqlTransaction, so the caller decides commit or rollback. Each SELECT_ function
' opens its own connection and returns one column of one line. Every statement scopes its rows
' with the shared REGISTRO_CUIT value, which callers never pass in. INSERT only adds lines, so
' lines already stored for a registro must be removed with DELETE before the same RENGLON values
' can be written again.
Imports System.Data.SqlClient
Public Class oCOMPRAS_RECEPCION_ITEMS
 ''' <summary>
 ''' Runs the DDL on the transaction's connection; if the table already exists SQL Server raises an
 ''' error that reaches the caller. RENGLON has no NULL or NOT NULL of its own, but as a primary-key
 ''' column SQL Server makes it NOT NULL.
 ''' </summary>
 Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
  Dim sSQL As String = "CREATE TABLE COMPRAS_RECEPCION_ITEMS " & _
                       "(REGISTRO_CUIT INTEGER NOT NULL, " & _
                       "REGISTRO INTEGER NOT NULL, " & _
                       "TIPO_CONCEPTO TINYINT, " & _
                       "RENGLON SMALLINT, " & _
                       "CODIGO NVARCHAR(12), " & _
                       "DESCRIPCION NVARCHAR(255), " & _
                       "CODIGO_BARRAS NVARCHAR(30), " & _
                       "UNIDAD_MEDIDA NVARCHAR(30), " & _
                       "UNIDAD_MEDIDA_COMPRA NVARCHAR(30), " & _
                       "COEFICIENTE_UNIDAD_MEDIDA REAL, " & _
                       "CANTIDAD_ACEPTADO FLOAT, " & _
                       "CANTIDAD_RECHAZADO FLOAT, " & _
                       "CANTIDAD_FACTURADO FLOAT, " & _
                       "BULTO BIT, " & _
                       "LETRA_FACTURA NVARCHAR(1), " & _
                       "NUMERO1_FACTURA SMALLINT, " & _
                       "NUMERO2_FACTURA INTEGER, " & _
                       "OBSERVACIONES NVARCHAR(50), " & _
                       "CONSTRAINT PK_COMPRAS_RECEPCION_ITEMS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON))"
  Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
   cmd.ExecuteNonQuery()
  End Using
 End Sub

 'SELECT
 Public Shared Function SELECT_CODIGO(ByVal registro As Integer, ByVal renglon As Int16) As String
  ' Opens a separate connection, so the read runs outside any transaction a caller holds. A CODIGO
  ' stored as NULL (INSERT writes NULL for an empty code) comes back as "" because DBNull.ToString
  ' returns an empty string; with no matching line ExecuteScalar returns Nothing, so callers must
  ' ask only for lines that exist.
  Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
   cnn.Open()
   Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM COMPRAS_RECEPCION_ITEMS " & _
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                         "AND REGISTRO = @REGISTRO " & _
                                         "AND RENGLON = @RENGLON", cnn)
    ' The three parameters cover the whole primary key, so at most one line can match.
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@REGISTRO", registro)
    cmd.Parameters.AddWithValue("@RENGLON", renglon)
    Return cmd.ExecuteScalar.ToString
   End Using
  End Using
 End Function
 ''' <summary>
 ''' Same single-line lookup as SELECT_CODIGO, for DESCRIPCION; a NULL description reads back as "".
 ''' </summary>
 Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer, ByVal renglon As Int16) As String
  Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
   cnn.Open()
   Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM COMPRAS_RECEPCION_ITEMS " & _
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                         "AND REGISTRO = @REGISTRO " & _
                                         "AND RENGLON = @RENGLON", cnn)
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@REGISTRO", registro)
    cmd.Parameters.AddWithValue("@RENGLON", renglon)
    Return cmd.ExecuteScalar.ToString
   End Using
  End Using
 End Function
 ''' <summary>
 ''' Same single-line lookup, for UNIDAD_MEDIDA; a NULL unit reads back as "".
 ''' </summary>
 Public Shared Function SELECT_UNIDAD_MEDIDA(ByVal registro As Integer, ByVal renglon As Int16) As String
  Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
   cnn.Open()
   Using cmd As New SqlClient.SqlCommand("SELECT UNIDAD_MEDIDA FROM COMPRAS_RECEPCION_ITEMS " & _
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                         "AND REGISTRO = @REGISTRO " & _
                                         "AND RENGLON = @RENGLON", cnn)
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@REGISTRO", registro)
    cmd.Parameters.AddWithValue("@RENGLON", renglon)
    Return cmd.ExecuteScalar.ToString
   End Using
  End Using
 End Function
 ''' <summary>
 ''' Same single-line lookup, for UNIDAD_MEDIDA_COMPRA; a NULL value reads back as "".
 ''' </summary>
 Public Shared Function SELECT_UNIDAD_MEDIDA_COMPRA(ByVal registro As Integer, ByVal renglon As Int16) As String
  Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
   cnn.Open()
   Using cmd As New SqlClient.SqlCommand("SELECT UNIDAD_MEDIDA_COMPRA FROM COMPRAS_RECEPCION_ITEMS " & _
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                         "AND REGISTRO = @REGISTRO " & _
                                         "AND RENGLON = @RENGLON", cnn)
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@REGISTRO", registro)
    cmd.Parameters.AddWithValue("@RENGLON", renglon)
    Return cmd.ExecuteScalar.ToString
   End Using
  End Using
 End Function
 ''' <summary>
 ''' COEFICIENTE_UNIDAD_MEDIDA is a REAL column, so ExecuteScalar yields a Single that CDec
 ''' converts, e.g. a stored 1.5 returns 1.5D. CDec cannot convert DBNull, so the line must exist
 ''' and hold a coefficient.
 ''' </summary>
 Public Shared Function SELECT_COEFICIENTE_UNIDAD_MEDIDA(ByVal registro As Integer, ByVal renglon As Int16) As Decimal
  Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
   cnn.Open()
   Using cmd As New SqlClient.SqlCommand("SELECT COEFICIENTE_UNIDAD_MEDIDA FROM COMPRAS_RECEPCION_ITEMS " & _
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                         "AND REGISTRO = @REGISTRO " & _
                                         "AND RENGLON = @RENGLON", cnn)
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@REGISTRO", registro)
    cmd.Parameters.AddWithValue("@RENGLON", renglon)
    Return CDec(cmd.ExecuteScalar)
   End Using
  End Using
 End Function
 ''' <summary>
 ''' Renames a code in every reception line of the current REGISTRO_CUIT, across all registros, that
 ''' has the given TIPO_CONCEPTO; lines with the same code under another concept type keep it. Lines
 ''' stored with a NULL CODIGO never match.
 ''' </summary>
 Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, ByVal tipo_concepto As mTiposGeneral.TiposConceptoCompraENUM, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)
  Using cmd As New SqlClient.SqlCommand("UPDATE COMPRAS_RECEPCION_ITEMS SET " & _
                                        "CODIGO = @CODIGO_NUEVO " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                        "AND TIPO_CONCEPTO = @TIPO_CONCEPTO " & _
                                        "AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
   cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
   cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
   cmd.Parameters.AddWithValue("@TIPO_CONCEPTO", tipo_concepto)
   cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
   cmd.ExecuteNonQuery()
  End Using
 End Sub
#Region "                                  [ CONSULTAR CANTIDADES ]                                 "
 ''' <summary>
 ''' CANTIDAD_ACEPTADO is FLOAT, read as a Double and converted with CDec, e.g. 12.5 returns 12.5D;
 ''' the line must exist and hold a value for the conversion to succeed.
 ''' </summary>
 Public Shared Function SELECT_CANTIDAD_ACEPTADA(ByVal registro As Integer, ByVal renglon As Int16) As Decimal
  Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
   cnn.Open()
   Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD_ACEPTADO FROM COMPRAS_RECEPCION_ITEMS " & _
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                         "AND REGISTRO = @REGISTRO " & _
                                         "AND RENGLON = @RENGLON", cnn)
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@REGISTRO", registro)
    cmd.Parameters.AddWithValue("@RENGLON", renglon)
    Return CDec(cmd.ExecuteScalar)
   End Using
  End Using
 End Function
#End Region
 ''' <summary>
 ''' Writes one row per line of the dataset's COMPRAS_RECEPCION_ITEMS table, all under the registro
 ''' passed in, with RENGLON taken from each row. Two rows with the same RENGLON make the second
 ''' insert fail with a primary-key violation, leaving earlier inserts pending in the caller's
 ''' transaction.
 ''' </summary>
 Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal dsCOMPRAS_RECEPCION As DataSetCOMPRAS_RECEPCION)
  Dim sSQL As String = "INSERT INTO COMPRAS_RECEPCION_ITEMS " & _
                       "(REGISTRO_CUIT, REGISTRO, RENGLON, TIPO_CONCEPTO, " & _
                       "CODIGO, DESCRIPCION, CODIGO_BARRAS, UNIDAD_MEDIDA, UNIDAD_MEDIDA_COMPRA, COEFICIENTE_UNIDAD_MEDIDA, " & _
                       "CANTIDAD_ACEPTADO, CANTIDAD_RECHAZADO, CANTIDAD_FACTURADO, BULTO, " & _
                       "LETRA_FACTURA, NUMERO1_FACTURA, NUMERO2_FACTURA, " & _
                       "OBSERVACIONES) " & _
                       "VALUES " & _
                       "(@REGISTRO_CUIT, @REGISTRO, @RENGLON, @TIPO_CONCEPTO, " & _
                       "@CODIGO, @DESCRIPCION, @CODIGO_BARRAS, @UNIDAD_MEDIDA, @UNIDAD_MEDIDA_COMPRA, @COEFICIENTE_UNIDAD_MEDIDA, " & _
                       "@CANTIDAD_ACEPTADO, @CANTIDAD_RECHAZADO, @CANTIDAD_FACTURADO, @BULTO, " & _
                       "@LETRA_FACTURA, @NUMERO1_FACTURA, @NUMERO2_FACTURA, " & _
                       "@OBSERVACIONES)"
  For Each row As DataSetCOMPRAS_RECEPCION.COMPRAS_RECEPCION_ITEMSRow In dsCOMPRAS_RECEPCION.COMPRAS_RECEPCION_ITEMS
   ' A fresh command for each row keeps one row's parameters from reaching the next.
   Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@REGISTRO", registro)
    cmd.Parameters.AddWithValue("@RENGLON", row.RENGLON)
    cmd.Parameters.AddWithValue("@TIPO_CONCEPTO", row.TIPO_CONCEPTO)
    ' An empty code is stored as NULL rather than ""; SELECT_CODIGO turns that NULL back into "".
    If row.CODIGO <> "" Then
     cmd.Parameters.AddWithValue("@CODIGO", row.CODIGO)
    Else
     cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
    End If
    ' Unlike CODIGO, the remaining text columns are written as given, so an empty DESCRIPCION is
    ' stored as "" and not NULL.
    cmd.Parameters.AddWithValue("@DESCRIPCION", row.DESCRIPCION)
    cmd.Parameters.AddWithValue("@CODIGO_BARRAS", row.CODIGO_BARRAS)
    cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", row.UNIDAD_MEDIDA)
    cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA_COMPRA", row.UNIDAD_MEDIDA_COMPRA)
    cmd.Parameters.AddWithValue("@COEFICIENTE_UNIDAD_MEDIDA", row.COEFICIENTE_UNIDAD_MEDIDA)
    cmd.Parameters.AddWithValue("@CANTIDAD_ACEPTADO", row.CANTIDAD_ACEPTADO)
    cmd.Parameters.AddWithValue("@CANTIDAD_RECHAZADO", row.CANTIDAD_RECHAZADO)
    cmd.Parameters.AddWithValue("@CANTIDAD_FACTURADO", row.CANTIDAD_FACTURADO)
    cmd.Parameters.AddWithValue("@BULTO", row.BULTO)
    cmd.Parameters.AddWithValue("@LETRA_FACTURA", row.LETRA_FACTURA)
    ' Int16.MinValue and Integer.MinValue mark an absent invoice number in the dataset and become
    ' NULL in the table; e.g. NUMERO1_FACTURA = -32768 stores NULL, while 0 is stored as 0.
    If row.NUMERO1_FACTURA <> Int16.MinValue Then
     cmd.Parameters.AddWithValue("@NUMERO1_FACTURA", row.NUMERO1_FACTURA)
    Else
     cmd.Parameters.AddWithValue("@NUMERO1_FACTURA", DBNull.Value)
    End If
    If row.NUMERO2_FACTURA <> Integer.MinValue Then
     cmd.Parameters.AddWithValue("@NUMERO2_FACTURA", row.NUMERO2_FACTURA)
    Else
     cmd.Parameters.AddWithValue("@NUMERO2_FACTURA", DBNull.Value)
    End If
    cmd.Parameters.AddWithValue("@OBSERVACIONES", row.OBSERVACIONES)
    cmd.ExecuteNonQuery()
    cmd.Parameters.Clear()
   End Using
  Next
 End Sub
 ''' <summary>
 ''' Removes every line of the registro in one statement; a registro with no lines affects zero rows
 ''' without error.
 ''' </summary>
 Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
  Using cmd As New SqlClient.SqlCommand("DELETE FROM COMPRAS_RECEPCION_ITEMS " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                        "AND REGISTRO = @REGISTRO", trs.Connection, trs)
   cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
   cmd.Parameters.AddWithValue("@REGISTRO", registro)
   cmd.ExecuteNonQuery()
  End Using
 End Sub
End Class
