' Reads and writes rows of the ASIENTOS_TESORERIA table and keeps its detail tables and the
' oDIARIO_TESORERIA journal in step with them. Every write takes the caller's SqlTransaction and
' runs all its statements on it, while most lookups open their own connection from
' CADENA_CONEXION_SQLSERVER. Each statement is scoped by the shared REGISTRO_CUIT, and a row is
' keyed by that value, a NUMERO_LOCAL and a REGISTRO number. When
' oGT_MODULOS_HABILITADOS.TESORERIA is set, INSERT and UPDATE_REVERTIR_ANULAR post the stored
' imputations to the journal, and UPDATE_ANULAR posts them with debit and credit swapped. For a
' non-voided entry, DELETE_HARD posts that swapped copy and UPDATE posts the swapped copy and then
' the new one. Integer.MinValue and Short.MinValue mark a missing value and are written as NULL.
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

''' <summary>
''' All members are Shared, so the class is used without an instance, and its partial blocks all
''' read the same shared REGISTRO_CUIT, P_NUMERO_LOCAL and USUARIO values.
''' </summary>
Public Class oASIENTOS_TESORERIA

   Public Const VERSION As Integer = 2

#Region "Campos CONST de los Selects Generales"

   ''' <summary>
   ''' Listing query: header columns plus derived columns. IMPORTE_INGRESO and IMPORTE_EGRESO split
   ''' the signed IMPORTE_TOTAL, so -250 gives 0 and 250, while 300 gives 300 and 0. Each SUM_
   ''' column totals IMPORTE_DEBE minus IMPORTE_HABER over the entry's imputations that carry one
   ''' TIPO_MEDIO_PAGO code, 1 through 11 or 99. Debits of 100 and credits of 30 under code 1 give
   ''' SUM_EFECTIVO 70, and no matching imputation gives NULL. Voided entries show 0 in every SUM_
   ''' column and in MONTO_TOTAL. The LEFT JOINs keep entries whose type codes have no lookup row,
   ''' with NULL descriptions.
   ''' </summary>
   Public Shared SQL As String = "SELECT ASIENTOS_TESORERIA.*, " & _
                           "CASE WHEN ANULADO = 1 THEN '√' ELSE '' END AS CARACTER_ANULADO, " & _
                           "TIPOS_MOVIMIENTO_TESORERIA.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO, " & _
                           "TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, " & _
                           "CASE WHEN ASIENTOS_TESORERIA.IMPORTE_TOTAL >= 0 THEN ASIENTOS_TESORERIA.IMPORTE_TOTAL ELSE 0 " & _
                           "END AS IMPORTE_INGRESO, " & _
                           "CASE WHEN ASIENTOS_TESORERIA.IMPORTE_TOTAL < 0 THEN -ASIENTOS_TESORERIA.IMPORTE_TOTAL ELSE 0 " & _
                           "END AS IMPORTE_EGRESO, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 1) " & _
                        "ELSE 0 END AS SUM_EFECTIVO, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 2) " & _
                        "ELSE 0 END AS SUM_TARJETA_DEBITO, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 3) " & _
                        "ELSE 0 END AS SUM_TARJETA_CREDITO, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 4) " & _
                        "ELSE 0 END AS SUM_CHEQUES_TERCEROS, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 5) " & _
                        "ELSE 0 END AS SUM_CHEQUES_PROPIOS, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 6) " & _
                        "ELSE 0 END AS SUM_BANCOS, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 7) " & _
                        "ELSE 0 END AS SUM_RETENCION_IVA_SUFRIDA, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 8) " & _
                        "ELSE 0 END AS SUM_RETENCION_IIBB_SUFRIDA, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 9) " & _
                        "ELSE 0 END AS SUM_RETENCION_GANANCIAS_SUFRIDA, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 10) " & _
                        "ELSE 0 END AS SUM_RETENCION_OTROS, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 11) " & _
                        "ELSE 0 END AS SUM_RETENCION_MUNICIPAL, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "(SELECT SUM(IMPORTE_DEBE-IMPORTE_HABER) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                              "AND ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO = 99) " & _
                        "ELSE 0 END AS SUM_OTROS_VALORES, " & _
                        "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN " & _
                              "ASIENTOS_TESORERIA.IMPORTE_TOTAL ELSE 0 END AS MONTO_TOTAL " & _
                        "FROM " & _
                        "ASIENTOS_TESORERIA " & _
                              "LEFT JOIN TIPOS_MOVIMIENTO_TESORERIA ON TIPOS_MOVIMIENTO_TESORERIA.TIPO = ASIENTOS_TESORERIA.TIPO_MOVIMIENTO " & _
                              "LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = ASIENTOS_TESORERIA.TIPO_DOCUMENTO"
#End Region

End Class

Partial Public Class oASIENTOS_TESORERIA

#Region "Métodos Públicos de Creación de Tablas"

   ''' <summary>
   ''' Creates the table and its indexes inside the caller's transaction, one command per statement.
   ''' Any failure throws and leaves the rollback to the caller. The primary key (REGISTRO_CUIT,
   ''' NUMERO_LOCAL, REGISTRO) is the triple every other method here filters on, so the server
   ''' refuses a second row with the same REGISTRO under one local.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sSQL As String

      ' Column types bound what the other methods pass: NUMERO_LOCAL is TINYINT like the Byte
      ' parameters, NUMERO_CAJA is SMALLINT like the Short parameters, and amounts are MONEY. Only
      ' the three key columns are NOT NULL, which is what lets INSERT and UPDATE write NULL for
      ' the MinValue sentinels.
      sSQL = "CREATE TABLE ASIENTOS_TESORERIA (" & _
          "REGISTRO_CUIT INTEGER Not NULL, " & _
          "NUMERO_LOCAL TINYINT Not NULL, " & _
          "REGISTRO INTEGER Not NULL, " & _
          "FECHA DATETIME, " & _
          "TIPO_MOVIMIENTO TINYINT, " & _
          "NUMERO_LOCAL_MOVIMIENTO TINYINT, " & _
          "REGISTRO_MOVIMIENTO INT, " & _
          "TIPO_COMPROBANTE SMALLINT, " & _
          "COMPROBANTE_TIPO NVARCHAR(80), " & _
          "COMPROBANTE_LETRA NVARCHAR(1), " & _
          "COMPROBANTE_NUMERO1 INT, " & _
          "COMPROBANTE_NUMERO2 INT, " & _
          "NUMERO_CLIENTE INT, " & _
          "NUMERO_PROVEEDOR INT, " & _
          "TIPO_DOCUMENTO SMALLINT, " & _
          "NUMERO_DOCUMENTO NVARCHAR(15), " & _
          "NOMBRE NVARCHAR(50), " & _
          "DESCRIPCION NVARCHAR(255), " & _
          "IMPORTE_TOTAL MONEY, " & _
          "TIPO_MONEDA TINYINT, " & _
          "COTIZACION_MONEDA MONEY, " & _
          "NUMERO_CAJA SMALLINT, " & _
          "NUMERO_CIERRE_CAJA INT, " & _
          "ANULADO BIT, " & _
          "BORRADO BIT, " & _
          "F_ALTA DATETIME, " & _
          "F_MODI DATETIME, " & _
          "F_BORR DATETIME, " & _
          "USUARIO NVARCHAR(30), " & _
          "FLAG_ARCHIVAR BIT, " & _
          "NUMERO_TRANSMISION INT, " & _
          "CONSTRAINT PK_ASIENTOS_TESORERIA PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"

      ' The table must exist before the CREATE INDEX statements below can run, so this command
      ' goes first.
      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      Using cmd As New SqlCommand("CREATE INDEX IX_FECHA ON ASIENTOS_TESORERIA (FECHA)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' Supports the NUMERO_PROVEEDOR count in EXISTE_PROVEEDOR.
      Using cmd As New SqlCommand("CREATE INDEX IX_NUMERO_PROVEEDOR ON ASIENTOS_TESORERIA (NUMERO_PROVEEDOR)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' Supports the NUMERO_CLIENTE count in EXISTE_CLIENTE.
      Using cmd As New SqlCommand("CREATE INDEX IX_NUMERO_CLIENTE ON ASIENTOS_TESORERIA (NUMERO_CLIENTE)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' IX_REGISTRO_TURNO covers the NUMERO_CAJA column.
      Using cmd As New SqlCommand("CREATE INDEX IX_REGISTRO_TURNO ON ASIENTOS_TESORERIA (NUMERO_CAJA)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' Leads with the same columns that SELECT_NUMERO_LOCAL and SELECT_REGISTRO filter on,
      ' REGISTRO_CUIT, NUMERO_LOCAL_MOVIMIENTO and REGISTRO_MOVIMIENTO. Their extra
      ' TIPO_MOVIMIENTO condition is not part of the index.
      Using cmd As New SqlCommand("CREATE NONCLUSTERED INDEX IX_ASIENTOS_TESORERIA_NUMERO_LOCAL_MOVIMIENTO_REGISTRO_MOVIMIENTO " & _
                                  "ON ASIENTOS_TESORERIA (REGISTRO_CUIT, NUMERO_LOCAL_MOVIMIENTO, REGISTRO_MOVIMIENTO)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

#End Region

#Region "Métodos Públicos de Inserción"

   ''' <summary>
   ''' Writes a new header row, then its detail rows from dsASIENTOS_TESORERIA and the retention
   ''' records, and finally posts to the journal. All of it runs on trs, so the caller commits or
   ''' rolls back the whole entry at once. The new row always takes the shared P_NUMERO_LOCAL, not a
   ''' parameter. Returns the REGISTRO number used, either the one passed in or the next free one.
   ''' </summary>
   Public Shared Function INSERT(ByVal trs As SqlTransaction, _
                                 ByVal tipo_movimiento As TiposMovimientosTesoreriaENUM, _
                                 ByVal numero_local_movimiento As Byte, _
                                 ByVal registro_movimiento As Integer, _
                                 ByVal tipo_comprobante As Short, _
                                 ByVal fecha As Date, _
                                 ByVal comprobante_tipo As String, _
                                 ByVal comprobante_letra As String, _
                                 ByVal comprobante_numero1 As Object, _
                                 ByVal comprobante_numero2 As Object, _
                                 ByVal numero_cliente As Object, _
                                 ByVal numero_proveedor As Object, _
                                 ByVal tipo_documento As Short, _
                                 ByVal numero_documento As String, _
                                 ByVal nombre As String, _
                                 ByVal descripcion As String, _
                                 ByVal importe_total As Decimal, _
                                 ByVal tipo_moneda As TiposMonedaENUM, _
                                 ByVal cotizacion_moneda As Decimal, _
                                 ByVal numero_caja As Short, _
                                 ByVal numero_cierre_caja As Integer, _
                                 ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                                 ByVal RetencionSufridaIVA As TRetencionSufridaIVA, _
                                 ByVal RetencionPracticadaGanancias As TRetencionPracticadaGanancias, _
                                 ByVal RetencionPracticadaIVA As TRetencionPracticadaIVA, _
                                 ByVal RetencionPracticadaSUSS As TRetencionPracticadaSUSS, _
                                 Optional ByVal registro As Object = Nothing) As Integer

      Dim sSQL As String
      ' Loop variable for stamping the entry's name onto cheque rows before they are stored.
      Dim row_ch_terc As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow

      ' When registro is omitted, the number is MAX+1 for this REGISTRO_CUIT and P_NUMERO_LOCAL.
      ' With 41 as the current maximum the new row gets 42, and with no rows yet it gets 1.
      ' SELECT_MAX_REGISTRO holds its locks on trs until the transaction ends, so a concurrent
      ' INSERT on another transaction waits instead of reading the same maximum.
      If registro Is Nothing Then
         registro = SELECT_MAX_REGISTRO(trs) + 1
      End If

      ' Column list and VALUES list are positional pairs. A column added here needs a matching
      ' parameter below, or the server rejects the statement for an undeclared variable.
      sSQL = "INSERT INTO ASIENTOS_TESORERIA (" & _
                  "REGISTRO_CUIT, " & _
                  "NUMERO_LOCAL, " & _
                  "REGISTRO, " & _
                  "FECHA, " & _
                  "TIPO_MOVIMIENTO, " & _
                  "TIPO_COMPROBANTE, " & _
                  "NUMERO_LOCAL_MOVIMIENTO, " & _
                  "REGISTRO_MOVIMIENTO, " & _
                  "COMPROBANTE_TIPO, " & _
                  "COMPROBANTE_LETRA, " & _
                  "COMPROBANTE_NUMERO1, " & _
                  "COMPROBANTE_NUMERO2, " & _
                  "NUMERO_CLIENTE, " & _
                  "NUMERO_PROVEEDOR, " & _
                  "TIPO_DOCUMENTO, " & _
                  "NUMERO_DOCUMENTO, " & _
                  "NOMBRE, " & _
                  "DESCRIPCION, " & _
                  "IMPORTE_TOTAL, " & _
                  "TIPO_MONEDA, " & _
                  "COTIZACION_MONEDA, " & _
                  "NUMERO_CAJA, " & _
                  "NUMERO_CIERRE_CAJA, " & _
                  "ANULADO, " & _
                  "BORRADO, " & _
                  "F_ALTA, " & _
                  "USUARIO, " & _
                  "FLAG_ARCHIVAR, " & _
                  "NUMERO_TRANSMISION) " & _
                  "VALUES (" & _
                  "@REGISTRO_CUIT, " & _
                  "@NUMERO_LOCAL, " & _
                  "@REGISTRO, " & _
                  "@FECHA, " & _
                  "@TIPO_MOVIMIENTO, " & _
                  "@TIPO_COMPROBANTE, " & _
                  "@NUMERO_LOCAL_MOVIMIENTO, " & _
                  "@REGISTRO_MOVIMIENTO, " & _
                  "@COMPROBANTE_TIPO, " & _
                  "@COMPROBANTE_LETRA, " & _
                  "@COMPROBANTE_NUMERO1, " & _
                  "@COMPROBANTE_NUMERO2, " & _
                  "@NUMERO_CLIENTE, " & _
                  "@NUMERO_PROVEEDOR, " & _
                  "@TIPO_DOCUMENTO, " & _
                  "@NUMERO_DOCUMENTO, " & _
                  "@NOMBRE, " & _
                  "@DESCRIPCION, " & _
                  "@IMPORTE_TOTAL, " & _
                  "@TIPO_MONEDA, " & _
                  "@COTIZACION_MONEDA, " & _
                  "@NUMERO_CAJA, " & _
                  "@NUMERO_CIERRE_CAJA, " & _
                  "@ANULADO, " & _
                  "@BORRADO, " & _
                  "@F_ALTA, " & _
                  "@USUARIO, " & _
                  "@FLAG_ARCHIVAR, " & _
                  "@NUMERO_TRANSMISION)"

      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)

         ' The key comes from the shared REGISTRO_CUIT and P_NUMERO_LOCAL plus the chosen
         ' registro, the same triple each detail insert below receives.
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", P_NUMERO_LOCAL)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@FECHA", fecha)
         cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
         ' Short.MinValue means no comprobante type and is stored as NULL. Any other value,
         ' including 0, is stored as given.
         If tipo_comprobante <> Short.MinValue Then
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
         Else
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local_movimiento)
         cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
         cmd.Parameters.AddWithValue("@COMPROBANTE_TIPO", comprobante_tipo)
         cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)
         ' The four Object parameters accept Nothing, DBNull.Value or a number, and Nothing,
         ' DBNull and Integer.MinValue all end up as NULL. CInt runs only after both null checks,
         ' because CInt of DBNull.Value throws. For example, 1500 is stored as 1500, while
         ' Integer.MinValue becomes NULL.
         If Not comprobante_numero1 Is Nothing Then
            If Not comprobante_numero1 Is DBNull.Value Then
               If CInt(comprobante_numero1) <> Integer.MinValue Then
                  cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
               Else
                  cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
               End If
            Else
               cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If
         Else
            cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
         End If
         ' Same three-way mapping for the second comprobante number.
         If Not comprobante_numero2 Is Nothing Then
            If Not comprobante_numero2 Is DBNull.Value Then
               If CInt(comprobante_numero2) <> Integer.MinValue Then
                  cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
               Else
                  cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
               End If
            Else
               cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If
         Else
            cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
         End If
         ' Client and supplier numbers follow the same mapping, so an entry may carry either, both
         ' or neither. EXISTE_CLIENTE and EXISTE_PROVEEDOR later count these columns.
         If Not numero_cliente Is Nothing Then
            If Not numero_cliente Is DBNull.Value Then
               If CInt(numero_cliente) <> Integer.MinValue Then
                  cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
               Else
                  cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
               End If
            Else
               cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
         Else
            cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
         End If
         If Not numero_proveedor Is Nothing Then
            If Not numero_proveedor Is DBNull.Value Then
               If CInt(numero_proveedor) <> Integer.MinValue Then
                  cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
               Else
                  cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
               End If
            Else
               cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
         Else
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
         cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
         cmd.Parameters.AddWithValue("@NOMBRE", nombre)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
         cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
         cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
         ' NUMERO_CAJA and NUMERO_CIERRE_CAJA use the MinValue sentinels too. UPDATE does not
         ' touch these two columns, so afterwards they change only through UPDATE_NUMERO_CAJA and
         ' UPDATE_NUMERO_CIERRE_CAJA.
         If numero_caja <> Short.MinValue Then
            cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)
         End If
         If numero_cierre_caja <> Integer.MinValue Then
            cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", DBNull.Value)
         End If
         ' A new entry starts neither voided nor deleted. UPDATE_ANULAR sets ANULADO later and
         ' DELETE_SOFT sets BORRADO.
         cmd.Parameters.AddWithValue("@ANULADO", False)
         cmd.Parameters.AddWithValue("@BORRADO", False)
         ' F_ALTA takes the local clock at insert time. F_MODI stays NULL until UPDATE or one of
         ' the caja updates stamps it.
         cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         ' FLAG_ARCHIVAR starts True, and no method in this class writes it again.
         cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
         ' The transmission number is read on the same transaction, so that lookup sees what trs
         ' has already written.
         cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
         ' The header goes in before any detail row, so the journal read in
         ' INSERT_ASIENTO_DIARIO_TESORERIA finds it on trs.
         cmd.ExecuteNonQuery()

      End Using

      ' With no dataset, only the header, the retention objects and the journal posting are
      ' written. The journal posting then receives an empty imputation table.
      If Not dsASIENTOS_TESORERIA Is Nothing Then

         ' Each cheque row with a positive IMPORTE takes the entry's nombre before it is stored.
         ' Rows with zero or negative amounts keep their own NOMBRE. This changes the caller's
         ' dataset in place.
         For Each row_ch_terc In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS
            If row_ch_terc.IMPORTE > 0 Then
               row_ch_terc.NOMBRE = nombre
            End If
         Next

         ' Every detail table is keyed by the same P_NUMERO_LOCAL and registro as the header. That
         ' shared key is how UPDATE and DELETE_HARD later find these rows to remove them.
         oASIENTOS_TESORERIA_IMPUTACIONES.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES)
         oASIENTOS_TESORERIA_TARJETAS_DEBITO.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITO)
         oASIENTOS_TESORERIA_TARJETAS_CREDITO.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_CREDITO)
         oASIENTOS_TESORERIA_CHEQUES_TERCEROS.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS)
         oASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS)
         oASIENTOS_TESORERIA_CHEQUES_PROPIOS.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS)
         oASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS)
         oASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS)
         oASIENTOS_TESORERIA_VALES_COMPRA.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRA)
         oASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS)
         oASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS)
         ' These three receive the whole dataset instead of a single table and take their rows
         ' from it themselves.
         oASIENTOS_TESORERIA_RETENCION_IIBB.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA)
         oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA)
         oASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.INSERT(trs, P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA)

      End If

      ' Each retention object is optional. Nothing or a zero amount writes no retention row, so a
      ' record is stored only when its amount is non-zero, positive or negative.
      If Not IsNothing(RetencionSufridaIVA) Then
         If RetencionSufridaIVA.importe <> Decimal.Zero Then
            oASIENTOS_TESORERIA_RETENCION_IVA.INSERT(trs, P_NUMERO_LOCAL, registro, RetencionSufridaIVA)
         End If
      End If

      If Not IsNothing(RetencionPracticadaGanancias) Then
         If RetencionPracticadaGanancias.importe_retenido <> Decimal.Zero Then
            ' The three PRACTICADA inserts also receive comprobante_numero1 exactly as passed,
            ' without the Nothing/DBNull/MinValue-to-NULL mapping applied to the header.
            oASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.INSERT(trs, P_NUMERO_LOCAL, registro, comprobante_numero1, RetencionPracticadaGanancias)
         End If
      End If

      If Not IsNothing(RetencionPracticadaIVA) Then
         If RetencionPracticadaIVA.importe_retenido <> Decimal.Zero Then
            oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA.INSERT(trs, P_NUMERO_LOCAL, registro, comprobante_numero1, RetencionPracticadaIVA)
         End If
      End If

      If Not IsNothing(RetencionPracticadaSUSS) Then
         If RetencionPracticadaSUSS.importe_retenido <> Decimal.Zero Then
            oASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS.INSERT(trs, P_NUMERO_LOCAL, registro, comprobante_numero1, RetencionPracticadaSUSS)
         End If
      End If

      ' Posting comes last because INSERT_ASIENTO_DIARIO_TESORERIA reads the header and
      ' imputations back through trs. Called before the imputations were inserted, it would post
      ' an entry with no lines.
      If oGT_MODULOS_HABILITADOS.TESORERIA Then
         INSERT_ASIENTO_DIARIO_TESORERIA(trs, P_NUMERO_LOCAL, registro, descripcion)
      End If

      ' registro is an Object here, and returning it converts it to Integer. A caller-supplied
      ' number comes back as passed; a generated one comes back as MAX+1.
      Return registro

   End Function

