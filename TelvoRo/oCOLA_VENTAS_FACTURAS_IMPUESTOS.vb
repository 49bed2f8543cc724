' Stores the tax lines of a sales document in a queue table and holds a shared SELECT text that
' reads them back with the province name and the tax-type description attached. CREATE makes the
' table and its index. The dataset INSERT walks the document's tax rows and hands each one to the
' field-level INSERT, and DELETE removes all tax lines of one document. Writes run on the caller's
' transaction and fill REGISTRO_CUIT from the enclosing value, so a DELETE followed by the dataset
' INSERT in the same transaction replaces a document's lines in one step.
Imports System.Data.SqlClient

Public Class oCOLA_VENTAS_FACTURAS_IMPUESTOS

  ''' <summary>
  ''' The LEFT JOINs keep every tax row even when TIPO_IMPUESTO or TIPO_JURISDICCION_IIBB has no
  ''' match, and then NOMBRE_PROVINCIA or DESCRIPCION_TIPO_IMPUESTO is NULL. The text has no WHERE
  ''' or ORDER BY, so as written it returns every row.
  ''' </summary>
  Public Shared SQL As String = "SELECT COLA_VENTAS_FACTURAS_IMPUESTOS.*,
                                  TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA,
                                  TIPOS_IMPUESTO.DESCRIPCION AS DESCRIPCION_TIPO_IMPUESTO
                                  FROM COLA_VENTAS_FACTURAS_IMPUESTOS 
                                  LEFT JOIN TIPOS_IMPUESTO ON TIPOS_IMPUESTO.TIPO = COLA_VENTAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTO 
                                  LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = COLA_VENTAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBB"

  Public Shared Sub CREATE(ByVal trs As SqlTransaction)

    Dim str As String = "CREATE TABLE COLA_VENTAS_FACTURAS_IMPUESTOS (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           NUMERO_LOCAL TINYINT NOT NULL, 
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

    Using cmd As New SqlCommand(str, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

    ' The index is not unique, so inserting the same lines twice stores duplicates.
    Using cmd As New SqlCommand("CREATE INDEX " &
                                "IX_COLA_VENTAS_FACTURAS_IMPUESTOS " &
                                "ON COLA_VENTAS_FACTURAS_IMPUESTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, CODIGO, CODIGO_REGIMEN)", trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Writes every row of ventas_facturas_impuestos with the same numero_local and registro, taking
  ''' renglon and the other fields from the row. If one insert throws, the rows already written stay
  ''' in the transaction until the caller rolls back. An empty table writes nothing.
  ''' </summary>
  Public Shared Sub INSERT(trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dsVENTAS_FACTURAS As DataSetVENTAS_FACTURAS)
    For Each r As DataSetVENTAS_FACTURAS.ventas_facturas_impuestosrow In dsVENTAS_FACTURAS.ventas_facturas_impuestos
      INSERT(trs, numero_local, registro, r.renglon, r.tipo_determinacion, r.codigo, r.descripcion, r.tipo_impuesto, r.tipo_jurisdiccion_iibb, r.jurisdiccion_municipal, r.porcentaje_iva, r.base_imponible, r.alicuota, r.importe, r.codigo_regimen)
    Next
  End Sub

  ''' <summary>
  ''' codigo, tipo_jurisdiccion_iibb and porcentaje_iva are Object, so DBNull.Value can be passed to
  ''' store NULL. The two enum values go into TINYINT columns and must be 0 to 255. descripcion,
  ''' jurisdiccion_municipal and codigo_regimen must fit 30, 40 and 10 characters or the insert
  ''' fails.
  ''' </summary>
  Public Shared Sub INSERT(trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16, ByVal tipo_determinacion As mTiposGeneral.TiposDeterminacionImpuestoVentaENUM, ByVal codigo As Object,
                           ByVal descripcion As String, ByVal tipo_impuesto As mTiposGeneral.TiposImpuestosENUM,
                           ByVal tipo_jurisdiccion_iibb As Object, ByVal jurisdiccion_municipal As String, ByVal porcentaje_iva As Object,
                           ByVal base_imponible As Decimal, ByVal alicuota As Single, ByVal importe As Decimal, ByVal codigo_regimen As String)

    Using cmd As New SqlCommand("INSERT INTO COLA_VENTAS_FACTURAS_IMPUESTOS (
                                   REGISTRO_CUIT, 
                                   NUMERO_LOCAL, 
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
                                   CODIGO_REGIMEN) VALUES (
                                   @REGISTRO_CUIT, 
                                   @NUMERO_LOCAL, 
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
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@RENGLON", renglon)
      cmd.Parameters.AddWithValue("@TIPO_DETERMINACION", tipo_determinacion)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      cmd.Parameters.AddWithValue("@TIPO_IMPUESTO", tipo_impuesto)
      cmd.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", tipo_jurisdiccion_iibb)
      cmd.Parameters.AddWithValue("@JURISDICCION_MUNICIPAL", jurisdiccion_municipal)
      cmd.Parameters.AddWithValue("@PORCENTAJE_IVA", porcentaje_iva)
      cmd.Parameters.AddWithValue("@BASE_IMPONIBLE", base_imponible)
      ' alicuota is Single and lands in REAL, while base_imponible and importe are Decimal and
      ' land in MONEY, which keeps four decimal places.
      cmd.Parameters.AddWithValue("@ALICUOTA", alicuota)
      cmd.Parameters.AddWithValue("@IMPORTE", importe)
      ' CODIGO_PERCEPCION_IIBB_MISIONES is always written as NULL, since no parameter feeds it.
      cmd.Parameters.AddWithValue("@CODIGO_PERCEPCION_IIBB_MISIONES", DBNull.Value)
      cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Removes every tax line of the document, whatever its RENGLON or CODIGO; a document with no
  ''' lines deletes nothing and raises no error.
  ''' </summary>
  Public Shared Sub DELETE(trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

    Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

End Class
