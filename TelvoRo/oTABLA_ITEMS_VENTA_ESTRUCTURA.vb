' Keeps TABLA_ITEMS_VENTA_ESTRUCTURA rows, each linking a CODIGO to a CODIGO_MATERIA_PRIMA with a
' CANTIDAD. The SQL property gives a select joined to TABLA_ITEMS_VENTA, the writes run on a
' caller-supplied SqlTransaction, and EXISTE and SELECT_CANTIDAD read on their own connection.
' Every statement except SQL is scoped by the shared REGISTRO_CUIT value. INSERT fails on a pair
' already stored, so EXISTE tells whether INSERT or UPDATE applies.
Imports System.Data.SqlClient
Public Class oTABLA_ITEMS_VENTA_ESTRUCTURA
 Public Shared ReadOnly Property SQL() As String
  Get
   ' The INNER JOIN is on CODIGO_MATERIA_PRIMA, so DESCRIPCION and UNIDAD_MEDIDA describe the
   ' CODIGO_MATERIA_PRIMA item, not the CODIGO item, and rows whose CODIGO_MATERIA_PRIMA has no
   ' TABLA_ITEMS_VENTA row under the same REGISTRO_CUIT are left out. The text has no WHERE
   ' clause.
   Return "SELECT TABLA_ITEMS_VENTA_ESTRUCTURA.*, " & _
          "TABLA_ITEMS_VENTA.DESCRIPCION AS DESCRIPCION, " & _
          "TABLA_ITEMS_VENTA.UNIDAD_MEDIDA " & _
          "FROM TABLA_ITEMS_VENTA_ESTRUCTURA " & _
          "INNER JOIN TABLA_ITEMS_VENTA " & _
          "ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = TABLA_ITEMS_VENTA_ESTRUCTURA.REGISTRO_CUIT " & _
          "AND TABLA_ITEMS_VENTA.CODIGO = TABLA_ITEMS_VENTA_ESTRUCTURA.CODIGO_MATERIA_PRIMA"
  End Get
 End Property

 ''' <summary>
 ''' The primary key over REGISTRO_CUIT, CODIGO and CODIGO_MATERIA_PRIMA allows one CANTIDAD per
 ''' pair; an existing table makes the statement fail.
 ''' </summary>
 Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
  Dim sSQL As String = "CREATE TABLE TABLA_ITEMS_VENTA_ESTRUCTURA " & _
                       "(REGISTRO_CUIT INTEGER NOT NULL, " & _
                       "CODIGO NVARCHAR(12) NOT NULL, " & _
                       "CODIGO_MATERIA_PRIMA NVARCHAR(12) NOT NULL, " & _
                       "CANTIDAD FLOAT, " & _
                       "CONSTRAINT PK_TABLA_ITEMS_VENTA_ESTRUCTURA PRIMARY KEY (REGISTRO_CUIT, CODIGO, CODIGO_MATERIA_PRIMA))"
  Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
   cmd.ExecuteNonQuery()
  End Using
 End Sub

 ''' <summary>
 ''' A pair already stored raises a primary-key violation through ExecuteNonQuery.
 ''' </summary>
 Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal codigo_materia_prima As String, ByVal cantidad As Decimal)
  Using cmd As New SqlClient.SqlCommand("INSERT INTO TABLA_ITEMS_VENTA_ESTRUCTURA " & _
                                        "(REGISTRO_CUIT, CODIGO, CODIGO_MATERIA_PRIMA, CANTIDAD)" & _
                                        "VALUES " & _
                                        "(@REGISTRO_CUIT, @CODIGO, @CODIGO_MATERIA_PRIMA, @CANTIDAD)", trs.Connection, trs)
   cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
   cmd.Parameters.AddWithValue("@CODIGO", codigo)
   cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_prima)
   cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
   cmd.ExecuteNonQuery()
  End Using
 End Sub

 ''' <summary>
 ''' Changes only CANTIDAD; a pair that is not stored updates zero rows and raises no error.
 ''' </summary>
 Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal codigo_materia_prima As String, ByVal cantidad As Decimal)
  Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA_ESTRUCTURA " & _
                                        "SET " & _
                                        "CANTIDAD = @CANTIDAD " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                        "AND CODIGO = @CODIGO " & _
                                        "AND CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA", trs.Connection, trs)
   cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
   cmd.Parameters.AddWithValue("@CODIGO", codigo)
   cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_prima)
   cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
   cmd.ExecuteNonQuery()
  End Using
 End Sub

 ''' <summary>
 ''' Removes one pair; other CODIGO_MATERIA_PRIMA rows of the same CODIGO stay.
 ''' </summary>
 Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal codigo_materia_prima As String)
  Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_ESTRUCTURA " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                        "AND CODIGO = @CODIGO " & _
                                        "AND CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA", trs.Connection, trs)
   cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
   cmd.Parameters.AddWithValue("@CODIGO", codigo)
   cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_prima)
   cmd.ExecuteNonQuery()
  End Using
 End Sub

 ''' <summary>
 ''' COUNT(*) always returns one integer row, so unlike SELECT_CANTIDAD this works when nothing
 ''' matches; the primary key limits the count to 0 or 1.
 ''' </summary>
 Public Shared Function EXISTE(ByVal codigo As String, ByVal codigo_materia_prima As String) As Boolean
  Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
   cnn.Open()
   Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ESTRUCTURA " & _
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                         "AND CODIGO = @CODIGO " & _
                                         "AND CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA", cnn)
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@CODIGO", codigo)
    cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_prima)
    If CInt(cmd.ExecuteScalar()) > 0 Then
     EXISTE = True
    Else
     EXISTE = False
    End If
   End Using
  End Using
 End Function

 ''' <summary>
 ''' CANTIDAD is FLOAT, so the Double from ExecuteScalar is converted with CDec, e.g. a stored 2.5
 ''' returns 2.5D; the pair must exist and hold a CANTIDAD for the conversion to succeed.
 ''' </summary>
 Public Shared Function SELECT_CANTIDAD(ByVal codigo As String, ByVal codigo_materia_prima As String) As Decimal
  Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
   cnn.Open()
   Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM TABLA_ITEMS_VENTA_ESTRUCTURA " & _
                                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                         "AND CODIGO = @CODIGO " & _
                                         "AND CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA", cnn)
    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
    cmd.Parameters.AddWithValue("@CODIGO", codigo)
    cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_prima)
    Return CDec(cmd.ExecuteScalar())
   End Using
  End Using
 End Function

 ''' <summary>
 ''' Renames CODIGO in every structure row of the current REGISTRO_CUIT; CODIGO_MATERIA_PRIMA values
 ''' equal to codigo_viejo are not changed. If codigo_nuevo already has a row with the same
 ''' CODIGO_MATERIA_PRIMA, the update hits the primary key and fails.
 ''' </summary>
 Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)
  Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA_ESTRUCTURA SET " & _
                                        "CODIGO = @CODIGO_NUEVO " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                        "AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
   cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
   cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
   cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
   cmd.ExecuteNonQuery()
  End Using
 End Sub
End Class
