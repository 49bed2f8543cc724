' Stores how each purchase-order item code is split among cost centers, one row per order, code
' and REGISTRO_CENTRO_COSTO with its CANTIDAD. CREATE, INSERT and DELETE run on the caller's
' SqlTransaction, and SELECT_CANTIDAD reads one quantity on its own connection.
' GRABAR_ASIENTOS_COSTOS_DESTINOS combines the order header with these split rows and passes each
' one to oASIENTOS_COSTOS_DESTINOS.INSERT. It reads through trs, so it sees split rows written
' earlier in the same transaction.
Imports System.Data.SqlClient

Public Class oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS

  Public Shared SQL As String = "SELECT " &
                                "COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.* " &
                                "FROM COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS " &
                                "INNER JOIN " &
                                "COMPRAS_ORDENES_COMPRA ON " &
                                "COMPRAS_ORDENES_COMPRA.REGISTRO_CUIT = COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.REGISTRO_CUIT AND " &
                                "COMPRAS_ORDENES_COMPRA.REGISTRO = COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.REGISTRO"

  Public Shared Sub CREATE(ByVal trs As SqlTransaction)

    Dim SCHEMA As String

    ' The key allows one row per code and cost center within an order. CODIGO and
    ' REGISTRO_CENTRO_COSTO become NOT NULL as key columns.
    SCHEMA = "CREATE TABLE COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS (" &
                  "REGISTRO_CUIT INTEGER NOT NULL, " &
                  "REGISTRO INTEGER NOT NULL, " &
                  "CODIGO NVARCHAR(12), " &
                  "REGISTRO_CENTRO_COSTO INT, " &
                  "RENGLON_ITEM SMALLINT, " &
                  "CANTIDAD FLOAT, " &
                  "RENGLON SMALLINT, " &
                  "CONSTRAINT PK_COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, CODIGO, REGISTRO_CENTRO_COSTO))"
    Using cmd As New SqlCommand(SCHEMA, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal dsCOMPRAS_ORDENES_COMPRA As DataSetCOMPRAS_ORDENES_COMPRA)

    Dim SQL As String

    If dsCOMPRAS_ORDENES_COMPRA.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS Is Nothing Then

      Exit Sub

    End If

    SQL = "INSERT INTO COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS " &
                "(" &
                "REGISTRO_CUIT, " &
                "REGISTRO, " &
                "CODIGO, " &
                "REGISTRO_CENTRO_COSTO, " &
                "CANTIDAD, " &
                "RENGLON, " &
                "RENGLON_ITEM" &
                ")" &
            " VALUES " &
                "(" &
                "@REGISTRO_CUIT, " &
                "@REGISTRO, " &
                "@CODIGO, " &
                "@REGISTRO_CENTRO_COSTO, " &
                "@CANTIDAD, " &
                "@RENGLON, " &
                "@RENGLON_ITEM" &
                ")"

    Using cmd As New SqlCommand(SQL, trs.Connection, trs)
      For Each reg As DataSetCOMPRAS_ORDENES_COMPRA.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow In dsCOMPRAS_ORDENES_COMPRA.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.Rows
        With reg
          ' REGISTRO_CUIT, with no leading dot, comes from the enclosing scope rather than from
          ' reg. The registro argument supplies REGISTRO for every row.
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@REGISTRO", registro)
          cmd.Parameters.AddWithValue("@CODIGO", .CODIGO)
          cmd.Parameters.AddWithValue("@REGISTRO_CENTRO_COSTO", .REGISTRO_CENTRO_COSTO)
          cmd.Parameters.AddWithValue("@CANTIDAD", .CANTIDAD)
          cmd.Parameters.AddWithValue("@RENGLON", .RENGLON)
          cmd.Parameters.AddWithValue("@RENGLON_ITEM", .RENGLON_ITEM)
          ' Two rows with the same CODIGO and REGISTRO_CENTRO_COSTO violate the primary key, and
          ' the exception reaches the caller.
          cmd.ExecuteNonQuery()
          cmd.Parameters.Clear()
        End With
      Next
    End Using

  End Sub

  Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)

    Dim SQL As String

    SQL = "DELETE FROM COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro
    Using cmd As New SqlCommand(SQL, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' If(codigo, "") sends an empty string when codigo is Nothing, because a parameter whose value
  ''' is Nothing is treated as not supplied. With no matching row, ExecuteScalar gives Nothing,
  ''' which converts to 0, and the FLOAT value is otherwise converted to Decimal.
  ''' </summary>
  Public Shared Function SELECT_CANTIDAD(ByVal registro As Integer, ByVal codigo As String, ByVal registro_centro_costo As Integer) As Decimal

    Dim SQL As String
    Dim CANTIDAD As Decimal

    Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      Cn.Open()

      SQL = "SELECT CANTIDAD FROM COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro & " AND CODIGO = @CODIGO AND REGISTRO_CENTRO_COSTO = " & registro_centro_costo
      Using cmd As New SqlCommand(SQL, Cn)
        cmd.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
        CANTIDAD = cmd.ExecuteScalar
      End Using

    End Using

    Return CANTIDAD

  End Function

  ''' <summary>
  ''' Posts one cost entry for each cost-center row of the code in order registro, valued at
  ''' quantity times precio. Example: CANTIDAD 3 with precio 12.50 posts quantity 3 and amount
  ''' 37.50.
  ''' </summary>
  Public Shared Sub GRABAR_ASIENTOS_COSTOS_DESTINOS(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal registro_asientos_costos_conceptos As Integer, ByVal codigo As String, ByVal precio As Decimal)

    Dim SQL As String
    Dim FECHA As Date
    Dim NUMERO1 As Integer
    Dim NUMERO2 As Integer
    Dim DESCRIPCION As String

    Using cmd As New SqlCommand("SELECT * FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & CStr(registro), trs.Connection, trs)
      Dim dr As SqlDataReader
      dr = cmd.ExecuteReader
      ' The result of Read is not checked, so the header row must exist; with no row, the field
      ' reads below raise an exception.
      dr.Read()
      FECHA = dr("FECHA")
      NUMERO1 = dr("NUMERO1")
      NUMERO2 = dr("NUMERO2")
      DESCRIPCION = dr("DESCRIPCION").ToString
      ' The reader is closed before the adapter runs because both use the same connection, and
      ' without multiple active result sets a second command cannot run while a reader is open.
      dr.Close()
    End Using

    SQL = "SELECT * FROM COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & CStr(registro) & " AND CODIGO = @CODIGO"

    Using da As New SqlDataAdapter(SQL, trs.Connection)

      Dim Table As New DataTable

      ' The adapter's command must be enlisted in trs because its connection has an open
      ' transaction.
      da.SelectCommand.Transaction = trs
      da.SelectCommand.Parameters.AddWithValue("@CODIGO", If(codigo, ""))

      da.Fill(Table)

      For Each Row As DataRow In Table.Rows

        ' -----------------------------------------------------
        ' GRABO EN EL ACUMULADOR DE ASIENTOS DE COSTOS
        ' -----------------------------------------------------
        oASIENTOS_COSTOS_DESTINOS.INSERT(trs,
                                         P_NUMERO_LOCAL,
                                         registro_asientos_costos_conceptos,
                                         TiposMovimientosAsientosCostosDestinosENUM.OrdenCompra,
                                         FECHA,
                                         NUMERO1,
                                         NUMERO2,
                                         DESCRIPCION,
                                         CInt(Row("REGISTRO_CENTRO_COSTO")),
                                         CDec(Row("CANTIDAD")),
                                         CDec(Row("CANTIDAD")) * precio)

      Next

    End Using


  End Sub

End Class
