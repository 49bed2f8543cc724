' Reads and writes the TIQUES_BASCULA table, where each row records one weighing: entry and exit
' weights, two net weights, a raw-material price, a harvest-crew cost and the totals derived from
' them. Each parameterized statement binds mDB.REGISTRO_CUIT, and rows are keyed by that value
' plus a REGISTRO number that INSERT allocates. Methods that change data run on the caller's
' SqlTransaction, while most lookups open their own connection through
' mDB.CADENA_CONEXION_SQLSERVER and so run outside it. A stock entry in oASIENTOS_STOCK follows
' each ticket: INSERT, UPDATE and UPDATE_REVERTIR_ANULAR build it from the stored row through
' INSERT_ASIENTOS_STOCK, and UPDATE, DELETE and DELETE_ASIENTO_STOCK remove it. Missing values
' travel as sentinels (Int32.MinValue, Int16.MinValue, Decimal.MinValue or an empty Date), which
' are written as NULL.
Imports TelvoRo.Module2

Public Class oTIQUES_BASCULA

  ''' <summary>
  ''' Correlated subquery text: it names the outer TIQUES_BASCULA, so it only works embedded in SQL
  ''' below. It formats the number of a non-cancelled linked purchase invoice as five digits, a
  ''' dash, eight digits and the letter, e.g. NUMERO1 3, NUMERO2 1234, LETRA A gives
  ''' 00003-00001234A. RIGHT keeps only the last digits, so 123456 in NUMERO1 shows as 23456. TOP 1
  ''' has no ORDER BY, so with several invoices the row returned is whichever the server reads
  ''' first.
  ''' </summary>
  Private Shared SQL_NUMERO_LIQUIDACION_COMPRA As String = _
    "SELECT TOP 1 " & _
    "RIGHT('00000' + LTRIM(STR(COMPRAS_FACTURAS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(COMPRAS_FACTURAS.NUMERO2)), 8) + COMPRAS_FACTURAS.LETRA " & _
    "FROM " & _
    "COMPRAS_FACTURAS_TIQUES_BASCULA AS CFTB " & _
    "INNER JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = CFTB.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = CFTB.REGISTRO " & _
    "WHERE COMPRAS_FACTURAS.ANULADO = 0 AND CFTB.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND CFTB.REGISTRO_TIQUE_BASCULA = TIQUES_BASCULA.REGISTRO"

  ''' <summary>
  ''' Same formatting for a non-cancelled payment order reached through the crew payment link table,
  ''' with a fixed ' X' suffix: NUMERO1 1 and NUMERO2 57 give 00001-00000057 X. Like the subquery
  ''' above, it only runs inside SQL, where TIQUES_BASCULA is in scope.
  ''' </summary>
  Private Shared SQL_NUMERO_ORDEN_PAGO_CUADRILLERO As String = _
    "SELECT TOP 1 " & _
    "RIGHT('00000' + LTRIM(STR(ORDENES_PAGO.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(ORDENES_PAGO.NUMERO2)), 8) + ' X' " & _
    "FROM " & _
    "ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS AS OPTBC " & _
    "INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = OPTBC.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = OPTBC.REGISTRO " & _
    "WHERE ORDENES_PAGO.ANULADO = 0 AND OPTBC.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND OPTBC.REGISTRO_TIQUE_BASCULA = TIQUES_BASCULA.REGISTRO"

  ''' <summary>
  ''' Reaches the payment order in two hops, from the ticket's purchase-invoice link through
  ''' ORDENES_PAGO_FACTURAS to ORDENES_PAGO, and applies the ANULADO = 0 test to ORDENES_PAGO. The
  ''' result appears in SQL as NUMERO_ORDEN_PAGO_PROVEEDOR.
  ''' </summary>
  Private Shared SQL_NUMERO_ORDEN_PAGO_LIQUIDACION_COMPRA As String = _
    "SELECT TOP 1 " & _
    "RIGHT('00000' + LTRIM(STR(ORDENES_PAGO.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(ORDENES_PAGO.NUMERO2)), 8) + ' X' " & _
    "FROM " & _
    "COMPRAS_FACTURAS_TIQUES_BASCULA " & _
    "INNER JOIN ORDENES_PAGO_FACTURAS ON ORDENES_PAGO_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT AND ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO " & _
    "INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO " & _
    "WHERE ORDENES_PAGO.ANULADO = 0 AND COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULA = TIQUES_BASCULA.REGISTRO"

  ''' <summary>
  ''' Shared fields initialize in declaration order, so the three subquery strings must stay above
  ''' this one; moved below, they would still be Nothing here, concatenate as empty text and leave
  ''' empty parentheses in the query. PESO_IMPUTABLE is PESO_NETO2 minus PESO_FACTURADO, e.g. 10000
  ''' - 4000 = 6000. PORCENTAJE_PESO_NETO2 is 9500 / 10000 * 100 = 95, and 100 when PESO_NETO1 is 0
  ''' to avoid dividing by zero. The enum values are concatenated as their numbers, so the joins to
  ''' TABLA_CUADRILLEROS, TABLA_PROVEEDORES and TABLA_CHACRAS only match for the matching harvester
  ''' or producer type.
  ''' </summary>
  Public Shared SQL As String = _
  "SELECT TIQUES_BASCULA.*, TIQUES_BASCULA.PESO_NETO2 - TIQUES_BASCULA.PESO_FACTURADO AS PESO_IMPUTABLE, " & _
    "CASE WHEN TIQUES_BASCULA.PESO_NETO1 <> 0 THEN TIQUES_BASCULA.PESO_NETO2 / TIQUES_BASCULA.PESO_NETO1 * 100 ELSE 100 END AS PORCENTAJE_PESO_NETO2, " & _
    "TABLA_PROVEEDORES.NOMBRE AS NOMBRE_PROVEEDOR, TABLA_PROVEEDORES.TIPO_DOCUMENTO AS TIPO_DOCUMENTO_TABLA_PROVEEDORES, TABLA_PROVEEDORES.NUMERO_DOCUMENTO AS NUMERO_DOCUMENTO_TABLA_PROVEEDORES, TABLA_PROVEEDORES.CONDICION_IVA AS TIPO_CONDICION_IVA_TABLA_PROVEEDORES, " & _
    "TABLA_PROVEEDORES.NOMBRE_GRUPO1, TIPOS_CONDICION_IVA_PROVEEDOR.DESCRIPCION AS DESCRIPCION_TIPOS_CONDICION_IVA_PROVEEDORES, " & _
    "TABLA_CHACRAS.NOMBRE AS NOMBRE_TABLA_CHACRAS, TABLA_PROVEEDORES.TIPO_DOCUMENTO AS TABLA_PROVEEDORES_TIPO_DOCUMENTO, TIPOS_DOCUMENTO_PROVEEDORES.DESCRIPCION AS DESCRIPCION_TIPOS_DOCUMENTO_PROVEEDORES, " & _
    "TABLA_CUADRILLEROS.NOMBRE AS NOMBRE_CUADRILLERO2, TABLA_CUADRILLEROS.NUMERO_DOCUMENTO AS NUMERO_DOCUMENTO_TABLA_CUADRILLEROS, " & _
    "TABLA_ITEMS_VENTA.DESCRIPCION AS DESCRIPCION_MATERIA_PRIMA, TABLA_ITEMS_VENTA.UNIDAD_MEDIDA AS UNIDAD_MEDIDA_MATERIA_PRIMA, " & _
    "TABLA_BASCULAS.DESCRIPCION AS DESCRIPCION_BASCULA, TIPOS_COSECHADOR.DESCRIPCION AS DESCRIPCION_TIPO_COSECHADOR, TIPOS_PRECIO_MATERIA_PRIMA.DESCRIPCION AS DESCRIPCION_TIPO_PRECIO, " & _
    "TIPOS_PRODUCTOR_MATERIA_PRIMA.DESCRIPCION AS DESCRIPCION_TIPO_PRODUCTOR, (" & SQL_NUMERO_LIQUIDACION_COMPRA & ") AS NUMERO_LIQUIDACION_COMPRA, (" & SQL_NUMERO_ORDEN_PAGO_CUADRILLERO & ") AS NUMERO_ORDEN_PAGO_CUADRILLERO, (" & SQL_NUMERO_ORDEN_PAGO_LIQUIDACION_COMPRA & ") AS NUMERO_ORDEN_PAGO_PROVEEDOR, " & _
    "TIPOS_COSTO_CUADRILLERO.DESCRIPCION AS DESCRIPCION_TIPO_COSTO_CUADRILLERO, COMPRAS_FACTURAS.FECHA AS FECHA_LIQUIDACION_COMPRA, " & _
    "TIQUES_BASCULA.IMPORTE_TOTAL_CUADRILLERO - TIQUES_BASCULA.IMPORTE_PAGADO_CUADRILLERO AS IMPORTE_SALDO_CUADRILLERO " & _
    "FROM TIQUES_BASCULA " & _
    "LEFT JOIN " & _
    "(SELECT COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT, COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULA, MIN(COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO) AS REGISTRO FROM COMPRAS_FACTURAS_TIQUES_BASCULA " & _
    "INNER JOIN " & _
    "COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO " & _
    "WHERE COMPRAS_FACTURAS.ANULADO = 0 GROUP BY COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT, COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULA) AS COMPRAS_FACTURAS_TIQUES_BASCULA_II ON COMPRAS_FACTURAS_TIQUES_BASCULA_II.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND COMPRAS_FACTURAS_TIQUES_BASCULA_II.REGISTRO_TIQUE_BASCULA = TIQUES_BASCULA.REGISTRO " & _
    "LEFT JOIN TABLA_CUADRILLEROS ON TABLA_CUADRILLEROS.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND TABLA_CUADRILLEROS.NUMERO = TIQUES_BASCULA.NUMERO_CUADRILLERO AND TIQUES_BASCULA.TIPO_COSECHADOR = " & TiposCosechadorENUM.Cuadrillero & " " & _
    "LEFT JOIN TABLA_PROVEEDORES ON TABLA_PROVEEDORES.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND TABLA_PROVEEDORES.NUMERO = TIQUES_BASCULA.NUMERO_PROVEEDOR AND TIQUES_BASCULA.TIPO_PRODUCTOR = " & TiposProductorMateriaPrimaENUM.Proveedor & " " & _
    "LEFT JOIN TABLA_CHACRAS ON TABLA_CHACRAS.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND TABLA_CHACRAS.NUMERO = TIQUES_BASCULA.NUMERO_PROVEEDOR AND TIQUES_BASCULA.TIPO_PRODUCTOR = " & TiposProductorMateriaPrimaENUM.ProduccionPropia & " " & _
    "LEFT JOIN TIPOS_PRODUCTOR_MATERIA_PRIMA ON TIPOS_PRODUCTOR_MATERIA_PRIMA.TIPO = TIQUES_BASCULA.TIPO_PRODUCTOR " & _
    "LEFT JOIN TABLA_ITEMS_VENTA ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND TABLA_ITEMS_VENTA.CODIGO = TIQUES_BASCULA.CODIGO_MATERIA_PRIMA " & _
    "LEFT JOIN TABLA_BASCULAS ON TABLA_BASCULAS.REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND TABLA_BASCULAS.NUMERO = TIQUES_BASCULA.NUMERO_BASCULA " & _
    "LEFT JOIN TIPOS_COSECHADOR ON TIPOS_COSECHADOR.TIPO = TIQUES_BASCULA.TIPO_COSECHADOR " & _
    "LEFT JOIN TIPOS_PRECIO_MATERIA_PRIMA ON TIPOS_PRECIO_MATERIA_PRIMA.TIPO = TIQUES_BASCULA.TIPO_PRECIO " & _
    "LEFT JOIN TIPOS_COSTO_CUADRILLERO ON TIPOS_COSTO_CUADRILLERO.TIPO = TIQUES_BASCULA.TIPO_COSTO_CUADRILLERO " & _
    "LEFT JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_TIQUES_BASCULA_II.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = COMPRAS_FACTURAS_TIQUES_BASCULA_II.REGISTRO " & _
    "LEFT JOIN TIPOS_DOCUMENTO AS TIPOS_DOCUMENTO_PROVEEDORES ON TIPOS_DOCUMENTO_PROVEEDORES.TIPO = TABLA_PROVEEDORES.TIPO_DOCUMENTO " & _
    "LEFT JOIN TIPOS_CONDICION_IVA_EMPRESA AS TIPOS_CONDICION_IVA_PROVEEDOR ON TIPOS_CONDICION_IVA_PROVEEDOR.TIPO = TABLA_PROVEEDORES.CONDICION_IVA"

  ''' <summary>
  ''' Creates the table inside the caller's transaction. The composite primary key (REGISTRO_CUIT,
  ''' REGISTRO) is the pair every single-row method here filters on. Weights are REAL and
  ''' PESO_FACTURADO is FLOAT, so Decimal values written to them come back as floating-point
  ''' numbers. SQL Server raises an error if the table already exists.
  ''' </summary>
  Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
    Dim SQL As String = "" & vbNewLine & _
    "          CREATE TABLE TIQUES_BASCULA ( " & vbNewLine & _
    "          REGISTRO_CUIT INT NOT NULL,  " & vbNewLine & _
    "          REGISTRO INT NOT NULL,  " & vbNewLine & _
    "          FECHA DATETIME,  " & vbNewLine & _
    "          NUMERO_BASCULA SMALLINT,  " & vbNewLine & _
    "          NUMERO_TIQUE INT,  " & vbNewLine & _
    "          TIPO_PRODUCTOR TINYINT,  " & vbNewLine & _
    "          NUMERO_PROVEEDOR INT,  " & vbNewLine & _
    "          NOMBRE NVARCHAR(50),  " & vbNewLine & _
    "          TIPO_OPERADOR TINYINT,  " & vbNewLine & _
    "          NUMERO_OPERADOR NVARCHAR(10),  " & vbNewLine & _
    "          CODIGO_MATERIA_PRIMA NVARCHAR(12),  " & vbNewLine & _
    "          PESO_ENTRADA REAL,  " & vbNewLine & _
    "          PESO_SALIDA REAL,  " & vbNewLine & _
    "          PORCENTAJE_DESPERDICIO REAL,  " & vbNewLine & _
    "          PESO_NETO1 REAL,  " & vbNewLine & _
    "          PESO_NETO2 REAL,  " & vbNewLine & _
    "          FECHA_ENTRADA DATETIME,  " & vbNewLine & _
    "          FECHA_SALIDA DATETIME,  " & vbNewLine & _
    "          PRECIO_MATERIA_PRIMA MONEY,  " & vbNewLine & _
    "          FECHA_PRECIO_MATERIA_PRIMA DATETIME,  " & vbNewLine & _
    "          TIPO_PRECIO TINYINT,  " & vbNewLine & _
    "          CONDUCTOR NVARCHAR(50),  " & vbNewLine & _
    "          DOMINIO NVARCHAR(10),  " & vbNewLine & _
    "          DOMINIO_ACOPLADO NVARCHAR(10),  " & vbNewLine & _
    "          NUMERO_REMITO NVARCHAR(15),  " & vbNewLine & _
    "          OBSERVACIONES NVARCHAR(128),  " & vbNewLine & _
    "          TIPO_COSECHADOR TINYINT,  " & vbNewLine & _
    "          NUMERO_CUADRILLERO INT,  " & vbNewLine & _
    "          NOMBRE_CUADRILLERO NVARCHAR(50),  " & vbNewLine & _
    "          IMPORTE_TOTAL MONEY,  " & vbNewLine & _
    "          IMPORTE_LIQUIDACION_COMPRA MONEY,  " & vbNewLine & _
    "          PESO_FACTURADO FLOAT,   " & vbNewLine & _
    "          COSTO_CUADRILLERO MONEY,  " & vbNewLine & _
    "          FECHA_COSTO_CUADRILLERO DATETIME,  " & vbNewLine & _
    "          FECHA_VENCE_COSTO_CUADRILLERO DATETIME,  " & vbNewLine & _
    "          TIPO_COSTO_CUADRILLERO TINYINT,  " & vbNewLine & _
    "          IMPORTE_TOTAL_CUADRILLERO MONEY,  " & vbNewLine & _
    "          IMPORTE_PAGADO_CUADRILLERO MONEY,  " & vbNewLine & _
    "          DESCRIPCION_PAGO_COSTO_COSECHA NVARCHAR(160),  " & vbNewLine & _
    "          REGISTRO_TIQUE_BASCULA_INICIAL INT,  " & vbNewLine & _
    "          NUMERO_ALMACEN SMALLINT,  " & vbNewLine & _
    "          NUMERO_LOTE NVARCHAR(12),  " & vbNewLine & _
    "          TIPO_CONTROL_FACTURACION TINYINT," & vbNewLine & _
    "          ANULADO BIT,  " & vbNewLine & _
    "          F_ALTA DATETIME,  " & vbNewLine & _
    "          F_MODI DATETIME,  " & vbNewLine & _
    "          USUARIO NVARCHAR(30),  " & vbNewLine & _
    "          CONSTRAINT PK_TIQUES_BASCULA PRIMARY KEY (REGISTRO_CUIT, REGISTRO))" & vbNewLine & _
    "          "

    ' Bound to trs, so the table creation commits or rolls back together with the rest of the
    ' caller's work.
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Inserts a ticket and returns its new REGISTRO. The steps run in a fixed order: allocate the
  ''' number under lock, insert the row, build the stock entry from the stored row, then mark the
  ''' initial ticket. Sentinel arguments become NULL; strings are passed as given, and a Nothing
  ''' string makes SqlClient report a parameter that was not supplied, so callers pass "" instead.
  ''' </summary>
  Public Shared Function INSERT(ByRef trs As SqlClient.SqlTransaction, ByVal fecha As DateTime, ByVal numero_bascula As Int16, ByVal numero_tique As Int32, _
                                ByVal tipo_productor As TiposProductorMateriaPrimaENUM, ByVal numero_proveedor As Int32, ByVal nombre As String, ByVal tipo_operador As Byte, ByVal numero_operador As String, ByVal codigo_materia_primna As String, _
                                ByVal peso_entrada As Decimal, ByVal peso_salida As Decimal, ByVal porcentaje_desperdicio As Decimal, ByVal peso_neto1 As Decimal, _
                                ByVal peso_neto2 As Decimal, ByVal fecha_entrada As DateTime, ByVal fecha_salida As DateTime, ByVal precio_materia_prima As Decimal, _
                                ByVal fecha_precio_materia_prima As DateTime, ByVal tipo_precio As TiposPrecioMateriaPrimaENUM, ByVal conductor As String, ByVal dominio As String, ByVal dominio_acoplado As String, ByVal numero_remito As String, _
                                ByVal tipo_cosechador As TiposCosechadorENUM, ByVal numero_cuadrillero As Int32, ByVal nombre_cuadrillero As String, ByVal importe_total As Decimal, _
                                ByVal importe_liquidacion_compra As Decimal, ByVal peso_facturado As Decimal, ByVal costo_cuadrillero As Decimal, ByVal fecha_costo_cuadrillero As DateTime, _
                                ByVal fecha_vence_costo_cuadrillero As DateTime, ByVal tipo_costo_cuadrillero As TiposCostoCuadrilleroENUM, _
                                ByVal importe_total_cuadrillero As Decimal, ByVal importe_pagado_cuadrillero As Decimal, ByVal registro_tique_bascula_inicial As Int32, ByVal observaciones As String, _
                                ByVal numero_almacen As Int16, ByVal numero_lote As String, ByVal tipo_control_facturacion As mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM) As Int32

    Dim registro As Int32
    ' MAX + 1 gives the next number, e.g. 41 becomes 42. UPDLOCK with HOLDLOCK keeps the range
    ' locked until trs ends, so a concurrent INSERT for the same REGISTRO_CUIT waits here instead
    ' of reading the same maximum and hitting the primary key.
    Using CMD As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM TIQUES_BASCULA WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
      If DR.Read Then
        ' MAX over no rows still returns one row holding NULL, so this branch is what numbers the
        ' first ticket of a REGISTRO_CUIT as 1.
        If Not IsDBNull(DR(0)) Then
          registro = CInt(DR(0)) + 1
        Else
          registro = 1
        End If
      Else
        registro = 1
      End If
      ' The reader has to be closed before the next command runs on the same connection, because
      ' SqlClient allows only one open reader per connection unless MARS is enabled.
      DR.Close()
    End Using

    ' F_MODI is not listed, so a new row keeps it NULL until one of the UPDATE methods stamps it.
    Dim SQL As String = "INSERT INTO TIQUES_BASCULA " & _
      "(REGISTRO_CUIT, REGISTRO, FECHA, NUMERO_BASCULA, NUMERO_TIQUE, TIPO_PRODUCTOR, NUMERO_PROVEEDOR, NOMBRE, TIPO_OPERADOR, NUMERO_OPERADOR, CODIGO_MATERIA_PRIMA, PESO_ENTRADA, PESO_SALIDA, PORCENTAJE_DESPERDICIO, PESO_NETO1, PESO_NETO2, FECHA_ENTRADA, FECHA_SALIDA, PRECIO_MATERIA_PRIMA, FECHA_PRECIO_MATERIA_PRIMA, TIPO_PRECIO, CONDUCTOR, DOMINIO, DOMINIO_ACOPLADO, NUMERO_REMITO, " & _
      "TIPO_COSECHADOR, NUMERO_CUADRILLERO, NOMBRE_CUADRILLERO, IMPORTE_TOTAL, IMPORTE_LIQUIDACION_COMPRA, PESO_FACTURADO, COSTO_CUADRILLERO, FECHA_COSTO_CUADRILLERO, FECHA_VENCE_COSTO_CUADRILLERO, TIPO_COSTO_CUADRILLERO, IMPORTE_TOTAL_CUADRILLERO, IMPORTE_PAGADO_CUADRILLERO, " & _
      "DESCRIPCION_PAGO_COSTO_COSECHA, OBSERVACIONES, REGISTRO_TIQUE_BASCULA_INICIAL, NUMERO_ALMACEN, NUMERO_LOTE, TIPO_CONTROL_FACTURACION, ANULADO, F_ALTA, USUARIO) " & _
      "VALUES (@REGISTRO_CUIT, @REGISTRO, @FECHA, @NUMERO_BASCULA, @NUMERO_TIQUE, @TIPO_PRODUCTOR, @NUMERO_PROVEEDOR, @NOMBRE, @TIPO_OPERADOR, @NUMERO_OPERADOR, @CODIGO_MATERIA_PRIMA, @PESO_ENTRADA, @PESO_SALIDA, @PORCENTAJE_DESPERDICIO, @PESO_NETO1, @PESO_NETO2, @FECHA_ENTRADA, @FECHA_SALIDA, @PRECIO_MATERIA_PRIMA, @FECHA_PRECIO_MATERIA_PRIMA, @TIPO_PRECIO, @CONDUCTOR, @DOMINIO, @DOMINIO_ACOPLADO, @NUMERO_REMITO, @TIPO_COSECHADOR, @NUMERO_CUADRILLERO, @NOMBRE_CUADRILLERO, " & _
      "@IMPORTE_TOTAL, @IMPORTE_LIQUIDACION_COMPRA, @PESO_FACTURADO, @COSTO_CUADRILLERO, @FECHA_COSTO_CUADRILLERO, @FECHA_VENCE_COSTO_CUADRILLERO, @TIPO_COSTO_CUADRILLERO, @IMPORTE_TOTAL_CUADRILLERO, @IMPORTE_PAGADO_CUADRILLERO, @DESCRIPCION_PAGO_COSTO_COSECHA, @OBSERVACIONES, @REGISTRO_TIQUE_BASCULA_INICIAL, @NUMERO_ALMACEN, @NUMERO_LOTE, @TIPO_CONTROL_FACTURACION, @ANULADO, @F_ALTA, @USUARIO)"
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.Parameters.AddWithValue("@FECHA", fecha)
      CMD.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
      CMD.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)
      CMD.Parameters.AddWithValue("@TIPO_PRODUCTOR", tipo_productor)
      ' Int32.MinValue is the caller's way of saying there is no number, and it is stored as NULL
      ' rather than as that value.
      If numero_proveedor <> Int32.MinValue Then
        CMD.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
      Else
        CMD.Parameters.AddWithValue("@NUMERO_PROVEEDOR", System.DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@NOMBRE", nombre)
      ' A zero operator type is treated as absent and stored as NULL.
      If tipo_operador <> 0 Then
        CMD.Parameters.AddWithValue("@TIPO_OPERADOR", tipo_operador)
      Else
        CMD.Parameters.AddWithValue("@TIPO_OPERADOR", System.DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@NUMERO_OPERADOR", numero_operador)
      CMD.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_primna)
      ' Decimal.MinValue marks an unknown weight; sent as a number it would not fit the REAL
      ' column anyway.
      If peso_entrada <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@PESO_ENTRADA", peso_entrada)
      Else
        CMD.Parameters.AddWithValue("@PESO_ENTRADA", DBNull.Value)
      End If
      If peso_salida <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@PESO_SALIDA", peso_salida)
      Else
        CMD.Parameters.AddWithValue("@PESO_SALIDA", DBNull.Value)
      End If
      ' Waste percentage and both net weights have no sentinel check and are written exactly as
      ' passed.
      CMD.Parameters.AddWithValue("@PORCENTAJE_DESPERDICIO", porcentaje_desperdicio)
      CMD.Parameters.AddWithValue("@PESO_NETO1", peso_neto1)
      CMD.Parameters.AddWithValue("@PESO_NETO2", peso_neto2)
      ' Comparing with Nothing tests for the default Date (year 1). SQL Server DATETIME starts in
      ' 1753, so that value could not be sent and is replaced by NULL.
      If fecha_entrada <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_ENTRADA", fecha_entrada)
      Else
        CMD.Parameters.AddWithValue("@FECHA_ENTRADA", DBNull.Value)
      End If
      If fecha_salida <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_SALIDA", fecha_salida)
      Else
        CMD.Parameters.AddWithValue("@FECHA_SALIDA", DBNull.Value)
      End If
      ' Price and price date are tied together here: with no price, the date is stored as NULL
      ' whatever fecha_precio_materia_prima holds. UPDATE tests the two separately.
      If precio_materia_prima <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@PRECIO_MATERIA_PRIMA", precio_materia_prima)
        CMD.Parameters.AddWithValue("@FECHA_PRECIO_MATERIA_PRIMA", fecha_precio_materia_prima)
      Else
        CMD.Parameters.AddWithValue("@PRECIO_MATERIA_PRIMA", DBNull.Value)
        CMD.Parameters.AddWithValue("@FECHA_PRECIO_MATERIA_PRIMA", DBNull.Value)
      End If
      ' Enum arguments go to AddWithValue as enums, and SqlClient infers the SQL type from the
      ' enum's underlying integer type.
      CMD.Parameters.AddWithValue("@TIPO_PRECIO", tipo_precio)
      CMD.Parameters.AddWithValue("@CONDUCTOR", conductor)
      CMD.Parameters.AddWithValue("@DOMINIO", dominio)
      CMD.Parameters.AddWithValue("@DOMINIO_ACOPLADO", dominio_acoplado)
      CMD.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
      CMD.Parameters.AddWithValue("@TIPO_COSECHADOR", tipo_cosechador)
      ' Same Int32.MinValue rule as the supplier number.
      If numero_cuadrillero <> Int32.MinValue Then
        CMD.Parameters.AddWithValue("@NUMERO_CUADRILLERO", numero_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@NUMERO_CUADRILLERO", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@NOMBRE_CUADRILLERO", nombre_cuadrillero)
      ' IMPORTE_TOTAL is computed by the caller, not here; UPDATE_PRECIO_MATERIA_PRIMA and
      ' UPDATE_PESO_NETO2 are the methods in this class that derive it from price and weight.
      If importe_total <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
      Else
        CMD.Parameters.AddWithValue("@IMPORTE_TOTAL", DBNull.Value)
      End If
      ' These two values have no sentinel and are written as given.
      CMD.Parameters.AddWithValue("@IMPORTE_LIQUIDACION_COMPRA", importe_liquidacion_compra)
      CMD.Parameters.AddWithValue("@PESO_FACTURADO", peso_facturado)
      ' Cost and its two dates are tested independently, so a cost can be stored with NULL dates
      ' or the reverse.
      If costo_cuadrillero <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@COSTO_CUADRILLERO", costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@COSTO_CUADRILLERO", DBNull.Value)
      End If
      If fecha_costo_cuadrillero <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_COSTO_CUADRILLERO", fecha_costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@FECHA_COSTO_CUADRILLERO", DBNull.Value)
      End If
      If fecha_vence_costo_cuadrillero <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_VENCE_COSTO_CUADRILLERO", fecha_vence_costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@FECHA_VENCE_COSTO_CUADRILLERO", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@TIPO_COSTO_CUADRILLERO", tipo_costo_cuadrillero)
      ' Total and paid crew amounts are written as given; IMPORTE_SALDO_CUADRILLERO in SQL is
      ' their difference.
      CMD.Parameters.AddWithValue("@IMPORTE_TOTAL_CUADRILLERO", importe_total_cuadrillero)
      CMD.Parameters.AddWithValue("@IMPORTE_PAGADO_CUADRILLERO", importe_pagado_cuadrillero)
      ' A new ticket starts with an empty payment description; UPDATE_IMPORTE_PAGADO_CUADRILLERO
      ' is the method here that later sets it.
      CMD.Parameters.AddWithValue("@DESCRIPCION_PAGO_COSTO_COSECHA", "")
      CMD.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
      ' An initial-ticket link of Int32.MinValue is stored as NULL, which DELETE and
      ' SELECT_REGISTRO_TIQUE_BASCULA_INICIAL read back through ISNULL as 0.
      If registro_tique_bascula_inicial <> Int32.MinValue Then
        CMD.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA_INICIAL", registro_tique_bascula_inicial)
      Else
        CMD.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA_INICIAL", DBNull.Value)
      End If
      ' Int16.MinValue means no warehouse; INSERT_ASIENTOS_STOCK then skips the stock entry
      ' entirely.
      If numero_almacen <> Int16.MinValue Then
        CMD.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
      Else
        CMD.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
      CMD.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION", tipo_control_facturacion)
      ' New tickets always start active. F_ALTA comes from the local clock, and
      ' INSERT_ASIENTOS_STOCK later uses it as the reference date for the warehouse check.
      CMD.Parameters.AddWithValue("@ANULADO", False)
      CMD.Parameters.AddWithValue("@F_ALTA", Date.Now)
      CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      CMD.ExecuteNonQuery()
    End Using

    ' Must follow the insert: INSERT_ASIENTOS_STOCK reads the row back through trs, and it would
    ' find nothing before ExecuteNonQuery.
    INSERT_ASIENTOS_STOCK(trs, registro)

    ' Runs for every insert. When registro_tique_bascula_inicial is Int32.MinValue no row matches
    ' and nothing changes. DELETE undoes this mark by setting the initial ticket back to
    ' TiposTiqueBasculaFinalENUM.Nulo.
    Using CMD As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA_INICIAL SET TIPO_TIQUE_FINAL = @TIPO_TIQUE_FINAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro_tique_bascula_inicial)
      CMD.Parameters.AddWithValue("@TIPO_TIQUE_FINAL", TiposTiqueBasculaFinalENUM.Compra)
      CMD.ExecuteNonQuery()
    End Using

    Return registro
  End Function

  ''' <summary>
  ''' Rewrites every editable column of an existing ticket and rebuilds its stock entry. ANULADO,
  ''' F_ALTA and DESCRIPCION_PAGO_COSTO_COSECHA are left untouched, and TIQUES_BASCULA_INICIAL is
  ''' not updated, even if the initial-ticket link changes. Returns the same registro it was given.
  ''' </summary>
  Public Shared Function UPDATE(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal fecha As DateTime, ByVal numero_bascula As Int16, ByVal numero_tique As Int32, _
                              ByVal tipo_productor As TiposProductorMateriaPrimaENUM, ByVal numero_proveedor As Int32, ByVal nombre As String, ByVal tipo_operador As Byte, ByVal numero_operador As String, ByVal codigo_materia_primna As String, _
                              ByVal peso_entrada As Decimal, ByVal peso_salida As Decimal, ByVal porcentaje_desperdicio As Decimal, ByVal peso_neto1 As Decimal, _
                              ByVal peso_neto2 As Decimal, ByVal fecha_entrada As DateTime, ByVal fecha_salida As DateTime, ByVal precio_materia_prima As Decimal, _
                              ByVal fecha_precio_materia_prima As DateTime, ByVal tipo_precio As TiposPrecioMateriaPrimaENUM, ByVal conductor As String, ByVal dominio As String, ByVal dominio_acoplado As String, ByVal numero_remito As String, _
                              ByVal tipo_cosechador As TiposCosechadorENUM, ByVal numero_cuadrillero As Int32, ByVal nombre_cuadrillero As String, ByVal importe_total As Decimal, _
                              ByVal importe_liquidacion_compra As Decimal, ByVal peso_facturado As Decimal, ByVal costo_cuadrillero As Decimal, ByVal fecha_costo_cuadrillero As DateTime, _
                              ByVal fecha_vence_costo_cuadrillero As DateTime, ByVal tipo_costo_cuadrillero As TiposCostoCuadrilleroENUM, _
                              ByVal importe_total_cuadrillero As Decimal, ByVal importe_pagado_cuadrillero As Decimal, ByVal registro_tique_bascula_inicial As Int32, ByVal observaciones As String, _
                              ByVal numero_almacen As Int16, ByVal numero_lote As String, ByVal tipo_control_facturacion As mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM) As Int32


    ' The old stock entry is deleted first so the one rebuilt at the end reflects the new weight,
    ' warehouse and lot. On an Int32, Nothing is 0, so the delete is skipped when the lookup
    ' yields 0.
    Dim registro_asiento_stock As Int32 = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.TiqueBasculaCompra, mDB.P_NUMERO_LOCAL, registro)
    If registro_asiento_stock <> Nothing Then oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_stock)

    ' The WHERE clause uses the composite key; a registro that does not exist updates no rows, and
    ' no error is raised.
    Dim SQL As String = _
    "UPDATE TIQUES_BASCULA " & _
      "SET FECHA = @FECHA, NUMERO_BASCULA = @NUMERO_BASCULA, NUMERO_TIQUE = @NUMERO_TIQUE, TIPO_PRODUCTOR = @TIPO_PRODUCTOR, NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, NOMBRE = @NOMBRE, TIPO_OPERADOR = @TIPO_OPERADOR, NUMERO_OPERADOR = @NUMERO_OPERADOR, CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA, PESO_ENTRADA = @PESO_ENTRADA, PESO_SALIDA = @PESO_SALIDA, PORCENTAJE_DESPERDICIO = @PORCENTAJE_DESPERDICIO, PESO_NETO1 = @PESO_NETO1, PESO_NETO2 = @PESO_NETO2, FECHA_ENTRADA = @FECHA_ENTRADA, FECHA_SALIDA = @FECHA_SALIDA, PRECIO_MATERIA_PRIMA = @PRECIO_MATERIA_PRIMA, FECHA_PRECIO_MATERIA_PRIMA = @FECHA_PRECIO_MATERIA_PRIMA, TIPO_PRECIO = @TIPO_PRECIO, IMPORTE_TOTAL = @IMPORTE_TOTAL, IMPORTE_LIQUIDACION_COMPRA = @IMPORTE_LIQUIDACION_COMPRA, PESO_FACTURADO = @PESO_FACTURADO, " & _
      "CONDUCTOR = @CONDUCTOR, DOMINIO = @DOMINIO, DOMINIO_ACOPLADO = @DOMINIO_ACOPLADO, NUMERO_REMITO = @NUMERO_REMITO, TIPO_COSECHADOR = @TIPO_COSECHADOR, NUMERO_CUADRILLERO = @NUMERO_CUADRILLERO, NOMBRE_CUADRILLERO = @NOMBRE_CUADRILLERO, COSTO_CUADRILLERO = @COSTO_CUADRILLERO, FECHA_COSTO_CUADRILLERO = @FECHA_COSTO_CUADRILLERO, FECHA_VENCE_COSTO_CUADRILLERO = @FECHA_VENCE_COSTO_CUADRILLERO, TIPO_COSTO_CUADRILLERO = @TIPO_COSTO_CUADRILLERO, IMPORTE_TOTAL_CUADRILLERO = @IMPORTE_TOTAL_CUADRILLERO, IMPORTE_PAGADO_CUADRILLERO = @IMPORTE_PAGADO_CUADRILLERO, OBSERVACIONES = @OBSERVACIONES, REGISTRO_TIQUE_BASCULA_INICIAL = @REGISTRO_TIQUE_BASCULA_INICIAL, NUMERO_ALMACEN = @NUMERO_ALMACEN, NUMERO_LOTE = @NUMERO_LOTE, " & _
      "TIPO_CONTROL_FACTURACION = @TIPO_CONTROL_FACTURACION, F_MODI = @F_MODI, USUARIO = @USUARIO " & _
      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.Parameters.AddWithValue("@FECHA", fecha)
      CMD.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
      CMD.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)
      CMD.Parameters.AddWithValue("@TIPO_PRODUCTOR", tipo_productor)
      ' Same sentinel conversions as INSERT, parameter for parameter.
      If numero_proveedor <> Int32.MinValue Then
        CMD.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
      Else
        CMD.Parameters.AddWithValue("@NUMERO_PROVEEDOR", System.DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@NOMBRE", nombre)
      If tipo_operador <> 0 Then
        CMD.Parameters.AddWithValue("@TIPO_OPERADOR", tipo_operador)
      Else
        CMD.Parameters.AddWithValue("@TIPO_OPERADOR", System.DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@NUMERO_OPERADOR", numero_operador)
      CMD.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_primna)
      If peso_entrada <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@PESO_ENTRADA", peso_entrada)
      Else
        CMD.Parameters.AddWithValue("@PESO_ENTRADA", DBNull.Value)
      End If
      If peso_salida <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@PESO_SALIDA", peso_salida)
      Else
        CMD.Parameters.AddWithValue("@PESO_SALIDA", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@PORCENTAJE_DESPERDICIO", porcentaje_desperdicio)
      CMD.Parameters.AddWithValue("@PESO_NETO1", peso_neto1)
      CMD.Parameters.AddWithValue("@PESO_NETO2", peso_neto2)
      If fecha_entrada <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_ENTRADA", fecha_entrada)
      Else
        CMD.Parameters.AddWithValue("@FECHA_ENTRADA", DBNull.Value)
      End If
      If fecha_salida <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_SALIDA", fecha_salida)
      Else
        CMD.Parameters.AddWithValue("@FECHA_SALIDA", DBNull.Value)
      End If
      ' Unlike INSERT, the price date is tested on its own, so a date can be kept with a NULL
      ' price.
      If precio_materia_prima <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@PRECIO_MATERIA_PRIMA", precio_materia_prima)
      Else
        CMD.Parameters.AddWithValue("@PRECIO_MATERIA_PRIMA", DBNull.Value)
      End If
      If fecha_precio_materia_prima <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_PRECIO_MATERIA_PRIMA", fecha_precio_materia_prima)
      Else
        CMD.Parameters.AddWithValue("@FECHA_PRECIO_MATERIA_PRIMA", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@TIPO_PRECIO", tipo_precio)
      CMD.Parameters.AddWithValue("@CONDUCTOR", conductor)
      CMD.Parameters.AddWithValue("@DOMINIO", dominio)
      CMD.Parameters.AddWithValue("@DOMINIO_ACOPLADO", dominio_acoplado)
      CMD.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
      CMD.Parameters.AddWithValue("@TIPO_COSECHADOR", tipo_cosechador)
      If numero_cuadrillero <> Int32.MinValue Then
        CMD.Parameters.AddWithValue("@NUMERO_CUADRILLERO", numero_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@NUMERO_CUADRILLERO", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@NOMBRE_CUADRILLERO", nombre_cuadrillero)
      ' IMPORTE_TOTAL is taken from the caller and not recomputed from price and weight here.
      If importe_total <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
      Else
        CMD.Parameters.AddWithValue("@IMPORTE_TOTAL", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@IMPORTE_LIQUIDACION_COMPRA", importe_liquidacion_compra)
      CMD.Parameters.AddWithValue("@PESO_FACTURADO", peso_facturado)
      If costo_cuadrillero <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@COSTO_CUADRILLERO", costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@COSTO_CUADRILLERO", DBNull.Value)
      End If
      If fecha_costo_cuadrillero <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_COSTO_CUADRILLERO", fecha_costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@FECHA_COSTO_CUADRILLERO", DBNull.Value)
      End If
      If fecha_vence_costo_cuadrillero <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_VENCE_COSTO_CUADRILLERO", fecha_vence_costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@FECHA_VENCE_COSTO_CUADRILLERO", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@TIPO_COSTO_CUADRILLERO", tipo_costo_cuadrillero)
      CMD.Parameters.AddWithValue("@IMPORTE_TOTAL_CUADRILLERO", importe_total_cuadrillero)
      CMD.Parameters.AddWithValue("@IMPORTE_PAGADO_CUADRILLERO", importe_pagado_cuadrillero)
      CMD.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
      If registro_tique_bascula_inicial <> Int32.MinValue Then
        CMD.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA_INICIAL", registro_tique_bascula_inicial)
      Else
        CMD.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA_INICIAL", DBNull.Value)
      End If
      If numero_almacen <> Int16.MinValue Then
        CMD.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
      Else
        CMD.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
      CMD.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION", tipo_control_facturacion)
      ' Every update stamps the modification time and the current mDB.USUARIO.
      CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
      CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      CMD.ExecuteNonQuery()
    End Using

    ' Rebuilds the stock entry from the row just written, inside the same transaction.
    INSERT_ASIENTOS_STOCK(trs, registro)

    Return registro
  End Function

  ''' <summary>
  ''' Changes only the price fields, then recomputes IMPORTE_TOTAL in a second statement so the
  ''' total always matches the stored price and PESO_NETO2. The stock entry is not rebuilt. Returns
  ''' the given registro.
  ''' </summary>
  Public Shared Function UPDATE_PRECIO_MATERIA_PRIMA(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Int32, _
                                                     ByVal precio_materia_prima As Decimal, ByVal fecha_precio_materia_prima As DateTime, ByVal tipo_precio As TiposPrecioMateriaPrimaENUM) As Int32
    Dim SQL As String = _
        "UPDATE TIQUES_BASCULA " & _
        "SET PRECIO_MATERIA_PRIMA = @PRECIO_MATERIA_PRIMA, FECHA_PRECIO_MATERIA_PRIMA = @FECHA_PRECIO_MATERIA_PRIMA, TIPO_PRECIO = @TIPO_PRECIO, " & _
        "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      ' Decimal.MinValue clears the price (NULL); the branch at the end then clears the total as
      ' well.
      If precio_materia_prima <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@PRECIO_MATERIA_PRIMA", precio_materia_prima)
      Else
        CMD.Parameters.AddWithValue("@PRECIO_MATERIA_PRIMA", DBNull.Value)
      End If
      ' The date is tested on its own, so a cleared price can keep a date.
      If fecha_precio_materia_prima <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_PRECIO_MATERIA_PRIMA", fecha_precio_materia_prima)
      Else
        CMD.Parameters.AddWithValue("@FECHA_PRECIO_MATERIA_PRIMA", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@TIPO_PRECIO", tipo_precio)
      CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
      CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      CMD.ExecuteNonQuery()
    End Using

    If precio_materia_prima <> Decimal.MinValue Then
      ' Computed in SQL from the values already in the row, after the first statement wrote the
      ' new price: 12.50 per kg times 9500 gives 118750. No ROUND is applied here, unlike the crew
      ' total.
      Using CMD As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA SET IMPORTE_TOTAL = PRECIO_MATERIA_PRIMA * PESO_NETO2 " & _
                                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        CMD.ExecuteNonQuery()
      End Using
    Else
      ' With no price the total becomes NULL, which SELECT_IMPORTE_TOTAL reports as
      ' Decimal.MinValue.
      Using CMD As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA SET IMPORTE_TOTAL = NULL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        CMD.ExecuteNonQuery()
      End Using
    End If

    Return registro
  End Function

  ''' <summary>
  ''' Same two-step pattern as UPDATE_PRECIO_MATERIA_PRIMA, for the crew cost: write the cost
  ''' fields, then derive IMPORTE_TOTAL_CUADRILLERO from the stored cost and PESO_NETO2.
  ''' </summary>
  Public Shared Function UPDATE_COSTO_CUADRILLERO(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal costo_cuadrillero As Decimal, ByVal fecha_costo_cuadrillero As DateTime, _
                                                  ByVal fecha_vence_costo_cuadrillero As DateTime, ByVal tipo_costo_cuadrillero As TiposCostoCuadrilleroENUM) As Int32
    Dim SQL As String = _
      "UPDATE TIQUES_BASCULA " & _
        "SET COSTO_CUADRILLERO = @COSTO_CUADRILLERO, FECHA_COSTO_CUADRILLERO = @FECHA_COSTO_CUADRILLERO, FECHA_VENCE_COSTO_CUADRILLERO = @FECHA_VENCE_COSTO_CUADRILLERO, TIPO_COSTO_CUADRILLERO = @TIPO_COSTO_CUADRILLERO, " & _
        "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      ' Decimal.MinValue clears the cost, and the total is then cleared too.
      If costo_cuadrillero <> Decimal.MinValue Then
        CMD.Parameters.AddWithValue("@COSTO_CUADRILLERO", costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@COSTO_CUADRILLERO", DBNull.Value)
      End If
      If fecha_costo_cuadrillero <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_COSTO_CUADRILLERO", fecha_costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@FECHA_COSTO_CUADRILLERO", DBNull.Value)
      End If
      If fecha_vence_costo_cuadrillero <> Nothing Then
        CMD.Parameters.AddWithValue("@FECHA_VENCE_COSTO_CUADRILLERO", fecha_vence_costo_cuadrillero)
      Else
        CMD.Parameters.AddWithValue("@FECHA_VENCE_COSTO_CUADRILLERO", DBNull.Value)
      End If
      CMD.Parameters.AddWithValue("@TIPO_COSTO_CUADRILLERO", tipo_costo_cuadrillero)
      CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
      CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      CMD.ExecuteNonQuery()
    End Using

    If costo_cuadrillero <> Decimal.MinValue Then
      ' Rounded to two decimals in SQL: 0.035 times 9500 gives 332.50, and 0.0337 times 9513 =
      ' 320.5881 is stored as 320.59.
      Using CMD As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA SET IMPORTE_TOTAL_CUADRILLERO = ROUND(COSTO_CUADRILLERO * PESO_NETO2, 2) " & _
                                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        CMD.ExecuteNonQuery()
      End Using
    Else
      ' A cleared cost leaves a NULL crew total, which makes IMPORTE_SALDO_CUADRILLERO in SQL NULL
      ' as well.
      Using CMD As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA SET IMPORTE_TOTAL_CUADRILLERO = NULL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        CMD.ExecuteNonQuery()
      End Using
    End If

    Return registro
  End Function

  ''' <summary>
  ''' Replaces the paid amount rather than adding to it, so callers pass the new running total. E.g.
  ''' a crew total of 332.50 and 200 paid gives IMPORTE_SALDO_CUADRILLERO 132.50 in SQL.
  ''' </summary>
  Public Shared Function UPDATE_IMPORTE_PAGADO_CUADRILLERO(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal importe_pagado_cuadrillero As Decimal, ByVal descripcion_pago_costo_cosecha As String) As Int32
    Dim SQL As String = _
    "UPDATE TIQUES_BASCULA " & _
    "SET IMPORTE_PAGADO_CUADRILLERO = @IMPORTE_PAGADO_CUADRILLERO, DESCRIPCION_PAGO_COSTO_COSECHA = @DESCRIPCION_PAGO_COSTO_COSECHA, " & _
      "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.Parameters.AddWithValue("@IMPORTE_PAGADO_CUADRILLERO", importe_pagado_cuadrillero)
      CMD.Parameters.AddWithValue("@DESCRIPCION_PAGO_COSTO_COSECHA", descripcion_pago_costo_cosecha)
      CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
      CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      CMD.ExecuteNonQuery()
    End Using
    Return registro
  End Function

  ''' <summary>
  ''' Tells whether a scale already has a ticket with this number for the current REGISTRO_CUIT,
  ''' counting cancelled tickets too, since ANULADO is not tested.
  ''' </summary>
  Public Shared Function EXISTE(ByVal numero_bascula As Int16, ByVal numero_tique As Int32) As Boolean
    ' A separate connection, so rows inserted by an uncommitted transaction on another connection
    ' are not what this query counts.
    Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONNECTION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_BASCULA = @NUMERO_BASCULA AND NUMERO_TIQUE = @NUMERO_TIQUE", SQL_CONNECTION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
        CMD.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)
        ' COUNT(*) returns an int, which CType turns into Integer before the comparison.
        If CType(CMD.ExecuteScalar(), Integer) > 0 Then Return True Else Return False
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Deletes a ticket and undoes what INSERT linked to it. The initial-ticket link and the stock
  ''' entry number are read before the DELETE, because after it the row that holds them is gone.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Int32)

    Dim registro_tique_bascula_inicial As Int32
    Dim SQL As String = "SELECT ISNULL(REGISTRO_TIQUE_BASCULA_INICIAL, 0) FROM TIQUES_BASCULA WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.REGISTRO = @REGISTRO"
    Using CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      ' ISNULL turns a NULL link into 0. A missing row makes ExecuteScalar return Nothing, which
      ' VB also converts to 0, so both cases end up as the sentinel on the next line.
      registro_tique_bascula_inicial = CMD.ExecuteScalar
      If registro_tique_bascula_inicial = 0 Then registro_tique_bascula_inicial = Int32.MinValue
    End Using

    ' Looked up before the row is deleted, while the ticket still exists.
    Dim registro_asiento_stock As Int32 = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.TiqueBasculaCompra, mDB.P_NUMERO_LOCAL, registro)

    ' The ticket row is removed first; the initial ticket and the stock entry are cleaned up after
    ' it within the same transaction.
    Using CMD As New SqlClient.SqlCommand("DELETE FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.ExecuteNonQuery()
    End Using

    ' Only a linked ticket has an initial ticket to reset; Nulo is the value INSERT replaced with
    ' Compra.
    If registro_tique_bascula_inicial <> Int32.MinValue Then
      oTIQUES_BASCULA_INICIAL.UPDATE_TIPO_TIQUE_FINAL(trs, registro_tique_bascula_inicial, TiposTiqueBasculaFinalENUM.Nulo)
    End If

    ' As in UPDATE, a lookup result of 0 means there is no stock entry to delete.
    If registro_asiento_stock <> Nothing Then oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_stock)
  End Sub

  ''' <summary>
  ''' Marks the ticket cancelled and replaces its observations with the given text; F_MODI is not
  ''' stamped. The stock entry it looks up is the one registered under TiqueBasculaCompraAnulada.
  ''' </summary>
  Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal observaciones As String)
    Dim registro_asiento_stock As Int32 = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.TiqueBasculaCompraAnulada, mDB.P_NUMERO_LOCAL, registro)
    Using CMD As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA SET ANULADO = 1, OBSERVACIONES = @OBSERVACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
      CMD.ExecuteNonQuery()
    End Using
    If registro_asiento_stock <> Nothing Then oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_stock)
  End Sub

  ''' <summary>
  ''' Reactivates a cancelled ticket, replaces its observations and builds a stock entry again from
  ''' the stored row. It does not delete an existing TiqueBasculaCompra entry first.
  ''' </summary>
  Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal observaciones As String)
    Using CMD As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA SET ANULADO = 0, OBSERVACIONES = @OBSERVACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
      CMD.ExecuteNonQuery()
    End Using
    INSERT_ASIENTOS_STOCK(trs, registro)
  End Sub

  ''' <summary>
  ''' Finds the internal REGISTRO for a scale and ticket number, returning 0 when none exists. With
  ''' several matches the first row read is used.
  ''' </summary>
  Public Shared Function REGISTRO(ByVal numero_bascula As Int16, ByVal numero_tique As Int32) As Int32
    Dim registro_tique As Int32
    ' Runs outside any caller transaction, on its own connection.
    Using SQL_CONEXCION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXCION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT REGISTRO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_BASCULA = @NUMERO_BASCULA AND NUMERO_TIQUE = @NUMERO_TIQUE", SQL_CONEXCION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
        CMD.Parameters.AddWithValue("@NUMERO_TIQUE", numero_tique)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        If DR.Read Then
          If DR(0) IsNot DBNull.Value Then
            ' DR(0) is assigned to an Int32 through VB's late conversion.
            registro_tique = DR(0)
          Else
            registro_tique = 0
          End If
        Else
          registro_tique = 0
        End If
        DR.Close()
      End Using
    End Using
    Return registro_tique
  End Function

  ''' <summary>
  ''' Returns PESO_NETO1 of a ticket. The row must exist, since Read's result is not tested and
  ''' DR(0) then throws, and the value must not be NULL, or the conversion to Decimal throws.
  ''' </summary>
  Public Shared Function SELECT_PESO_NETO1(ByVal registro As Int32) As Decimal
    Dim peso_neto1 As Decimal
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT PESO_NETO1 FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        ' The REAL column is read as a Single, so the Decimal holds at most about seven
        ' significant digits.
        peso_neto1 = DR(0)
        DR.Close()
      End Using
    End Using
    Return peso_neto1
  End Function

  ''' <summary>
  ''' Same contract as SELECT_PESO_NETO1, for the second net weight that prices and crew totals
  ''' multiply.
  ''' </summary>
  Public Shared Function SELECT_PESO_NETO2(ByVal registro As Int32) As Decimal
    Dim peso_neto2 As Decimal
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT PESO_NETO2 FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        peso_neto2 = DR(0)
        DR.Close()
      End Using
    End Using
    Return peso_neto2
  End Function

  ''' <summary>
  ''' Unlike the weight readers, a NULL total is returned as Decimal.MinValue, the same sentinel
  ''' INSERT and UPDATE accept, so the value can be passed straight back.
  ''' </summary>
  Public Shared Function SELECT_IMPORTE_TOTAL(ByVal registro As Int32) As Decimal
    Dim importe_total As Decimal
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT IMPORTE_TOTAL FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        If DR(0) IsNot DBNull.Value Then
          importe_total = DR(0)
        Else
          importe_total = Decimal.MinValue
        End If
        DR.Close()
      End Using
    End Using
    Return importe_total
  End Function

  ''' <summary>
  ''' No NULL handling: the row must exist and IMPORTE_LIQUIDACION_COMPRA must hold a number, or the
  ''' read or the conversion throws.
  ''' </summary>
  Public Shared Function SELECT_IMPORTE_LIQUIDACION_COMPRA(ByVal registro As Int32) As Decimal
    Dim importe_liquidacion_compra As Decimal
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT IMPORTE_LIQUIDACION_COMPRA FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        importe_liquidacion_compra = DR(0)
        DR.Close()
      End Using
    End Using
    Return importe_liquidacion_compra
  End Function

  ''' <summary>
  ''' Same contract as SELECT_IMPORTE_LIQUIDACION_COMPRA; the FLOAT column arrives as a Double and
  ''' is converted to Decimal.
  ''' </summary>
  Public Shared Function SELECT_PESO_FACTURADO(ByVal registro As Int32) As Decimal
    Dim peso_facturado As Decimal
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT PESO_FACTURADO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        peso_facturado = DR(0)
        DR.Close()
      End Using
    End Using
    Return peso_facturado
  End Function

  ''' <summary>
  ''' The BIT column maps to Boolean. Rows inserted by this class always have it set, so NULL only
  ''' occurs for rows written elsewhere.
  ''' </summary>
  Public Shared Function SELECT_ANULADO(ByVal registro As Int32) As Boolean
    Dim anulado As Boolean
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT ANULADO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        anulado = DR(0)
        DR.Close()
      End Using
    End Using
    Return anulado
  End Function

  ''' <summary>
  ''' True when at least one non-cancelled purchase invoice is linked to the ticket through
  ''' COMPRAS_FACTURAS_TIQUES_BASCULA.
  ''' </summary>
  Public Shared Function EXISTE_REGISTRO_LIQUIDACION_COMPRA(ByVal registro As Int32) As Boolean
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Dim SQL As String = _
        "SELECT COUNT(*) " & _
         "FROM COMPRAS_FACTURAS_TIQUES_BASCULA " & _
        "INNER JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO " & _
        "WHERE COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND COMPRAS_FACTURAS.ANULADO = 0 AND COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULA = @REGISTRO_TIQUE_BASCULA"
      Using CMD As New SqlClient.SqlCommand(SQL, CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registro)
        ' COUNT(*) comes back as an int, hence the Integer conversion.
        If CType(CMD.ExecuteScalar(), Integer) > 0 Then Return True Else Return False
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Same join as EXISTE_REGISTRO_LIQUIDACION_COMPRA but returns the invoice REGISTRO, or 0 when
  ''' there is none; with several links the first row read is used.
  ''' </summary>
  Public Shared Function SELECT_REGISTRO_LIQUIDACION_COMPRA(ByVal registro As Int32) As Int32
    Dim registro_liquidacion_compra As Int32
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Dim SQL As String = _
        "SELECT COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO " & _
         "FROM COMPRAS_FACTURAS_TIQUES_BASCULA " & _
        "INNER JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO " & _
        "WHERE COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND COMPRAS_FACTURAS.ANULADO = 0 AND COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULA = @REGISTRO_TIQUE_BASCULA"
      Using CMD As New SqlClient.SqlCommand(SQL, CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        If DR.Read Then
          registro_liquidacion_compra = CInt(DR(0))
        Else
          registro_liquidacion_compra = 0
        End If
        DR.Close()
      End Using
    End Using
    Return registro_liquidacion_compra
  End Function

  ''' <summary>
  ''' Checks only crew payment orders, through ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS; payment
  ''' orders reached through a purchase invoice are not counted.
  ''' </summary>
  Public Shared Function EXISTE_REGISTRO_ORDEN_PAGO(ByVal registro As Int32) As Boolean
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Dim SQL As String = _
        "SELECT COUNT(*) " & _
         "FROM ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS " & _
        "INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO " & _
        "WHERE ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_CUIT = @REGISTRO_CUIT AND ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_TIQUE_BASCULA = @REGISTRO_TIQUE_BASCULA AND ORDENES_PAGO.ANULADO = 0"
      Using CMD As New SqlClient.SqlCommand(SQL, CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registro)
        If CType(CMD.ExecuteScalar(), Integer) > 0 Then Return True Else Return False
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Returns the REGISTRO of the first non-cancelled crew payment order found, or 0.
  ''' </summary>
  Public Shared Function SELECT_REGISTRO_ORDEN_PAGO(ByVal registro As Int32) As Int32
    Dim registro_orden_pago As Int32
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Dim SQL As String = _
        "SELECT ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO " & _
         "FROM ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS " & _
        "INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO " & _
        "WHERE ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_CUIT = @REGISTRO_CUIT AND ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_TIQUE_BASCULA = @REGISTRO_TIQUE_BASCULA AND ORDENES_PAGO.ANULADO = 0"
      Using CMD As New SqlClient.SqlCommand(SQL, CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        If DR.Read Then
          registro_orden_pago = CInt(DR(0))
        Else
          registro_orden_pago = 0
        End If
        DR.Close()
      End Using
    End Using
    Return registro_orden_pago
  End Function

  ''' <summary>
  ''' SMALLINT arrives as Int16. The row must exist, or DR(0) throws after a failed Read.
  ''' </summary>
  Public Shared Function SELECT_NUMERO_BASCULA(ByVal registro As Int32) As Int16
    Dim numero_basascula As Int16
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_BASCULA FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        numero_basascula = DR(0)
        DR.Close()
      End Using
    End Using
    Return numero_basascula
  End Function

  ''' <summary>
  ''' Same row-must-exist contract as the other plain readers.
  ''' </summary>
  Public Shared Function SELECT_NUMERO_TIQUE(ByVal registro As Int32) As Int32
    Dim numero_tique As Int32
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_TIQUE FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        numero_tique = DR(0)
        DR.Close()
      End Using
    End Using
    Return numero_tique
  End Function

  ''' <summary>
  ''' A NULL crew number comes back as Int32.MinValue, the same sentinel INSERT and UPDATE turn into
  ''' NULL.
  ''' </summary>
  Public Shared Function SELECT_NUMERO_CUADRILLERO(ByVal registro As Int32) As Int32
    Dim numero_cuadrillero As Int32
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_CUADRILLERO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        If DR(0) IsNot DBNull.Value Then
          numero_cuadrillero = DR(0)
        Else
          numero_cuadrillero = Int32.MinValue
        End If
        DR.Close()
      End Using
    End Using
    Return numero_cuadrillero
  End Function

  ''' <summary>
  ''' A NULL price comes back as Decimal.MinValue, matching the sentinel that
  ''' UPDATE_PRECIO_MATERIA_PRIMA treats as no price.
  ''' </summary>
  Public Shared Function SELECT_PRECIO_MATERIA_PRIMA(ByVal registro As Int32) As Decimal
    Dim precio_materia_prima As Decimal
    Using SQL_CONEXCION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXCION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT PRECIO_MATERIA_PRIMA FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", SQL_CONEXCION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        If DR(0) IsNot DBNull.Value Then
          precio_materia_prima = DR(0)
        Else
          precio_materia_prima = Decimal.MinValue
        End If
        DR.Close()
      End Using
    End Using
    Return precio_materia_prima
  End Function

  ''' <summary>
  ''' A NULL crew cost comes back as Decimal.MinValue, matching UPDATE_COSTO_CUADRILLERO's sentinel.
  ''' </summary>
  Public Shared Function SELECT_COSTO_CUADRILLERO(ByVal registro As Int32) As Decimal
    Dim costo_cuadrillero As Decimal
    Using SQL_CONEXCION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXCION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT COSTO_CUADRILLERO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", SQL_CONEXCION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        If DR(0) IsNot DBNull.Value Then
          costo_cuadrillero = DR(0)
        Else
          costo_cuadrillero = Decimal.MinValue
        End If
        DR.Close()
      End Using
    End Using
    Return costo_cuadrillero
  End Function

  ''' <summary>
  ''' Returns the amount paid to the crew. ExecuteScalar returns Nothing for a missing row, which
  ''' converts to 0, but a NULL column gives DBNull, and the conversion to Decimal throws.
  ''' </summary>
  Public Shared Function SELECT_IMPORTE_PAGADO_CUADRILLERO(ByVal registro As Int32) As Decimal
    Dim importe_total_cuadrillero As Decimal
    Using SQL_CONEXION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT IMPORTE_PAGADO_CUADRILLERO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", SQL_CONEXION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        importe_total_cuadrillero = CMD.ExecuteScalar
      End Using
    End Using
    Return importe_total_cuadrillero
  End Function

  ''' <summary>
  ''' The total is NULL whenever the crew cost was cleared; like SELECT_COSTO_CUADRILLERO, that
  ''' gives Decimal.MinValue.
  ''' </summary>
  Public Shared Function SELECT_IMPORTE_TOTAL_CUADRILLERO(ByVal registro As Int32) As Decimal
    Dim importe_total_cuadrillero As Decimal
    Using SQL_CONEXION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT IMPORTE_TOTAL_CUADRILLERO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", SQL_CONEXION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        ' Read as Object so that DBNull can be tested before any conversion.
        Dim total As Object = CMD.ExecuteScalar
        ' DBNull becomes the sentinel. A missing row gives Nothing rather than DBNull, and Nothing
        ' converts to 0.
        importe_total_cuadrillero = If(total Is DBNull.Value, Decimal.MinValue, total)
      End Using
    End Using
    Return importe_total_cuadrillero
  End Function

  ''' <summary>
  ''' TINYINT arrives as Byte and is converted to the enum. The row must exist.
  ''' </summary>
  Public Shared Function SELECT_TIPO_PRODUCTOR(ByVal registro As Int32) As TiposProductorMateriaPrimaENUM
    Dim tipo_productor As TiposProductorMateriaPrimaENUM
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT TIPO_PRODUCTOR FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        tipo_productor = DR(0)
        DR.Close()
      End Using
    End Using
    Return tipo_productor
  End Function

  ''' <summary>
  ''' Same conversion as SELECT_TIPO_PRODUCTOR, for the crew cost type.
  ''' </summary>
  Public Shared Function SELECT_TIPO_COSTO_CUADRILLERO(ByVal registro As Int32) As TiposCostoCuadrilleroENUM
    Dim tipo_costo_cuadrillero As TiposCostoCuadrilleroENUM
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT TIPO_COSTO_CUADRILLERO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CADENA)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
        DR.Read()
        tipo_costo_cuadrillero = DR(0)
        DR.Close()
      End Using
    End Using
    Return tipo_costo_cuadrillero
  End Function

  ''' <summary>
  ''' Tells whether any ticket refers to the given farm number. NUMERO_PROVEEDOR holds farm numbers
  ''' only when TIPO_PRODUCTOR is ProduccionPropia, so that condition keeps supplier numbers that
  ''' happen to match out of the count.
  ''' </summary>
  Public Shared Function EXISTE_CHACRA(ByVal numero_chacra As Int32) As Boolean
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      ' The enum is concatenated as its number, so no parameter is needed for it.
      Using SQL_CONEXION As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_PRODUCTOR = " & TiposProductorMateriaPrimaENUM.ProduccionPropia & " AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", CADENA)
        SQL_CONEXION.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        SQL_CONEXION.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_chacra)
        ' The int COUNT(*) is widened to Long for the comparison.
        If CType(SQL_CONEXION.ExecuteScalar, Long) > 0 Then Return True Else Return False
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Returns the highest ticket number on a scale, or 0 when the scale has none, e.g. tickets 1 to
  ''' 57 give 57. Nothing is locked, so another ticket can be added before the caller uses the
  ''' value.
  ''' </summary>
  Public Shared Function ULTIMO_TIQUE(ByVal numero_bascula As Int16) As Int32
    Dim numero_ultimo_tique As Int32
    Using CADENA As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      CADENA.Open()
      Using SQL_CONEXCION As New SqlClient.SqlCommand("SELECT MAX(NUMERO_TIQUE) FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_BASCULA = @NUMERO_BASCULA", CADENA)
        SQL_CONEXCION.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        SQL_CONEXCION.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
        Dim dr As SqlClient.SqlDataReader = SQL_CONEXCION.ExecuteReader
        If dr.Read Then
          ' MAX over no rows returns NULL, which this branch maps to 0.
          If Not IsDBNull(dr(0)) Then
            numero_ultimo_tique = CInt(dr(0))
          Else
            numero_ultimo_tique = 0
          End If
        Else
          numero_ultimo_tique = 0
        End If
        dr.Close()
      End Using
    End Using
    Return numero_ultimo_tique
  End Function

  ''' <summary>
  ''' Counts tickets whose NUMERO_PROVEEDOR equals the given number.
  ''' </summary>
  Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Int32) As Boolean
    Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONNECTION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", SQL_CONNECTION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
        If CType(CMD.ExecuteScalar(), Long) > 0 Then Return True Else Return False
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Counts only tickets whose harvester type is Cuadrillero, matching the condition the SQL join
  ''' to TABLA_CUADRILLEROS uses.
  ''' </summary>
  Public Shared Function EXISTE_CUADRILLERO(ByVal numero_cuadrillero As Int32) As Boolean
    Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONNECTION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COSECHADOR = @TIPO_COSECHADOR AND NUMERO_CUADRILLERO = @NUMERO_CUADRILLERO", SQL_CONNECTION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@TIPO_COSECHADOR", TiposCosechadorENUM.Cuadrillero)
        CMD.Parameters.AddWithValue("@NUMERO_CUADRILLERO", numero_cuadrillero)
        If CType(CMD.ExecuteScalar(), Long) > 0 Then Return True Else Return False
      End Using
    End Using
  End Function

  ''' <summary>
  ''' True when any ticket of the current REGISTRO_CUIT uses the given raw-material code.
  ''' </summary>
  Public Shared Function EXISTE_MATERIA_PRIMA(ByVal codigo_materia_prima As String) As Boolean
    Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONNECTION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA", SQL_CONNECTION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_prima)
        If CType(CMD.ExecuteScalar(), Long) > 0 Then Return True Else Return False
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Changes PESO_NETO2 and recomputes both money totals from the price and crew cost stored in the
  ''' row, all inside trs. The stock entry is not rebuilt.
  ''' </summary>
  Public Shared Sub UPDATE_PESO_NETO2(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal peso_neto2 As Decimal)

    ' The reads use trs, so they see values written earlier in the same transaction. The row must
    ' exist, since Read's result is not tested.
    Dim precio_materia_prima As Decimal
    Using CMD As New SqlClient.SqlCommand("SELECT PRECIO_MATERIA_PRIMA FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
      DR.Read()
      If DR(0) IsNot DBNull.Value Then
        precio_materia_prima = DR(0)
      Else
        precio_materia_prima = Decimal.MinValue
      End If
      ' Closed before the next command, as SqlClient allows one open reader per connection.
      DR.Close()
    End Using

    Dim costo_cuadrillero As Decimal
    Using CMD As New SqlClient.SqlCommand("SELECT COSTO_CUADRILLERO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
      DR.Read()
      If DR(0) IsNot DBNull.Value Then
        costo_cuadrillero = DR(0)
      Else
        costo_cuadrillero = Decimal.MinValue
      End If
      DR.Close()
    End Using

    Dim importe_total As Decimal
    If precio_materia_prima <> Decimal.MinValue Then
      ' The product and 2 go to mDB.Redondeo: a price of 12.50 and a new weight of 9600 give
      ' 120000.
      importe_total = mDB.Redondeo(precio_materia_prima * peso_neto2, 2)
    Else
      ' Nothing on a Decimal is 0, so 0 is the value written to IMPORTE_TOTAL when there is no
      ' price.
      importe_total = Nothing
    End If

    Dim importe_total_cuadrillero As Decimal
    If costo_cuadrillero <> Decimal.MinValue Then
      ' Same calculation for the crew: a cost of 0.035 and 9600 kg give 336.
      importe_total_cuadrillero = mDB.Redondeo(costo_cuadrillero * peso_neto2, 2)
    Else
      ' As with the price, a missing cost leads to 0 being written to IMPORTE_TOTAL_CUADRILLERO.
      importe_total_cuadrillero = Nothing
    End If

      ' Weight and both totals change in one statement, so the row is never left with a total that
      ' belongs to the old weight.
      Dim SQL As String = "UPDATE TIQUES_BASCULA " & _
                          "SET PESO_NETO2 = @PESO_NETO2, IMPORTE_TOTAL = @IMPORTE_TOTAL, IMPORTE_TOTAL_CUADRILLERO = @IMPORTE_TOTAL_CUADRILLERO, " & _
                            "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
                          "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
      Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        CMD.Parameters.AddWithValue("@PESO_NETO2", peso_neto2)
        CMD.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
        CMD.Parameters.AddWithValue("@IMPORTE_TOTAL_CUADRILLERO", importe_total_cuadrillero)
        CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
        CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
        CMD.ExecuteNonQuery()
      End Using
  End Sub

  ''' <summary>
  ''' Changes only the delivery note number and stamps F_MODI and USUARIO.
  ''' </summary>
  Public Shared Sub UPDATE_NUMERO_REMITO(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal numero_remito As String)
    Dim SQL As String = _
      "UPDATE TIQUES_BASCULA " & _
      "SET NUMERO_REMITO = @NUMERO_REMITO, " & _
        "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
      CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
      CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      CMD.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Changes the lot on the ticket and copies it to the stock entry, if one exists.
  ''' </summary>
  Public Shared Sub UPDATE_NUMERO_LOTE(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal numero_lote As String)
    Dim SQL As String = _
      "UPDATE TIQUES_BASCULA " & _
      "SET NUMERO_LOTE = @NUMERO_LOTE, " & _
      "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
      CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
      CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      CMD.ExecuteNonQuery()
    End Using

    If oASIENTOS_STOCK.EXISTE(TiposMovimientosStockENUM.TiqueBasculaCompra, mDB.P_NUMERO_LOCAL, registro) Then
      Dim registro_asiento_stock As Int32 = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.TiqueBasculaCompra, mDB.P_NUMERO_LOCAL, registro)
      oASIENTOS_STOCK_ITEMS.UPDATE_NUMERO_LOTE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_stock, 1, numero_lote)
    End If

  End Sub

  ''' <summary>
  ''' Changes only the operator number and stamps F_MODI and USUARIO.
  ''' </summary>
  Public Shared Sub UPDATE_NUMERO_OPERADOR(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Int32, ByVal numero_opeador As String)
    Dim SQL As String = _
      "UPDATE TIQUES_BASCULA " & _
      "SET NUMERO_OPERADOR = @NUMERO_OPERADOR, " & _
      "F_MODI = @F_MODI, USUARIO = @USUARIO " & _
      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
    Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.Parameters.AddWithValue("@NUMERO_OPERADOR", numero_opeador)
      CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
      CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      CMD.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Builds the stock entry for a ticket from the row as stored, so it must run after the row is
  ''' written in trs. It creates nothing when the ticket has no warehouse or the item is not set up
  ''' in that warehouse from a date on or before F_ALTA. Callers that rebuild delete the old entry
  ''' first.
  ''' </summary>
  Public Shared Sub INSERT_ASIENTOS_STOCK(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Int32)
    Dim fecha As Date
    Dim numero_bascula As Integer
    Dim numero_tique As Integer
    Dim numero_proveedor As Integer
    Dim numero_documento As String = ""
    Dim nombre_proveedor As String = ""
    Dim tipo_documento As Int16
    Dim observaciones As String
    Dim codigo_materia_prima As String
    Dim descripcion_materia_prima As String
    Dim unidad_medida_materia_primas As String
    Dim peso_neto2 As Decimal
    Dim numero_almacen As Int16
    Dim numero_lote As String
    Dim numero_proveedor_stock As Int32
    Dim precio_compra As Decimal
    Dim rf_alta As Date
    Using CMD As New SqlClient.SqlCommand("SELECT * FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader
      ' The result of Read is not checked: the ticket must exist, or the first column access
      ' throws.
      DR.Read()
      ' FECHA, NUMERO_BASCULA and NUMERO_TIQUE must not be NULL, or the conversions throw.
      fecha = DR("FECHA")
      numero_bascula = DR("NUMERO_BASCULA")
      numero_tique = DR("NUMERO_TIQUE")
      codigo_materia_prima = DR("CODIGO_MATERIA_PRIMA").ToString

      ' The producer type decides where the name and document come from. A value that matches none
      ' of the three cases leaves the number, document type and stock supplier at 0 and the name
      ' empty.
      Select Case CType(DR("TIPO_PRODUCTOR"), TiposProductorMateriaPrimaENUM)
        Case TiposProductorMateriaPrimaENUM.Proveedor
          ' A Proveedor ticket must have NUMERO_PROVEEDOR set, since a NULL here fails the
          ' conversion.
          numero_proveedor = DR("NUMERO_PROVEEDOR")
          tipo_documento = oTABLA_PROVEEDORES.SELECT_TIPO_DOCUMENTO(numero_proveedor)
          numero_documento = oTABLA_PROVEEDORES.SELECT_NUMERO_DOCUMENTO(numero_proveedor)
          nombre_proveedor = oTABLA_PROVEEDORES.SELECT_NOMBRE(numero_proveedor)
          ' The supplier number goes on the stock item only when
          ' oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR returns True for the code; otherwise the
          ' item carries Int32.MinValue.
          If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(codigo_materia_prima) Then numero_proveedor_stock = DR("NUMERO_PROVEEDOR") Else numero_proveedor_stock = Int32.MinValue

        Case TiposProductorMateriaPrimaENUM.ProduccionPropia
          ' For ProduccionPropia, NUMERO_PROVEEDOR holds a farm number, it may be NULL, and the
          ' name comes from TABLA_CHACRAS.
          If DR("NUMERO_PROVEEDOR") IsNot DBNull.Value Then
            numero_proveedor = DR("NUMERO_PROVEEDOR")
            nombre_proveedor = oTABLA_CHACRAS.SELECT_NOMBRE(numero_proveedor)
          Else
            numero_proveedor = Int32.MinValue
            nombre_proveedor = ""
          End If
          tipo_documento = 99
          ' Under the same per-supplier rule, these tickets record supplier 0 on the stock item.
          If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(codigo_materia_prima) Then numero_proveedor_stock = 0 Else numero_proveedor_stock = Int32.MinValue

        ' A Nulo producer gives no party at all: every number is the sentinel and the name is
        ' empty.
        Case TiposProductorMateriaPrimaENUM.Nulo
          numero_proveedor = Int32.MinValue
          tipo_documento = 99
          nombre_proveedor = ""
          numero_proveedor_stock = Int32.MinValue
      End Select

      ' ToString turns a NULL column into an empty string, so observations, code and lot never
      ' come back as Nothing.
      observaciones = DR("OBSERVACIONES").ToString
      descripcion_materia_prima = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(codigo_materia_prima, Nothing)
      unidad_medida_materia_primas = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(codigo_materia_prima, Nothing)
      ' PESO_NETO2 must not be NULL; it becomes the stock quantity.
      peso_neto2 = DR("PESO_NETO2")
      ' NULL warehouse becomes Int16.MinValue, which the check below treats as no stock entry.
      If DR("NUMERO_ALMACEN") IsNot DBNull.Value Then
        numero_almacen = CShort(DR("NUMERO_ALMACEN"))
      Else
        numero_almacen = Int16.MinValue
      End If
      numero_lote = DR("NUMERO_LOTE").ToString
      If DR("PRECIO_MATERIA_PRIMA") IsNot DBNull.Value Then
        precio_compra = DR("PRECIO_MATERIA_PRIMA")
      Else
        ' Nothing on a Decimal is 0, so a ticket without a price gets a purchase price of 0 on the
        ' stock item.
        precio_compra = Nothing
      End If

      ' The creation date, not the modification date, is the reference date, so entries rebuilt by
      ' UPDATE or UPDATE_REVERTIR_ANULAR are checked against the date the ticket was first
      ' written.
      rf_alta = System.Convert.ToDateTime(DR("F_ALTA"))

      ' The reader must be closed before the warehouse query runs on the same connection.
      DR.Close()
    End Using

    If numero_almacen <> Int16.MinValue Then
      Dim item_valido As Boolean
      ' The item counts as valid in the warehouse when it has a row there whose FECHA_INICIO is on
      ' or before the ticket's F_ALTA.
      Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@CODIGO", codigo_materia_prima)
        CMD.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
        CMD.Parameters.AddWithValue("@F_ALTA", rf_alta)
        If CType(CMD.ExecuteScalar, Integer) > 0 Then item_valido = True Else item_valido = False
      End Using

      If item_valido Then

        ' A fresh DataSet carries the single item to oASIENTOS_STOCK.INSERT; its items table
        ' starts empty.
        Dim i_DataSet_ASIENTOS_STOCK As New DataSetASIENTOS_STOCK
        Dim RowItem As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = i_DataSet_ASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
        ' Count is 0 on the empty table, so RENGLON is always 1, the line UPDATE_NUMERO_LOTE later
        ' updates.
        RowItem.RENGLON = i_DataSet_ASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count + 1
        RowItem.CODIGO = codigo_materia_prima
        RowItem.DESCRIPCION = descripcion_materia_prima
        RowItem.UNIDAD_MEDIDA = unidad_medida_materia_primas
        RowItem.NUMERO_ALMACEN = numero_almacen
        RowItem.NUMERO_LOTE = numero_lote
        RowItem.NUMERO_PROVEEDOR = numero_proveedor_stock
        ' The sign of the net weight picks the direction: 9500 gives an inflow of 9500, -200 gives
        ' an outflow of 200, and 0 gives 0 in both.
        If peso_neto2 > 0 Then
          RowItem.CANTIDAD_INGRESO = peso_neto2
          RowItem.CANTIDAD_EGRESO = 0
        Else
          RowItem.CANTIDAD_INGRESO = 0
          RowItem.CANTIDAD_EGRESO = -peso_neto2
        End If
        RowItem.PRECIO_COMPRA = precio_compra
        ' The price date on the item comes from the item's cost date in TABLA_ITEMS_VENTA, not
        ' from the ticket's FECHA_PRECIO_MATERIA_PRIMA.
        RowItem.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(codigo_materia_prima, Nothing)
        RowItem.OBSERVACIONES = ""
        i_DataSet_ASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(RowItem)

        ' The ticket's REGISTRO and the TiqueBasculaCompra type are the pair that SELECT_REGISTRO
        ' and EXISTE later use to find this entry, so both must stay as they are for UPDATE,
        ' DELETE and UPDATE_NUMERO_LOTE to find it.
        oASIENTOS_STOCK.INSERT(trs, TiposMovimientosStockENUM.TiqueBasculaCompra, registro,
                           fecha, "TB", "", numero_bascula, numero_tique, Int32.MinValue,
                           numero_proveedor, tipo_documento, numero_documento, nombre_proveedor, Int32.MinValue, observaciones, -32768, Int32.MinValue,
                           i_DataSet_ASIENTOS_STOCK)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Removes the ticket's stock entry without touching the ticket, using the same lookup as UPDATE
  ''' and DELETE; a result of 0 means there is nothing to delete.
  ''' </summary>
  Public Shared Sub DELETE_ASIENTO_STOCK(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Int32)
    Dim registro_asiento_stock As Int32 = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.TiqueBasculaCompra, mDB.P_NUMERO_LOCAL, registro)
    If registro_asiento_stock <> Nothing Then oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_stock)
  End Sub

  ''' <summary>
  ''' Tells whether a stock entry exists for the ticket under the TiqueBasculaCompra type.
  ''' </summary>
  Public Shared Function EXISTE_ASIENTO_STOCK(ByVal registro As Int32) As Boolean
    Dim existe As Boolean = oASIENTOS_STOCK.EXISTE(TiposMovimientosStockENUM.TiqueBasculaCompra, mDB.P_NUMERO_LOCAL, registro)
    Return existe
  End Function

  ''' <summary>
  ''' NULL comes back as an empty string through ToString; the row must exist, since Read's result
  ''' is not tested.
  ''' </summary>
  Public Shared Function SELECT_NUMERO_LOTE(ByVal registro As Int32) As String
    Dim numero_lote As String
    Using SQL_CONEXION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_LOTE FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", SQL_CONEXION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader()
        DR.Read()
        numero_lote = DR(0).ToString()
        DR.Close()
      End Using
    End Using
    Return numero_lote
  End Function

  ''' <summary>
  ''' Same contract as SELECT_NUMERO_LOTE: empty string for NULL, and the row must exist.
  ''' </summary>
  Public Shared Function SELECT_NUMERO_OPERADOR(ByVal registro As Int32) As String
    Dim numero_operador As String
    Using SQL_CONEXION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_OPERADOR FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", SQL_CONEXION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader()
        DR.Read()
        numero_operador = DR(0).ToString()
        DR.Close()
      End Using
    End Using
    Return numero_operador
  End Function

  ''' <summary>
  ''' Same contract as SELECT_NUMERO_LOTE, for the delivery note number.
  ''' </summary>
  Public Shared Function SELECT_NUMERO_REMITO(ByVal registro As Int32) As String
    Dim numero_remito As String
    Using SQL_CONEXION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXION.Open()
      Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_REMITO FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", SQL_CONEXION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlClient.SqlDataReader = CMD.ExecuteReader()
        DR.Read()
        numero_remito = DR(0).ToString()
        DR.Close()
      End Using
    End Using
    Return numero_remito
  End Function

  ''' <summary>
  ''' Renames a raw-material code on every ticket of the current REGISTRO_CUIT that uses it. F_MODI
  ''' and USUARIO are not stamped, and stock entries are left as they are.
  ''' </summary>
  Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)
    Using CMD As New SqlClient.SqlCommand("UPDATE TIQUES_BASCULA SET CODIGO_MATERIA_PRIMA = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_MATERIA_PRIMA = @CODIGO_VIEJO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
      CMD.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
      CMD.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Devuelve el registro del tique de báscula inicial, en el caso que el tique de báscula ingresado para el cierre de asiento haya sido generado desde un tique inicial
  ''' </summary>
  Public Shared Function SELECT_REGISTRO_TIQUE_BASCULA_INICIAL(ByVal registro As Int32) As Int32
    Dim registro_tique_bascula_inicial As Int32
    Using SQL_CONEXION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
      SQL_CONEXION.Open()
      Dim SQL As String = "SELECT ISNULL(REGISTRO_TIQUE_BASCULA_INICIAL, 0) FROM TIQUES_BASCULA WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.REGISTRO = @REGISTRO"
      Using CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL, SQL_CONEXION)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        ' ISNULL maps a NULL link to 0, and a missing row yields Nothing, which also converts to
        ' 0.
        registro_tique_bascula_inicial = CMD.ExecuteScalar
        ' Both cases become Int32.MinValue, the same sentinel INSERT accepts for no initial
        ' ticket; a stored link of 0 is treated as none as well.
        If registro_tique_bascula_inicial = 0 Then registro_tique_bascula_inicial = Int32.MinValue
      End Using
    End Using
    Return registro_tique_bascula_inicial
  End Function

End Class
