' Maintains the TIPOS_CONTROL_FACTURACION_TIQUES_BASCULA lookup table, keyed by
' TiposControlFacturacionTiquesBasculaENUM. Its two seeded rows label a type CONTROLADO or NO
' CONTROLADO, and their comments explain whether tickets show as uninvoiced. CREATE makes the
' table, then INICIALIZA clears it and adds both rows through INSERT_REMITO on the caller's
' transaction. SELECT_DESCRIPCION and SELECTCOMENTARIOS read one column each over a separate
' connection of their own.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient

Public Class oTIPOS_CONTROL_FACTURACION_TIQUES_BASCULA
   ''' <summary>
   ''' CREATE TABLE
   ''' </summary>
   Public Overloads Shared Sub [CREATE](trs As SqlClient.SqlTransaction)
      ' TINYINT limits TIPO to 0–255; DESCRIPCION holds up to 50 characters and COMENTARIOS up to
      ' 512.
      Dim sQry = "CREATE TABLE TIPOS_CONTROL_FACTURACION_TIQUES_BASCULA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(512), CONSTRAINT PK_TIPOS_CONTROL_FACTURACION_TIQUES_BASCULA PRIMARY KEY (TIPO))"
      Using oCmd As New SqlClient.SqlCommand(sQry, trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using
      INICIALIZA(trs)
   End Sub

   ''' <summary>
   ''' Insert_Remito
   ''' </summary>
   ''' <param name="tipo"></param>
   ''' <param name="descripcion"></param>
   ''' <param name="comentarios"></param>
   ''' <param name="trs"></param>
   Overloads Shared Sub INSERT_REMITO(trs As SqlClient.SqlTransaction, tipo As TiposControlFacturacionTiquesBasculaENUM, descripcion As String, comentarios As String)
      ' This is the class's only insert method, despite its name; a TIPO that already exists
      ' raises a primary-key SqlException.
      Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONTROL_FACTURACION_TIQUES_BASCULA (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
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
   Overloads Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposControlFacturacionTiquesBasculaENUM) As String
      Dim res As String
      Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         ' The enum's numeric value is concatenated into the query. Read's result is not checked,
         ' so an unknown type makes Item throw, while a NULL column yields an empty string.
         Using oCmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONTROL_FACTURACION_TIQUES_BASCULA WHERE TIPO = " & tipo, oCnn)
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
   Overloads Shared Function SELECTCOMENTARIOS(ByVal tipo As TiposControlFacturacionTiquesBasculaENUM) As String
      Dim res As String
      Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         oCnn.Open()
         Using oCmd As New SqlCommand("SELECT COMENTARIOS FROM TIPOS_CONTROL_FACTURACION_TIQUES_BASCULA WHERE TIPO = " & tipo, oCnn)
            Dim odr = oCmd.ExecuteReader
            odr.Read()
            ' Reads ordinal 0, the sole selected column, with the same missing-row behaviour as
            ' SELECT_DESCRIPCION.
            res = odr.Item(0).ToString
            odr.Close()
         End Using
      End Using
      Return res
   End Function

   ''' <summary>
   ''' INICIALIZA
   ''' </summary>
   ''' <param name="trs"></param>
   Overloads Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
      ' Deleting before inserting lets this run on a populated table and leave exactly the two
      ' rows below.
      Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONTROL_FACTURACION_TIQUES_BASCULA", trs.Connection, trs)
         oCmd.ExecuteNonQuery()
      End Using
      ' The stored labels do not repeat the enum member names: FacturaProductor is stored as
      ' CONTROLADO and LiquidacionCompra as NO CONTROLADO, so lookups by enum return these labels.
      INSERT_REMITO(trs, TiposControlFacturacionTiquesBasculaENUM.FacturaProductor, "CONTROLADO",
                    "Aparece en tiques sin facturar hasta que sea imputado en una o más facturas.")
      INSERT_REMITO(trs, TiposControlFacturacionTiquesBasculaENUM.LiquidacionCompra, "NO CONTROLADO",
                  "No aparecerá en tiques sin facturar ni en imputar remitos cuando hace facturas.")
   End Sub
End Class
