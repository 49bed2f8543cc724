' Stores the tax lines of a sales invoice draft in BORRADOR_VENTAS_FACTURAS_IMPUESTOS, and tags
' each row with mDB.REGISTRO_CUIT and the draft's REGISTRO. CREATE builds the table and its index.
' The dataset INSERT walks the draft's tax rows and hands each one to the row INSERT, which runs
' the parameterised statement. DELETE clears every line of one draft. All of them work on the
' caller's SqlTransaction and its connection, so their effects commit or roll back with the rest
' of the caller's work. The table has no primary key, so inserting a draft twice without a DELETE
' in between leaves duplicate lines.
Option Explicit On 

Imports System.Data.SqlClient

Public Class oBORRADOR_VENTAS_FACTURAS_IMPUESTOS

   ''' <summary>
   ''' Both statements run on the caller's transaction, so a rollback undoes both. The index is
   ''' created second because it refers to the new table.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      Dim sSQL As String
      sSQL = "CREATE TABLE BORRADOR_VENTAS_FACTURAS_IMPUESTOS (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           REGISTRO INTEGER NOT NULL, 
                           RENGLON SMALLINT, 
                           TIPO_DETERMINACION TINYINT, 
                           CODIGO SMALLINT, 
                           DESCRIPCION NVARCHAR(30), 
                           TIPO_IMPUESTO TINYINT, 
                           TIPO_JURISDICCION_IIBB SMALLINT, 
                           JURISDICCION_MUNICIPAL NVARCHAR(40), 
                           PORCENTAJE_IVA REAL, 
                           BASE_IMPONIBLE MONEY, 
                           ALICUOTA REAL, 
                           IMPORTE MONEY,
                           CODIGO_PERCEPCION_IIBB_MISIONES SMALLINT,
                           CODIGO_REGIMEN NVARCHAR(10))"
      Using cm As New SqlCommand(sSQL, trs.Connection, trs)
         cm.ExecuteNonQuery()
      End Using

      ' The index starts with REGISTRO_CUIT and REGISTRO, the same pair DELETE filters on. It then
      ' adds CODIGO and CODIGO_REGIMEN, so it can also serve lookups by tax code within a draft.
      Using cmIndex As New SqlCommand("CREATE INDEX IX_BORRADOR_VENTAS_FACTURAS_IMPUESTOS_REGISTRO_CUIT_REGISTRO ON BORRADOR_VENTAS_FACTURAS_IMPUESTOS (REGISTRO_CUIT, REGISTRO, CODIGO, CODIGO_REGIMEN)", trs.Connection, trs)
         cmIndex.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Inserts one table row for each row of the dataset's VENTAS_FACTURAS_IMPUESTOS table, all
   ''' under the same registro. An empty table inserts nothing. If a row fails, the exception leaves
   ''' the loop, and the rows already written stay in the transaction for the caller to commit or
   ''' roll back.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal dsVENTAS_FACTURAS As DataSetVENTAS_FACTURAS)
      For Each ventas_facturas_impuestos As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS
         ' CODIGO_PERCEPCION_IIBB_MISIONES is not among the values passed on, because the row
         ' overload always writes that column as NULL.
         INSERT(trs, registro, ventas_facturas_impuestos.RENGLON, ventas_facturas_impuestos.TIPO_DETERMINACION, ventas_facturas_impuestos.CODIGO, ventas_facturas_impuestos.DESCRIPCION, ventas_facturas_impuestos.TIPO_IMPUESTO,
                ventas_facturas_impuestos.TIPO_JURISDICCION_IIBB, ventas_facturas_impuestos.JURISDICCION_MUNICIPAL, ventas_facturas_impuestos.PORCENTAJE_IVA, ventas_facturas_impuestos.BASE_IMPONIBLE,
                ventas_facturas_impuestos.ALICUOTA, ventas_facturas_impuestos.IMPORTE, ventas_facturas_impuestos.CODIGO_REGIMEN)
      Next
   End Sub

   ''' <summary>
   ''' codigo, tipo_jurisdiccion_iibb and porcentaje_iva are typed Object so that a caller can pass
   ''' DBNull.Value for them. The other arguments are typed values and are sent as given.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal tipo_determinacion As mTiposGeneral.TiposDeterminacionImpuestoVentaENUM, ByVal codigo As Object, ByVal descripcion As String, ByVal tipo_impuesto As mTiposGeneral.TiposImpuestosENUM,
                            ByVal tipo_jurisdiccion_iibb As Object, ByVal jurisdiccion_municipal As String, ByVal porcentaje_iva As Object, ByVal base_imponible As Decimal,
                            ByVal alicuota As Single, ByVal importe As Decimal, ByVal codigo_regimen As String)
      Using cm As New SqlCommand("INSERT INTO BORRADOR_VENTAS_FACTURAS_IMPUESTOS 
                                   (
                                   REGISTRO_CUIT, 
                                   REGISTRO, 
                                   RENGLON, 
                                   TIPO_DETERMINACION, 
                                   CODIGO, 
                                   DESCRIPCION, 
                                   TIPO_IMPUESTO, 
                                   TIPO_JURISDICCION_IIBB, 
                                   JURISDICCION_MUNICIPAL, 
                                   PORCENTAJE_IVA, 
                                   BASE_IMPONIBLE, 
                                   ALICUOTA, 
                                   IMPORTE,
                                   CODIGO_PERCEPCION_IIBB_MISIONES,
                                   CODIGO_REGIMEN) VALUES 
                                   (
                                   @REGISTRO_CUIT, 
                                   @REGISTRO, 
                                   @RENGLON, 
                                   @TIPO_DETERMINACION, 
                                   @CODIGO, 
                                   @DESCRIPCION, 
                                   @TIPO_IMPUESTO, 
                                   @TIPO_JURISDICCION_IIBB, 
                                   @JURISDICCION_MUNICIPAL, 
                                   @PORCENTAJE_IVA, 
                                   @BASE_IMPONIBLE, 
                                   @ALICUOTA, 
                                   @IMPORTE,
                                   @CODIGO_PERCEPCION_IIBB_MISIONES,
                                   @CODIGO_REGIMEN)", trs.Connection, trs)
         ' The CUIT key comes from mDB, not from the arguments, so rows are stored under whichever
         ' CUIT is current when the call runs.
         cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cm.Parameters.AddWithValue("@REGISTRO", registro)
         cm.Parameters.AddWithValue("@RENGLON", renglon)
         ' The enum arguments reach SQL Server as their underlying numeric values, which is what
         ' the TINYINT columns hold.
         cm.Parameters.AddWithValue("@TIPO_DETERMINACION", tipo_determinacion)
         cm.Parameters.AddWithValue("@CODIGO", codigo)
         cm.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         cm.Parameters.AddWithValue("@TIPO_IMPUESTO", tipo_impuesto)
         cm.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", tipo_jurisdiccion_iibb)
         cm.Parameters.AddWithValue("@JURISDICCION_MUNICIPAL", jurisdiccion_municipal)
         ' Two inputs mean no percentage and are stored as NULL: DBNull.Value and Single.MinValue.
         ' For example, 21 is stored as 21, and either of those two becomes NULL. The DBNull test
         ' must come first because CSng cannot convert DBNull.Value and would throw.
         If Not porcentaje_iva Is DBNull.Value Then
            If CSng(porcentaje_iva) <> Single.MinValue Then
               cm.Parameters.AddWithValue("@PORCENTAJE_IVA", porcentaje_iva)
            Else
               cm.Parameters.AddWithValue("@PORCENTAJE_IVA", DBNull.Value)
            End If
         Else
            cm.Parameters.AddWithValue("@PORCENTAJE_IVA", DBNull.Value)
         End If
         cm.Parameters.AddWithValue("@BASE_IMPONIBLE", base_imponible)
         cm.Parameters.AddWithValue("@ALICUOTA", alicuota)
         cm.Parameters.AddWithValue("@IMPORTE", importe)
         ' This column is always NULL when written here, because no argument supplies it.
         cm.Parameters.AddWithValue("@CODIGO_PERCEPCION_IIBB_MISIONES", DBNull.Value)
         cm.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)

         cm.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Removes every tax line of one draft under the current CUIT. A draft with no lines deletes
   ''' nothing and raises no error.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Using cm As New SqlCommand("DELETE FROM BORRADOR_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cm.Parameters.AddWithValue("@REGISTRO", registro)
         cm.ExecuteNonQuery()
      End Using
   End Sub

End Class
