' Maintains the TIPOS_CLAUSULA_CHEQUE lookup table of cheque clauses, keyed by
' TiposClausulaChequeENUM. CREATE makes the table and seeds it via INICIALIZA, which deletes every
' row and inserts the four fixed clauses through INSERT within the caller's transaction.
' SELECT_DESCRIPCION reads a description back on its own connection, outside that transaction.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient

Public Class oTIPOS_CLAUSULA_CHEQUE
   ''' <summary>
   ''' CREATE TABLE
   ''' </summary>
   Public Overloads Shared Sub [CREATE](trs As SqlClient.SqlTransaction)
      ' DESCRIPCION allows only 40 characters, fewer than the sibling tables allow, and every
      ' seeded label must fit; for example, "NO A LA ORDEN C/CRUZAMIENTO" uses 27.
      Dim sQry = "CREATE TABLE TIPOS_CLAUSULA_CHEQUE (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(40), CONSTRAINT PK_TIPOS_CLAUSULA_CHEQUE PRIMARY KEY (TIPO))"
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
   Overloads Shared Sub INSERT(trs As SqlClient.SqlTransaction, ByVal tipo As TiposClausulaChequeENUM, descripcion As String)
      ' A duplicate tipo violates PK_TIPOS_CLAUSULA_CHEQUE and raises a SqlException.
      Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CLAUSULA_CHEQUE (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
         oCmd.Parameters.AddWithValue("@TIPO", tipo)
         oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         oCmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' DESCRIPCION
   ''' </summary>
   ''' <param name="tipo"></param>
   ''' <returns></returns>
   Overloads Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposClausulaChequeENUM) As String
      Dim res As String
      Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         ' The enum's number is concatenated into the SQL. A type with no row makes Item throw,
         ' because Read's False result is not checked.
         Using oCmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_CLAUSULA_CHEQUE WHERE TIPO = " & tipo, oCnn)
            Dim odr = oCmd.ExecuteReader
            odr.Read()
            res = odr.Item("descripcion").ToString
            odr.Close()
         End Using
      End Using
      Return res
   End Function

   Overloads Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
      ' The rows are deleted before the inserts, since re-inserting an existing TIPO would violate
      ' the primary key; afterwards exactly the four clauses below exist.
      Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CLAUSULA_CHEQUE", trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using
      INSERT(trs, TiposClausulaChequeENUM.Noestablecido, "NO ESTABLECIDO")
      INSERT(trs, TiposClausulaChequeENUM.Alportado, "AL PORTADOR")
      INSERT(trs, TiposClausulaChequeENUM.Noalaorden, "NO A LA ORDEN C/CRUZAMIENTO")
      INSERT(trs, TiposClausulaChequeENUM.Paraacreditarencuenta, "PARA ACREDITAR EN CUENTA")
   End Sub
End Class
