' Persists and queries purchase-order line items in COMPRAS_ORDENES_COMPRA_ITEMS, keyed by
' REGISTRO_CUIT, the order's REGISTRO and the line number RENGLON. CREATE, INSERT, DELETE and
' UPDATE_CODIGO run on the caller's SqlTransaction, so they commit or roll back with the caller's
' other work. Each SELECT_ function instead opens its own connection through
' CADENA_CONEXION_SQLSERVER. Every statement except CREATE uses the REGISTRO_CUIT value in scope
' rather than a method argument. INSERT writes a whole item table for one order and DELETE removes
' all items of one order, so the pair can replace an order's items.
Imports System.Data.SqlClient

Public Class oCOMPRAS_ORDENES_COMPRA_ITEMS


  ''' <summary>
  ''' Returns only item columns. The inner join drops items with no header row of the same
  ''' REGISTRO_CUIT and REGISTRO in COMPRAS_ORDENES_COMPRA, and there is no WHERE clause yet.
  ''' </summary>
  Public Shared SQL As String = "SELECT 
      COMPRAS_ORDENES_COMPRA_ITEMS.* 
      FROM COMPRAS_ORDENES_COMPRA_ITEMS 
      INNER JOIN 
      COMPRAS_ORDENES_COMPRA ON 
      COMPRAS_ORDENES_COMPRA.REGISTRO_CUIT = COMPRAS_ORDENES_COMPRA_ITEMS.REGISTRO_CUIT AND 
      COMPRAS_ORDENES_COMPRA.REGISTRO = COMPRAS_ORDENES_COMPRA_ITEMS.REGISTRO"


  Public Shared Sub CREATE(ByVal trs As SqlTransaction)

    Dim SCHEMA As String

    ' RENGLON is declared without NOT NULL, but as a primary-key column SQL Server makes it NOT
    ' NULL. Every item therefore needs a line number that is unique within its order.
    SCHEMA = "CREATE TABLE COMPRAS_ORDENES_COMPRA_ITEMS (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           REGISTRO INTEGER NOT NULL, 
                           RENGLON SMALLINT, 
                           TIPO_CONCEPTO TINYINT, 
                           CODIGO NVARCHAR(12), 
                           DESCRIPCION NVARCHAR(255), 
                           UNIDAD_MEDIDA NVARCHAR(30), 
                           CANTIDAD REAL, 
                           CANTIDAD_REMITIDO REAL,
                           TIPO_RENGLON TINYINT,
                           CONSTRAINT PK_COMPRAS_ORDENES_COMPRA_ITEMS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON))"
    Using cmd As New SqlCommand(SCHEMA, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' The registro argument, not a field of the row, supplies REGISTRO for every inserted item.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal dsCOMPRAS_ORDENES_COMPRA As DataSetCOMPRAS_ORDENES_COMPRA)

    Dim SQL As String

    ' A missing item table means there is nothing to write. An empty table also writes nothing,
    ' because the loop never runs.
    If dsCOMPRAS_ORDENES_COMPRA.COMPRAS_ORDENES_COMPRA_ITEMS Is Nothing Then

      Exit Sub

    End If

    SQL = "INSERT INTO COMPRAS_ORDENES_COMPRA_ITEMS (
                              REGISTRO_CUIT, 
                              REGISTRO, 
                              RENGLON, 
                              TIPO_CONCEPTO, 
                              CODIGO, 
                              DESCRIPCION, 
                              UNIDAD_MEDIDA, 
                              CANTIDAD,
                              CANTIDAD_REMITIDO, 
                              TIPO_RENGLON
                              ) 
                              VALUES 
                              (
                              @REGISTRO_CUIT, 
                              @REGISTRO, 
                              @RENGLON, 
                              @TIPO_CONCEPTO, 
                              @CODIGO, 
                              @DESCRIPCION, 
                              @UNIDAD_MEDIDA, 
                              @CANTIDAD,
                              @CANTIDAD_REMITIDO, 
                              @TIPO_RENGLON
                              )"

    Using cmd As New SqlCommand(SQL, trs.Connection, trs)
      For Each reg As DataSetCOMPRAS_ORDENES_COMPRA.COMPRAS_ORDENES_COMPRA_ITEMSRow In dsCOMPRAS_ORDENES_COMPRA.COMPRAS_ORDENES_COMPRA_ITEMS.Rows
        With reg
          ' REGISTRO_CUIT has no leading dot, so it is read from the enclosing scope rather than
          ' from reg, and every item gets the same value.
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@REGISTRO", registro)
          cmd.Parameters.AddWithValue("@RENGLON", .RENGLON)
          cmd.Parameters.AddWithValue("@TIPO_CONCEPTO", .TIPO_CONCEPTO)
          cmd.Parameters.AddWithValue("@CODIGO", .CODIGO)
          cmd.Parameters.AddWithValue("@DESCRIPCION", .DESCRIPCION)
          cmd.Parameters.AddWithValue("@DETALLE", .DETALLE)
          cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", .UNIDAD_MEDIDA)
          cmd.Parameters.AddWithValue("@CANTIDAD", .CANTIDAD)
          cmd.Parameters.AddWithValue("@CANTIDAD_REMITIDO", .CANTIDAD_REMITIDO)
          cmd.Parameters.AddWithValue("@TIPO_RENGLON", .TIPO_RENGLON)
          ' A duplicate RENGLON within the order violates the primary key. The exception
          ' propagates, and rows already inserted stay pending in trs.
          cmd.ExecuteNonQuery()
          ' Clearing lets the reused command add the next row's parameters under the same names,
          ' starting from an empty collection.
          cmd.Parameters.Clear()
        End With
      Next
    End Using

  End Sub

  Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)

    Dim SQL As String

    ' Removes every item of order registro under the current REGISTRO_CUIT.
    SQL = "DELETE FROM COMPRAS_ORDENES_COMPRA_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro
    Using cmd As New SqlCommand(SQL, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' ExecuteScalar returns an Object, which is converted implicitly to the enum. With no matching
  ''' row it returns Nothing, which converts to the enum's zero value.
  ''' </summary>
  Public Shared Function SELECT_TIPO_CONCEPTO(ByVal registro As Integer, ByVal renglon As Short) As TiposConceptoCompraENUM

    Dim SQL As String
    Dim TIPO_CONCEPTO As TiposConceptoCompraENUM

    ' Runs on a separate connection, so this read is not part of any caller transaction.
    Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      Cn.Open()

      SQL = "SELECT TIPO_CONCEPTO FROM COMPRAS_ORDENES_COMPRA_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"

      Using cmd As New SqlCommand(SQL, Cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        cmd.Parameters.AddWithValue("@RENGLON", renglon)
        TIPO_CONCEPTO = cmd.ExecuteScalar
      End Using

    End Using

    Return TIPO_CONCEPTO

  End Function

  ''' <summary>
  ''' A NULL CODIGO comes back as DBNull, whose ToString gives an empty string. With no matching
  ''' row, ExecuteScalar returns Nothing, and calling ToString on it raises a
  ''' NullReferenceException.
  ''' </summary>
  Public Shared Function SELECT_CODIGO(ByVal registro As Integer, ByVal renglon As Short) As String

    Dim SQL As String
    Dim CODIGO As String

    Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      Cn.Open()

      SQL = "SELECT CODIGO FROM COMPRAS_ORDENES_COMPRA_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon
      Using cmd As New SqlCommand(SQL, Cn)
        CODIGO = cmd.ExecuteScalar.ToString()
      End Using

    End Using

    Return CODIGO

  End Function

  ''' <summary>
  ''' Follows the SELECT_CODIGO pattern, with the same results for a NULL value and for a missing
  ''' row.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer, ByVal renglon As Short) As String

    Dim SQL As String
    Dim DESCRIPCION As String

    Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      Cn.Open()

      SQL = "SELECT DESCRIPCION FROM COMPRAS_ORDENES_COMPRA_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon
      Using cmd As New SqlCommand(SQL, Cn)
        DESCRIPCION = cmd.ExecuteScalar.ToString()
      End Using

    End Using

    Return DESCRIPCION

  End Function

  ''' <summary>
  ''' Follows the SELECT_CODIGO pattern, with the same results for a NULL value and for a missing
  ''' row.
  ''' </summary>
  Public Shared Function SELECT_UNIDAD_MEDIDA(ByVal registro As Integer, ByVal renglon As Short) As String

    Dim SQL As String
    Dim UNIDAD_MEDIDA As String

    Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      Cn.Open()

      SQL = "SELECT UNIDAD_MEDIDA FROM COMPRAS_ORDENES_COMPRA_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon
      Using cmd As New SqlCommand(SQL, Cn)
        UNIDAD_MEDIDA = cmd.ExecuteScalar.ToString()
      End Using

    End Using

    Return UNIDAD_MEDIDA

  End Function

  ''' <summary>
  ''' Renames a code across the items of every order under the current REGISTRO_CUIT, but only for
  ''' items of one concept type. For example, with codigo_viejo 'A1' and codigo_nuevo 'B2', every
  ''' item of that type coded 'A1' becomes 'B2', while an 'A1' item of another type keeps its code.
  ''' </summary>
  Public Shared Sub UPDATE_CODIGO(ByVal trs As SqlTransaction, ByVal tipo_concepto As TiposConceptoCompraENUM, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)

    Const SQL As String = "UPDATE 
                                   COMPRAS_ORDENES_COMPRA_ITEMS 
                                   SET CODIGO = @CODIGO_NUEVO 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   TIPO_CONCEPTO = @TIPO_CONCEPTO AND 
                                   CODIGO = @CODIGO_VIEJO"

    Using cmd As New SqlCommand(SQL, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@TIPO_CONCEPTO", tipo_concepto)
      cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
      cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Sums the quantity still pending for a code over items of orders with ANULADO = 0 whose
  ''' FECHA_VENCIMIENTO lies between the two dates, both ends included. Example: an item for 10 with
  ''' 4 delivered plus an item for 5 with none delivered gives 6 + 5 = 11.
  ''' </summary>
  Public Shared Function SELECT_CANTIDAD_ORDENES(ByVal codigo As String, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

    Dim CANTIDAD As Decimal

    Using CN As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      CN.Open()

      ' ISNULL turns the NULL that SUM yields over no rows into 0. An item with a NULL CANTIDAD or
      ' CANTIDAD_REMITIDO gives a NULL difference, which SUM skips.
      Dim SQL As String = "SELECT 
                              ISNULL(SUM(CANTIDAD - CANTIDAD_REMITIDO), 0) 
                              FROM COMPRAS_ORDENES_COMPRA_ITEMS 
                              INNER JOIN COMPRAS_ORDENES_COMPRA ON 
                              COMPRAS_ORDENES_COMPRA.REGISTRO_CUIT = COMPRAS_ORDENES_COMPRA_ITEMS.REGISTRO_CUIT AND
                              COMPRAS_ORDENES_COMPRA.REGISTRO = COMPRAS_ORDENES_COMPRA_ITEMS.REGISTRO
                              WHERE 
                              COMPRAS_ORDENES_COMPRA.REGISTRO_CUIT = @REGISTRO_CUIT AND 
                              COMPRAS_ORDENES_COMPRA.ANULADO = 0 AND
                              COMPRAS_ORDENES_COMPRA_ITEMS.CODIGO = @CODIGO AND
                              FECHA_VENCIMIENTO >= @FECHA_DESDE AND 
                              FECHA_VENCIMIENTO <= @FECHA_HASTA"

      Using CMD As New SqlClient.SqlCommand(SQL, CN)

        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@CODIGO", codigo)
        CMD.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
        CMD.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)

        ' Summing REAL columns yields a float, which is converted implicitly to Decimal.
        CANTIDAD = CMD.ExecuteScalar

      End Using

    End Using

    Return CANTIDAD

  End Function

End Class
