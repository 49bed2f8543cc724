' Creates and seeds TIPOS_FORMATO_IMPRESION_RECIBO_X, which pairs each
' TiposFormatoImpresionRecibosX value with a description. CREATE makes the table in the caller's
' transaction and then calls INICIALIZA, which clears it and inserts the two print formats through
' INSERT. SELECT_DESCRIPCION opens its own connection and passes the type as a parameter.
Imports System.Data.SqlClient

Public Class oTIPOS_FORMATO_IMPRESION_RECIBO_X

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sSQL As String =
         "CREATE TABLE TIPOS_FORMATO_IMPRESION_RECIBO_X (
         TIPO TINYINT NOT NULL, 
         DESCRIPCION NVARCHAR(50), 
         CONSTRAINT PK_TTIPOS_FORMATO_IMPRESION_RECIBO_X PRIMARY KEY (TIPO))"
      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      INICIALIZA(trs)

   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As mTiposGeneral.TiposFormatoImpresionRecibosX, ByVal descripcion As String)

      Using cmd As New SqlCommand("INSERT INTO TIPOS_FORMATO_IMPRESION_RECIBO_X (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
         ' AddWithValue sends the enum's underlying integer into the TINYINT TIPO column, so any
         ' value stored here must fit in the range 0 to 255.
         cmd.Parameters.AddWithValue("@TIPO", tipo)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion) : cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposFormatoImpresionRecibosX) As String

      Dim dr As SqlDataReader
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_FORMATO_IMPRESION_RECIBO_X " &
                                     "WHERE TIPO = @TIPO", cn)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            dr = cmd.ExecuteReader

            ' The result of Read is not checked, so a type with no row makes the column access
            ' throw rather than return an empty string.
            dr.Read()
            SELECT_DESCRIPCION = dr("descripcion").ToString()
            dr.Close()

         End Using
      End Using

   End Function

   Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)

      ' Clearing the table first makes reseeding repeatable; the two INSERT calls below are the
      ' whole set the table ends up with.
      Using cmd As New SqlCommand("DELETE FROM TIPOS_FORMATO_IMPRESION_RECIBO_X", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      INSERT(trs, mTiposGeneral.TiposFormatoImpresionRecibosX.A4NormalCrystal, "HOJA LISA A4")
      INSERT(trs, mTiposGeneral.TiposFormatoImpresionRecibosX.TiqueRollo80mm, "ROLLO 80mm")

   End Sub

End Class
