' Keeps the TIPOS_CUENTA_TESORERIA lookup table, describing each TiposCuentaTesoreriaENUM treasury
' account type, such as cash, cheques, bank accounts and withholdings. CREATE builds the table and
' seeds it via INICIALIZA, which empties it and inserts six fixed rows through INSERT, all on the
' caller's transaction. SELECT_DESCRIPCION fetches one description with a parameterised query on
' its own connection.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient

Public Class oTIPOS_CUENTA_TESORERIA
   ''' <summary>
   ''' CREATE TABLE
   ''' </summary>
   Public Overloads Shared Sub [CREATE](trs As SqlClient.SqlTransaction)
      ' TIPO is a TINYINT primary key; COMENTARIOS is capped at 255 characters, and longer text is
      ' rejected by the server.
      Dim sQry = "CREATE TABLE TIPOS_CUENTA_TESORERIA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(255), CONSTRAINT PK_TIPOS_CUENTA_TESORERIA PRIMARY KEY (TIPO))"
      Using oCmd As New SqlClient.SqlCommand(sQry, trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using
      INICIALIZA(trs)
   End Sub

   ''' <summary>
   ''' Insert
   ''' </summary>
   ''' <param name="trs"></param>
   ''' <param name="tipo"></param>
   ''' <param name="descripcion"></param>
   ''' <param name="comentarios"></param>
   Overloads Shared Sub INSERT(trs As SqlClient.SqlTransaction, ByVal tipo As TiposCuentaTesoreriaENUM, descripcion As String, comentarios As String)
      ' The enum is bound through AddWithValue, so its SQL type is inferred from the enum's
      ' underlying integer type; a duplicate TIPO raises a SqlException.
      Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CUENTA_TESORERIA (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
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
   Overloads Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCuentaTesoreriaENUM) As String
      Dim res As String
      Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         Using oCmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_CUENTA_TESORERIA WHERE TIPO = @TIPO", oCnn)
            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            ' With no matching row ExecuteScalar returns Nothing, and ToString throws; a NULL
            ' DESCRIPCION returns DBNull, whose ToString is an empty string.
            res = oCmd.ExecuteScalar.ToString
         End Using
      End Using
      Return res
   End Function

   Overloads Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
      ' Clears all rows first, so the six inserts below cannot clash with existing keys and the
      ' table ends with exactly these types.
      Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CUENTA_TESORERIA", trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using
      ' Only the six members listed here get rows, so SELECT_DESCRIPCION finds no row for any
      ' other enum value.
      INSERT(trs, TiposCuentaTesoreriaENUM.Genérica, "EFECTIVO Y OTROS VALORES", "Dinero en efectivo en moneda local o u otros similares")
      INSERT(trs, TiposCuentaTesoreriaENUM.ChequesTerceros, "CHEQUES DE TERCEROS", "Cheques de terceros")
      INSERT(trs, TiposCuentaTesoreriaENUM.ChequeraPropia, "CHEQUERA PROPIA", "Chequera propia")
      INSERT(trs, TiposCuentaTesoreriaENUM.BancoCuentaCorriente, "BANCO CTA CTE", "Cuenta corriente bancaria")
      INSERT(trs, TiposCuentaTesoreriaENUM.RetencionesPracticadas, "RETENCIONES PRACTICADAS", "Retenciones practicadas por pago a proveedores")
      INSERT(trs, TiposCuentaTesoreriaENUM.RetencionesSufridas, "RETENCIONES SUFRIDAS", "Retenciones sufridas por cobros a clientes")
   End Sub
End Class
