' Builds and runs the SQL for DM_REPARTOS_PEDIDOS, a table whose rows tie a REGISTRO to a
' VENTAS_PEDIDOS order through REGISTRO_PEDIDO and NUMERO_LOCAL_PEDIDO. The two read-only
' properties only return query text and execute nothing. CREATE, INSERT, UPDATE and DELETE each
' run a single statement on the caller's SqlTransaction and its connection, so committing or
' rolling back is left to the caller. None of them takes REGISTRO_CUIT as an argument; each reads
' it from mDB.REGISTRO_CUIT. CREATE has to run once before the other statements can find the
' table.
Imports System.Data.SqlClient

Public Class oDM_REPARTOS_PEDIDOS

   Public Shared ReadOnly Property SQL As String

      Get
         ' Returns each link row together with its order header, delivery location and route. The
         ' INNER JOIN drops link rows whose order does not exist in VENTAS_PEDIDOS. The LEFT JOINs
         ' keep orders that have no matching location, or whose location has no matching route,
         ' and fill those columns with NULL. The text has no WHERE clause, so it covers every
         ' REGISTRO_CUIT unless the caller appends a filter.
         Return "
            SELECT 
            DM_REPARTOS_PEDIDOS.*, 
            VENTAS_PEDIDOS.FECHA,
            VENTAS_PEDIDOS.NUMERO1, 
            VENTAS_PEDIDOS.NUMERO2,
            VENTAS_PEDIDOS.NUMERO_CLIENTE,
            VENTAS_PEDIDOS.NOMBRE,
            VENTAS_PEDIDOS.NUMERO_LOCAL_REPARTO,
            VENTAS_PEDIDOS.DESCRIPCION,
            DM_TABLA_LOCALES_REPARTO.DESCRIPCION AS DESCRIPCION_LOCAL_REPARTO,
            DM_TABLA_LOCALES_REPARTO.NUMERO_RUTA, 
            DM_TABLA_RUTAS.DESCRIPCION AS DESCRIPCION_RUTA,
            DM_TABLA_LOCALES_REPARTO.DISTANCIA 
            FROM DM_REPARTOS_PEDIDOS
            INNER JOIN VENTAS_PEDIDOS ON
            VENTAS_PEDIDOS.REGISTRO_CUIT = DM_REPARTOS_PEDIDOS.REGISTRO_CUIT AND
            VENTAS_PEDIDOS.REGISTRO = DM_REPARTOS_PEDIDOS.REGISTRO_PEDIDO
            LEFT JOIN DM_TABLA_LOCALES_REPARTO ON
            DM_TABLA_LOCALES_REPARTO.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND
            DM_TABLA_LOCALES_REPARTO.NUMERO_CLIENTE = VENTAS_PEDIDOS.NUMERO_CLIENTE AND
            DM_TABLA_LOCALES_REPARTO.NUMERO = VENTAS_PEDIDOS.NUMERO_LOCAL_REPARTO
            LEFT JOIN DM_TABLA_RUTAS ON 
            DM_TABLA_RUTAS.REGISTRO_CUIT = DM_TABLA_LOCALES_REPARTO.REGISTRO_CUIT AND
            DM_TABLA_RUTAS.NUMERO = DM_TABLA_LOCALES_REPARTO.NUMERO_RUTA
            "
      End Get

   End Property

   ''' <summary>
   ''' Returns the item rows of every linked order. The joins multiply rows, so an order linked by
   ''' two rows of DM_REPARTOS_PEDIDOS has each of its items returned twice. There is no WHERE
   ''' clause here either.
   ''' </summary>
   Public Shared ReadOnly Property SQL_PEDIDOS_ITEMS() As String

      Get
         Return "
            SELECT 
            VENTAS_PEDIDOS_ITEMS.* 
            FROM DM_REPARTOS_PEDIDOS 
            INNER JOIN VENTAS_PEDIDOS ON
            VENTAS_PEDIDOS.REGISTRO_CUIT = DM_REPARTOS_PEDIDOS.REGISTRO_CUIT AND
            VENTAS_PEDIDOS.REGISTRO = DM_REPARTOS_PEDIDOS.REGISTRO_PEDIDO
            INNER JOIN VENTAS_PEDIDOS_ITEMS ON
            VENTAS_PEDIDOS_ITEMS.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND
            VENTAS_PEDIDOS_ITEMS.REGISTRO = VENTAS_PEDIDOS.REGISTRO
            "
      End Get

   End Property

   Public Shared Sub CREATE(trs As SqlTransaction)

      'CONSULTA SQL PARA CREAR LA TABLA
      Dim SQL_CREATE As String

      ' The key spans all four columns, and SQL Server makes primary key columns NOT NULL even
      ' where they are declared without it. The statement raises an error if the table already
      ' exists.
      SQL_CREATE = "
         CREATE TABLE DM_REPARTOS_PEDIDOS (
         REGISTRO_CUIT INT NOT NULL,
         REGISTRO INTEGER NOT NULL, 
         NUMERO_LOCAL_PEDIDO INTEGER,
         REGISTRO_PEDIDO INTEGER,
         F_ALTA DATETIME, 
         F_MODI DATETIME, 
         USUARIO NVARCHAR(30), 
         VER NVARCHAR(20), 
         CONSTRAINT PK_DM_REPARTOS_PEDIDOS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, NUMERO_LOCAL_PEDIDO, REGISTRO_PEDIDO))
         "

      Using cmd = New SqlCommand(SQL_CREATE, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Function INSERT(ByVal trs As SqlTransaction,
                                  ByVal registro As Integer,
                                  ByVal numero_local_pedido As Byte,
                                  ByVal registro_pedido As Integer,
                                  ByVal ver As String) As Integer


      Dim SQL_INSERT As String

      ' Only F_ALTA is stamped here; F_MODI stays NULL until UPDATE runs. Inserting a key that
      ' already exists raises a SqlException inside the caller's transaction.
      SQL_INSERT = "
      INSERT INTO DM_REPARTOS_PEDIDOS 
      (
      REGISTRO_CUIT,
      REGISTRO,
      NUMERO_LOCAL_PEDIDO, 
      REGISTRO_PEDIDO,
      F_ALTA,
      USUARIO,
      VER
      )
      VALUES
      (
      @REGISTRO_CUIT,
      @REGISTRO,
      @NUMERO_LOCAL_PEDIDO, 
      @REGISTRO_PEDIDO,
      @F_ALTA,
      @USUARIO,
      @VER
      )"

      Using cmd = New SqlCommand(SQL_INSERT, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         ' The Byte parameter limits NUMERO_LOCAL_PEDIDO to 0 through 255 before it reaches the
         ' INTEGER column.
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL_PEDIDO", numero_local_pedido)
         cmd.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         ' Uses the client machine's local clock, not the server's.
         cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
         cmd.Parameters.AddWithValue("@VER", ver)

         cmd.ExecuteNonQuery()

      End Using

      ' Nothing is generated by the database, so the caller gets back the same registro it passed
      ' in.
      Return registro
   End Function

   Public Shared Function UPDATE(ByVal trs As SqlTransaction,
                     ByVal registro As Integer,
                     ByVal numero_local_pedido As Byte,
                     ByVal registro_pedido As Integer,
                     ByVal ver As String) As Integer

      Dim SQL_UPDATE As String

      ' All four key columns appear in the WHERE, so only the audit columns can change. A key that
      ' matches no row updates nothing and raises no error, and registro is still returned.
      SQL_UPDATE = "
      UPDATE DM_REPARTOS_PEDIDOS 
      SET 
      F_MODI = @F_MODI,
      USUARIO = @USUARIO,
      VER = @VER
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND
      REGISTRO = @REGISTRO AND
      NUMERO_LOCAL_PEDIDO = @NUMERO_LOCAL_PEDIDO AND
      REGISTRO_PEDIDO = @REGISTRO_PEDIDO
      "

      Using cmd = New SqlCommand(SQL_UPDATE, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL_PEDIDO", numero_local_pedido)
         cmd.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now())
         cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
         cmd.Parameters.AddWithValue("@VER", ver)

         cmd.ExecuteNonQuery()
      End Using

      Return registro
   End Function

   Public Shared Sub DELETE(trs As SqlTransaction, registro As Integer,
                                  numero_local_pedido As Byte,
                                  registro_pedido As Integer)

      Dim SQL_DELETE As String

      ' The full primary key is matched, so at most one row is removed. A key that matches no row
      ' is not an error.
      SQL_DELETE = "
      DELETE DM_REPARTOS_PEDIDOS 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND
      REGISTRO = @REGISTRO AND
      NUMERO_LOCAL_PEDIDO = @NUMERO_LOCAL_PEDIDO AND
      REGISTRO_PEDIDO = @REGISTRO_PEDIDO
      "
      Using cmd = New SqlCommand(SQL_DELETE, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL_PEDIDO", numero_local_pedido)
         cmd.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

End Class
