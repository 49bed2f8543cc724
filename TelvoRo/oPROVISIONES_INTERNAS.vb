' Stores and maintains internal provisions, which are rows of PROVISIONES_INTERNAS keyed by the
' shared REGISTRO_CUIT value plus REGISTRO, together with the stock and cost records derived from
' them. INSERT and UPDATE write the header and hand the item rows to oPROVISIONES_INTERNAS_ITEMS.
' They then rebuild the stock entry with INSERT_ASIENTOS_STOCK and, for the Consumo destination,
' the cost concept entries with INSERT_ASIENTOS_COSTOS. Write methods run every statement on the
' caller's SqlTransaction, so header, items, stock and cost changes commit or roll back together.
' The SELECT_ readers and the EXISTE checks open a connection of their own and run outside any
' caller transaction. Integer.MinValue, Short.MinValue and, for the business unit, 0 mean "no
' value" and are written as NULL.
Imports System.Data.SqlClient
Public Class oPROVISIONES_INTERNAS

   ''' <summary>
   ''' Shared listing query. The LEFT JOINs keep provisions whose destination type or warehouse has
   ''' no match, and their descriptions come back NULL. The warehouse join matches on both
   ''' REGISTRO_CUIT and NUMERO_ALMACEN, so each CUIT sees only its own warehouses. The two aliases
   ''' give each DESCRIPCION a distinct column name next to the columns that SELECT * brings in from
   ''' all three tables.
   ''' </summary>
   Public Shared SQL As String = "
         SELECT *,
         TIPOS_DESTINO_PROVISION_INTERNA.DESCRIPCION AS DESCRIPCION_TIPO_DESTINO_PROVISION_INTERNA,
         TABLA_ALMACENES.DESCRIPCION AS DESCRIPCION_ALMACEN
         FROM PROVISIONES_INTERNAS 
         LEFT JOIN TIPOS_DESTINO_PROVISION_INTERNA ON 
         TIPOS_DESTINO_PROVISION_INTERNA.TIPO = PROVISIONES_INTERNAS.TIPO_DESTINO
         LEFT JOIN TABLA_ALMACENES ON 
         TABLA_ALMACENES.REGISTRO_CUIT = PROVISIONES_INTERNAS.REGISTRO_CUIT AND
         TABLA_ALMACENES.NUMERO = PROVISIONES_INTERNAS.NUMERO_ALMACEN"


   ''' <summary>
   ''' Creates the table inside the given transaction. The composite primary key (REGISTRO_CUIT,
   ''' REGISTRO) is the pair that every other method filters on. SQL Server raises an error if the
   ''' table already exists.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      ' This local SQL shadows the shared SQL field only inside this method, so the listing query
      ' is left unchanged.
      Dim SQL As String = "CREATE TABLE PROVISIONES_INTERNAS (
         REGISTRO_CUIT INTEGER NOT NULL, 
         REGISTRO INTEGER NOT NULL, 
         TIPO_FORMA_EMISION TINYINT, 
         FECHA DATETIME, 
         NUMERO1 INT, 
         NUMERO2 INT, 
         TIPO_DESTINO TINYINT, 
         NUMERO_DESTINO INT, 
         NOMBRE NVARCHAR(50), 
         OBSERVACIONES NVARCHAR(160), 
         NUMERO_ALMACEN SMALLINT, 
         NUMERO_UNIDAD_NEGOCIO TINYINT, 
         NUMERO_ESTABLECIMIENTO SMALLINT, 
         ANULADO BIT, 
         BORRADO BIT, 
         FECHA_ANULADO DATE, 
         F_ALTA DATETIME, 
         F_MODI DATETIME, 
         USUARIO NVARCHAR(30), 
         CONSTRAINT PK_PROVISIONES_INTERNAS PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

      ' The command is bound to both the transaction's connection and the transaction itself, so
      ' the DDL commits or rolls back with the caller's other work.
      Using cmd As SqlCommand = New SqlCommand(SQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Creates a provision and returns its new REGISTRO. The order of steps matters. The header must
   ''' be written before INSERT_ASIENTOS_STOCK, because that method reads the header and items back
   ''' from the database through trs. INSERT_ASIENTOS_COSTOS takes its values from the parameters
   ''' and from dsPROVISIONES_INTERNAS, and it writes the cost concept keys back into the dataset
   ''' rows. On any exception the caller must roll back trs, because the header may already have
   ''' been inserted.
   ''' </summary>
   Public Shared Function INSERT(ByRef trs As SqlTransaction,
                                 ByVal tipo_forma_emision As mTiposGeneral.TiposFormaEmisionProvisionInternaENUM,
                                 ByVal fecha As DateTime,
                                 ByVal numero1 As Integer,
                                 ByVal numero2 As Integer,
                                 ByVal tipo_destinatario As mTiposGeneral.TiposDestinoProvisionInternaENUM,
                                 ByVal numero_destino As Integer,
                                 ByVal nombre As String,
                                 ByVal descripcion As String,
                                 ByVal numero_almacen As Short,
                                 ByVal numero_unidad_negocio As Byte,
                                 ByVal numero_establecimiento As Short,
                                 ByVal contabilizar_costo As Boolean,
                                 ByVal dsPROVISIONES_INTERNAS As DataSetPROVISIONES_INTERNAS) As Integer
      ' The next key is one above the highest REGISTRO for this REGISTRO_CUIT. With no rows,
      ' ISNULL gives 0, so the first provision gets 1. The maximum is read through trs with an
      ' update lock that is held until the transaction ends.
      Dim registro As Integer
      Using cmd_max As SqlCommand = New SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM PROVISIONES_INTERNAS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
         cmd_max.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         ' If the highest key is already Integer.MaxValue, the + 1 overflows and raises an
         ' exception before anything is inserted.
         registro = CInt(cmd_max.ExecuteScalar) + 1
      End Using

      Using cmd As SqlCommand = New SqlCommand("INSERT INTO PROVISIONES_INTERNAS (REGISTRO_CUIT, REGISTRO, TIPO_FORMA_EMISION, FECHA, NUMERO1, NUMERO2, TIPO_DESTINO, NUMERO_DESTINO, NOMBRE, OBSERVACIONES, NUMERO_ALMACEN, NUMERO_UNIDAD_NEGOCIO, NUMERO_ESTABLECIMIENTO,  ANULADO, BORRADO, F_ALTA, USUARIO ) VALUES (@REGISTRO_CUIT, @REGISTRO, @TIPO_FORMA_EMISION, @FECHA, @NUMERO1, @NUMERO2, @TIPO_DESTINO, @NUMERO_DESTINO, @NOMBRE, @OBSERVACIONES, @NUMERO_ALMACEN, @NUMERO_UNIDAD_NEGOCIO, @NUMERO_ESTABLECIMIENTO,  @ANULADO, @BORRADO, @F_ALTA, @USUARIO)", trs.Connection, trs)

         ' REGISTRO_CUIT is not a parameter here. It is the same shared value that the locked MAX
         ' query used, so the key and the row agree.
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         ' The enum goes in as its numeric value and fits the TINYINT column.
         cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
         cmd.Parameters.AddWithValue("@FECHA", fecha)
         cmd.Parameters.AddWithValue("@NUMERO1", numero1)
         cmd.Parameters.AddWithValue("@NUMERO2", numero2)
         cmd.Parameters.AddWithValue("@TIPO_DESTINO", tipo_destinatario)
         ' Integer.MinValue marks "no destination number" and becomes NULL. For example,
         ' Integer.MinValue stores NULL, while 7 stores 7. SELECT_NUMERO_DESTINO and
         ' INSERT_ASIENTOS_STOCK map NULL back to Integer.MinValue.
         If numero_destino <> Integer.MinValue Then
            cmd.Parameters.AddWithValue("@NUMERO_DESTINO", numero_destino)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_DESTINO", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@NOMBRE", nombre)
         cmd.Parameters.AddWithValue("@OBSERVACIONES", descripcion)
         ' Short.MinValue marks "no warehouse". With a NULL warehouse, the LEFT JOIN in the shared
         ' SQL returns no warehouse description.
         If numero_almacen <> Short.MinValue Then
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
         End If
         ' For the business unit the sentinel is 0, not MinValue, so a unit numbered 0 cannot be
         ' stored through this method. SELECT_NUMERO_UNIDAD_NEGOCIO turns NULL back into 0.
         If numero_unidad_negocio <> 0 Then
            cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
         End If
         ' Short.MinValue marks "no establishment" and is stored as NULL.
         ' SELECT_NUMERO_ESTABLECIMIENTO reverses this.
         If numero_establecimiento <> Short.MinValue Then
            cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", numero_establecimiento)
         Else
            cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", DBNull.Value)
         End If
         ' A new provision starts neither voided nor deleted. F_MODI and FECHA_ANULADO are not in
         ' the column list, so they stay NULL.
         cmd.Parameters.AddWithValue("@ANULADO", False)
         cmd.Parameters.AddWithValue("@BORRADO", False)
         ' F_ALTA comes from the local clock. INSERT_ASIENTOS_STOCK later uses it as the cutoff
         ' for each warehouse's FECHA_INICIO, and UPDATE never changes it.
         cmd.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

         cmd.ExecuteNonQuery()
      End Using

      ' The items must exist before the next call, because the stock builder reads them back from
      ' PROVISIONES_INTERNAS_ITEMS and joins them to TABLA_ITEMS_VENTA.
      oPROVISIONES_INTERNAS_ITEMS.INSERT(trs, registro, dsPROVISIONES_INTERNAS)
      ' This call always runs. It writes a stock entry only when at least one item qualifies under
      ' its warehouse checks.
      INSERT_ASIENTOS_STOCK(trs, registro)
      ' Cost entries are written only for the Consumo destination and only when the caller asks
      ' for costing. Every other destination type gets the stock entry alone.
      If tipo_destinatario = mTiposGeneral.TiposDestinoProvisionInternaENUM.Consumo And contabilizar_costo Then
         INSERT_ASIENTOS_COSTOS(trs, registro, fecha, numero1, numero2, descripcion, dsPROVISIONES_INTERNAS)
      End If

      ' The caller needs this key for later calls such as UPDATE, DELETE or
      ' INSERT_ASIENTOS_COSTOS_DESTINOS.
      Return registro
   End Function

   ''' <summary>
   ''' Rewrites an existing provision in place and keeps its REGISTRO, F_ALTA and ANULADO. First it
   ''' removes the stock entry and the cost concepts derived from the old data. It then updates the
   ''' header and replaces all items. Finally it derives stock and cost again from the new values,
   ''' so nothing computed from the old header or items is left behind.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal trs As SqlTransaction,
                            ByVal registro As Integer,
                            ByVal tipo_forma_emision As mTiposGeneral.TiposFormaEmisionProvisionInternaENUM,
                            ByVal fecha As DateTime,
                            ByVal Numero1 As Integer,
                            ByVal numero2 As Integer,
                            ByVal tipo_destino As mTiposGeneral.TiposDestinoProvisionInternaENUM,
                            ByVal numero_destino As Integer,
                            ByVal nombre As String,
                            ByVal descripcion As String,
                            ByVal numero_almacen As Short,
                            ByVal numero_unidad_negocio As Byte,
                            ByVal numero_establecimiento As Short,
                            ByVal contabilizar_costo As Boolean,
                            ByVal dsPROVISIONES_INTERNAS As DataSetPROVISIONES_INTERNAS)

      ' The stock entry is found by movement type ProvisionInterna, P_NUMERO_LOCAL and this
      ' REGISTRO. A result of 0 means there is none, which happens when INSERT_ASIENTOS_STOCK
      ' found no qualifying item. This lookup takes no transaction argument.
      Dim registro_asientos_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionInterna, P_NUMERO_LOCAL, registro)

      If registro_asientos_stock <> 0 Then
         oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, registro_asientos_stock)
      End If

      ' This must run before the items are deleted further down. It finds the cost concepts
      ' through each item's REGISTRO_ASIENTOS_COSTOS_CONCEPTOS column, and those links disappear
      ' once the item rows are gone.
      DELETE_ASIENTOS_COSTOS(trs, registro)

      ' Only the editable columns change. F_ALTA, ANULADO, BORRADO and FECHA_ANULADO keep their
      ' stored values, and F_MODI and USUARIO record this edit.
      Using cmd As SqlCommand = New SqlCommand("UPDATE PROVISIONES_INTERNAS SET TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION, FECHA = @FECHA, NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2, TIPO_DESTINO = @TIPO_DESTINO, NUMERO_DESTINO = @NUMERO_DESTINO, NOMBRE = @NOMBRE, OBSERVACIONES = @OBSERVACIONES, NUMERO_ALMACEN = @NUMERO_ALMACEN, NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO, NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)

         cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
         cmd.Parameters.AddWithValue("@FECHA", fecha)
         cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
         cmd.Parameters.AddWithValue("@NUMERO2", numero2)
         cmd.Parameters.AddWithValue("@TIPO_DESTINO", tipo_destino)
         ' The same sentinel-to-NULL rules as in INSERT apply here, so reading a value and writing
         ' it back leaves it unchanged.
         If numero_destino <> Integer.MinValue Then
            cmd.Parameters.AddWithValue("@NUMERO_DESTINO", numero_destino)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_DESTINO", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@NOMBRE", nombre)
         cmd.Parameters.AddWithValue("@OBSERVACIONES", descripcion)
         If numero_almacen <> Short.MinValue Then
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
         End If
         If numero_unidad_negocio <> 0 Then
            cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
         Else
            cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
         End If
         If numero_establecimiento <> Short.MinValue Then
            cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", numero_establecimiento)
         Else
            cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", DBNull.Value)
         End If
         ' The local clock stamps the modification time, matching UPDATE_F_MODI.
         cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

         cmd.ExecuteNonQuery()
      End Using

      ' The items are replaced, not compared row by row. Whatever dsPROVISIONES_INTERNAS holds
      ' becomes the full item set, including its RENGLON numbering.
      oPROVISIONES_INTERNAS_ITEMS.DELETE(trs, registro)
      oPROVISIONES_INTERNAS_ITEMS.INSERT(trs, registro, dsPROVISIONES_INTERNAS)
      ' The header and items are already rewritten, so the new stock entry reflects the updated
      ' warehouse, destination and quantities while F_ALTA stays the same.
      INSERT_ASIENTOS_STOCK(trs, registro)

      ' Per item, INSERT_ASIENTOS_COSTOS either creates or updates a cost concept, depending on
      ' whether the dataset row carries a REGISTRO_ASIENTOS_COSTOS_CONCEPTOS value.
      If tipo_destino = mTiposGeneral.TiposDestinoProvisionInternaENUM.Consumo And contabilizar_costo Then
         INSERT_ASIENTOS_COSTOS(trs, registro, fecha, Numero1, numero2, descripcion, dsPROVISIONES_INTERNAS)
      End If

   End Sub


   'SELECT
   Public Shared Function SELECT_TIPO_DESTINO(ByVal registro As Integer) As mTiposGeneral.TiposDestinoProvisionInternaENUM
      ' Reads the destination type on a connection of its own. If no row matches, ExecuteScalar
      ' returns Nothing, which converts to the enum's zero value. A NULL column fails the
      ' conversion.
      Dim tipo As mTiposGeneral.TiposDestinoProvisionInternaENUM


      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT TIPO_DESTINO FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            tipo = cmd.ExecuteScalar

         End Using
      End Using
      Return tipo
   End Function
   ''' <summary>
   ''' Builds the display number by zero-padding NUMERO1 to four digits and NUMERO2 to eight digits,
   ''' joined by a dash. For example, 3 and 125 give "0003-00000125". A value wider than its mask
   ''' keeps all its digits, so 12345 gives "12345" for the first part.
   ''' </summary>
   Public Shared Function SELECT_NUMERO(ByVal registro As Integer) As String
      Dim NUMERO As String


      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO1, NUMERO2 FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)

            Dim dr As SqlDataReader

            dr = cmd.ExecuteReader

            ' The result of Read is not checked, so when no row matches, the Item access below
            ' raises an exception instead of returning an empty number.
            dr.Read()

            NUMERO = Format(dr.Item("numero1"), "0000") & "-" & Format(dr.Item("numero2"), "00000000")

            dr.Close()

         End Using
      End Using
      Return NUMERO
   End Function

   ''' <summary>
   ''' Reads the issuing form of one provision as its enum. When no row matches, reading the item
   ''' raises an exception.
   ''' </summary>
   Public Shared Function SELECT_TIPO_FORMA_EMISION(ByVal registro As Integer) As mTiposGeneral.TiposFormaEmisionProvisionInternaENUM
      Dim tipo As mTiposGeneral.TiposFormaEmisionProvisionInternaENUM

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT TIPO_FORMA_EMISION FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)

            Dim dr As SqlDataReader

            dr = cmd.ExecuteReader

            dr.Read()

            tipo = dr.Item(0)

            dr.Close()

         End Using
      End Using
      Return tipo
   End Function

   ''' <summary>
   ''' Returns the ANULADO flag. Rows created by INSERT start as False, and UPDATE_ANULAR and
   ''' UPDATE_REVERTIR_ANULAR switch it. A NULL flag fails the Boolean conversion.
   ''' </summary>
   Public Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean
      Dim anulado As Boolean


      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT ANULADO FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            Dim dr As SqlDataReader

            dr = cmd.ExecuteReader

            dr.Read()

            anulado = dr.Item(0)

            dr.Close()

         End Using
      End Using
      Return anulado
   End Function
   ''' <summary>
   ''' ToString turns a NULL OBSERVACIONES into an empty string, so callers never receive DBNull.
   ''' </summary>
   Public Shared Function SELECT_OBSERVACIONES(ByVal registro As Integer) As String
      Dim observaciones As String

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT OBSERVACIONES FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)

            Dim dr As SqlDataReader

            dr = cmd.ExecuteReader

            dr.Read()

            observaciones = dr.Item(0).ToString()

            dr.Close()

         End Using
      End Using
      Return observaciones

   End Function

   ''' <summary>
   ''' The column is INT but the result is a Short. Convert.ToInt16 raises an OverflowException for
   ''' values outside -32768..32767 and an InvalidCastException for NULL.
   ''' </summary>
   Public Shared Function SELECT_NUMERO1(ByVal registro As Integer) As Short
      Dim num1 As Short


      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO1 FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)

            Dim dr As SqlDataReader

            dr = cmd.ExecuteReader

            dr.Read()

            num1 = Convert.ToInt16(dr.Item(0))

            dr.Close()

         End Using
      End Using
      Return num1

   End Function

   ''' <summary>
   ''' Returns NUMERO2 as an Integer. Convert.ToInt32 raises an exception on NULL, and a missing row
   ''' raises an exception at the Item access.
   ''' </summary>
   Public Shared Function SELECT_NUMERO2(ByVal registro As Integer) As Integer
      Dim num2 As Integer

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO2 FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)

            Dim dr As SqlDataReader

            dr = cmd.ExecuteReader

            dr.Read()

            num2 = Convert.ToInt32(dr.Item(0))

            dr.Close()

         End Using
      End Using
      Return num2

   End Function
   ''' <summary>
   ''' Returns FECHA with its time part, as stored in the DATETIME column.
   ''' </summary>
   Public Shared Function SELECT_FECHA(ByVal registro As Integer) As DateTime
      Dim fecha As DateTime


      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT FECHA FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)

            Dim dr As SqlDataReader

            dr = cmd.ExecuteReader

            dr.Read()

            fecha = dr.Item(0)

            dr.Close()

         End Using
      End Using
      Return fecha

   End Function

   ''' <summary>
   ''' Reads CONDICION_VENTA for the provision and converts the stored number to the sale-condition
   ''' enum.
   ''' </summary>
   Public Shared Function SELECT_CONDICION_VENTA(ByVal registro As Integer) As mTiposGeneral.TiposCondicionVentaENUM
      Dim condicion_venta As mTiposGeneral.TiposCondicionVentaENUM

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT CONDICION_VENTA FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)

            Dim dr As SqlDataReader

            dr = cmd.ExecuteReader

            dr.Read()

            condicion_venta = dr.Item(0)

            dr.Close()

         End Using
      End Using
      Return condicion_venta
   End Function

   ''' <summary>
   ''' Without GROUP BY, MAX returns a single row, which is NULL when this CUIT has no provisions,
   ''' so the result is 0 in that case. Unlike the key generation in INSERT, this read takes no lock
   ''' and runs on its own connection.
   ''' </summary>
   Public Shared Function SELECT_MAX_REGISTRO() As Integer
      Dim max_registro As Integer

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT MAX(REGISTRO) FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)

            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read() Then
               If Not IsDBNull(dr.Item(0)) Then
                  max_registro = dr.Item(0)
               Else
                  max_registro = 0
               End If
            Else
               max_registro = 0
            End If
            dr.Close()
         End Using
      End Using
      Return max_registro
   End Function

   ''' <summary>
   ''' Returns the highest NUMERO2 among this CUIT's provisions whose NUMERO1 equals punto_venta, or
   ''' 0 when there are none. Only those two columns filter the query.
   ''' </summary>
   Public Shared Function SELECT_MAX_NUMERO2(ByVal punto_venta As Integer, ByVal tipo_comprobante As Short) As Long
      Dim punto As Long
      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT MAX(NUMERO2) FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO1 = " & punto_venta, cnn)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read() Then
               If Not IsDBNull(dr.Item(0)) Then
                  punto = dr.Item(0)
               Else
                  punto = 0
               End If
            Else
               punto = 0
            End If

         End Using
      End Using
      Return punto
   End Function

   ''' <summary>
   ''' Reverses the NULL mapping used by INSERT and UPDATE, so a provision stored without a
   ''' destination number returns Integer.MinValue.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_DESTINO(ByVal registro As Integer) As Integer
      Dim numero_destino As Integer

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO_DESTINO FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)

            Dim dr As SqlDataReader = cmd.ExecuteReader

            dr.Read()

            If Not IsDBNull(dr.Item(0)) Then
               numero_destino = dr.Item(0)
            Else
               numero_destino = Integer.MinValue
            End If

         End Using
      End Using
      Return numero_destino
   End Function

   ''' <summary>
   ''' Counts every row of the CUIT. Voided rows and rows flagged BORRADO are included, because the
   ''' query filters on nothing else.
   ''' </summary>
   Public Shared Function SELECT_COUNT() As Long
      Dim _count As Long

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, cnn)
            _count = cmd.ExecuteScalar
         End Using
      End Using
      Return _count
   End Function
   ''' <summary>
   ''' Finds the key for a printed number pair and returns 0 when none exists. The table does not
   ''' make the pair unique, so with duplicates the first row the reader returns is used. The query
   ''' has no ORDER BY, so which row that is is not fixed.
   ''' </summary>
   Public Shared Function SELECT_REGISTRO(ByVal numero1 As Integer, ByVal numero2 As Integer) As Integer
      Dim _registro As Integer

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT REGISTRO FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)


            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read() Then
               If dr.Item(0) IsNot DBNull.Value Then
                  _registro = dr.Item(0)
               Else
                  _registro = 0
               End If
            Else
               _registro = 0
            End If

            dr.Close()
         End Using
      End Using
      Return _registro
   End Function

   ''' <summary>
   ''' True when at least one provision of the CUIT carries this NUMERO1/NUMERO2 pair, whether or
   ''' not it is voided.
   ''' </summary>
   Public Shared Function EXISTE(ByVal numero1 As Integer, ByVal numero2 As Integer) As Boolean
      Dim existe_registro As Boolean

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)

            If CLng(cmd.ExecuteScalar) > 0 Then
               existe_registro = True
            Else
               existe_registro = False
            End If
         End Using
      End Using
      Return existe_registro
   End Function
   ''' <summary>
   ''' Checks whether any provision points to this destination. A NULL NUMERO_DESTINO never equals a
   ''' parameter in SQL, so passing the Integer.MinValue sentinel only matches rows that literally
   ''' store that number.
   ''' </summary>
   Public Shared Function EXISTE_DESTINO(ByVal tipo_destino As mTiposGeneral.TiposDestinoProvisionInternaENUM, ByVal numero_destino As Integer) As Boolean
      Dim existe As Boolean

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_DESTINO = @TIPO_DESTINO AND NUMERO_DESTINO = @NUMERO_DESTINO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@TIPO_DESTINO", tipo_destino)
            cmd.Parameters.AddWithValue("@NUMERO_DESTINO", numero_destino)

            If CLng(cmd.ExecuteScalar) > 0 Then
               existe = True
            Else
               existe = False
            End If
         End Using
      End Using
      Return existe
   End Function
   ''' <summary>
   ''' Removes a provision physically; the BORRADO flag is not used. The order of steps matters. The
   ''' stock entry is looked up while the provision still exists, and the cost concepts are deleted
   ''' while the items that link to them still exist. Only then are the header and the items
   ''' deleted. Everything runs in trs, so a failure partway through leaves nothing deleted once the
   ''' caller rolls back.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)

      Dim registro_asientos_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionInterna, P_NUMERO_LOCAL, registro)
      Dim anulado As Boolean = oPROVISIONES_INTERNAS.SELECT_ANULADO(registro)
      ' This must precede the item delete below, because it reaches the cost concepts through the
      ' items' REGISTRO_ASIENTOS_COSTOS_CONCEPTOS links.
      DELETE_ASIENTOS_COSTOS(trs, registro)

      ' A 0 means INSERT_ASIENTOS_STOCK never wrote a stock entry for this provision, so there is
      ' nothing to remove.
      If registro_asientos_stock <> 0 Then
         oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, registro_asientos_stock)
      End If

      Using cmd As SqlCommand = New SqlCommand("DELETE FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using
      ' Items are deleted here directly, not through oPROVISIONES_INTERNAS_ITEMS.DELETE as in
      ' UPDATE.
      Using cmd As SqlCommand = New SqlCommand("DELETE FROM PROVISIONES_INTERNAS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Voids a provision without deleting it. The cost concepts are deleted outright, the stock
   ''' entry is voided through oASIENTOS_STOCK.UPDATE_ANULAR, and the header is flagged. The items
   ''' and their quantities stay in place, which lets UPDATE_REVERTIR_ANULAR rebuild the cost
   ''' entries later.
   ''' </summary>
   Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlTransaction, ByVal registro As Integer)

      Dim registro_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionInterna, P_NUMERO_LOCAL, registro)

      ' This clears every item's cost link, so a later reversal finds NULL links and creates new
      ' concepts instead of updating deleted ones.
      DELETE_ASIENTOS_COSTOS(trs, registro)

      If registro_stock <> 0 Then
         oASIENTOS_STOCK.UPDATE_ANULAR(trs, P_NUMERO_LOCAL, registro_stock)
      End If
      Using cmd As SqlCommand = New SqlCommand("UPDATE PROVISIONES_INTERNAS SET ANULADO = 1, FECHA_ANULADO = @FECHA_ANULADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         ' Today's date without a time part, matching the DATE column. UPDATE_REVERTIR_ANULAR sets
         ' it back to NULL.
         cmd.Parameters.AddWithValue("@FECHA_ANULADO", DateTime.Today)
         cmd.ExecuteNonQuery()
      End Using

   End Sub


   ''' <summary>
   ''' Undoes UPDATE_ANULAR. It reads the header, rebuilds the cost entries from the stored items
   ''' when the destination is Consumo, clears the void flag and date, and then restores the stock
   ''' entry. Unlike INSERT and UPDATE, whether to cost the items comes from
   ''' oTABLA_CUITS.SELECT_HABILITAR_REGISTRO_COSTOS for the CUIT, not from a caller flag.
   ''' </summary>
   Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlTransaction, ByVal registro As Integer)

      Dim registro_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionInterna, P_NUMERO_LOCAL, registro)
      ' Read on a separate connection, outside trs.
      Dim tipo_destino As mTiposGeneral.TiposDestinoProvisionInternaENUM = oPROVISIONES_INTERNAS.SELECT_TIPO_DESTINO(registro)

      Dim FECHA As DateTime
      Dim NUMERO1 As Integer
      Dim NUMERO2 As Integer
      Dim OBSERVACIONES As String
      ' The dataset is filled only in the costing branch below. Otherwise it stays empty and
      ' unused.
      Dim dsPROVISIONES_INTERNAS As DataSetPROVISIONES_INTERNAS = New DataSetPROVISIONES_INTERNAS()
      ' Lee el registro
      Using cmd As SqlCommand = New SqlCommand("SELECT * FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
         ' If the provision does not exist, the Item access below raises an exception and the
         ' caller's transaction must be rolled back.
         Dim dr As SqlDataReader = cmd.ExecuteReader
         dr.Read()

         FECHA = dr.Item("FECHA")
         NUMERO1 = dr.Item("NUMERO1")
         NUMERO2 = dr.Item("NUMERO2")
         OBSERVACIONES = dr.Item("OBSERVACIONES").ToString


         dr.Close()
      End Using



      ' Both conditions are plain Boolean values here, so And evaluates both, including the CUIT
      ' setting lookup, before deciding.
      If tipo_destino = mTiposGeneral.TiposDestinoProvisionInternaENUM.Consumo And oTABLA_CUITS.SELECT_HABILITAR_REGISTRO_COSTOS(REGISTRO_CUIT) _
         Then
         Using cmd As SqlCommand = New SqlCommand("SELECT * FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)

            Dim dr As SqlDataReader = cmd.ExecuteReader
            dr.Read()

            FECHA = dr.Item("FECHA")
            NUMERO1 = dr.Item("NUMERO1")
            NUMERO2 = dr.Item("NUMERO2")
            OBSERVACIONES = dr.Item("OBSERVACIONES").ToString

            dr.Close()
         End Using
         ' Loads only the item table's own columns. INSERT_ASIENTOS_COSTOS needs CODIGO,
         ' DESCRIPCION, UNIDAD_MEDIDA, CANTIDAD, RENGLON and the cost link from these rows. After
         ' UPDATE_ANULAR the links are NULL, so each costed item gets a newly inserted concept.
         Using da As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM PROVISIONES_INTERNAS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection)
            ' An adapter built from a connection does not pick up its transaction. Without this
            ' line, SqlClient rejects the fill because the connection has a pending local
            ' transaction.
            da.SelectCommand.Transaction = trs
            da.Fill(dsPROVISIONES_INTERNAS.ITEMS)
         End Using
         INSERT_ASIENTOS_COSTOS(trs, registro, FECHA, NUMERO1, NUMERO2, OBSERVACIONES, dsPROVISIONES_INTERNAS)
      End If

      ' The flag is cleared before the stock entry is restored. Both steps run in trs, so the
      ' order only matters if one of them fails.
      Using cmd As SqlCommand = New SqlCommand("UPDATE PROVISIONES_INTERNAS SET ANULADO = 0, FECHA_ANULADO = NULL WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' No stock entry exists when the original build produced no lines, and then there is nothing
      ' to restore.
      If registro_stock <> 0 Then
         oASIENTOS_STOCK.UPDATE_REVERTIR_ANULAR(trs, P_NUMERO_LOCAL, registro_stock)
      End If

   End Sub


   ''' <summary>
   ''' Builds the stock movement for a provision from its header and items as stored in trs. The
   ''' first pass writes lines against the origin warehouse. When the destination type is Almacen, a
   ''' second pass writes mirrored lines against the destination warehouse. An item counts when
   ''' TABLA_ITEMS_VENTA_ALMACENES has a record for it in that warehouse with FECHA_INICIO on or
   ''' before the provision's F_ALTA. A bundle item without such a record is expanded into its
   ''' component items, and each component is checked the same way. All lines go into one stock
   ''' entry, or none is written.
   ''' </summary>
   Public Shared Sub INSERT_ASIENTOS_STOCK(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Dim fecha As DateTime
      Dim numero1 As Integer
      Dim numero2 As Integer
      Dim nombre As String
      Dim observaciones As String
      Dim tipo_destino As mTiposGeneral.TiposDestinoProvisionInternaENUM
      Dim numero_destino As Integer
      Dim numero_almacen As Short
      Dim f_alta As Date

      ' This read goes through trs, so it sees a header inserted or updated earlier in the same
      ' transaction.
      Using cmd As SqlCommand = New SqlCommand("SELECT * FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)

         Dim dr As SqlDataReader = cmd.ExecuteReader
         dr.Read()

         fecha = dr.Item("FECHA")
         numero1 = dr.Item("NUMERO1")
         numero2 = dr.Item("NUMERO2")
         tipo_destino = dr.Item("TIPO_DESTINO")
         ' NULL columns become the same sentinels that INSERT used to write them.
         If dr.Item("NUMERO_DESTINO") IsNot DBNull.Value Then
            numero_destino = dr.Item("NUMERO_DESTINO")
         Else
            numero_destino = Integer.MinValue
         End If
         nombre = dr.Item("NOMBRE").ToString()
         observaciones = dr.Item("OBSERVACIONES").ToString()
         If dr.Item("NUMERO_ALMACEN") IsNot DBNull.Value Then
            numero_almacen = dr.Item("NUMERO_ALMACEN")
         Else
            numero_almacen = Short.MinValue
         End If
         ' F_ALTA is the cutoff for the FECHA_INICIO checks below. UPDATE keeps F_ALTA, so a
         ' rebuilt stock entry still uses the original creation time.
         f_alta = Convert.ToDateTime(dr.Item("F_ALTA"))

         dr.Close()
      End Using

      Dim dsPROVISIONES_INTERNAS As DataSetPROVISIONES_INTERNAS = New DataSetPROVISIONES_INTERNAS

      Dim SQL As String

      ' The INNER JOIN drops every item whose CODIGO has no TABLA_ITEMS_VENTA row for the CUIT,
      ' and such items produce no stock line. The join also supplies the item-master columns, such
      ' as BULTO, that the loop reads.
      SQL = "SELECT * " &
         "FROM PROVISIONES_INTERNAS_ITEMS " &
         "INNER JOIN TABLA_ITEMS_VENTA ON " &
         "TABLA_ITEMS_VENTA.REGISTRO_CUIT = PROVISIONES_INTERNAS_ITEMS.REGISTRO_CUIT AND " &
         "TABLA_ITEMS_VENTA.CODIGO = PROVISIONES_INTERNAS_ITEMS.CODIGO " &
         "WHERE PROVISIONES_INTERNAS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND " &
         "PROVISIONES_INTERNAS_ITEMS.REGISTRO = @REGISTRO"

      Using da As SqlDataAdapter = New SqlDataAdapter(SQL, trs.Connection)

         da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
         da.SelectCommand.Transaction = trs

         da.Fill(dsPROVISIONES_INTERNAS.ITEMS)
      End Using

      ' A single dataset gathers the lines of both passes, so RENGLON runs on from the origin
      ' lines into the destination lines.
      Dim dsASIENTOS_STOCK As DataSetASIENTOS_STOCK = New DataSetASIENTOS_STOCK
      For Each dr As DataSetPROVISIONES_INTERNAS.ITEMSRow In dsPROVISIONES_INTERNAS.ITEMS
         Dim existe_stocks As Boolean
         ' The count is checked against the origin warehouse and the creation time. For example, a
         ' warehouse record with FECHA_INICIO after F_ALTA does not count.
         Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", dr.CODIGO)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
            If CInt(cmd.ExecuteScalar) > 0 Then
               existe_stocks = True
            Else
               existe_stocks = False
            End If
         End Using

         If existe_stocks Then
            Dim dr_item As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow()
            ' The line number is the current row count plus one, so lines are numbered 1, 2, 3 in
            ' the order they are added.
            dr_item.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Rows.Count + 1
            dr_item.CODIGO = dr.CODIGO
            dr_item.DESCRIPCION = dr.DESCRIPCION
            dr_item.UNIDAD_MEDIDA = dr.UNIDAD_MEDIDA
            dr_item.NUMERO_LOTE = dr.NUMERO_LOTE
            dr_item.NUMERO_PROVEEDOR = Integer.MinValue
            ' A positive quantity leaves the origin warehouse, and a negative one is a return that
            ' enters it. For example, CANTIDAD 5 gives EGRESO 5, and CANTIDAD -2 gives INGRESO 2
            ' and EGRESO 0.
            If dr.CANTIDAD >= 0 Then
               dr_item.CANTIDAD_INGRESO = 0
               dr_item.CANTIDAD_EGRESO = dr.CANTIDAD
            Else
               dr_item.CANTIDAD_INGRESO = -1 * dr.CANTIDAD
               dr_item.CANTIDAD_EGRESO = 0
            End If
            dr_item.NUMERO_ALMACEN = numero_almacen
            ' The purchase price and its date are taken from the item master when the entry is
            ' built. A later rebuild through UPDATE picks up the current values.
            dr_item.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(dr.CODIGO, trs)
            dr_item.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(dr.CODIGO, trs)
            dr_item.OBSERVACIONES = ""

            dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(dr_item)
         Else
            ' Only bundle items without their own warehouse record are expanded. A non-bundle item
            ' without a record produces no line.
            If dr.BULTO Then
               Dim dt_elementos_bultos As DataTable = New DataTable
               Using da_elementos_bultos As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection)
                  da_elementos_bultos.SelectCommand.Transaction = trs
                  da_elementos_bultos.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                  da_elementos_bultos.SelectCommand.Parameters.AddWithValue("@CODIGO", dr.CODIGO)
                  da_elementos_bultos.Fill(dt_elementos_bultos)
               End Using
               For Each dr_elementos_bultos As DataRow In dt_elementos_bultos.Rows
                  ' Each bundle row names one component and how many of it one bundle contains.
                  Dim codigo_elemento As String = dr_elementos_bultos.Item("CODIGO_ELEMENTO").ToString()
                  Dim cantidad_elemento As Decimal = dr_elementos_bultos.Item("CANTIDAD")

                  Dim existe_stocks_elementos As Boolean
                  Using cmd As SqlCommand = New SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                     cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                     cmd.Parameters.AddWithValue("@CODIGO", codigo_elemento)
                     cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                     cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
                     If CInt(cmd.ExecuteScalar) > 0 Then
                        existe_stocks_elementos = True
                     Else
                        existe_stocks_elementos = False
                     End If
                  End Using

                  If existe_stocks_elementos Then
                     Dim dr_item_elemento As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow()
                     dr_item_elemento.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count + 1
                     dr_item_elemento.CODIGO = codigo_elemento
                     dr_item_elemento.DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(codigo_elemento, trs)
                     dr_item_elemento.UNIDAD_MEDIDA = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(codigo_elemento, trs)
                     ' Component lines carry no lot number. Their description and unit come from
                     ' the component's own item-master row.
                     dr_item_elemento.NUMERO_LOTE = ""
                     dr_item_elemento.NUMERO_PROVEEDOR = Integer.MinValue
                     If dr.CANTIDAD >= 0 Then
                        dr_item_elemento.CANTIDAD_INGRESO = 0
                        ' The component quantity is the provision quantity times the per-bundle
                        ' quantity. For example, 3 bundles with 4 units each give EGRESO 12, and
                        ' -3 bundles give INGRESO 12.
                        dr_item_elemento.CANTIDAD_EGRESO = dr.CANTIDAD * cantidad_elemento
                     Else
                        dr_item_elemento.CANTIDAD_INGRESO = -1 * dr.CANTIDAD * cantidad_elemento
                        dr_item_elemento.CANTIDAD_EGRESO = 0
                     End If
                     dr_item_elemento.NUMERO_ALMACEN = numero_almacen
                     dr_item_elemento.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(codigo_elemento, trs)
                     ' Comparing a Date with Nothing tests against its default value, so the price
                     ' date is set only when the item has a real cost date. Otherwise the column
                     ' is left unset.
                     If oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(codigo_elemento, trs) <> Nothing Then
                        dr_item_elemento.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(codigo_elemento, trs)
                     End If
                     dr_item_elemento.OBSERVACIONES = ""
                     dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(dr_item_elemento)
                  End If

               Next

            End If
         End If
      Next

      ' For a transfer to another warehouse, NUMERO_DESTINO holds the receiving warehouse's
      ' number. Each item is checked again against that warehouse, independently of the origin
      ' result.
      If tipo_destino = mTiposGeneral.TiposDestinoProvisionInternaENUM.Almacen Then

         ' This is an implicit narrowing conversion. When NUMERO_DESTINO was NULL, numero_destino
         ' holds Integer.MinValue, which does not fit a Short, so this line raises an
         ' OverflowException.
         Dim numero_almacen_destino As Short = numero_destino

         For Each dr As DataSetPROVISIONES_INTERNAS.ITEMSRow In dsPROVISIONES_INTERNAS.ITEMS
            Dim existe_stocks As Boolean
            ' This check uses the destination warehouse but the same F_ALTA cutoff as the origin
            ' pass.
            Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
               cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
               cmd.Parameters.AddWithValue("@CODIGO", dr.CODIGO)
               cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen_destino)
               cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
               If CInt(cmd.ExecuteScalar) > 0 Then
                  existe_stocks = True
               Else
                  existe_stocks = False
               End If
            End Using

            If existe_stocks Then
               Dim dr_item As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow()
               dr_item.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Rows.Count + 1
               dr_item.CODIGO = dr.CODIGO
               dr_item.DESCRIPCION = dr.DESCRIPCION
               dr_item.UNIDAD_MEDIDA = dr.UNIDAD_MEDIDA
               dr_item.NUMERO_LOTE = dr.NUMERO_LOTE
               ' The signs are reversed from the origin pass. For example, CANTIDAD 5 gives origin
               ' EGRESO 5 in the first pass and destination INGRESO 5 here, which moves the stock
               ' between the two warehouses.
               If dr.CANTIDAD >= 0 Then
                  dr_item.CANTIDAD_INGRESO = dr.CANTIDAD
                  dr_item.CANTIDAD_EGRESO = 0
               Else
                  dr_item.CANTIDAD_INGRESO = 0
                  dr_item.CANTIDAD_EGRESO = -1 * dr.CANTIDAD
               End If
               dr_item.NUMERO_ALMACEN = numero_almacen_destino
               dr_item.NUMERO_LOTE = dr.NUMERO_LOTE
               dr_item.NUMERO_PROVEEDOR = Integer.MinValue
               dr_item.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(dr.CODIGO, trs)
               dr_item.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(dr.CODIGO, trs)
               dr_item.OBSERVACIONES = ""

               dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(dr_item)
            Else
               If dr.BULTO Then
                  Dim dt_elementos_bultos As DataTable = New DataTable
                  Using da_elementos_bultos As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection)
                     da_elementos_bultos.SelectCommand.Transaction = trs
                     da_elementos_bultos.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                     da_elementos_bultos.SelectCommand.Parameters.AddWithValue("@CODIGO", dr.CODIGO)
                     da_elementos_bultos.Fill(dt_elementos_bultos)
                  End Using
                  For Each dr_elementos_bultos As DataRow In dt_elementos_bultos.Rows
                     Dim codigo_elemento As String = dr_elementos_bultos.Item("CODIGO_ELEMENTO").ToString()
                     Dim cantidad_elemento As Decimal = dr_elementos_bultos.Item("CANTIDAD")

                     Dim existe_stocks_elementos As Boolean
                     Using cmd As SqlCommand = New SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                        cmd.Parameters.AddWithValue("@CODIGO", codigo_elemento)
                        cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen_destino)
                        cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
                        If CInt(cmd.ExecuteScalar) > 0 Then
                           existe_stocks_elementos = True
                        Else
                           existe_stocks_elementos = False
                        End If
                     End Using

                     If existe_stocks_elementos Then
                        Dim dr_item_elemento As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow()
                        dr_item_elemento.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count + 1
                        dr_item_elemento.CODIGO = codigo_elemento
                        dr_item_elemento.DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(codigo_elemento, trs)
                        dr_item_elemento.UNIDAD_MEDIDA = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(codigo_elemento, trs)
                        dr_item_elemento.NUMERO_LOTE = ""
                        dr_item_elemento.NUMERO_PROVEEDOR = Integer.MinValue
                        If dr.CANTIDAD >= 0 Then
                           ' For example, 2 bundles with 6 units each give INGRESO 12 at the
                           ' destination, matching EGRESO 12 at the origin.
                           dr_item_elemento.CANTIDAD_INGRESO = dr.CANTIDAD * cantidad_elemento
                           dr_item_elemento.CANTIDAD_EGRESO = 0
                        Else
                           dr_item_elemento.CANTIDAD_INGRESO = 0
                           dr_item_elemento.CANTIDAD_EGRESO = -1 * dr.CANTIDAD * cantidad_elemento
                        End If
                        dr_item_elemento.NUMERO_ALMACEN = numero_almacen_destino
                        dr_item_elemento.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(codigo_elemento, trs)
                        If oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(codigo_elemento, trs) <> Nothing Then
                           dr_item_elemento.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(codigo_elemento, trs)
                        End If
                        dr_item_elemento.OBSERVACIONES = ""
                        dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(dr_item_elemento)
                     End If
                  Next
               End If
            End If
         Next

      End If

      ' When no line qualified, no stock entry is written. Later lookups through
      ' oASIENTOS_STOCK.SELECT_REGISTRO then return 0, and UPDATE, DELETE and the void methods
      ' skip the stock step.
      If dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Rows.Count > 0 Then
         ' The header's number pair, destination number, name and observations go into the stock
         ' entry. The remaining arguments are fixed codes or MinValue sentinels that are the same
         ' for every provision.
         oASIENTOS_STOCK.INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.ProvisionInterna, registro, fecha,
                                "PI", "X", numero1, numero2,
                                numero_destino, Integer.MinValue, 99, "",
                                nombre, Integer.MinValue,
                                observaciones, Short.MinValue, Integer.MinValue, dsASIENTOS_STOCK)
      End If
   End Sub

   ''' <summary>
   ''' Writes one cost concept per qualifying item and links it back to the item row. An item
   ''' qualifies when its PROVISION_GENERA_ASIENTO_COSTO flag is set and a cost account is found,
   ''' either the item's own REGISTRO_CUENTA_COSTO or, failing that, its family's account. The
   ''' amount is PRECIO_COSTO times CANTIDAD. A row without a link creates a concept, and a row with
   ''' a link updates that concept. Each processed item adds a line to LOG_STRING_BUILDER_GT.
   ''' </summary>
   Private Shared Sub INSERT_ASIENTOS_COSTOS(ByVal trs As SqlTransaction,
                                             ByVal registro As Integer,
                                             ByVal fecha As DateTime,
                                             ByVal numero1 As Integer,
                                             ByVal numero2 As Integer,
                                             ByVal descripcion As String,
                                             ByVal dsPROVISIONES_INTERNAS As DataSetPROVISIONES_INTERNAS)

      For Each dr As DataSetPROVISIONES_INTERNAS.ITEMSRow In dsPROVISIONES_INTERNAS.ITEMS
         Dim registro_cuenta_costo As Integer

         Dim SQL As String =
            "SELECT REGISTRO_CUENTA_COSTO, PROVISION_GENERA_ASIENTO_COSTO, CODIGO_FAMILIA " &
            "FROM TABLA_ITEMS_VENTA " &
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
            "CODIGO = @CODIGO"

         Dim codigo_familia As Integer
         Dim genera_asiento_costo As Boolean
         Using cmd As SqlCommand = New SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", dr.CODIGO)

            Dim dr_itv As SqlDataReader = cmd.ExecuteReader
            ' When the item code has no TABLA_ITEMS_VENTA row, both the account and the family
            ' fall to the sentinel, so no concept is written for that item.
            If dr_itv.Read Then
               genera_asiento_costo = dr_itv.Item("PROVISION_GENERA_ASIENTO_COSTO")
               ' The item's own account takes precedence. Item(0) is REGISTRO_CUENTA_COSTO, the
               ' first column selected, and the family is then ignored.
               If dr_itv.Item("REGISTRO_CUENTA_COSTO") IsNot DBNull.Value Then
                  registro_cuenta_costo = dr_itv.Item(0)
                  codigo_familia = Integer.MinValue
               Else
                  registro_cuenta_costo = Integer.MinValue
                  If dr_itv.Item("CODIGO_FAMILIA") IsNot DBNull.Value Then
                     codigo_familia = dr_itv.Item("CODIGO_FAMILIA")
                  Else
                     codigo_familia = Integer.MinValue
                  End If
               End If
            Else
               registro_cuenta_costo = Integer.MinValue
               codigo_familia = Integer.MinValue
            End If

            dr_itv.Close()

         End Using

         ' Fallback to the family's account, which is looked up only when the item has none and
         ' does have a family. A missing family row or a NULL account leaves the sentinel in
         ' place.
         If registro_cuenta_costo = Integer.MinValue Then
            If codigo_familia <> Integer.MinValue Then
               Using cmd As SqlCommand = New SqlCommand("SELECT REGISTRO_CUENTA_COSTO FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                  cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                  cmd.Parameters.AddWithValue("@CODIGO", codigo_familia)

                  Dim dr_ff As SqlDataReader = cmd.ExecuteReader
                  If dr_ff.Read Then
                     If dr_ff.Item(0) IsNot DBNull.Value Then
                        registro_cuenta_costo = dr_ff.Item(0)
                     Else
                        registro_cuenta_costo = Integer.MinValue
                     End If
                  Else
                     registro_cuenta_costo = Integer.MinValue
                  End If
                  dr_ff.Close()
               End Using
            End If
         End If

         ' Items not flagged to generate cost are skipped without a log line. Flagged items
         ' without any account are logged as omitted.
         If genera_asiento_costo Then
            If registro_cuenta_costo <> Integer.MinValue Then

               Dim costo As Decimal
               ' The cost is read at this moment. For example, a PRECIO_COSTO of 12.50 and a
               ' CANTIDAD of 4 give an amount of 50.00, and a negative quantity gives a negative
               ' amount.
               Using cmd As SqlCommand = New SqlCommand("SELECT PRECIO_COSTO FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = @CODIGO", trs.Connection, trs)
                  cmd.Parameters.AddWithValue("@CODIGO", dr.CODIGO)
                  Dim dr_github As SqlDataReader = cmd.ExecuteReader
                  dr_github.Read()
                  costo = dr_github.Item(0)
                  dr_github.Close()
               End Using

               ' The new concept's key is stored both in the dataset row and in the item row in
               ' the database. DELETE_ASIENTOS_COSTOS and INSERT_ASIENTOS_COSTOS_DESTINOS later
               ' find the concept through the database link.
               If dr.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
                  dr.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = oASIENTOS_COSTOS_CONCEPTOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.ProvisionInterna,
                                                                                            fecha, "X", numero1, numero2, "PI", Integer.MinValue, "ALMACEN", registro_cuenta_costo, mTiposGeneral.TiposConceptoCostoENUM.ItemVenta, dr.CODIGO, dr.DESCRIPCION, dr.UNIDAD_MEDIDA,
                                                                                            dr.CANTIDAD, costo * dr.CANTIDAD)
                  oPROVISIONES_INTERNAS_ITEMS.UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(trs, registro, dr.RENGLON, dr.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
               Else
                  ' An existing link is updated in place, so the concept keeps its key and any
                  ' destinations that refer to it.
                  oASIENTOS_COSTOS_CONCEPTOS.UPDATE(trs, P_NUMERO_LOCAL, dr.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.ProvisionInterna,
                                                                                            fecha, "X", numero1, numero2, "PI", Integer.MinValue, "ALMACEN", registro_cuenta_costo,
                                                                                            mTiposGeneral.TiposConceptoCostoENUM.ItemVenta, dr.CODIGO, dr.DESCRIPCION, dr.UNIDAD_MEDIDA, dr.CANTIDAD,
                                                                                            costo * dr.CANTIDAD)
                  oPROVISIONES_INTERNAS_ITEMS.UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(trs, registro, dr.RENGLON, dr.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
               End If
               ' This runs after both the insert and the update, so the concept's destined
               ' quantity reflects its current amount.
               oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, P_NUMERO_LOCAL, dr.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
               ' The log builder is shared and only appended to here. Whoever owns it decides when
               ' it is shown or cleared.
               LOG_STRING_BUILDER_GT.AppendLine("Se registro el costo del Item de venta " & dr.CODIGO & " " & dr.DESCRIPCION)
            Else
               LOG_STRING_BUILDER_GT.AppendLine("Se omite el Item de venta " & dr.CODIGO & " " & dr.DESCRIPCION & " -> Está sin código de concepto de costo.")
            End If
         End If
      Next

   End Sub
   ''' <summary>
   ''' Assigns the full cost of each linked item to one cost centre. For every item with a cost
   ''' concept, the concept's existing destinations are deleted first, so running this again
   ''' replaces the assignment instead of adding to it. A manual destination is then inserted for
   ''' the whole quantity, and the destined quantity is refreshed. Items without a cost link are
   ''' skipped.
   ''' </summary>
   Public Shared Sub INSERT_ASIENTOS_COSTOS_DESTINOS(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal registro_centro_costo As Integer)

      Dim dtDestinos As DataTable = New DataTable
      Dim FECHA As Date
      Dim NUMERO1 As Integer
      Dim NUMERO2 As Integer
      Using cmd As SqlCommand = New SqlCommand("SELECT FECHA, NUMERO1, NUMERO2 FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("REGISTRO", registro)

         Dim dr As SqlDataReader = cmd.ExecuteReader
         dr.Read()

         ' FECHA and the number pair come from the header and label each destination record.
         FECHA = dr.Item("FECHA")
         NUMERO1 = dr.Item("NUMERO1")
         NUMERO2 = dr.Item("NUMERO2")

         dr.Close()
      End Using
      ' The items are read through trs, so links written earlier in the same transaction by
      ' INSERT_ASIENTOS_COSTOS are visible.
      Using da As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM PROVISIONES_INTERNAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)
         da.SelectCommand.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
         da.SelectCommand.Parameters.AddWithValue("REGISTRO", registro)
         da.SelectCommand.Transaction = trs

         da.Fill(dtDestinos)

         For Each dr As DataRow In dtDestinos.Rows
            ' Only items that INSERT_ASIENTOS_COSTOS actually costed carry a link. The rest are
            ' passed over silently.
            If dr.Item("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS") IsNot DBNull.Value Then
               Dim registro_concepto_costo As Integer = dr.Item("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS")
               ' All destinations of this concept under P_NUMERO_LOCAL are removed, including any
               ' made earlier to other cost centres.
               Using cmd As SqlCommand = New SqlCommand("DELETE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", trs.Connection, trs)
                  cmd.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
                  cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", P_NUMERO_LOCAL)
                  cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_concepto_costo)

                  cmd.ExecuteNonQuery()

                  Dim costo As Decimal
                  Using cmdcosto As SqlCommand = New SqlCommand("SELECT PRECIO_COSTO FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = @CODIGO", trs.Connection, trs)
                     cmdcosto.Parameters.AddWithValue("@CODIGO", dr.Item("CODIGO").ToString())
                     Dim dr_github As SqlDataReader = cmdcosto.ExecuteReader
                     dr_github.Read()
                     ' The price is read again now, so the destination amount follows the current
                     ' PRECIO_COSTO. If the price changed after the concept was written, the two
                     ' amounts differ.
                     costo = dr_github.Item(0)
                     dr_github.Close()
                  End Using

                  ' The whole item quantity goes to the chosen centre. For example, a CANTIDAD of
                  ' 4 at a cost of 12.50 assigns 4 units and 50.00.
                  oASIENTOS_COSTOS_DESTINOS.INSERT(trs, P_NUMERO_LOCAL, registro_concepto_costo, mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.Manual,
                                                   FECHA, NUMERO1, NUMERO2, dr.Item("DESCRIPCION").ToString, registro_centro_costo, dr.Item("CANTIDAD"), CDec(dr.Item("CANTIDAD")) * costo)
                  ' This refresh runs after the insert, so the concept's destined total includes
                  ' the new destination.
                  oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, P_NUMERO_LOCAL, registro_concepto_costo)
                  LOG_STRING_BUILDER_GT.AppendLine("Se registro el destino para el Item de venta " & dr.Item("CODIGO").ToString & " " & dr.Item("DESCRIPCION").ToString)

               End Using

            End If

         Next

      End Using

   End Sub


   ''' <summary>
   ''' Deletes every cost concept that the provision's items link to and then clears the links.
   ''' Callers must run it while the item rows still exist, because the links are the only way it
   ''' finds the concepts. Items without a link are left alone.
   ''' </summary>
   Private Shared Sub DELETE_ASIENTOS_COSTOS(ByVal trs As SqlTransaction, ByVal registro As Integer)
      Dim dt As DataSetPROVISIONES_INTERNAS.ITEMSDataTable = New DataSetPROVISIONES_INTERNAS.ITEMSDataTable
      Dim sql As String = "SELECT * FROM PROVISIONES_INTERNAS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro
      Using da As SqlDataAdapter = New SqlDataAdapter(sql, trs.Connection)
         ' The adapter's command must be enlisted in trs explicitly, as in the other fills of this
         ' class.
         da.SelectCommand.Transaction = trs
         da.Fill(dt)

         For Each dr_item As DataSetPROVISIONES_INTERNAS.ITEMSRow In dt
            If Not dr_item.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
               oASIENTOS_COSTOS_CONCEPTOS.DELETE(trs, P_NUMERO_LOCAL, dr_item.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
            End If
         Next

      End Using

      ' A single statement clears all links, so no item keeps pointing at a deleted concept. A
      ' later INSERT_ASIENTOS_COSTOS that reads the items from the database then creates new
      ' concepts.
      Using cmd As SqlCommand = New SqlCommand("UPDATE PROVISIONES_INTERNAS_ITEMS SET REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = NULL WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Moves a provision to another warehouse. It updates the header, stamps F_MODI and USUARIO, and
   ''' changes the warehouse on the existing stock entry in place through
   ''' oASIENTOS_STOCK.UPDATE_NUMERO_ALMACEN. The stock lines are not rebuilt, so the
   ''' TABLA_ITEMS_VENTA_ALMACENES checks are not repeated. A Short.MinValue argument is stored as
   ''' that number, not as NULL.
   ''' </summary>
   Public Shared Sub UPDATE_NUMERO_ALMACEN(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal numero_almacen As Short)

      Using cmd As SqlCommand = New SqlCommand("UPDATE 
      PROVISIONES_INTERNAS 
      SET 
      NUMERO_ALMACEN = @NUMERO_ALMACEN 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      REGISTRO = @REGISTRO", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
         cmd.ExecuteNonQuery()

      End Using

      ' The header gets its modification stamp from the shared USUARIO and the local clock.
      UPDATE_F_MODI(trs, registro, DateTime.Now, USUARIO)

      ' Without a stock entry, only the header changes.
      Dim registro_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionInterna, P_NUMERO_LOCAL, registro)
      If registro_stock <> 0 Then
         oASIENTOS_STOCK.UPDATE_NUMERO_ALMACEN(trs, P_NUMERO_LOCAL, registro_stock, numero_almacen)
      End If

   End Sub
   ''' <summary>
   ''' Returns Short.MinValue both for a NULL warehouse and for a missing row, the same sentinel
   ''' that INSERT turns into NULL.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_ALMACEN(ByVal registro As Integer) As Short
      Dim numero_almacen As Short

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO_ALMACEN FROM PROVISIONES_INTERNAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
               If Not dr.Item(0) Is DBNull.Value Then
                  numero_almacen = dr.Item(0)
               Else
                  numero_almacen = Short.MinValue
               End If
            Else
               numero_almacen = Short.MinValue
            End If
            dr.Close()
         End Using
      End Using

      Return numero_almacen

   End Function

   ''' <summary>
   ''' Stamps the modification time and user. The UPDATE_NUMERO_ methods call this after changing
   ''' their column and pass the shared USUARIO.
   ''' </summary>
   Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal f_modi As DateTime, ByVal usuario As String)

      Using cmd As SqlCommand = New SqlCommand("UPDATE PROVISIONES_INTERNAS SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@F_MODI", f_modi)
         cmd.Parameters.AddWithValue("@USUARIO", usuario)

         cmd.ExecuteNonQuery()

      End Using

   End Sub

   ''' <summary>
   ''' A NULL business unit reads as 0, mirroring the sentinel in INSERT. A missing row also gives
   ''' 0, because ExecuteScalar returns Nothing, which is not DBNull and converts to Byte 0.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_UNIDAD_NEGOCIO(ByVal registro As Integer) As Byte
      Dim numero_unidad_negocio As Byte

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT 
                                      NUMERO_UNIDAD_NEGOCIO
                                      FROM PROVISIONES_INTERNAS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      REGISTRO = @REGISTRO", cnn)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            Dim valor As Object = cmd.ExecuteScalar
            If IsDBNull(valor) Then
               numero_unidad_negocio = 0
            Else
               numero_unidad_negocio = valor
            End If

         End Using
      End Using

      Return numero_unidad_negocio
   End Function

   ''' <summary>
   ''' Unlike INSERT, 0 is stored as the number 0 here, not as NULL. SELECT_NUMERO_UNIDAD_NEGOCIO
   ''' returns 0 in both cases.
   ''' </summary>
   Public Shared Sub UPDATE_NUMERO_UNIDAD_NEGOCIO(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal numero_unidad_negocio As Byte)

      Using cmd As SqlCommand = New SqlCommand("UPDATE PROVISIONES_INTERNAS SET NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
         cmd.ExecuteNonQuery()
      End Using
      UPDATE_F_MODI(trs, registro, DateTime.Now, USUARIO)
   End Sub

   ''' <summary>
   ''' A NULL establishment reads as Short.MinValue. A missing row gives 0 instead, because
   ''' ExecuteScalar returns Nothing, which converts to Short 0.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_ESTABLECIMIENTO(ByVal registro As Integer) As Short
      Dim numero_establecimiento As Short

      Using cnn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As SqlCommand = New SqlCommand("SELECT 
                                      NUMERO_ESTABLECIMIENTO 
                                      FROM PROVISIONES_INTERNAS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      REGISTRO = @REGISTRO", cnn)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            Dim valor As Object = cmd.ExecuteScalar
            If IsDBNull(valor) Then
               numero_establecimiento = Short.MinValue
            Else
               numero_establecimiento = valor
            End If

         End Using
      End Using

      Return numero_establecimiento
   End Function

   ''' <summary>
   ''' Writes the value as given, so Short.MinValue is stored as that number rather than NULL. The
   ''' modification stamp is updated afterwards.
   ''' </summary>
   Public Shared Sub UPDATE_NUMERO_ESTABLECIMIENTO(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal numero_establecimiento As Short)

      Using cmd As SqlCommand = New SqlCommand("UPDATE PROVISIONES_INTERNAS SET NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
         cmd.ExecuteNonQuery()
      End Using
      UPDATE_F_MODI(trs, registro, DateTime.Now, USUARIO)
   End Sub


End Class
