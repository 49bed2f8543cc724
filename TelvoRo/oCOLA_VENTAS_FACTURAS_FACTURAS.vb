' Keeps a queue table of quantities that link a line of one sales document (REGISTRO_CUIT,
' NUMERO_LOCAL, REGISTRO, RENGLON) to a line of an invoice (NUMERO_LOCAL_FACTURA,
' REGISTRO_FACTURA, RENGLON_FACTURA). CREATE, INSERT and DELETE run on the caller's transaction.
' SELECT_CANTIDAD, SELECT_COUNT_REGISTRO_FACTRUA and EXISTE each open and close their own
' connection per call. Every insert, delete and select fills or filters REGISTRO_CUIT from the
' same enclosing value, so it only touches rows for the current REGISTRO_CUIT. The seven-column
' primary key allows one quantity per pair of lines, and EXISTE answers whether a given pair is
' already stored.
Imports System.Data.SqlClient

Public Class oCOLA_VENTAS_FACTURAS_FACTURAS

  Public Shared Sub CREATE(ByVal trs As SqlTransaction)

    ' RENGLON and RENGLON_FACTURA are declared without NOT NULL, but SQL Server makes every
    ' primary-key column NOT NULL, so all seven key values are required on insert.
    Dim str As String = "CREATE TABLE COLA_VENTAS_FACTURAS_FACTURAS (" &
                        "REGISTRO_CUIT INTEGER NOT NULL, " &
                        "NUMERO_LOCAL TINYINT NOT NULL, " &
                        "REGISTRO INTEGER NOT NULL, " &
                        "RENGLON SMALLINT, " &
                        "NUMERO_LOCAL_FACTURA TINYINT NOT NULL, " &
                        "REGISTRO_FACTURA INTEGER NOT NULL, " &
                        "RENGLON_FACTURA INTEGER, " &
                        "CANTIDAD FLOAT, " &
                        "CONSTRAINT PK_COLA_VENTAS_FACTURAS_FACTURAS PRIMARY KEY " &
                        "(REGISTRO_CUIT, " &
                        "NUMERO_LOCAL, " &
                        "REGISTRO, " &
                        "RENGLON, " &
                        "NUMERO_LOCAL_FACTURA, " &
                        "REGISTRO_FACTURA, " &
                        "RENGLON_FACTURA" &
                        ")" &
                        ")"

    Using cmd As New SqlCommand(str, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Adds one link row, and inserting a key that already exists breaks the primary key and raises a
  ''' SqlException. cantidad is Decimal but CANTIDAD is FLOAT, so the value is kept at double
  ''' precision (about 15 significant digits) rather than as exact decimal digits.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                           ByVal numero_local As Byte,
                           ByVal registro As Integer,
                           ByVal renglon As Int16,
                           ByVal numero_local_factura As Byte,
                           ByVal registro_factura As Integer,
                           ByVal renglon_factura As Int16,
                           ByVal cantidad As Decimal)

    Dim str As String = "INSERT INTO COLA_VENTAS_FACTURAS_FACTURAS " &
                        "(REGISTRO_CUIT, " &
                        "NUMERO_LOCAL, " &
                        "REGISTRO, " &
                        "RENGLON, " &
                        "NUMERO_LOCAL_FACTURA, " &
                        "REGISTRO_FACTURA, " &
                        "RENGLON_FACTURA, " &
                        "CANTIDAD" &
                        ") " &
                        "VALUES (" &
                        "@REGISTRO_CUIT, " &
                        "@NUMERO_LOCAL, " &
                        "@REGISTRO, " &
                        "@RENGLON, " &
                        "@NUMERO_LOCAL_FACTURA, " &
                        "@REGISTRO_FACTURA, " &
                        "@RENGLON_FACTURA, " &
                        "@CANTIDAD" &
                       ")"

    Using cmd As New SqlCommand(str, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@RENGLON", renglon)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
      cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
      cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
      cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Removes the single row matching the full primary key; if none matches, nothing is deleted and
  ''' no error is raised. Its key parameters have the same types as INSERT's, so the same values
  ''' passed to both address the same row.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlTransaction,
                           ByVal numero_local As Byte,
                           ByVal registro As Integer,
                           ByVal renglon As Int16,
                           ByVal numero_local_factura As Byte,
                           ByVal registro_factura As Integer,
                           ByVal renglon_factura As Int16)
    Dim str As String
    str = "DELETE 
                           COLA_VENTAS_FACTURAS_FACTURAS 
                           WHERE 
                           REGISTRO_CUIT = @REGISTRO_CUIT AND 
                           NUMERO_LOCAL = @NUMERO_LOCAL AND 
                           REGISTRO = @REGISTRO AND 
                           RENGLON = @RENGLON AND 
                           NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND 
                           REGISTRO_FACTURA = @REGISTRO_FACTURA AND 
                           RENGLON_FACTURA = @RENGLON_FACTURA"

    Using cmd As New SqlCommand(str, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@RENGLON", renglon)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
      cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
      cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Reads the quantity for one full key on a new connection, outside any caller transaction. With
  ''' no matching row ExecuteScalar returns Nothing, which VB converts to 0, so a missing link and a
  ''' stored 0 look the same. A NULL CANTIDAD comes back as DBNull, and the conversion to Decimal
  ''' throws.
  ''' </summary>
  Public Shared Function SELECT_CANTIDAD(ByVal numero_local As Byte,
                                         ByVal registro As Integer,
                                         ByVal renglon As Int16,
                                         ByVal numero_local_factura As Int16,
                                         ByVal registro_factura As Integer,
                                         ByVal renglon_factura As Int16) As Decimal

    Dim cantidad As Decimal

    ' The connection is opened for this call only, and Using closes it even when the query throws.
    Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT CANTIDAD FROM COLA_VENTAS_FACTURAS_FACTURAS WHERE " &
                                  "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                  "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                  "REGISTRO = @REGISTRO AND " &
                                  "RENGLON = @RENGLON AND " &
                                  "NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND " &
                                  "REGISTRO_FACTURA = @REGISTRO_FACTURA AND " &
                                  "RENGLON_FACTURA = @RENGLON_FACTURA", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        cmd.Parameters.AddWithValue("@RENGLON", renglon)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
        cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
        cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
        ' ExecuteScalar returns the first column of the first row, and because the filter is the
        ' full primary key there is at most one row.
        cantidad = cmd.ExecuteScalar
      End Using
    End Using

    Return cantidad
  End Function

  ''' <summary>
  ''' Counts link rows that point at invoice (numero_local_factura, registro_factura), across all
  ''' its lines. With incluye_registros_nc_anuladas True every such row counts. With False only rows
  ''' whose own document has a VENTAS_FACTURAS row with ANULADO = 0 count, and rows with no
  ''' VENTAS_FACTURAS match drop out of the inner join. Example: three rows point at invoice 1/500
  ''' and one of them belongs to an annulled document, so True returns 3 and False returns 2.
  ''' </summary>
  Public Shared Function SELECT_COUNT_REGISTRO_FACTRUA(ByVal numero_local_factura As Int16, ByVal registro_factura As Integer, ByVal incluye_registros_nc_anuladas As Boolean) As Integer

    Dim cantidad As Integer

    If incluye_registros_nc_anuladas Then
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cn.Open()

        Dim str As String
        str = "SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_FACTURAS WHERE " &
              "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
              "NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA"

        Using cmd As New SqlCommand(str, cn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
          cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
          ' COUNT(*) always returns exactly one row, so a single Read positions on it, and zero
          ' matches yield 0 rather than no row.
          Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
          dr.Read()
          cantidad = dr(0)
          dr.Close()
        End Using
      End Using

    Else
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cn.Open()


        Dim str As String
        ' The join uses the link row's own key (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO), not the
        ' referenced invoice's key, so ANULADO is checked on the document that made the link.
        str = "SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_FACTURAS " &
              "INNER JOIN VENTAS_FACTURAS ON VENTAS_FACTURAS.REGISTRO_CUIT = COLA_VENTAS_FACTURAS_FACTURAS.REGISTRO_CUIT AND VENTAS_FACTURAS.NUMERO_LOCAL = COLA_VENTAS_FACTURAS_FACTURAS.NUMERO_LOCAL AND VENTAS_FACTURAS.REGISTRO = COLA_VENTAS_FACTURAS_FACTURAS.REGISTRO " &
              "WHERE VENTAS_FACTURAS.ANULADO = 0 AND " &
              "COLA_VENTAS_FACTURAS_FACTURAS.REGISTRO_CUIT = @REGISTRO_CUIT AND " &
              "COLA_VENTAS_FACTURAS_FACTURAS.NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND " &
              "COLA_VENTAS_FACTURAS_FACTURAS.REGISTRO_FACTURA = @REGISTRO_FACTURA"

        Using cmd As New SqlCommand(str, cn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
          cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
          Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
          dr.Read()
          cantidad = dr(0)
          dr.Close()
        End Using
      End Using
    End If

    Return cantidad
  End Function

  ''' <summary>
  ''' Tells whether the full seven-part key is present. Because that key is the primary key the
  ''' count is 0 or 1, and any count above 0 returns True.
  ''' </summary>
  Public Shared Function EXISTE(ByVal numero_local As Byte,
                                ByVal registro As Integer,
                                ByVal renglon As Int16,
                                ByVal numero_local_factura As Int16,
                                ByVal registro_factura As Integer,
                                ByVal renglon_factura As Int16) As Boolean
    Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_FACTURAS WHERE " &
                                  "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                  "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                  "REGISTRO = @REGISTRO AND " &
                                  "RENGLON = @RENGLON AND " &
                                  "NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND " &
                                  "REGISTRO_FACTURA = @REGISTRO_FACTURA AND " &
                                  "RENGLON_FACTURA = @RENGLON_FACTURA", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        cmd.Parameters.AddWithValue("@RENGLON", renglon)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
        cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
        cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
        Dim i As Integer = cmd.ExecuteScalar
        If i > 0 Then
          Return True
        Else
          Return False
        End If

      End Using
    End Using
  End Function
End Class
