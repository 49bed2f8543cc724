' Stores stock adjustments in TRANSACCIONES_STOCK_AJUSTES, one row per REGISTRO_CUIT and registro,
' holding a count date, physical and registered stock, and separate altas and bajas totals by
' source document. CREATE, INSERT and DELETE run on the caller's SqlTransaction, while EXISTE and
' the SELECT_ functions each open their own connection, run one single-row query and return one
' column. The class offers no update, so an adjustment is replaced by calling DELETE and then
' INSERT on the same transaction, letting both roll back together. Every statement is scoped by
' mDB.REGISTRO_CUIT, so the same registro under another REGISTRO_CUIT is a separate row.
Imports TelvoRo.mDB

Public Class oTRANSACCIONES_STOCK_AJUSTES

   ''' <summary>
   ''' Every column except the two key columns accepts NULL, and the quantities are REAL, a
   ''' four-byte floating type, while INSERT and the readers handle them as Decimal. The statement
   ''' runs inside trs, so the caller commits or rolls back the table creation.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

      '----------------------------------------------------------------------------------------
      ' Creamos la tabla de ajustes
      '----------------------------------------------------------------------------------------

      Dim sql = "CREATE TABLE TRANSACCIONES_STOCK_AJUSTES " &
               "(" &
               "REGISTRO_CUIT INTEGER NOT NULL, " &
               "REGISTRO INTEGER NOT NULL, " &
               "FECHA_RECUENTO DATETIME, " &
               "STOCK_FISICO REAL, " &
               "STOCK_REGISTRADO REAL, " &
               "ALTAS_COMPRAS_FACTURAS REAL, " &
               "ALTAS_COMPRAS_RECEPCION REAL, " &
               "ALTAS_VENTAS_REMITOS REAL, " &
               "ALTAS_TIQUES_BASCULA REAL, " &
               "ALTAS_TIQUES_BASCULA_INTERNOS REAL, " &
               "BAJAS_VENTAS_FACTURAS REAL, " &
               "BAJAS_VENTAS_REMITOS REAL, " &
               "BAJAS_TIQUES_BASCULA_INTERNOS REAL, " &
               "CONSTRAINT PK_TRANSACCIONES_STOCK_AJUSTES PRIMARY KEY (REGISTRO_CUIT, REGISTRO)" &
         ")"
      Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Writes one complete adjustment. Every value is a required argument, so this method leaves no
   ''' column NULL; registro must not already exist under the current REGISTRO_CUIT.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal fecha_recuento As DateTime, ByVal stock_fisico As Decimal, ByVal stock_registrado As Decimal, ByVal altas_compras_facturas As Decimal, ByVal altas_compras_recepcion As Decimal, ByVal altas_ventas_remitos As Decimal, ByVal altas_tiques_bascula As Decimal, ByVal altas_tiques_bascula_internos As Decimal, ByVal bajas_ventas_facturas As Decimal, ByVal bajas_ventas_remitos As Decimal, ByVal bajas_tiques_bascula_internos As Decimal)

      '----------------------------------------------------------------------------------------
      ' Insertamos el ajuste
      '----------------------------------------------------------------------------------------

      Using cmd As New SqlClient.SqlCommand("INSERT INTO TRANSACCIONES_STOCK_AJUSTES (REGISTRO_CUIT, REGISTRO, FECHA_RECUENTO, STOCK_FISICO, STOCK_REGISTRADO, ALTAS_COMPRAS_FACTURAS, ALTAS_COMPRAS_RECEPCION, ALTAS_VENTAS_REMITOS, ALTAS_TIQUES_BASCULA, ALTAS_TIQUES_BASCULA_INTERNOS, BAJAS_VENTAS_FACTURAS, BAJAS_VENTAS_REMITOS, BAJAS_TIQUES_BASCULA_INTERNOS) VALUES (@REGISTRO_CUIT, @REGISTRO, @FECHA_RECUENTO, @STOCK_FISICO, @STOCK_REGISTRADO, @ALTAS_COMPRAS_FACTURAS, @ALTAS_COMPRAS_RECEPCION, @ALTAS_VENTAS_REMITOS, @ALTAS_TIQUES_BASCULA, @ALTAS_TIQUES_BASCULA_INTERNOS, @BAJAS_VENTAS_FACTURAS, @BAJAS_VENTAS_REMITOS, @BAJAS_TIQUES_BASCULA_INTERNOS)", trs.Connection, trs)
         ' REGISTRO_CUIT comes from mDB rather than from an argument, so the row belongs to
         ' whatever value is current when the call runs.
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@FECHA_RECUENTO", fecha_recuento)
         ' AddWithValue sends Decimal values, which the server narrows to REAL when storing; REAL
         ' keeps about seven significant digits, so 1234567.891 is stored as roughly 1234568 and
         ' the SELECT_ readers return that rounded value.
         cmd.Parameters.AddWithValue("@STOCK_FISICO", stock_fisico)
         cmd.Parameters.AddWithValue("@STOCK_REGISTRADO", stock_registrado)
         cmd.Parameters.AddWithValue("@ALTAS_COMPRAS_FACTURAS", altas_compras_facturas)
         cmd.Parameters.AddWithValue("@ALTAS_COMPRAS_RECEPCION", altas_compras_recepcion)
         cmd.Parameters.AddWithValue("@ALTAS_VENTAS_REMITOS", altas_ventas_remitos)
         cmd.Parameters.AddWithValue("@ALTAS_TIQUES_BASCULA", altas_tiques_bascula)
         cmd.Parameters.AddWithValue("@ALTAS_TIQUES_BASCULA_INTERNOS", altas_tiques_bascula_internos)
         cmd.Parameters.AddWithValue("@BAJAS_VENTAS_FACTURAS", bajas_ventas_facturas)
         cmd.Parameters.AddWithValue("@BAJAS_VENTAS_REMITOS", bajas_ventas_remitos)
         cmd.Parameters.AddWithValue("@BAJAS_TIQUES_BASCULA_INTERNOS", bajas_tiques_bascula_internos)
         ' An existing (REGISTRO_CUIT, registro) row breaks the primary key and ExecuteNonQuery
         ' throws a SqlException, leaving the decision to roll back trs to the caller.
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Reads on its own connection, outside any caller transaction; True means the SELECT_ readers
   ''' will find a row for the same registro.
   ''' </summary>
   Public Shared Function EXISTE(ByVal registro As Integer) As Boolean

      '----------------------------------------------------------------------------------------
      ' Comprobamos si existe el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("REGISTRO", registro)

            ' COUNT(*) on the full primary key yields 0 or 1.
            If CLng(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Removes the adjustment inside trs; a registro with no row affects zero rows and raises no
   ''' error.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)

      '----------------------------------------------------------------------------------------
      ' Borramos el ajuste
      '----------------------------------------------------------------------------------------

      Using cmd As New SqlClient.SqlCommand("DELETE FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Each SELECT_ function opens, queries and closes its own connection, so reading a whole
   ''' adjustment costs one connection and round trip per column.
   ''' </summary>
   Public Shared Function SELECT_FECHA_RECUENTO(ByVal registro As Integer) As Date

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT FECHA_RECUENTO FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               ' Requires an existing row for registro, since column 0 is read right after Read;
               ' EXISTE answers that beforehand.
               drd.Read()
               ' Convert.ToDateTime turns the boxed DATETIME value into a Date explicitly, unlike
               ' the REAL readers below, which rely on implicit conversion.
               SELECT_FECHA_RECUENTO = Convert.ToDateTime(drd.Item(0))
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Returns STOCK_FISICO for registro and needs an existing row, like SELECT_FECHA_RECUENTO.
   ''' </summary>
   Public Shared Function SELECT_STOCK_FISICO(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT STOCK_FISICO FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               ' SqlDataReader yields a REAL as a boxed Single, which the assignment converts to
               ' the Decimal return value; 12.5 reads back as 12.5, while a value REAL could not
               ' hold exactly comes back already rounded.
               SELECT_STOCK_FISICO = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads STOCK_REGISTRADO the same way; with SELECT_STOCK_FISICO it gives both quantities the
   ''' adjustment recorded, fetched over two separate connections.
   ''' </summary>
   Public Shared Function SELECT_STOCK_REGISTRADO(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT STOCK_REGISTRADO FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               ' Same Single-to-Decimal conversion as SELECT_STOCK_FISICO.
               SELECT_STOCK_REGISTRADO = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads the total INSERT stored from its altas_compras_facturas argument; the row for registro
   ''' must exist.
   ''' </summary>
   Public Shared Function SELECT_ALTAS_COMPRAS_FACTURAS(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT ALTAS_COMPRAS_FACTURAS FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               SELECT_ALTAS_COMPRAS_FACTURAS = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Same pattern for ALTAS_COMPRAS_RECEPCION. Because each reader queries on its own, a DELETE
   ''' and INSERT committed between two calls can mix values from different versions of the
   ''' adjustment.
   ''' </summary>
   Public Shared Function SELECT_ALTAS_COMPRAS_RECEPCION(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT ALTAS_COMPRAS_RECEPCION FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               SELECT_ALTAS_COMPRAS_RECEPCION = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads ALTAS_VENTAS_REMITOS; remitos appear both as an alta here and as a baja in
   ''' SELECT_BAJAS_VENTAS_REMITOS, stored in separate columns.
   ''' </summary>
   Public Shared Function SELECT_ALTAS_VENTAS_REMITOS(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT ALTAS_VENTAS_REMITOS FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               SELECT_ALTAS_VENTAS_REMITOS = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads ALTAS_TIQUES_BASCULA, a column kept apart from ALTAS_TIQUES_BASCULA_INTERNOS.
   ''' </summary>
   Public Shared Function SELECT_ALTAS_TIQUES_BASCULA(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT ALTAS_TIQUES_BASCULA FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               SELECT_ALTAS_TIQUES_BASCULA = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads ALTAS_TIQUES_BASCULA_INTERNOS; the same source also has a bajas column, read by
   ''' SELECT_BAJAS_TIQUES_BASCULA_INTERNOS.
   ''' </summary>
   Public Shared Function SELECT_ALTAS_TIQUES_BASCULA_INTERNOS(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT ALTAS_TIQUES_BASCULA_INTERNOS FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               SELECT_ALTAS_TIQUES_BASCULA_INTERNOS = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads BAJAS_VENTAS_FACTURAS, the only bajas column without a matching altas column in the
   ''' table.
   ''' </summary>
   Public Shared Function SELECT_BAJAS_VENTAS_FACTURAS(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT BAJAS_VENTAS_FACTURAS FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               SELECT_BAJAS_VENTAS_FACTURAS = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads BAJAS_VENTAS_REMITOS for the row keyed by the current REGISTRO_CUIT and registro.
   ''' </summary>
   Public Shared Function SELECT_BAJAS_VENTAS_REMITOS(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT BAJAS_VENTAS_REMITOS FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               SELECT_BAJAS_VENTAS_REMITOS = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reads BAJAS_TIQUES_BASCULA_INTERNOS, the last of the eleven per-column readers; like the
   ''' others it needs the row to exist.
   ''' </summary>
   Public Shared Function SELECT_BAJAS_TIQUES_BASCULA_INTERNOS(ByVal registro As Integer) As Decimal

      '----------------------------------------------------------------------------------------
      ' Leemos el ajuste
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT BAJAS_TIQUES_BASCULA_INTERNOS FROM TRANSACCIONES_STOCK_AJUSTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using drd As SqlClient.SqlDataReader = cmd.ExecuteReader()
               drd.Read()
               ' A stored NULL would arrive as DBNull.Value, which cannot convert to Decimal, so
               ' these readers depend on INSERT writing every column.
               SELECT_BAJAS_TIQUES_BASCULA_INTERNOS = drd.Item(0)
               drd.Close()
            End Using

         End Using

      End Using

   End Function

End Class
