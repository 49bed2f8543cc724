' Stores the tax lines of a sales order in VENTAS_PEDIDOS_IMPUESTOS and supplies a query that
' reads them together with their tax type description and province name. Writes run on the
' caller's SqlTransaction, with REGISTRO_CUIT taken from the value in scope. INSERT copies every
' row of the typed dataset's VENTAS_PEDIDOS_IMPUESTOS table as given, and DELETE removes all tax
' lines of one order at once, so an order's taxes are written as a whole set rather than line by
' line.
Imports System.Data.SqlClient
Public Class oVENTAS_PEDIDOS_IMPUESTOS

   ''' <summary>
   ''' The LEFT JOINs keep tax lines whose TIPO_IMPUESTO or TIPO_JURISDICCION_IIBB has no match in
   ''' the lookup tables, returning NULL for DESCRIPCION_TIPO_IMPUESTO or NOMBRE_PROVINCIA. The
   ''' string has no WHERE clause, so any filtering by order is left to the code that uses it.
   ''' </summary>
   Public Shared SQL As String = "SELECT VENTAS_PEDIDOS_IMPUESTOS.*,
                                  TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA,
                                  TIPOS_IMPUESTO.DESCRIPCION AS DESCRIPCION_TIPO_IMPUESTO
                                  FROM VENTAS_PEDIDOS_IMPUESTOS 
                                  LEFT JOIN TIPOS_IMPUESTO ON TIPOS_IMPUESTO.TIPO = VENTAS_PEDIDOS_IMPUESTOS.TIPO_IMPUESTO 
                                  LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = VENTAS_PEDIDOS_IMPUESTOS.TIPO_JURISDICCION_IIBB"

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      ' No primary key is declared, and NUMERO_LOCAL and RENGLON accept NULL, so the database
      ' itself does not stop duplicate lines for an order.
      Dim sSql = "CREATE TABLE VENTAS_PEDIDOS_IMPUESTOS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT, REGISTRO INTEGER NOT NULL, RENGLON SMALLINT," &
                 " TIPO_DETERMINACION TINYINT, CODIGO SMALLINT, DESCRIPCION NVARCHAR(30), TIPO_IMPUESTO TINYINT," &
                 " TIPO_JURISDICCION_IIBB SMALLINT, JURISDICCION_MUNICIPAL NVARCHAR(40), PORCENTAJE_IVA REAL," &
                 " BASE_IMPONIBLE MONEY, ALICUOTA REAL, IMPORTE MONEY)"
      Using Cmd As New SqlCommand(sSql, trs.Connection, trs)
         Cmd.ExecuteNonQuery()
      End Using

      ' A non-unique index on the same three columns that DELETE filters by, so removing or
      ' reading one order's taxes does not need to scan the whole table.
      Using Cmd As New SqlCommand("CREATE INDEX IX_VENTAS_PEDIDOS_IMPUESTOS_REGISTRO_CUIT_REGISTRO ON VENTAS_PEDIDOS_IMPUESTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)",
                                  trs.Connection, trs)
         Cmd.ExecuteNonQuery()
      End Using
   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dsVENTAS_PEDIDOS As DataSetVENTAS_PEDIDOS)

      ' Runs one INSERT per dataset row, taking RENGLON from the row rather than computing it, so
      ' line numbering is whatever the dataset already holds.
      For Each Rw As DataSetVENTAS_PEDIDOS.VENTAS_PEDIDOS_IMPUESTOSRow In dsVENTAS_PEDIDOS.VENTAS_PEDIDOS_IMPUESTOS
         Using CmdItem As New SqlCommand("INSERT INTO VENTAS_PEDIDOS_IMPUESTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, TIPO_DETERMINACION, CODIGO, DESCRIPCION," &
                                         " TIPO_IMPUESTO, TIPO_JURISDICCION_IIBB, JURISDICCION_MUNICIPAL, PORCENTAJE_IVA, BASE_IMPONIBLE, ALICUOTA, IMPORTE)" &
                                         " VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @TIPO_DETERMINACION, @CODIGO, @DESCRIPCION," &
                                         " @TIPO_IMPUESTO, @TIPO_JURISDICCION_IIBB, @JURISDICCION_MUNICIPAL, @PORCENTAJE_IVA, @BASE_IMPONIBLE, @ALICUOTA, @IMPORTE)",
                                         trs.Connection, trs)
            CmdItem.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CmdItem.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CmdItem.Parameters.AddWithValue("@REGISTRO", registro)
            CmdItem.Parameters.AddWithValue("@RENGLON", Rw.RENGLON)
            CmdItem.Parameters.AddWithValue("@TIPO_DETERMINACION", Rw.TIPO_DETERMINACION)
            CmdItem.Parameters.AddWithValue("@CODIGO", Rw.CODIGO)
            CmdItem.Parameters.AddWithValue("@DESCRIPCION", Rw.DESCRIPCION)
            CmdItem.Parameters.AddWithValue("@TIPO_IMPUESTO", Rw.TIPO_IMPUESTO)
            CmdItem.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", Rw.TIPO_JURISDICCION_IIBB)
            CmdItem.Parameters.AddWithValue("@JURISDICCION_MUNICIPAL", Rw.JURISDICCION_MUNICIPAL)
            If Rw.PORCENTAJE_IVA IsNot DBNull.Value Then
               CmdItem.Parameters.AddWithValue("@PORCENTAJE_IVA", Rw.PORCENTAJE_IVA)
            Else
               CmdItem.Parameters.AddWithValue("@PORCENTAJE_IVA", DBNull.Value)
            End If
            CmdItem.Parameters.AddWithValue("@BASE_IMPONIBLE", Rw.BASE_IMPONIBLE)
            CmdItem.Parameters.AddWithValue("@ALICUOTA", Rw.ALICUOTA)
            CmdItem.Parameters.AddWithValue("@IMPORTE", Rw.IMPORTE)
            CmdItem.ExecuteNonQuery()
         End Using
      Next

   End Sub

   Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
      ' Since the table has no key, writing an order's taxes again through INSERT without first
      ' running this would leave the old lines beside the new ones.
      Using Cmd As New SqlCommand("DELETE FROM VENTAS_PEDIDOS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL" &
                                          " AND REGISTRO = @REGISTRO", trs.Connection, trs)
         Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         Cmd.Parameters.AddWithValue("@REGISTRO", registro)
         Cmd.ExecuteNonQuery()
      End Using
   End Sub

End Class
