' Reads and writes DM_TABLA_LOCALES_REPARTO, where each row is a location keyed by REGISTRO_CUIT
' and NUMERO and tied to a client, a route, a province and a price list. CREATE, INSERT, UPDATE
' and UPDATE_TIPO_FACTURA run on the caller's SqlTransaction. DELETE and every lookup open their
' own connection from mDB.CADENA_CONEXION_SQLSERVER, so they act independently of any transaction
' the caller holds. Each statement filters or stamps REGISTRO_CUIT from mDB.REGISTRO_CUIT.
' TIPO_FACTURA is set to Factura by INSERT, left alone by UPDATE, changed only through
' UPDATE_TIPO_FACTURA, and read back by SELECT_TIPO_FACTURA. The caller supplies NUMERO;
' SELECT_ULTIMO_NUMERO reports the highest one in use.
Imports System.Data.SqlClient
Imports System.Data.Common

Public Class oDM_TABLA_LOCALES_REPARTO

   ''' <summary>
   ''' Built once when the class is first used and returned unchanged by SQL. The CASE turns
   ''' TIPO_FACTURA 1 into 'COMPROBANTES A/B/C' and turns every other value, NULL included, into
   ''' 'NOTA DE VENTA'.
   ''' </summary>
   Private Shared ReadOnly _SQL As String = "
   SELECT 
   DM_TABLA_LOCALES_REPARTO.*, 
   CASE WHEN DM_TABLA_LOCALES_REPARTO.TIPO_FACTURA = 1 THEN 'COMPROBANTES A/B/C' ELSE 'NOTA DE VENTA' END AS DESCRIPCION_TIPO_FACTURA,
   LTRIM(STR(TABLA_CLIENTES.NUMERO)) + ' ' + TABLA_CLIENTES.NOMBRE + ' ' + DM_TABLA_LOCALES_REPARTO.DIRECCION AS TEXTO_BUSCAR, 
   TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA,
   TABLA_CLIENTES.NOMBRE,
   DM_TABLA_RUTAS.DESCRIPCION AS DESCRIPCION_RUTA,
   TABLA_LISTAS_PRECIOS.DESCRIPCION AS DESCRIPCION_LISTA_PRECIOS 
   FROM DM_TABLA_LOCALES_REPARTO 
   INNER JOIN TABLA_CLIENTES ON 
   TABLA_CLIENTES.REGISTRO_CUIT = DM_TABLA_LOCALES_REPARTO.REGISTRO_CUIT AND 
   TABLA_CLIENTES.NUMERO = DM_TABLA_LOCALES_REPARTO.NUMERO_CLIENTE 
   LEFT JOIN TIPOS_PROVINCIA ON
   TIPOS_PROVINCIA.CODIGO = DM_TABLA_LOCALES_REPARTO.CODIGO_PROVINCIA
   INNER JOIN DM_TABLA_RUTAS ON
   DM_TABLA_RUTAS.REGISTRO_CUIT = DM_TABLA_LOCALES_REPARTO.REGISTRO_CUIT AND 
   DM_TABLA_RUTAS.NUMERO = DM_TABLA_LOCALES_REPARTO.NUMERO_RUTA 
   LEFT JOIN TABLA_LISTAS_PRECIOS ON
   TABLA_LISTAS_PRECIOS.REGISTRO_CUIT = DM_TABLA_LOCALES_REPARTO.REGISTRO_CUIT AND 
   TABLA_LISTAS_PRECIOS.CODIGO = DM_TABLA_LOCALES_REPARTO.CODIGO_LISTA_PRECIOS"

   Public Shared ReadOnly Property SQL() As String
      Get
         Return _SQL
      End Get
   End Property

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      ' The key is (REGISTRO_CUIT, NUMERO), so NUMERO must be unique within a REGISTRO_CUIT and
      ' can repeat across them. The statement raises an error if the table already exists.
      Dim SQL_CREATE = "CREATE TABLE DM_TABLA_LOCALES_REPARTO (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           NUMERO INTEGER NOT NULL, 
                           NUMERO_CLIENTE INTEGER NOT NULL, 
                           DESCRIPCION NVARCHAR(50), 
                           NUMERO_RUTA INT, 
                           DISTANCIA FLOAT, 
                           DIRECCION NVARCHAR(50), 
                           LOCALIDAD NVARCHAR(50), 
                           CP NVARCHAR(6), 
                           CODIGO_PROVINCIA SMALLINT, 
                           PAIS NVARCHAR(50), 
                           MAIL NVARCHAR(255), 
                           CODIGO_LISTA_PRECIOS INT,
                           TIPO_FACTURA TINYINT,
                           F_ALTA DATETIME, 
                           F_MODI DATETIME, 
                           USUARIO NVARCHAR(30), 
                           CONSTRAINT PK_DM_TABLA_LOCALES_CLIENTE PRIMARY KEY (REGISTRO_CUIT, NUMERO))"

      Using cmd = New SqlCommand(SQL_CREATE, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Adds one location inside the caller's transaction, using the NUMERO the caller chose. A
   ''' NUMERO already in use for the same REGISTRO_CUIT violates the key and raises a SqlException.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                                     ByVal numero As Integer,
                                     ByVal numero_cliente As Integer,
                                     ByVal descripcion As String,
                                     ByVal numero_ruta As Short,
                                     ByVal distancia As Decimal,
                                     ByVal direccion As String,
                                     ByVal localidad As String,
                                     ByVal cp As String,
                                     ByVal codigo_provincia As Short,
                                     ByVal pais As String,
                                     ByVal mail As String,
                                     ByVal codigo_lista_precios As Integer)

      Dim SQL_INSERT As String

      SQL_INSERT = "INSERT INTO DM_TABLA_LOCALES_REPARTO
           (
            REGISTRO_CUIT,
            NUMERO,
            NUMERO_CLIENTE,
            DESCRIPCION,
            NUMERO_RUTA,
            DISTANCIA,
            DIRECCION,
            LOCALIDAD,
            CP,
            CODIGO_PROVINCIA,
            PAIS,
            MAIL,
            CODIGO_LISTA_PRECIOS,
            TIPO_FACTURA,
            F_ALTA,
            USUARIO
            )
     VALUES
           (
            @REGISTRO_CUIT,
            @NUMERO,
            @NUMERO_CLIENTE,
            @DESCRIPCION,
            @NUMERO_RUTA,
            @DISTANCIA, 
            @DIRECCION, 
            @LOCALIDAD, 
            @CP, 
            @CODIGO_PROVINCIA,
            @PAIS, 
            @MAIL, 
            @CODIGO_LISTA_PRECIOS,
            @TIPO_FACTURA,
            @F_ALTA,
            @USUARIO
            )"

      Using cmd = New SqlCommand(SQL_INSERT, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO", numero)
         cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         cmd.Parameters.AddWithValue("@NUMERO_RUTA", numero_ruta)
         ' The Decimal is sent as a decimal parameter, and SQL Server converts it into the FLOAT
         ' column.
         cmd.Parameters.AddWithValue("@DISTANCIA", distancia)
         cmd.Parameters.AddWithValue("@DIRECCION", direccion)
         cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
         cmd.Parameters.AddWithValue("@CP", cp)
         cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
         cmd.Parameters.AddWithValue("@PAIS", pais)
         cmd.Parameters.AddWithValue("@MAIL", mail)
         cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
         ' Every new row gets the Factura enum value, whatever the caller intends. Changing it
         ' afterwards takes UPDATE_TIPO_FACTURA.
         cmd.Parameters.AddWithValue("@TIPO_FACTURA", mDMTiposComprobanteFacturacion.DMTiposFacturacionENUM.Factura)

         cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

         cmd.ExecuteNonQuery()

      End Using

   End Sub

   ''' <summary>
   ''' Rewrites every descriptive column of the row matched by REGISTRO_CUIT and NUMERO.
   ''' TIPO_FACTURA and F_ALTA are left untouched. A NUMERO that matches nothing updates no row and
   ''' raises no error.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal trs As SqlTransaction,
                                  ByVal numero As Integer,
                                  ByVal numero_cliente As Integer,
                                  ByVal descripcion As String,
                                  ByVal numero_ruta As Short,
                                  ByVal distancia As Decimal,
                                  ByVal direccion As String,
                                  ByVal localidad As String,
                                  ByVal cp As String,
                                  ByVal codigo_provincia As Short,
                                  ByVal pais As String,
                                  ByVal mail As String,
                                  ByVal codigo_lista_precio As Integer)

      Dim SQL_UPDATE As String

      SQL_UPDATE = "
         UPDATE DM_TABLA_LOCALES_REPARTO
         SET  
         NUMERO_CLIENTE = @NUMERO_CLIENTE, 
         DESCRIPCION = @DESCRIPCION,
         NUMERO_RUTA = @NUMERO_RUTA, 
         DISTANCIA = @DISTANCIA, 
         DIRECCION = @DIRECCION, 
         LOCALIDAD = @LOCALIDAD, 
         CP = @CP, 
         CODIGO_PROVINCIA = @CODIGO_PROVINCIA, 
         PAIS = @PAIS, 
         MAIL = @MAIL, 
         CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS, 
         F_MODI = @F_MODI, 
         USUARIO = @USUARIO  
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         NUMERO = @NUMERO"

      Using cmd = New SqlCommand(SQL_UPDATE, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO", numero)
         cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         cmd.Parameters.AddWithValue("@NUMERO_RUTA", numero_ruta)
         cmd.Parameters.AddWithValue("@DISTANCIA", distancia)
         cmd.Parameters.AddWithValue("@DIRECCION", direccion)
         cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
         cmd.Parameters.AddWithValue("@CP", cp)
         cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
         cmd.Parameters.AddWithValue("@PAIS", pais)
         cmd.Parameters.AddWithValue("@MAIL", mail)
         cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precio)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now())
         cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

         cmd.ExecuteNonQuery()

      End Using

   End Sub

   ''' <summary>
   ''' Opens its own connection and runs with autocommit, so the delete is committed at once and
   ''' cannot be rolled back together with work done in a caller's SqlTransaction.
   ''' </summary>
   Public Shared Sub DELETE(ByVal numero As Integer)
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()

         Using cmd As New SqlCommand("DELETE FROM DM_TABLA_LOCALES_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.ExecuteNonQuery()
         End Using

      End Using
   End Sub

   Public Shared Function SELECT_ULTIMO_NUMERO() As Integer
      Dim numero As Integer = Nothing

      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()

         ' ISNULL turns the NULL that MAX gives over no rows into 0. For example, numbers 1, 2 and
         ' 5 give 5, and an empty table for this REGISTRO_CUIT gives 0. The count is per
         ' REGISTRO_CUIT only.
         Using cmd As New SqlCommand("SELECT ISNULL(MAX(NUMERO), 0) AS MAX_NUMERO FROM DM_TABLA_LOCALES_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            ' ExecuteScalar returns an Object, which is converted implicitly to Integer. ISNULL
            ' guarantees the result is never DBNull.
            numero = cmd.ExecuteScalar()

         End Using

      End Using

      Return numero
   End Function

   ''' <summary>
   ''' Because REGISTRO_CUIT and NUMERO form the primary key, the count can only be 0 or 1. The
   ''' result is True exactly when it is 1.
   ''' </summary>
   Public Shared Function EXISTE(numero As Integer) As Boolean

      Dim existe_registro As Boolean = Nothing

      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()

         Using cmd As New SqlCommand("SELECT COUNT(*) FROM DM_TABLA_LOCALES_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            Dim valor As Long = cmd.ExecuteScalar()
            If valor > 0 Then
               existe_registro = True
            Else
               existe_registro = False
            End If

         End Using

      End Using

      Return existe_registro

   End Function

   ''' <summary>
   ''' Returns the stored TIPO_FACTURA as the enum. If no row matches, ExecuteScalar gives Nothing,
   ''' which converts to the enum's zero value. A row whose column is NULL gives DBNull, and
   ''' converting that throws an InvalidCastException.
   ''' </summary>
   Public Shared Function SELECT_TIPO_FACTURA(ByVal numero As Integer) As mDMTiposComprobanteFacturacion.DMTiposFacturacionENUM

      Dim tipo_factura As mDMTiposComprobanteFacturacion.DMTiposFacturacionENUM

      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()

         Using cmd As New SqlCommand("SELECT TIPO_FACTURA FROM DM_TABLA_LOCALES_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            tipo_factura = cmd.ExecuteScalar()
         End Using

      End Using

      Return tipo_factura

   End Function

   ''' <summary>
   ''' The column is NOT NULL, so a matching row always yields a number. A NUMERO with no row
   ''' returns 0, because Nothing converts to 0.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_CLIENTE(ByVal numero As Integer) As Integer

      Dim numero_cliente As Integer = Nothing

      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()

         Using cmd As New SqlCommand("SELECT NUMERO_CLIENTE FROM DM_TABLA_LOCALES_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            numero_cliente = cmd.ExecuteScalar()
         End Using


      End Using

      Return numero_cliente
   End Function

   ''' <summary>
   ''' Changes only TIPO_FACTURA and the audit columns, inside the caller's transaction. This is the
   ''' only shown method that changes the value after INSERT.
   ''' </summary>
   Public Shared Sub UPDATE_TIPO_FACTURA(ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal tipo_factura As mDMTiposComprobanteFacturacion.DMTiposFacturacionENUM)

      Dim SQL_UPDATE As String

      SQL_UPDATE = "
         UPDATE DM_TABLA_LOCALES_REPARTO
         SET 
         TIPO_FACTURA = @TIPO_FACTURA, 
         F_MODI = @F_MODI, 
         USUARIO = @USUARIO  
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         NUMERO = @NUMERO"

      Using cmd = New SqlCommand(SQL_UPDATE, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO", numero)
         cmd.Parameters.AddWithValue("@TIPO_FACTURA", tipo_factura)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now())
         cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' A missing row returns 0. A row with a NULL CODIGO_LISTA_PRECIOS returns DBNull, which throws
   ''' on conversion to Integer.
   ''' </summary>
   Public Shared Function SELECT_CODIGO_LISTA_PRECIOS(ByVal numero As Integer) As Integer

      Dim codigo_lista_precios As Integer

      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()

         Using cmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS FROM DM_TABLA_LOCALES_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            codigo_lista_precios = cmd.ExecuteScalar()
         End Using

      End Using

      Return codigo_lista_precios

   End Function

   ''' <summary>
   ''' The result holds only the NUMERO_CLIENTE column, with one row per location of that client, so
   ''' its row count is the client's location count. It is an empty table when the client has none.
   ''' </summary>
   Public Shared Function SELECT_DM_TABLA_LOCALES_REPARTO(ByVal numero_cliente As Integer) As DataTable

      Dim dt As New DataTable

      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()

         Using da As New SqlDataAdapter("SELECT NUMERO_CLIENTE FROM DM_TABLA_LOCALES_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_CLIENTE = @NUMERO_CLIENTE", cn)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            da.Fill(dt)
         End Using

      End Using

      Return dt

   End Function

   ''' <summary>
   ''' True when the client has one or more locations under the current REGISTRO_CUIT, and False
   ''' otherwise.
   ''' </summary>
   Public Shared Function SELECT_EXISTE_LOCALES_REPARTO(ByVal numero_cliente As Integer) As Boolean

      ' Nothing for a Boolean is False, and the function name holds the return value until End
      ' Function.
      SELECT_EXISTE_LOCALES_REPARTO = Nothing

      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()

         Using cmd As New SqlCommand("SELECT COUNT(*) FROM DM_TABLA_LOCALES_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_CLIENTE = @NUMERO_CLIENTE", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)

            Dim valor As Integer = cmd.ExecuteScalar()
            If valor > 0 Then
               SELECT_EXISTE_LOCALES_REPARTO = True
            Else
               SELECT_EXISTE_LOCALES_REPARTO = False
            End If

         End Using

      End Using

   End Function

End Class