#End Region

#Region "Métodos Públicos de Modificación"

   ''' <summary>
   ''' Rewrites an existing entry in place. It reverses the journal posting, overwrites the header,
   ''' deletes and reinserts every detail table and retention, then posts again. The entry is
   ''' identified by numero_local and registro rather than the shared P_NUMERO_LOCAL. The dataset is
   ''' dereferenced directly, so one must always be passed; an empty table clears that detail set.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal trs As SqlTransaction, _
                           ByVal numero_local As Byte, _
                           ByVal registro As Integer, _
                           ByVal tipo_movimiento As TiposMovimientosTesoreriaENUM, _
                           ByVal numero_local_movimiento As Byte, _
                           ByVal registro_movimiento As Integer, _
                           ByVal tipo_comprobante As Short, _
                           ByVal fecha As Date, _
                           ByVal comprobante_tipo As String, _
                           ByVal comprobante_letra As String, _
                           ByVal comprobante_numero1 As Object, _
                           ByVal comprobante_numero2 As Object, _
                           ByVal numero_cliente As Integer, _
                           ByVal numero_proveedor As Integer, _
                           ByVal tipo_documento As Short, _
                           ByVal numero_documento As String, _
                           ByVal nombre As String, _
                           ByVal descripcion As String, _
                           ByVal importe_total As Decimal, _
                           ByVal tipo_moneda As TiposMonedaENUM, _
                           ByVal cotizacion_moneda As Decimal, _
                           ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                           ByVal RetencionSufirdaIVA As TRetencionSufridaIVA, _
                           ByVal RetencionPracticadaGanancias As TRetencionPracticadaGanancias, _
                           ByVal RetencionPracticadaIVA As TRetencionPracticadaIVA, _
                           ByVal RetencionPracticadaSUSS As TRetencionPracticadaSUSS)

      Dim sSQL As String
      Dim row_ch_terc As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow

      ' The reversal has to run before the header and imputations are rewritten.
      ' REVERTIR_ASIENTO_DIARIO_TESORERIA reads them back from the database through trs, so
      ' calling it later would reverse the new amounts instead of the old ones, and the journal
      ' would no longer net to the stored entry. A voided entry was already reversed by
      ' UPDATE_ANULAR, so it is neither reversed nor posted again, as in DELETE_HARD.
      Dim esta_anulada As Boolean = SELECT_ANULADO(numero_local, registro)
      If oGT_MODULOS_HABILITADOS.TESORERIA AndAlso Not esta_anulada Then
         REVERTIR_ASIENTO_DIARIO_TESORERIA(trs, numero_local, registro, "REVERSIÓN DEL MOVIMIENTO POR MODIFICACIONES")
      End If

      ' Only descriptive columns are rewritten. The key, NUMERO_CAJA, NUMERO_CIERRE_CAJA, ANULADO,
      ' BORRADO, F_ALTA, FLAG_ARCHIVAR and NUMERO_TRANSMISION keep their stored values. The WHERE
      ' clause is built from the numeric key values, while the new values go in as parameters.
      sSQL = "UPDATE " & _
         "ASIENTOS_TESORERIA " & _
         "SET " & _
         "FECHA = @FECHA, " & _
         "TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO, " & _
         "TIPO_COMPROBANTE = @TIPO_COMPROBANTE, " & _
         "NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO, " & _
         "REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO, " & _
         "COMPROBANTE_TIPO = @COMPROBANTE_TIPO, " & _
         "COMPROBANTE_LETRA = @COMPROBANTE_LETRA, " & _
         "COMPROBANTE_NUMERO1 = @COMPROBANTE_NUMERO1, " & _
         "COMPROBANTE_NUMERO2 = @COMPROBANTE_NUMERO2, " & _
         "NUMERO_CLIENTE = @NUMERO_CLIENTE, " & _
         "NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, " & _
         "TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " & _
         "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, " & _
         "NOMBRE = @NOMBRE, " & _
         "DESCRIPCION = @DESCRIPCION, " & _
         "IMPORTE_TOTAL = @IMPORTE_TOTAL, " & _
         "TIPO_MONEDA = @TIPO_MONEDA, " & _
         "COTIZACION_MONEDA = @COTIZACION_MONEDA, " & _
         "F_MODI = @F_MODI, " & _
         "USUARIO = @USUARIO " & _
         "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro

      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@FECHA", fecha)
         cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
         ' Same rule as INSERT: Short.MinValue becomes NULL.
         If tipo_comprobante <> Short.MinValue Then
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
         Else
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local_movimiento)
         cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
         cmd.Parameters.AddWithValue("@COMPROBANTE_TIPO", comprobante_tipo)
         cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)

         ' Same Nothing/DBNull/Integer.MinValue-to-NULL mapping as INSERT for both comprobante
         ' numbers.
         If Not comprobante_numero1 Is Nothing Then
            If Not comprobante_numero1 Is DBNull.Value Then
               If CInt(comprobante_numero1) <> Integer.MinValue Then
                  cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
               Else
                  cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
               End If
            Else
               cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If
         Else
            cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
         End If
         If Not comprobante_numero2 Is Nothing Then
            If Not comprobante_numero2 Is DBNull.Value Then
               If CInt(comprobante_numero2) <> Integer.MinValue Then
                  cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
               Else
                  cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
               End If
            Else
               cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If
         Else
            cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
         End If
         ' Here the client and supplier numbers are plain Integers, so only Integer.MinValue maps
         ' to NULL. A caller with no number must pass that value, since 0 would be stored as 0.
         If numero_cliente <> Integer.MinValue Then
            cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
         End If
         If numero_proveedor <> Integer.MinValue Then
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
         cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
         cmd.Parameters.AddWithValue("@NOMBRE", nombre)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
         cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
         cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
         ' F_MODI and USUARIO record the time and user of this change, and F_ALTA is left as it
         ' was.
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()
      End Using

      ' Each detail set is deleted and reinserted rather than matched row by row, so removed rows
      ' disappear and new ones appear. Everything runs on trs, so a rollback by the caller
      ' restores the old rows together with the old header.
      oASIENTOS_TESORERIA_IMPUTACIONES.DELETE(trs, numero_local, registro)
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES Is Nothing Then
         oASIENTOS_TESORERIA_IMPUTACIONES.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES)
      End If

      ' Debit-card rows are removed by key with an inline statement before the new card rows go
      ' in.
      Using cmd = New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_TARJETAS_DEBITO WHERE " & _
                                 "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                 "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                 "REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.ExecuteNonQuery()
      End Using
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITO Is Nothing Then
         oASIENTOS_TESORERIA_TARJETAS_DEBITO.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITO)
      End If

      ' Credit-card rows get the same inline delete-then-insert.
      Using cmd = New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_TARJETAS_CREDITO WHERE " & _
                                 "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                 "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                 "REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.ExecuteNonQuery()
      End Using
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_CREDITO Is Nothing Then
         oASIENTOS_TESORERIA_TARJETAS_CREDITO.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_CREDITO)
      End If

      ' As in INSERT, cheque rows with a positive amount take the new nombre before reinsertion,
      ' so a name change on the header also reaches the stored cheques.
      For Each row_ch_terc In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS
         If row_ch_terc.IMPORTE > 0 Then
            row_ch_terc.NOMBRE = nombre
         End If
      Next
      oASIENTOS_TESORERIA_CHEQUES_TERCEROS.DELETE(trs, numero_local, registro)
      If Not IsNothing(dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS) Then
         oASIENTOS_TESORERIA_CHEQUES_TERCEROS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS)
      End If

      oASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DELETE(trs, numero_local, registro)
      If Not IsNothing(dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS) Then
         oASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS)
      End If

      oASIENTOS_TESORERIA_CHEQUES_PROPIOS.DELETE(trs, numero_local, registro)
      If Not IsNothing(dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS) Then
         oASIENTOS_TESORERIA_CHEQUES_PROPIOS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS)
      End If

      oASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DELETE(trs, numero_local, registro)
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS Is Nothing Then
         oASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS)
      End If

      oASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DELETE(trs, numero_local, registro)
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS Is Nothing Then
         oASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS)
      End If

      oASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.DELETE(trs, numero_local, registro)
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS Is Nothing Then
         oASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS)
      End If

      oASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.DELETE(trs, numero_local, registro)
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS Is Nothing Then
         oASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS)
      End If

      ' The received IVA retention is deleted and written again only when the new object has a
      ' non-zero importe. Passing Nothing or zero therefore removes it.
      oASIENTOS_TESORERIA_RETENCION_IVA.DELETE(trs, numero_local, registro)
      If Not IsNothing(RetencionSufirdaIVA) Then
         If RetencionSufirdaIVA.importe <> Decimal.Zero Then
            oASIENTOS_TESORERIA_RETENCION_IVA.INSERT(trs, numero_local, registro, RetencionSufirdaIVA)
         End If
      End If

      ' This retention set is always reinserted from the dataset, with no condition on a table.
      oASIENTOS_TESORERIA_RETENCION_IIBB.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_RETENCION_IIBB.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA)

      ' The PRACTICADA retentions follow the same delete-then-conditional-insert rule, each also
      ' receiving comprobante_numero1 as passed.
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.DELETE(trs, numero_local, registro)
      If Not IsNothing(RetencionPracticadaGanancias) Then
         If RetencionPracticadaGanancias.importe_retenido <> Decimal.Zero Then
            oASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.INSERT(trs, numero_local, registro, comprobante_numero1, RetencionPracticadaGanancias)
         End If
      End If

      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.DELETE(trs, numero_local, registro)
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB Is Nothing Then
         oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA)
      End If

      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.DELETE(trs, numero_local, registro)
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS Is Nothing Then
         oASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA)
      End If

      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA.DELETE(trs, numero_local, registro)
      If Not IsNothing(RetencionPracticadaIVA) Then
         If RetencionPracticadaIVA.importe_retenido <> Decimal.Zero Then
            oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA.INSERT(trs, numero_local, registro, comprobante_numero1, RetencionPracticadaIVA)
         End If
      End If

      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS.DELETE(trs, numero_local, registro)
      If Not IsNothing(RetencionPracticadaSUSS) Then
         If RetencionPracticadaSUSS.importe_retenido <> Decimal.Zero Then
            oASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS.INSERT(trs, numero_local, registro, comprobante_numero1, RetencionPracticadaSUSS)
         End If
      End If

      oASIENTOS_TESORERIA_VALES_COMPRA.DELETE(trs, numero_local, registro)
      If Not dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRA Is Nothing Then
         oASIENTOS_TESORERIA_VALES_COMPRA.INSERT(trs, numero_local, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRA)
      End If

      ' Posting after every detail set is rewritten makes the journal receive the new imputations.
      ' Take an entry moving from 100 debit to 120 debit: the journal holds the original 100
      ' debit, a 100 credit from the reversal above and a new 120 debit, netting to 120.
      If oGT_MODULOS_HABILITADOS.TESORERIA AndAlso Not esta_anulada Then
         INSERT_ASIENTO_DIARIO_TESORERIA(trs, numero_local, registro, "REGISTRO ACTUALIZADO")
      End If

   End Sub

#End Region

#Region "Métodos Públicos de Borrado"

   ''' <summary>
   ''' Chooses the deletion style from the CUIT's setting. Hard removes the rows and reverses the
   ''' journal; any other value only marks the header as deleted.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlTransaction, _
                           ByVal numero_local As Byte, _
                           ByVal registro As Integer, _
                           ByVal descripcion_movimiento As String)

      If oTABLA_CUITS.SELECT_TIPO_BORRADO(REGISTRO_CUIT) = TiposBorradoENUM.Hard Then
         DELETE_HARD(trs, numero_local, registro, descripcion_movimiento)
      Else
         DELETE_SOFT(trs, numero_local, registro, descripcion_movimiento)
      End If

   End Sub

   ''' <summary>
   ''' Removes the header and every detail and retention table for the key, after reversing the
   ''' journal posting of a non-voided entry. A voided entry was already reversed by UPDATE_ANULAR,
   ''' and reversing it again would count the reversal twice.
   ''' </summary>
   Public Shared Sub DELETE_HARD(ByVal trs As SqlTransaction, _
                                 ByVal numero_local As Byte, _
                                 ByVal registro As Integer, _
                                 ByVal descripcion_movimiento As String)

      Dim sSQL As String
      Dim esta_anulada As Boolean

      ' Read before anything is deleted, since it looks up the header row.
      esta_anulada = SELECT_ANULADO(numero_local, registro)

      If oGT_MODULOS_HABILITADOS.TESORERIA Then
         If Not esta_anulada Then
            ' The reversal must precede the DELETE below because REVERTIR_ASIENTO_DIARIO_TESORERIA
            ' reads the header through trs. After the delete it would find no header and post
            ' nothing.
            REVERTIR_ASIENTO_DIARIO_TESORERIA(trs, numero_local, registro, descripcion_movimiento)
         End If
      End If

      ' The header DELETE raises no error when no row matches. It affects nothing and the child
      ' deletes still run.
      sSQL = "DELETE FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro
      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' Every child table filled by INSERT is cleared here. A new detail table added to INSERT
      ' also needs its DELETE in this list and in UPDATE.
      oASIENTOS_TESORERIA_IMPUTACIONES.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_TARJETAS_DEBITO.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_TARJETAS_CREDITO.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_CHEQUES_TERCEROS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_CHEQUES_PROPIOS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_RETENCION_IVA.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_RETENCION_IIBB.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_RETENCION_PRACTICADA_SUSS.DELETE(trs, numero_local, registro)
      oASIENTOS_TESORERIA_VALES_COMPRA.DELETE(trs, numero_local, registro)

   End Sub

   ''' <summary>
   ''' Voids an entry by posting the reversal and then setting ANULADO = 1. The rows stay, and the
   ''' listing query then shows zero in its SUM_ and MONTO_TOTAL columns. A reversal is posted on
   ''' every call, so callers must void an entry only once. UPDATE_REVERTIR_ANULAR undoes a void.
   ''' </summary>
   Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlTransaction, _
                                   ByVal numero_local As Byte, _
                                   ByVal registro As Integer)

      Dim sSQL As String

      If oGT_MODULOS_HABILITADOS.TESORERIA Then
         ' The reversal is built from the imputations as stored and does not consult ANULADO, so
         ' the flag change below does not alter what is posted.
         REVERTIR_ASIENTO_DIARIO_TESORERIA(trs, numero_local, registro, "ANULA EL MOVIMIENTO")
      End If

      sSQL = "UPDATE ASIENTOS_TESORERIA " & _
               "SET " & _
               "ANULADO = 1 " & _
               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
               "And NUMERO_LOCAL = @NUMERO_LOCAL " & _
               "And REGISTRO = @REGISTRO"

      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Undoes a void by posting the stored imputations again on their original sides and clearing
   ''' ANULADO. After a void and an unvoid of a 100 debit, the journal holds 100 debit, 100 credit
   ''' and 100 debit, netting back to 100.
   ''' </summary>
   Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlTransaction, _
                                            ByVal numero_local As Byte, _
                                            ByVal registro As Integer)

      Dim sSQL As String

      If oGT_MODULOS_HABILITADOS.TESORERIA Then
         INSERT_ASIENTO_DIARIO_TESORERIA(trs, numero_local, registro, "REVIERTE ANULACION DEL MOVIMIENTO")
      End If

      ' Setting ANULADO back to 0 brings the entry's figures back into the listing query's SUM_
      ' and MONTO_TOTAL columns.
      sSQL = "UPDATE ASIENTOS_TESORERIA " & _
               "SET " & _
               "ANULADO = 0 " & _
               "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro
      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

#End Region

#Region "Métodos Públicos de Consultas"

   ''' <summary>
   ''' Returns the highest REGISTRO for the shared REGISTRO_CUIT and P_NUMERO_LOCAL, or 0 through
   ''' ISNULL when there are no rows. UPDLOCK with HOLDLOCK takes locks on that range that last
   ''' until trs ends. It must therefore run on the same transaction that inserts the next number.
   ''' </summary>
   Public Shared Function SELECT_MAX_REGISTRO(ByVal trs As SqlTransaction) As Integer

      Using cmd = New SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM ASIENTOS_TESORERIA WITH (UPDLOCK, HOLDLOCK) " & _
                                 "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                 " And NUMERO_LOCAL = " & P_NUMERO_LOCAL, _
                                 trs.Connection, trs)

         Return CInt(cmd.ExecuteScalar)
      End Using

   End Function

   ''' <summary>
   ''' Finds the NUMERO_LOCAL of the entry linked to a movement given by type, local and registro.
   ''' When no row matches or the column is NULL, assigning Nothing to a Byte yields 0. If several
   ''' entries share the same movement, only the first row read is used.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_LOCAL(ByVal tipo_movimiento As TiposMovimientosTesoreriaENUM, _
                                              ByVal numero_local_movimiento As Byte, _
                                              ByVal registro_movimiento As Integer) As Byte

      Dim retval As Byte

      ' trs here is a new SqlConnection, not a transaction. The lookup runs outside any caller's
      ' transaction, so rows a caller has not yet committed are not part of its result.
      Using trs = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         trs.Open()

         Using cmd = New SqlCommand("SELECT NUMERO_LOCAL FROM ASIENTOS_TESORERIA " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " And TIPO_MOVIMIENTO = " & CByte(tipo_movimiento) & _
                                    " And NUMERO_LOCAL_MOVIMIENTO = " & numero_local_movimiento & _
                                    " And REGISTRO_MOVIMIENTO = " & registro_movimiento, trs)
            Using DR = cmd.ExecuteReader
               If DR.Read Then
                  If Not IsDBNull(DR(0)) Then
                     retval = CByte(DR(0))
                  Else
                     retval = Nothing
                  End If
               Else
                  retval = Nothing
               End If
               DR.Close()
            End Using
         End Using

      End Using

      Return retval

   End Function

   ''' <summary>
   ''' Same lookup as SELECT_NUMERO_LOCAL, with parameters, returning REGISTRO. A missing row or a
   ''' NULL gives 0. Numbers generated by INSERT start at 1, so 0 never matches a generated number.
   ''' </summary>
   Public Shared Function SELECT_REGISTRO(ByVal tipo_movimiento As TiposMovimientosTesoreriaENUM, _
                                          ByVal numero_local_movimiento As Byte, _
                                          ByVal registro_movimiento As Integer) As Integer

      Dim retval As Integer

      Using trs = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         trs.Open()

         Using cmd = New SqlCommand("SELECT REGISTRO FROM ASIENTOS_TESORERIA " & _
                                                   "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                   "AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO " & _
                                                   "AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            ' The enum is passed to AddWithValue directly, so the parameter takes the enum's
            ' underlying numeric type.
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local_movimiento)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)

            Using DR = cmd.ExecuteReader
               If DR.Read Then
                  If Not IsDBNull(DR(0)) Then
                     retval = Convert.ToInt32(DR(0))
                  Else
                     retval = Nothing
                  End If
               Else
                  retval = Nothing
               End If
               DR.Close()
            End Using
         End Using

      End Using

      Return retval

   End Function

   ''' <summary>
   ''' Totals the retention imputations of one entry, codes 7 through 11, the same codes the listing
   ''' query reports in its SUM_RETENCION_ columns. The sign here is HABER minus DEBE, the opposite
   ''' of the listing query. An imputation of 50 on the credit side gives 50 here and -50 there. No
   ''' matching rows give a NULL sum, returned as 0.
   ''' </summary>
   Public Shared Function SELECT_IMPORTE_RETENCIONES(ByVal numero_local As Byte, _
                                                     ByVal registro As Integer) As Decimal

      Dim retval As Decimal

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Dim sSQL As String = "SELECT SUM(IMPORTE_HABER - IMPORTE_DEBE) " & _
                              "FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                              "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                              " And NUMERO_LOCAL = " & numero_local & _
                              " And REGISTRO = " & registro & _
                              " And (TIPO_MEDIO_PAGO = " & CByte(7) & _
                              " Or TIPO_MEDIO_PAGO  = " & CByte(8) & _
                              " Or TIPO_MEDIO_PAGO = " & CByte(9) & _
                              " Or TIPO_MEDIO_PAGO = " & CByte(10) & _
                              " Or TIPO_MEDIO_PAGO = " & CByte(11) & ")"

         Using cmd As New SqlCommand(sSQL, cnSQL)
            Dim DR As SqlDataReader = cmd.ExecuteReader
            If DR.Read Then
               If Not IsDBNull(DR(0)) Then
                  retval = CDec(DR(0))
               Else
                  retval = Nothing
               End If
            Else
               retval = Nothing
            End If
            DR.Close()
         End Using

      End Using

      Return retval

   End Function

   ''' <summary>
   ''' Returns NOMBRE for one entry, with a NULL name becoming an empty string through DBNull's
   ''' ToString. The entry must exist, since ExecuteScalar returns Nothing when there is no row and
   ''' ToString is then called on it.
   ''' </summary>
   Public Shared Function SELECT_NOMBRE(ByVal numero_local As Byte, _
                                        ByVal registro As Integer) As String

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT NOMBRE FROM ASIENTOS_TESORERIA " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " And NUMERO_LOCAL = " & numero_local & _
                                    " And REGISTRO = " & registro, cnSQL)

            Return cmd.ExecuteScalar.ToString
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Returns the name stored on an entry carrying this document type and number. TOP 1 without
   ''' ORDER BY leaves the choice among several matches to the server. A Nothing document number is
   ''' sent as an empty string, and, as in the other overload, a matching row must exist.
   ''' </summary>
   Public Shared Function SELECT_NOMBRE(ByVal tipo_documento As TiposDocumentoENUM, _
                                        ByVal numero_documento As String) As String

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT TOP 1 NOMBRE FROM ASIENTOS_TESORERIA " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " And TIPO_DOCUMENTO = " & CInt(tipo_documento) & _
                                    " And NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cnSQL)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))

            Return cmd.ExecuteScalar.ToString
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Returns NUMERO_CIERRE_CAJA, or Integer.MinValue when the row is missing or the column is
   ''' NULL. INSERT turns that same sentinel back into NULL, so the value can be handed back
   ''' unchanged.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_CIERRE_CAJA(ByVal numero_local As Byte, ByVal registro As Integer) As Integer

      Dim retval As Integer

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT NUMERO_CIERRE_CAJA FROM ASIENTOS_TESORERIA " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " AND NUMERO_LOCAL = " & numero_local & _
                                    " AND REGISTRO = " & registro, cnSQL)

            Dim dr = cmd.ExecuteReader

            If dr.Read Then
               If dr(0) IsNot DBNull.Value Then
                  retval = CInt(dr(0))
               Else
                  retval = Integer.MinValue
               End If
            Else
               retval = Integer.MinValue
            End If

            dr.Close()

         End Using

         ' The return sits inside the connection's Using, so the connection is disposed only after
         ' retval is read.
         Return retval

      End Using

   End Function

   ''' <summary>
   ''' Short counterpart for NUMERO_CAJA, with Short.MinValue as the missing value.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_CAJA(ByVal numero_local As Byte, ByVal registro As Integer) As Short

      Dim retval As Short

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT NUMERO_CAJA FROM ASIENTOS_TESORERIA " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " AND NUMERO_LOCAL = " & numero_local & _
                                    " AND REGISTRO = " & registro, cnSQL)

            Dim dr = cmd.ExecuteReader

            If dr.Read Then
               If dr(0) IsNot DBNull.Value Then
                  retval = CShort(dr(0))
               Else
                  retval = Short.MinValue
               End If
            Else
               retval = Short.MinValue
            End If

            dr.Close()

         End Using

         Return retval

      End Using

   End Function

   ''' <summary>
   ''' True when any ASIENTOS_TESORERIA_CHEQUES_PROPIOS row of this entry, matched by banco and
   ''' numero_cheque, is also found by oASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.EXISTE. The loop
   ''' stops at the first hit. An entry without cheque rows leaves retval at its default, False.
   ''' </summary>
   Public Shared Function SELECT_EXISTE_CHEQUES_PROPIOS_DEBITADOS(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean

      Dim retval As Boolean

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT * FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " AND NUMERO_LOCAL = " & numero_local & _
                                    " AND REGISTRO = " & registro, _
                                    cnSQL)
            Dim dr = cmd.ExecuteReader

            Do While dr.Read

               ' EXISTE is called once per row while this reader is still open on cnSQL.
               If oASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.EXISTE(dr("banco").ToString, dr("numero_cheque").ToString) Then
                  retval = True
                  Exit Do
               Else
                  retval = False
               End If

            Loop

            dr.Close()
         End Using

      End Using

      Return retval

   End Function

   ''' <summary>
   ''' Same scan as SELECT_EXISTE_CHEQUES_PROPIOS_DEBITADOS, checked against
   ''' oASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS instead.
   ''' </summary>
   Public Shared Function SELECT_EXISTE_CHEQUES_PROPIOS_ANULADOS(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean

      Dim retval As Boolean

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT * FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " AND NUMERO_LOCAL = " & numero_local & _
                                    " AND REGISTRO = " & registro, _
                                    cnSQL)
            Dim dr = cmd.ExecuteReader

            Do While dr.Read

               If oASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.EXISTE(dr("banco").ToString, dr("numero_cheque").ToString) Then
                  retval = True
                  Exit Do
               Else
                  retval = False
               End If

            Loop

            dr.Close()
         End Using

      End Using

      Return retval

   End Function

   ''' <summary>
   ''' Posts an entry to the journal as it is currently stored. It loads the imputations and header
   ''' through trs and hands them to oDIARIO_TESORERIA.INSERT with the current time and the given
   ''' description. Reading through trs lets it see rows written earlier in the same transaction,
   ''' which INSERT and UPDATE depend on. Returns the result of oDIARIO_TESORERIA.INSERT, or 0 when
   ''' the header is not found.
   ''' </summary>
   Public Shared Function INSERT_ASIENTO_DIARIO_TESORERIA(ByVal trs As SqlTransaction, _
                                                          ByVal numero_local_asiento_tesoreria As Byte, _
                                                          ByVal registro_asiento_tesoreria As Integer, _
                                                          ByVal descripcion As String) As Integer

      Dim retval As Integer
      Dim dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA

      ' A fresh dataset, so only this entry's imputations are passed on.
      dsASIENTOS_TESORERIA = New DataSetASIENTOS_TESORERIA

      Using da As New SqlDataAdapter("SELECT * FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                     "AND REGISTRO = @REGISTRO", trs.Connection)
         ' A command on a connection with a pending local transaction must carry that transaction,
         ' or ADO.NET throws when it executes. The adapter's constructor does not set it.
         da.SelectCommand.Transaction = trs
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_asiento_tesoreria)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_asiento_tesoreria)
         da.Fill(dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES)
      End Using

      Using cmd As New SqlCommand("SELECT * FROM ASIENTOS_TESORERIA " & _
                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                  "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                  "AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_asiento_tesoreria)
         cmd.Parameters.AddWithValue("@REGISTRO", registro_asiento_tesoreria)
         ' The reader opens after Fill has finished, so only one result set is open on the
         ' connection at a time.
         Dim DR As SqlDataReader = cmd.ExecuteReader
         If DR.Read Then
            ' Nullable header columns are passed as raw reader values, so DBNull reaches
            ' oDIARIO_TESORERIA.INSERT as it is. Text columns go through ToString, which turns
            ' NULL into an empty string.
            retval = oDIARIO_TESORERIA.INSERT(trs, Date.Now, _
                               CByte(DR("TIPO_MOVIMIENTO")), _
                               DR("NUMERO_LOCAL_MOVIMIENTO"), _
                               DR("REGISTRO_MOVIMIENTO"), _
                               DR("COMPROBANTE_TIPO").ToString, _
                               DR("COMPROBANTE_LETRA").ToString, _
                               DR("COMPROBANTE_NUMERO1"), _
                               DR("COMPROBANTE_NUMERO2"), _
                               DR("NUMERO_CLIENTE"), _
                               DR("NUMERO_PROVEEDOR"), _
                               DR("TIPO_DOCUMENTO"), _
                               DR("NUMERO_DOCUMENTO").ToString, _
                               DR("NOMBRE").ToString, _
                               descripcion, _
                               dsASIENTOS_TESORERIA)
         End If
         ' Closing the reader frees the connection for the caller's next command on trs.
         DR.Close()
      End Using

      Return retval

   End Function

   ''' <summary>
   ''' Posts the mirror image of an entry. It loads the imputations through trs, swaps IMPORTE_DEBE
   ''' and IMPORTE_HABER on each row in memory, and passes them to oDIARIO_TESORERIA.INSERT with the
   ''' header data. A row of 100 debit and 0 credit is posted as 0 debit and 100 credit. The stored
   ''' imputations are not changed.
   ''' </summary>
   Public Shared Function REVERTIR_ASIENTO_DIARIO_TESORERIA(ByVal trs As SqlTransaction, _
                                                            ByVal numero_local_asiento_tesoreria As Byte, _
                                                            ByVal registro_asiento_tesoreria As Integer, _
                                                            ByVal descripcion_movimiento As String) As Integer

      Dim retval As Integer
      Dim dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA
      Dim row As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONESRow

      dsASIENTOS_TESORERIA = New DataSetASIENTOS_TESORERIA

      Using da As New SqlDataAdapter("SELECT * FROM ASIENTOS_TESORERIA_IMPUTACIONES " & _
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                     "AND REGISTRO = @REGISTRO", trs.Connection)
         da.SelectCommand.Transaction = trs
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_asiento_tesoreria)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_asiento_tesoreria)
         da.Fill(dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES)
         ' The swap goes through a temporary, since assigning HABER to DEBE first would lose the
         ' original debit.
         For Each row In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES
            Dim importe As Decimal
            importe = row.IMPORTE_DEBE
            row.IMPORTE_DEBE = row.IMPORTE_HABER
            row.IMPORTE_HABER = importe
         Next
      End Using

      ' A registro of 0 posts nothing and returns 0.
      If registro_asiento_tesoreria <> 0 Then

         Using cmd As New SqlCommand("SELECT * FROM ASIENTOS_TESORERIA " & _
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                     "AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_asiento_tesoreria)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_asiento_tesoreria)
            Dim DR As SqlDataReader = cmd.ExecuteReader
            If DR.Read Then
               ' Same header-to-journal mapping as INSERT_ASIENTO_DIARIO_TESORERIA; only the
               ' description and the swapped amounts differ.
               retval = oDIARIO_TESORERIA.INSERT(trs, Date.Now, _
                                  CByte(DR("TIPO_MOVIMIENTO")), _
                                  DR("NUMERO_LOCAL_MOVIMIENTO"), _
                                  DR("REGISTRO_MOVIMIENTO"), _
                                  DR("COMPROBANTE_TIPO").ToString, _
                                  DR("COMPROBANTE_LETRA").ToString, _
                                  DR("COMPROBANTE_NUMERO1"), _
                                  DR("COMPROBANTE_NUMERO2"), _
                                  DR("NUMERO_CLIENTE"), _
                                  DR("NUMERO_PROVEEDOR"), _
                                  DR("TIPO_DOCUMENTO"), _
                                  DR("NUMERO_DOCUMENTO").ToString, _
                                  DR("NOMBRE").ToString, _
                                  descripcion_movimiento, _
                                  dsASIENTOS_TESORERIA)
            End If
            DR.Close()
         End Using

      End If

      Return retval

   End Function

   ''' <summary>
   ''' Reads the ANULADO flag through its own connection, outside any caller's transaction. A
   ''' missing row makes ExecuteScalar return Nothing, which CBool turns into False.
   ''' </summary>
   Public Shared Function SELECT_ANULADO(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT ANULADO FROM ASIENTOS_TESORERIA " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " AND NUMERO_LOCAL = " & numero_local & _
                                    " AND REGISTRO = " & registro, _
                                    cnSQL)

            Return CBool(cmd.ExecuteScalar)
         End Using

      End Using

   End Function

#End Region

#Region "Métodos Públicos de Verificación"

   ''' <summary>
   ''' True when any entry of this REGISTRO_CUIT carries this NUMERO_PROVEEDOR. No flag is filtered,
   ''' so voided and soft-deleted entries count as well.
   ''' </summary>
   Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", cnSQL)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)

            ' COUNT(*) comes back as an int, and CLng widens it before the comparison.
            If CLng(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Counterpart of EXISTE_PROVEEDOR over NUMERO_CLIENTE, likewise counting voided and
   ''' soft-deleted entries.
   ''' </summary>
   Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_CLIENTE = @NUMERO_CLIENTE", cnSQL)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)

            If CLng(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using

      End Using

   End Function

#End Region

   ''' <summary>
   ''' Returns the signed IMPORTE_TOTAL. In the listing query a positive value lands in
   ''' IMPORTE_INGRESO and a negative one in IMPORTE_EGRESO. A missing row gives Nothing, which CDec
   ''' turns into 0.
   ''' </summary>
   Public Shared Function SELECT_IMPORTE_TOTAL(ByVal numero_local As Byte, ByVal registro As Integer) As Decimal

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT IMPORTE_TOTAL FROM ASIENTOS_TESORERIA " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " AND NUMERO_LOCAL = " & numero_local & _
                                    " AND REGISTRO = " & registro, cnSQL)

            Return CDec(cmd.ExecuteScalar)
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Sets NUMERO_CAJA alone and stamps F_MODI and USUARIO. The value is written as given, so
   ''' Short.MinValue is stored as that number rather than mapped to NULL as in INSERT.
   ''' </summary>
   Public Shared Sub UPDATE_NUMERO_CAJA(ByVal trs As SqlTransaction, _
                                        ByVal numero_local As Byte, _
                                        ByVal registro As Integer, _
                                        ByVal numero_caja As Short)

      Using cmd = New SqlCommand("UPDATE ASIENTOS_TESORERIA " & _
                                 "SET NUMERO_CAJA = @NUMERO_CAJA, " & _
                                 "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
                                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                 "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                 "AND REGISTRO = @REGISTRO", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()

      End Using

   End Sub

   ''' <summary>
   ''' Same single-column update for NUMERO_CIERRE_CAJA, also written as given with no
   ''' MinValue-to-NULL mapping.
   ''' </summary>
   Public Shared Sub UPDATE_NUMERO_CIERRE_CAJA(ByVal trs As SqlTransaction, _
                                               ByVal numero_local As Byte, _
                                               ByVal registro As Integer, _
                                               ByVal numero_cierre_caja As Integer)

      Using cmd = New SqlCommand("UPDATE ASIENTOS_TESORERIA " & _
                                 "SET NUMERO_CIERRE_CAJA = @NUMERO_CIERRE_CAJA, " & _
                                 "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
                                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                 "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                 "AND REGISTRO = @REGISTRO", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()

      End Using

   End Sub

   ''' <summary>
   ''' Returns the stored TIPO_MOVIMIENTO through a Byte conversion. A missing row gives Nothing,
   ''' which CByte turns into 0.
   ''' </summary>
   Public Shared Function SELECT_TIPO_MOVIMIENTO(ByVal numero_local As Byte, ByVal registro As Integer) As TiposMovimientosTesoreriaENUM

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT TIPO_MOVIMIENTO FROM ASIENTOS_TESORERIA " & _
                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
                                    " AND NUMERO_LOCAL = " & numero_local & _
                                    " AND REGISTRO = " & registro, cnSQL)

            Return CByte(cmd.ExecuteScalar)
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads TIPO_MONEDA from the RECIBOS table, not from ASIENTOS_TESORERIA, keyed by REGISTRO_CUIT
   ''' and registro with no NUMERO_LOCAL. The result of Read is not checked, so the RECIBOS row must
   ''' exist. The value is returned by assigning to the function name.
   ''' </summary>
   Public Shared Function SELECT_TIPO_MONEDA(ByVal registro As Integer) As TiposMonedaENUM

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT TIPO_MONEDA FROM RECIBOS " & _
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                    "AND REGISTRO = @REGISTRO", cnSQL)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Dim DR = cmd.ExecuteReader
            DR.Read()
            SELECT_TIPO_MONEDA = CByte(DR(0))
            DR.Close()

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Companion of SELECT_TIPO_MONEDA for COTIZACION_MONEDA of the same RECIBOS row. A missing row
   ''' gives Nothing, which CDec turns into 0.
   ''' </summary>
   Public Shared Function SELECT_COTIZACION_MONEDA(ByVal registro As Integer) As Decimal

      Using cnSQL = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnSQL.Open()

         Using cmd = New SqlCommand("SELECT COTIZACION_MONEDA FROM RECIBOS " & _
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                    "AND REGISTRO = @REGISTRO", cnSQL)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            Return CDec(cmd.ExecuteScalar)

         End Using

      End Using

   End Function

End Class

Partial Public Class oASIENTOS_TESORERIA

   ''' <summary>
   ''' Marks the header as deleted by setting BORRADO and F_BORR. Detail tables, retentions and the
   ''' journal are left as they are, and descripcion_movimiento is not used. The listing query does
   ''' not filter on BORRADO, so the row still appears there.
   ''' </summary>
   Public Shared Sub DELETE_SOFT(ByVal trs As SqlTransaction, _
                          ByVal numero_local As Byte, _
                          ByVal registro As Integer, _
                          ByVal descripcion_movimiento As String)

      ' Multi-line string literal; its line breaks and indentation become part of the SQL text,
      ' which the server reads as whitespace.
      Using cmd = New SqlCommand("
         UPDATE 
         ASIENTOS_TESORERIA 
         SET 
         BORRADO = @BORRADO, 
         F_BORR = @F_BORR 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         NUMERO_LOCAL = @NUMERO_LOCAL AND 
         REGISTRO = @REGISTRO
         ", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@BORRADO", True)
         cmd.Parameters.AddWithValue("@F_BORR", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

End Class
