' Holds two lookup-table classes that follow the same pattern, one for purchase-voucher accounting
' postings and one for tax postings, each keyed by its own enum. In each class, CREATE builds a
' TINYINT-keyed table and calls INICIALIZA, which deletes every row and re-inserts a single fixed
' row through INSERT on the caller's transaction. Each SELECT_DESCRIPCION opens its own connection
' and reads the description for one type. The two classes share no state and never call each
' other.
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Public Class oTIPOS_IMPUTACION_CONTABLE_VALES_COMPRA

   ''' <summary>
   ''' CREATE TABLE
   ''' </summary>
   Public Overloads Shared Sub [CREATE](trs As SqlClient.SqlTransaction)
      ' DESCRIPCION allows 50 characters and COMENTARIOS 255; TIPO as TINYINT accepts 0–255.
      Dim sQry = "CREATE TABLE TIPOS_IMPUTACION_CONTABLE_VALES_COMPRA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(255), CONSTRAINT PK_TIPOS_IMPUTACION_CONTABLE_VALES_COMPRA PRIMARY KEY (TIPO))"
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
   Overloads Shared Sub INSERT(trs As SqlClient.SqlTransaction, ByVal tipo As TiposImputacionContableValesCompraENUM, descripcion As String,
                               comentarios As String)
      ' Inserting a TIPO that already has a row violates the primary key and raises a
      ' SqlException.
      Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_IMPUTACION_CONTABLE_VALES_COMPRA (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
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
   Overloads Shared Function SELECT_DESCRIPCION(tipo As TiposImputacionContableValesCompraENUM) As String
      Dim res As String
      Using oCnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         ' CByte turns the enum into its byte value before it is concatenated, so a value outside
         ' 0–255 raises an OverflowException before the query runs, matching the TINYINT key
         ' range.
         Using oCmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_IMPUTACION_CONTABLE_VALES_COMPRA WHERE TIPO = " & CByte(tipo), oCnn)
            Dim odr = oCmd.ExecuteReader
            ' Read's result is not checked: a type with no row makes the Item access throw, while
            ' a NULL DESCRIPCION becomes an empty string.
            odr.Read()
            res = odr.Item("DESCRIPCION").ToString
            odr.Close()
         End Using
      End Using
      Return res
   End Function

   Overloads Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
      ' The delete runs before the insert so that a repeated reset cannot hit the primary key;
      ' afterwards only ValesCompraEmitidos has a row.
      Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_IMPUTACION_CONTABLE_VALES_COMPRA", trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using

      oTIPOS_IMPUTACION_CONTABLE_VALES_COMPRA.INSERT(trs, TiposImputacionContableValesCompraENUM.ValesCompraEmitidos, "VALES DE COMPRAS",
                                                     "Cuenta para acreditar el pasivo vales de compra emtidos.")
   End Sub

End Class

Public Class oTIPOS_IMPUTACION_CONTABLE_IMPUESTOS

   ''' <summary>
   ''' CREATE TABLE
   ''' </summary>
   Public Overloads Shared Sub [CREATE](trs As SqlClient.SqlTransaction)
      ' Same layout as TIPOS_IMPUTACION_CONTABLE_VALES_COMPRA: a TINYINT key, a 50-character
      ' description and a 255-character comment.
      Dim sQry = "CREATE TABLE TIPOS_IMPUTACION_CONTABLE_IMPUESTOS (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(255), CONSTRAINT PK_TIPOS_IMPUTACION_CONTABLE_IMPUESTOS PRIMARY KEY (TIPO))"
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
   Overloads Shared Sub INSERT(trs As SqlClient.SqlTransaction, ByVal tipo As TiposImputacionContableImpuestosENUM, descripcion As String,
                               comentarios As String)
      ' The enum is bound by AddWithValue, so its SQL type follows the enum's underlying type; a
      ' duplicate TIPO raises a SqlException.
      Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_IMPUTACION_CONTABLE_IMPUESTOS (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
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
   Overloads Shared Function SELECT_DESCRIPCION(tipo As TiposImputacionContableImpuestosENUM) As String
      Dim res As String
      Using oCnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         ' CByte limits the value to 0–255 and throws an OverflowException outside that range
         ' before any query is sent; the byte is then appended as text.
         Using oCmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_IMPUTACION_CONTABLE_IMPUESTOS WHERE TIPO = " & CByte(tipo), oCnn)
            Dim odr = oCmd.ExecuteReader
            ' An unseeded type has no row, so the unchecked Read leaves the reader without data
            ' and the Item access throws.
            odr.Read()
            res = odr.Item("DESCRIPCION").ToString
            odr.Close()
         End Using
      End Using
      Return res
   End Function

   Overloads Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
      ' Clearing the table first leaves Acreedor as its only row once this returns.
      Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_IMPUTACION_CONTABLE_IMPUESTOS", trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using

      oTIPOS_IMPUTACION_CONTABLE_IMPUESTOS.INSERT(trs, TiposImputacionContableImpuestosENUM.Acreedor, "ACREEDOR",
                                                  "Cuenta del pasivo.")
   End Sub

End Class
