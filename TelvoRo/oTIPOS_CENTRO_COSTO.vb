' Keeps the TIPOS_CENTRO_COSTO lookup table, one row per TiposCentroCostoENUM value keyed by TIPO,
' matched to the enum. CREATE builds the table and at once seeds it through INICIALIZA, which
' empties it and re-adds the two known types via INSERT. All of this runs on the caller's
' transaction, so a rollback undoes the whole setup. The two SELECT functions each read one column
' back for a given type over their own short-lived connection, outside any caller transaction.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient

Public Class oTIPOS_CENTRO_COSTO
   ''' <summary>
   ''' CREATE TABLE
   ''' </summary>
   Public Overloads Shared Sub [CREATE](trs As SqlClient.SqlTransaction)
      ' TIPO is TINYINT, so only enum values from 0 to 255 can be stored; a DESCRIPCION over 50 or
      ' COMENTARIOS over 512 characters is rejected by the server.
      Dim sQry = "CREATE TABLE TIPOS_CENTRO_COSTO (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(512), CONSTRAINT PK_TIPOS_CENTRO_COSTO PRIMARY KEY (TIPO))"
      Using oCmd As New SqlClient.SqlCommand(sQry, trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using
      INICIALIZA(trs)
   End Sub

   ''' <summary>
   ''' Insert
   ''' </summary>
   ''' <param name="tipo"></param>
   ''' <param name="descripcion"></param>
   ''' <param name="comentarios"></param>
   ''' <param name="trs"></param>
   Overloads Shared Sub INSERT(trs As SqlClient.SqlTransaction, ByVal tipo As TiposCentroCostoENUM, descripcion As String, comentarios As String)
      ' TIPO is the primary key, so inserting a type that already has a row raises a SqlException
      ' inside the caller's transaction.
      Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CENTRO_COSTO (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
         oCmd.Parameters.AddWithValue("@TIPO", tipo)
         oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         oCmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
         oCmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' DESCRIPCION
   ''' </summary>
   ''' <param name="tipo"></param>
   ''' <returns></returns>
   Overloads Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCentroCostoENUM) As String
      Dim res As String
      Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         ' The enum's numeric value is appended to the query as text. Read's result is not
         ' checked, so a type with no row makes the Item access throw; a NULL DESCRIPCION comes
         ' back as an empty string.
         Using oCmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_CENTRO_COSTO WHERE TIPO = " & tipo, oCnn)
            Dim odr = oCmd.ExecuteReader
            odr.Read()
            res = odr.Item("descripcion").ToString
            odr.Close()
         End Using
      End Using
      Return res
   End Function

   ''' <summary>
   ''' COMENTARIOS
   ''' </summary>
   ''' <param name="tipo"></param>
   ''' <returns></returns>
   Overloads Shared Function SELECT_COMENTARIOS(ByVal tipo As TiposCentroCostoENUM) As String
      Dim res As String
      Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         Using oCmd As New SqlCommand("SELECT COMENTARIOS FROM TIPOS_CENTRO_COSTO WHERE TIPO = " & tipo, oCnn)
            Dim odr = oCmd.ExecuteReader
            odr.Read()
            ' Reads by ordinal 0, the only column selected; the missing-row and NULL behaviour is
            ' the same as in SELECT_DESCRIPCION.
            res = odr.Item(0).ToString
            odr.Close()
         End Using
      End Using
      Return res
   End Function

   Overloads Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
      ' Deleting first lets this reset a populated table to exactly the two rows below without
      ' primary-key clashes; when called from CREATE, the delete finds nothing.
      Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CENTRO_COSTO", trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using
      INSERT(trs, TiposCentroCostoENUM.Operacion, "COSTO DE OPERACION", "Erogaciones destinadas al sector de comercilización, administracion y otros afines no de producción.")
      INSERT(trs, TiposCentroCostoENUM.Produccion, "CENTRO DE PRODUCCION", "Toda erogación destinada a producción y cuyo valor integrará el costo unitario del bien producido.")
   End Sub
End Class
