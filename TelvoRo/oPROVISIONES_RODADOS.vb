' Stores and maintains rodado provision documents in PROVISIONES_RODADOS, each keyed by the
' current REGISTRO_CUIT and a per-CUIT REGISTRO number, along with their item lines and the stock
' and cost entries built from them. INSERT and UPDATE take a caller-owned SqlTransaction and run
' in a fixed order: they remove any old derived entries, write the header and items, and then
' INSERT_ASIENTOS_STOCK and INSERT_ASIENTOS_COSTOS read the stored header and items back through
' that same transaction to rebuild the entries. Stock entries are made only for the AlmacenInterno
' supplier type, and only for items or bundle elements that are stock-controlled in the document's
' almacen as of its F_ALTA. Each item row links to its cost concept through
' REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, and DELETE_ASIENTOS_COSTOS follows those links, so it has to
' run while the item rows still exist. The single-value SELECT and EXISTE readers each open their
' own connection and take no part in a caller's transaction.
Imports System.Data.SqlClient

Public Class oPROVISIONES_RODADOS

  ''' <summary>
  ''' Base query over the whole table with no REGISTRO_CUIT filter; every other statement in this
  ''' class is limited to the current CUIT.
  ''' </summary>
  Public Shared SQL As String = "SELECT * FROM PROVISIONES_RODADOS" 'SQL Select Principal.

#Region "CREATE"

  ''' <summary>
  ''' Creates the table inside the caller's transaction. The primary key is the pair (REGISTRO_CUIT,
  ''' REGISTRO), so REGISTRO numbers can repeat across CUITs, which is why every other statement
  ''' filters on both columns. If the table already exists, ExecuteNonQuery throws a SqlException.
  ''' </summary>
  Public Shared Sub CREATE(ByVal trs As SqlTransaction)
    Dim Cmd_SQL As String = "CREATE TABLE PROVISIONES_RODADOS (
         REGISTRO_CUIT INTEGER NOT NULL, 
         REGISTRO INTEGER NOT NULL, 
         TIPO_FORMA_EMISION TINYINT, 
         FECHA DATETIME, 
         NUMERO1 INT, 
         NUMERO2 INT, 
         TIPO_PROVEEDOR TINYINT, 
         NUMERO_RODADO SMALLINT, 
         DOMINIO_RODADO NVARCHAR(10), 
         DESCRIPCION_RODADO NVARCHAR(50), 
         KM_ACTUAL FLOAT, 
         NUMERO_ALMACEN SMALLINT, 
         NUMERO_UNIDAD_NEGOCIO TINYINT, 
         NUMERO_ESTABLECIMIENTO SMALLINT, 
         OBSERVACIONES NVARCHAR(128), 
         ANULADO BIT, 
         BORRADO BIT, 
         FECHA_ANULADO DATE, 
         F_ALTA DATETIME, 
         F_MODI DATETIME, 
         F_BORR DATETIME, 
         USUARIO NVARCHAR(30), 
         CONSTRAINT PK_PROVISIONES_RODADOS PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
    Using cmd As New SqlCommand(Cmd_SQL, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

#End Region

#Region "INSERT"

  ''' <summary>
  ''' Writes a new document and everything derived from it inside trs, and returns the REGISTRO it
  ''' was stored under. The header has to be written before the items, and both have to exist before
  ''' the stock and cost entries are built, because those builders read the data back from the
  ''' database through trs instead of using these parameters. If any step throws, rolling back trs
  ''' removes every row written so far.
  ''' </summary>
  Public Shared Function INSERT(ByRef trs As SqlTransaction,
                                ByVal tipo_forma_emision As mTiposGeneral.TiposFormaEmisionProvisionRodadosENUM,
                                ByVal fecha As DateTime,
                                ByVal numero1 As Integer,
                                ByVal numero2 As Integer,
                                ByVal tipo_proveedor As mTiposGeneral.TiposProveedorProvisionRodadosENUM,
                                ByVal numero_rodado As Short,
                                ByVal dominio_rodado As String,
                                ByVal descripcion_rodado As String,
                                ByVal km_actual As Decimal,
                                ByVal numero_almacen As Short,
                                ByVal numero_unidad_negocio As Byte,
                                ByVal numero_establecimiento As Short,
                                ByVal observaciones As String,
                                ByVal dsPROVISIONES_RODADOS As DataSetPROVISIONES_RODADOS) As Integer
    ' The new REGISTRO is one above the current maximum for this REGISTRO_CUIT. With 41 as the
    ' highest, this document gets 42; with no rows yet, it gets 1. The maximum is read through
    ' trs with an update lock that is held until the transaction ends.
    Dim cmd_sql As String
    '---------------------------------------------------------------------------
    'Obtengo
    Dim registro As Integer
    Using cmd_max As New SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM PROVISIONES_RODADOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
      cmd_max.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      registro = CInt(cmd_max.ExecuteScalar) + 1
    End Using
    '---------------------------------------------------------------------------
    cmd_sql = "INSERT INTO PROVISIONES_RODADOS (REGISTRO_CUIT, REGISTRO, TIPO_FORMA_EMISION, FECHA, NUMERO1, NUMERO2, TIPO_PROVEEDOR, NUMERO_RODADO, DOMINIO_RODADO, DESCRIPCION_RODADO, KM_ACTUAL, NUMERO_ALMACEN, NUMERO_UNIDAD_NEGOCIO, NUMERO_ESTABLECIMIENTO,  OBSERVACIONES, ANULADO, BORRADO, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @REGISTRO, @TIPO_FORMA_EMISION, @FECHA, @NUMERO1, @NUMERO2, @TIPO_PROVEEDOR, @NUMERO_RODADO, @DOMINIO_RODADO, @DESCRIPCION_RODADO, @KM_ACTUAL, @NUMERO_ALMACEN, @NUMERO_UNIDAD_NEGOCIO, @NUMERO_ESTABLECIMIENTO, @OBSERVACIONES, @ANULADO, @BORRADO, @F_ALTA, @USUARIO)"
    Using cmd As New SqlCommand(cmd_sql, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
      cmd.Parameters.AddWithValue("@FECHA", fecha)
      cmd.Parameters.AddWithValue("@NUMERO1", numero1)
      cmd.Parameters.AddWithValue("@NUMERO2", numero2)
      cmd.Parameters.AddWithValue("@TIPO_PROVEEDOR", tipo_proveedor)
      cmd.Parameters.AddWithValue("@NUMERO_RODADO", numero_rodado)
      cmd.Parameters.AddWithValue("@DOMINIO_RODADO", dominio_rodado)
      cmd.Parameters.AddWithValue("@DESCRIPCION_RODADO", descripcion_rodado)
      ' Decimal.MinValue is the caller's marker for no odometer reading and becomes NULL in
      ' KM_ACTUAL; any other value, such as 125400.5, is stored in the FLOAT column.
      If km_actual <> Decimal.MinValue Then
        cmd.Parameters.AddWithValue("@KM_ACTUAL", km_actual)
      Else
        cmd.Parameters.AddWithValue("@KM_ACTUAL", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
      ' A business-unit number of 0 means none and is stored as NULL. SELECT_NUMERO_UNIDAD_NEGOCIO
      ' turns NULL back into 0, so the 0 survives a round trip.
      If numero_unidad_negocio <> 0 Then
        cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
      Else
        cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
      End If
      ' Short.MinValue means no establecimiento and is stored as NULL.
      ' SELECT_NUMERO_ESTABLECIMIENTO returns Short.MinValue for NULL, so this sentinel also
      ' survives a round trip.
      If numero_establecimiento <> Short.MinValue Then
        cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", numero_establecimiento)
      Else
        cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
      cmd.Parameters.AddWithValue("@ANULADO", False)
      cmd.Parameters.AddWithValue("@BORRADO", False)
      cmd.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
      ' USUARIO comes from the session value in mDB, not from a parameter.
      cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      cmd.ExecuteNonQuery()
    End Using
    'ITEMS
    oPROVISIONES_RODADOS_ITEMS.INSERT(trs, registro, dsPROVISIONES_RODADOS)
    'ASIENTOS STOCK
    If tipo_proveedor = mTiposGeneral.TiposProveedorProvisionRodadosENUM.AlmacenInterno Then
      ' Stock entries are built only when the supplier type is AlmacenInterno. The cost entries on
      ' the next step are built for every supplier type.
      INSERT_ASIENTOS_STOCK(trs, registro)
    End If
    'ASIENTOS DE COSTOS
    INSERT_ASIENTOS_COSTOS(trs, registro)
    ' This is the REGISTRO that was computed under the update lock. Callers pass it to the
    ' per-document methods below, such as SELECT_NUMERO or DELETE.
    Return registro
  End Function

#End Region

#Region "UPDATE"

  ''' <summary>
  ''' Rebuilds the document instead of patching it. It drops the stock entry and cost concepts,
  ''' rewrites the header, deletes all item lines and reinserts them from dsPROVISIONES_RODADOS, and
  ''' then regenerates stock entries (AlmacenInterno only) and cost entries from what is now stored.
  ''' ANULADO, BORRADO and F_ALTA are left alone, so the stock-control cutoff stays at the
  ''' document's original creation time.
  ''' </summary>
  Public Shared Sub UPDATE(ByVal trs As SqlTransaction,
                           ByVal registro As Integer,
                           ByVal tipo_forma_emision As mTiposGeneral.TiposFormaEmisionProvisionRodadosENUM,
                           ByVal fecha As DateTime,
                           ByVal Numero1 As Integer,
                           ByVal numero2 As Integer,
                           ByVal tipo_proveedor As mTiposGeneral.TiposProveedorProvisionRodadosENUM,
                           ByVal numero_rodado As Short,
                           ByVal dominio_rodado As String,
                           ByVal descripcion_rodado As String,
                           ByVal km_actual As Decimal,
                           ByVal numero_almacen As Short,
                           ByVal numero_unidad_negocio As Byte,
                           ByVal numero_establecimiento As Short,
                           ByVal observaciones As String,
                           ByVal dsPROVISIONES_RODADOS As DataSetPROVISIONES_RODADOS)
    ' The cost concepts have to be deleted before the item lines are replaced further down,
    ' because DELETE_ASIENTOS_COSTOS finds them through the REGISTRO_ASIENTOS_COSTOS_CONCEPTOS
    ' column on the current item rows.
    Dim cmd_sql As String
    '---------------------------------------------------------------------------
    'BORRO EL REGISTRO EN ASIENTOS DE PRODUCTO, PARA ASI CUANDO LO INSERTE NUEVAMENTE, QUEDE CON LOS DATOS ACTUALES
    Dim REGISTRO_ASIENTOS_STOCK As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionRodados,
                                                                            mDB.P_NUMERO_LOCAL,
                                                                            registro)
    ' A stock entry number of 0 is treated as no stock entry for this provision, so there is
    ' nothing to delete.
    If REGISTRO_ASIENTOS_STOCK <> 0 Then
      oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, REGISTRO_ASIENTOS_STOCK)
    End If
    '---------------------------------------------------------------------------
    'BORRO EL REGISTRO DE LOS ASIENTOS DE COSTOS
    DELETE_ASIENTOS_COSTOS(trs, registro)
    '---------------------------------------------------------------------------
    cmd_sql = "UPDATE PROVISIONES_RODADOS SET TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION, FECHA = @FECHA, NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2, TIPO_PROVEEDOR = @TIPO_PROVEEDOR, NUMERO_RODADO = @NUMERO_RODADO, DOMINIO_RODADO = @DOMINIO_RODADO, DESCRIPCION_RODADO = @DESCRIPCION_RODADO, KM_ACTUAL = @KM_ACTUAL, NUMERO_ALMACEN = @NUMERO_ALMACEN, NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO, NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO, OBSERVACIONES = @OBSERVACIONES, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO"

    ' The WHERE clause matches on both key columns. A REGISTRO that does not exist for this CUIT
    ' updates zero rows and raises no error.
    Using cmd As New SqlCommand(cmd_sql, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
      cmd.Parameters.AddWithValue("@FECHA", fecha)
      cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
      cmd.Parameters.AddWithValue("@NUMERO2", numero2)
      cmd.Parameters.AddWithValue("@TIPO_PROVEEDOR", tipo_proveedor)
      ' Here Short.MinValue for the rodado number is written as NULL. INSERT_ASIENTOS_STOCK and
      ' INSERT_ASIENTOS_COSTOS turn that NULL back into Short.MinValue when they read the header.
      If numero_rodado <> Short.MinValue Then
        cmd.Parameters.AddWithValue("@NUMERO_RODADO", numero_rodado)
      Else
        cmd.Parameters.AddWithValue("@NUMERO_RODADO", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@DOMINIO_RODADO", dominio_rodado)
      cmd.Parameters.AddWithValue("@DESCRIPCION_RODADO", descripcion_rodado)
      If km_actual <> Decimal.MinValue Then
        cmd.Parameters.AddWithValue("@KM_ACTUAL", km_actual)
      Else
        cmd.Parameters.AddWithValue("@KM_ACTUAL", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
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
      cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
      ' F_MODI gets the current time and USUARIO is overwritten with the session user, so USUARIO
      ' shows whoever saved the document last.
      cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now)
      cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      ' The header is rewritten before the items are replaced, so the regenerated stock and cost
      ' entries read the new almacen, date and numbers together with the new lines.
      cmd.ExecuteNonQuery()
    End Using

    'ELIMINO LOS ITEMS
    oPROVISIONES_RODADOS_ITEMS.DELETE(trs, registro)
    'INSERTO LOS DATOS ACTUALES
    'ITEMS
    oPROVISIONES_RODADOS_ITEMS.INSERT(trs, registro, dsPROVISIONES_RODADOS)
    'ASIENTOS STOCK
    If tipo_proveedor = mTiposGeneral.TiposProveedorProvisionRodadosENUM.AlmacenInterno Then
      ' This uses the same AlmacenInterno test as INSERT, applied to the new supplier type.
      ' Changing the supplier away from AlmacenInterno leaves the document with no stock entry,
      ' because the old entry was already deleted above.
      INSERT_ASIENTOS_STOCK(trs, registro)
    End If
    'INSERTO LOS ASIENTOS DE COSTOS
    INSERT_ASIENTOS_COSTOS(trs, registro)

  End Sub

#End Region

#Region "SELECT"

  ''' <summary>
  ''' Returns the document number as NUMERO1 padded to 4 digits and NUMERO2 padded to 8, joined by a
  ''' dash; for example, 3 and 1542 give "0003-00001542". It runs on its own connection, outside any
  ''' open transaction. The row must exist: with no match, Read returns False and reading the
  ''' columns throws InvalidOperationException.
  ''' </summary>
  Public Shared Function SELECT_NUMERO(ByVal registro As Integer) As String
    Dim Numero As String
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT NUMERO1, NUMERO2 FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        dr.Read()
        Numero = Format(dr.Item("numero1"), "0000") & "-" & Format(dr.Item("numero2"), "00000000")
        dr.Close()
      End Using
    End Using
    Return Numero
  End Function

  ''' <summary>
  ''' Reads the stored TINYINT and converts it implicitly to the enum. Like SELECT_NUMERO, it throws
  ''' if the document does not exist.
  ''' </summary>
  Public Shared Function SELECT_TIPO_FORMA_EMISION(ByVal registro As Integer) As mTiposGeneral.TiposFormaEmisionProvisionRodadosENUM
    Dim tipo As mTiposGeneral.TiposFormaEmisionProvisionRodadosENUM
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT TIPO_FORMA_EMISION FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        dr.Read()
        tipo = dr.Item(0)
        dr.Close()
      End Using
    End Using
    Return tipo
  End Function

  ''' <summary>
  ''' Returns the stored supplier type, the same value INSERT and UPDATE use to decide whether to
  ''' build stock entries. It throws if the document does not exist.
  ''' </summary>
  Public Shared Function SELECT_TIPO_PROVEEDOR(ByVal registro As Integer) As mTiposGeneral.TiposProveedorProvisionRodadosENUM
    Dim tipo As mTiposGeneral.TiposProveedorProvisionRodadosENUM
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT TIPO_PROVEEDOR FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        dr.Read()
        tipo = dr.Item(0)
        dr.Close()
      End Using
    End Using
    Return tipo
  End Function

  ''' <summary>
  ''' INSERT stores False, UPDATE_ANULAR sets 1 and UPDATE_REVERTIR_ANULAR sets 0. Reading a
  ''' document that does not exist throws.
  ''' </summary>
  Public Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean
    Dim anulado As Boolean
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT ANULADO FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        dr.Read()
        anulado = dr.Item(0)
        dr.Close()
      End Using
    End Using
    Return anulado
  End Function

  ''' <summary>
  ''' Returns OBSERVACIONES, not a separate description column. ToString turns a NULL into an empty
  ''' string.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer) As String
    Dim Descripcion As String
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT OBSERVACIONES FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        dr.Read()
        Descripcion = dr(0).ToString
        dr.Close()
      End Using
    End Using
    Return Descripcion
  End Function

  ''' <summary>
  ''' NUMERO1 is an INT column narrowed to Short by Convert.ToInt16, which throws for values above
  ''' 32767 or for a NULL.
  ''' </summary>
  Public Shared Function SELECT_NUMERO1(ByVal registro As Integer) As Short
    Dim Numero As Short
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT NUMERO1 FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        dr.Read()
        Numero = Convert.ToInt16(dr(0))
        dr.Close()
      End Using
    End Using
    Return Numero
  End Function

  ''' <summary>
  ''' NUMERO2 is read as Integer. Convert.ToInt32 throws if the column is NULL.
  ''' </summary>
  Public Shared Function SELECT_NUMERO2(ByVal registro As Integer) As Integer
    Dim Numero As Integer
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT NUMERO2 FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        dr.Read()
        Numero = Convert.ToInt32(dr(0))
        dr.Close()
      End Using
    End Using
    Return Numero
  End Function

  ''' <summary>
  ''' FECHA comes back exactly as stored, including the time of day, because the column is DATETIME.
  ''' </summary>
  Public Shared Function SELECT_FECHA(ByVal registro As Integer) As DateTime
    Dim Fecha As DateTime
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT FECHA FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD.Parameters.AddWithValue("@REGISTRO", registro)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        dr.Read()
        Fecha = dr(0)
        dr.Close()
      End Using
    End Using
    Return Fecha
  End Function

  ''' <summary>
  ''' Returns 0 when this CUIT has no rows.
  ''' </summary>
  Public Shared Function SELECT_MAX_REGISTRO() As Integer
    ' MAX over no rows still returns one row holding NULL, and the IsDBNull branch is what turns
    ' that into 0. This read takes no locks and uses a separate connection, so it is not the
    ' number INSERT uses for new documents.
    Dim MAX As Integer
    Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      CN.Open()
      Using CMD As New SqlCommand("SELECT MAX(REGISTRO) FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", CN)
        CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        Dim dr As SqlDataReader = CMD.ExecuteReader
        If dr.Read Then
          If Not IsDBNull(dr(0)) Then
            MAX = dr(0)
          Else
            MAX = 0
          End If
        Else
          MAX = 0
        End If
        dr.Close()
      End Using
    End Using
    Return MAX
  End Function

  ''' <summary>
  ''' Returns the highest NUMERO2 for the given NUMERO1 within this CUIT, or 0 through ISNULL when
  ''' there is none. If 0004-00000120 is the last document for point 4, it returns 120, and the next
  ''' number after that is 121.
  ''' </summary>
  Public Shared Function SELECT_MAX_NUMERO2(ByVal punto_venta As Integer, ByVal tipo_comprobante As Short) As Long
    Dim Maxima_Numeracion As Long

    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT ISNULL(MAX(NUMERO2), 0) FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO1", punto_venta)
        Maxima_Numeracion = CInt(cmd.ExecuteScalar)
      End Using
    End Using
    Return Maxima_Numeracion
  End Function

  ''' <summary>
  ''' ISNULL turns a NULL rodado into 0. A missing document makes ExecuteScalar return Nothing,
  ''' which also converts to 0, so a result of 0 can mean either case.
  ''' </summary>
  Public Shared Function SELECT_NUMERO_RODADO(ByVal registro As Integer) As Integer
    Dim Numero_Rodado As Integer
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT ISNULL(NUMERO_RODADO, 0) FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        Numero_Rodado = cmd.ExecuteScalar
      End Using
    End Using
    Return Numero_Rodado
  End Function

  ''' <summary>
  ''' A NULL DOMINIO_RODADO comes back as an empty string through DBNull.ToString. If the document
  ''' does not exist, ExecuteScalar returns Nothing and calling ToString on it throws
  ''' NullReferenceException.
  ''' </summary>
  Public Shared Function SELECT_DOMINIO_RODADO(ByVal registro As Integer) As String
    Dim Dominio_Rodado As String
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT DOMINIO_RODADO FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        Dominio_Rodado = cmd.ExecuteScalar.ToString
      End Using
    End Using
    Return Dominio_Rodado
  End Function

  ''' <summary>
  ''' Handles NULL and a missing document the same way as SELECT_DOMINIO_RODADO.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION_RODADO(ByVal registro As Integer) As String
    Dim Descripcion As String
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT DESCRIPCION_RODADO FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        Descripcion = cmd.ExecuteScalar.ToString
      End Using
    End Using
    Return Descripcion
  End Function

  ''' <summary>
  ''' Counts every document of the current CUIT, annulled ones included, because ANULADO is not
  ''' filtered.
  ''' </summary>
  Public Shared Function SELECT_COUNT() As Long
    Dim Cantidad As Long
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT COUNT(*) FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        Cantidad = cmd.ExecuteScalar
      End Using
    End Using
    Return Cantidad
  End Function

  ''' <summary>
  ''' Looks up a document's REGISTRO from its NUMERO1-NUMERO2 pair. If nothing matches,
  ''' ExecuteScalar returns Nothing, which converts to 0; if the pair appears more than once, only
  ''' the first row returned is used.
  ''' </summary>
  Public Shared Function SELECT_REGISTRO(ByVal numero1 As Integer, ByVal numero2 As Integer) As Integer
    Dim registro As Integer
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT REGISTRO FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO1", numero1)
        cmd.Parameters.AddWithValue("@NUMERO2", numero2)
        registro = cmd.ExecuteScalar
      End Using
    End Using
    Return registro
  End Function

#End Region

#Region "EXISTE"

  ''' <summary>
  ''' Returns True when at least one document of this CUIT has this number pair, counting annulled
  ''' documents too.
  ''' </summary>
  Public Shared Function EXISTE(ByVal numero1 As Integer, ByVal numero2 As Integer) As Boolean
    Dim existe_registro As Long
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT COUNT(*) FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO1", numero1)
        cmd.Parameters.AddWithValue("@NUMERO2", numero2)
        existe_registro = cmd.ExecuteScalar
      End Using
    End Using
    If existe_registro > 0 Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Returns True when any document of this CUIT, annulled or not, refers to this rodado number.
  ''' </summary>
  Public Shared Function EXISTE_RODADO(ByVal numero_rodado As Short) As Boolean
    Dim existe_registro As Long
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT COUNT(*) FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_RODADO = @NUMERO_RODADO", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_RODADO", numero_rodado)
        existe_registro = cmd.ExecuteScalar
      End Using
    End Using
    If existe_registro > 0 Then
      Return True
    Else
      Return False
    End If
  End Function

#End Region

#Region "DELETE"

  ''' <summary>
  ''' Removes a document and everything that depends on it inside trs. The stock entry number is
  ''' looked up before anything is removed. The cost concepts are found through the item rows, so
  ''' they are deleted before the items.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlTransaction,
                           ByVal registro As Integer)
    '---------------------------------------------------------------------------
    Dim anulado As Boolean = SELECT_ANULADO(registro)

    'BORRO EL REGISTRO EN ASIENTOS DE PRODUCTO
    Dim REGISTRO_ASIENTOS_STOCK As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionRodados,
                                                                            mDB.P_NUMERO_LOCAL,
                                                                            registro)
    ' This has to run while the item rows still exist; after the items DELETE below, the links to
    ' the concepts would be lost.
    DELETE_ASIENTOS_COSTOS(trs, registro)

    If REGISTRO_ASIENTOS_STOCK <> 0 Then
      ' The stock entry is deleted outright here, while UPDATE_ANULAR only marks it as annulled.
      oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, REGISTRO_ASIENTOS_STOCK)
    End If
    '---------------------------------------------------------------------------
    Using cmd As New SqlCommand("DELETE FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.ExecuteNonQuery()
    End Using
    'ELIMINO LOS ITEMS
    Using CMD As New SqlCommand("DELETE FROM PROVISIONES_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      CMD.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.ExecuteNonQuery()
    End Using
  End Sub

#End Region

#Region "UPDATE_ANULAR"

  ''' <summary>
  ''' Keeps the document and its items but takes back their effects. The cost concepts are deleted,
  ''' the stock entry (if there is one) is marked annulled through oASIENTOS_STOCK, and the header
  ''' gets ANULADO = 1.
  ''' </summary>
  Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlTransaction, ByVal registro As Integer)
    Dim Cmd_SQL As String
    ''ACTUALIZO EL ESTADO EN EL REGISTRO  
    Dim REGISTRO_ASIENTOS_STOCK As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionRodados,
                                                                            mDB.P_NUMERO_LOCAL,
                                                                            registro)
    DELETE_ASIENTOS_COSTOS(trs, registro)

    If REGISTRO_ASIENTOS_STOCK <> 0 Then
      ' The stock entry is annulled, not deleted, so UPDATE_REVERTIR_ANULAR can restore it later
      ' using the same number.
      oASIENTOS_STOCK.UPDATE_ANULAR(trs, mDB.P_NUMERO_LOCAL, REGISTRO_ASIENTOS_STOCK)
    End If

    ' FECHA_ANULADO gets DateTime.Today, the date with no time of day, which fits the DATE column.
    Cmd_SQL = "UPDATE PROVISIONES_RODADOS SET ANULADO = 1, FECHA_ANULADO = @FECHA_ANULADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO"
    Using cmd As New SqlCommand(Cmd_SQL, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@FECHA_ANULADO", DateTime.Today)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Reverses UPDATE_ANULAR. The cost concepts that annulment deleted are rebuilt with
  ''' INSERT_ASIENTOS_COSTOS only when SELECT_HABILITAR_REGISTRO_COSTOS is true for the CUIT;
  ''' otherwise the document comes back with no cost entries. The stock entry, which annulment only
  ''' marked, is restored in place instead of being regenerated.
  ''' </summary>
  Public Shared Sub UPDATE_REVERTIR_ANULAR(trs As SqlTransaction, registro As Integer)
    Dim Cmd_SQL As String
    Dim Fecha As DateTime
    Dim Numero1 As Integer
    Dim Numero2 As Integer
    Dim Observaciones As String
    'BUSCO EL REGISTRO DE LOS DATOS RELACIONADOS AL REGISTRO EN LA TABLA DE PRODUCTO A BORRAR SI EXISTE
    Dim REGISTRO_ASIENTOS_STOCK As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionRodados,
                                                                            mDB.P_NUMERO_LOCAL,
                                                                            registro)
    '' COSTOS
    Dim dsPROVISIONES_RODADOS As New DataSetPROVISIONES_RODADOS
    Using cmd As New SqlCommand("SELECT * FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      Dim dr As SqlDataReader = cmd.ExecuteReader
      dr.Read()
      Fecha = dr.Item("FECHA")
      Numero1 = dr.Item("NUMERO1")
      Numero2 = dr.Item("NUMERO2")
      Observaciones = dr.Item("OBSERVACIONES").ToString
      dr.Close()
    End Using
    ' This checks the REGISTRO_CUIT setting held by oTABLA_CUITS. INSERT and UPDATE call
    ' INSERT_ASIENTOS_COSTOS without this check.
    If oTABLA_CUITS.SELECT_HABILITAR_REGISTRO_COSTOS(REGISTRO_CUIT) Then
      'SELECT
      Using CMD_SELECT As New SqlCommand("SELECT * FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
        CMD_SELECT.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD_SELECT.Parameters.AddWithValue("@REGISTRO", registro)
        Dim DR As SqlDataReader = CMD_SELECT.ExecuteReader
        DR.Read()
        Fecha = DR.Item("FECHA")
        Numero1 = DR.Item("NUMERO1")
        Numero2 = DR.Item("NUMERO2")
        Observaciones = DR.Item("OBSERVACIONES").ToString

        DR.Close()
      End Using


      Using CMD_SELECT_ITEMS As New SqlDataAdapter("SELECT * FROM PROVISIONES_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection)
        CMD_SELECT_ITEMS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        CMD_SELECT_ITEMS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
        CMD_SELECT_ITEMS.SelectCommand.Transaction = trs
        CMD_SELECT_ITEMS.Fill(dsPROVISIONES_RODADOS.ITEMS)
      End Using

      ' INSERT_ASIENTOS_COSTOS reloads the items itself through trs. After an annulment has
      ' cleared REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, every qualifying item takes the insert path
      ' and gets a new concept.
      INSERT_ASIENTOS_COSTOS(trs, registro)
    End If

    'ACTUALIZO EL ESTADO EN EL REGISTRO 
    Cmd_SQL = "UPDATE PROVISIONES_RODADOS SET ANULADO = 0, FECHA_ANULADO = NULL WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO"
    Using cmd As New SqlCommand(Cmd_SQL, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.ExecuteNonQuery()
    End Using
    'REVIERTO LA ANULACION EN LAS TABLAS DE ASIENTOS
    '-----------------------------------------
    If REGISTRO_ASIENTOS_STOCK <> 0 Then
      ' Runs only when a stock entry was found before any changes were made.
      oASIENTOS_STOCK.UPDATE_REVERTIR_ANULAR(trs, mDB.P_NUMERO_LOCAL, REGISTRO_ASIENTOS_STOCK)
    End If
  End Sub

#End Region

#Region "ASIENTOS STOCK"

  ''' <summary>
  ''' Builds the stock movement for a stored provision: one entry in oASIENTOS_STOCK whose rows are
  ''' the stock-controlled items, or the stock-controlled elements of bundle items, all booked
  ''' against the header's almacen. It only inserts; UPDATE deletes the previous entry before
  ''' calling it.
  ''' </summary>
  Public Shared Sub INSERT_ASIENTOS_STOCK(trs As SqlTransaction, registro As Integer)
    Dim Cmd_SQL As String
    Dim Fecha As DateTime
    Dim Numero1 As Integer
    Dim Numero2 As Integer
    Dim Numero_Rodado As Short
    Dim Dominio_Rodado As String
    Dim Numero_Almacen As Short
    Dim Observaciones As String
    Dim F_Alta As DateTime
    'BUSCO EL REGISTRO DE LOS DATOS RELACIONADOS AL REGISTRO EN LA TABLA DE PRODUCTO A BORRAR SI EXISTE
    Using cmd As New SqlCommand("SELECT * FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection, trs)
      ' The header is read through trs, so it sees the header that INSERT or UPDATE just wrote in
      ' the same transaction.
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      Dim dr As SqlDataReader = cmd.ExecuteReader
      dr.Read()
      Fecha = dr.Item("FECHA")
      Numero1 = dr.Item("NUMERO1")
      Numero2 = dr.Item("NUMERO2")
      ' A NULL rodado becomes Short.MinValue before being passed to oASIENTOS_STOCK.INSERT.
      If dr.Item("NUMERO_RODADO") IsNot DBNull.Value Then
        Numero_Rodado = dr.Item("NUMERO_RODADO")
      Else
        Numero_Rodado = Short.MinValue
      End If
      Dominio_Rodado = dr.Item("DOMINIO_RODADO").ToString
      ' The header's almacen is the one every stock row below is booked against and the one the
      ' stock-control check is made for.
      Numero_Almacen = dr.Item("NUMERO_ALMACEN")
      Observaciones = dr.Item("OBSERVACIONES").ToString
      ' F_ALTA is the creation time set by INSERT and is the cutoff for FECHA_INICIO below. An
      ' item whose control in this almacen starts after the document was created is not booked.
      F_Alta = Convert.ToDateTime(dr.Item("F_ALTA"))
      dr.Close()
    End Using
    Dim dsPROVISIONES_RODADOS As New DataSetPROVISIONES_RODADOS
    ' The inner join drops any item whose CODIGO has no row in TABLA_ITEMS_VENTA for this CUIT, so
    ' such an item produces no stock movement.
    Cmd_SQL = "SELECT * FROM PROVISIONES_RODADOS_ITEMS INNER JOIN TABLA_ITEMS_VENTA ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT And TABLA_ITEMS_VENTA.CODIGO = PROVISIONES_RODADOS_ITEMS.CODIGO WHERE PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT And PROVISIONES_RODADOS_ITEMS.REGISTRO = @REGISTRO"
    Using CMD As New SqlDataAdapter(Cmd_SQL, trs.Connection)
      CMD.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      CMD.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.SelectCommand.Transaction = trs
      CMD.Fill(dsPROVISIONES_RODADOS.ITEMS)
    End Using
    'GENERO EL ALMACEN EN BASE AL CODIGO DE TIPO DE PROVISION DE RODADO 
    Dim dsASIENTOS_STOCK As New DataSetASIENTOS_STOCK
    ' Each item either books its own quantity, when the item itself is stock-controlled in the
    ' almacen, or, when it is not and it is a bundle, books each of its stock-controlled elements.
    ' An item that fits neither case adds no row.
    For Each RowITEM As DataSetPROVISIONES_RODADOS.ITEMSRow In dsPROVISIONES_RODADOS.ITEMS
      'PRIMERO CON ESTE MOVIMIENTO VERIFICO QUE EL ITEM DE VENTA CONTROLE STOCK EN EL ALMACEN
      '-------------------------------------------------------------------------------------------------------------------------
      Dim alamacen_contralor_stock As Boolean
      ' Counts rows in TABLA_ITEMS_VENTA_ALMACENES for this code and almacen whose FECHA_INICIO is
      ' on or before F_ALTA; one or more means the item is stock-controlled there.
      Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO And NUMERO_ALMACEN = @NUMERO_ALMACEN And FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", RowITEM.CODIGO)
        cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", Numero_Almacen)
        cmd.Parameters.AddWithValue("@F_ALTA", F_Alta)
        Dim Existe As Integer = cmd.ExecuteScalar
        If Existe > 0 Then
          alamacen_contralor_stock = True
        Else
          alamacen_contralor_stock = False
        End If
      End Using
      '-------------------------------------------------------------------------------------------------------------------------
      If alamacen_contralor_stock Then
        Dim RowASIENTOS_STOCK_ITEMS As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow
        RowASIENTOS_STOCK_ITEMS = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
        ' RENGLON is set before the row is added, so the rows are numbered 1, 2, 3 in the order
        ' they are added, bundle elements included.
        RowASIENTOS_STOCK_ITEMS.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Rows.Count + 1
        RowASIENTOS_STOCK_ITEMS.CODIGO = RowITEM.CODIGO
        RowASIENTOS_STOCK_ITEMS.DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(RowITEM.CODIGO, Nothing)
        RowASIENTOS_STOCK_ITEMS.OBSERVACIONES = ""
        RowASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDA = RowITEM.UNIDAD_MEDIDA
        RowASIENTOS_STOCK_ITEMS.NUMERO_LOTE = ""
        RowASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR = Integer.MinValue
        'CANTIDADES
        '------------------------------------------------------------------------
        If RowITEM.CANTIDAD >= 0 Then
          RowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = 0
          RowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = RowITEM.CANTIDAD
        Else
          RowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = -1 * RowITEM.CANTIDAD
          RowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = 0
        End If
        RowASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = Numero_Almacen
        ' The purchase price and its date are looked up for each item inside trs.
        RowASIENTOS_STOCK_ITEMS.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(RowITEM.CODIGO, trs)
        RowASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(RowITEM.CODIGO, trs)
        RowASIENTOS_STOCK_ITEMS.OBSERVACIONES = ""
        dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(RowASIENTOS_STOCK_ITEMS)
      Else
        'EN ESTE CASO SI EL ALMACEN ES CONTROLADOR DE STOCK O NO, VERIFICO SI EL ITEM QUE ESTA EN ESTE REMITO
        'ES BULTO O INDIVIDUAL
        '-------------------------------------------------------------------------------------------------------------------------
        If RowITEM.BULTO Then
          'EN CASO DE SER BULTO, OBTENGO LA FILA DE TABLA_ITEMS_VENTA_BULTOS PARA VER SI EL ELEMENTO CONTROLA STOCK
          'EL KILAJE Y/O LA CANTIDAD DE ELEMENTOS DE LA FILA DE TABLA_ITEMS_VENTA_BULTOS
          '-------------------------------------------------------------------------------------------------------------------------
          Dim dtDETALLE As New DataTable
          ' Loads the bundle's makeup: one row per element, giving CODIGO_ELEMENTO and the
          ' element's CANTIDAD per bundle.
          Using CMD As New SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO", trs.Connection)
            CMD.SelectCommand.Transaction = trs
            CMD.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CMD.SelectCommand.Parameters.AddWithValue("@CODIGO", RowITEM.CODIGO)
            CMD.Fill(dtDETALLE)
          End Using
          For Each DrDETALLE As DataRow In dtDETALLE.Rows
            ' ToString turns a NULL element code into an empty string, which then simply matches
            ' no almacen row.
            Dim CodigoItemElemento As String = DrDETALLE.Item("CODIGO_ELEMENTO").ToString
            Dim CantidadItemElemento As Decimal = DrDETALLE.Item("CANTIDAD")
            'CONTROLO QUE EL ELEMENTO DEL BULTO CONTROLE EL STOCK
            '-------------------------------------------------------------------------------------------------------------------------
            Dim alamacen_contralor_stock_detalle As Boolean
            ' Runs the same test as above for the element code. When no row matches, ExecuteScalar
            ' returns Nothing, which converts to 0 and leaves the flag False.
            Using cmd As New SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO And NUMERO_ALMACEN = @NUMERO_ALMACEN And FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
              cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
              cmd.Parameters.AddWithValue("@CODIGO", CodigoItemElemento)
              cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", Numero_Almacen)
              cmd.Parameters.AddWithValue("@F_ALTA", F_Alta)
              Dim Existe As Integer = cmd.ExecuteScalar
              If Existe > 0 Then
                alamacen_contralor_stock_detalle = True
              Else
                alamacen_contralor_stock_detalle = False
              End If
            End Using
            '----------------------------------------------------------------------------------------------------------------------
            If alamacen_contralor_stock_detalle Then
              Dim RowASIENTOS_STOCK_ITEMS_DETALLE As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow
              RowASIENTOS_STOCK_ITEMS_DETALLE = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
              ' Counts the same table as the item branch, so element rows continue the same line
              ' numbering.
              RowASIENTOS_STOCK_ITEMS_DETALLE.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count + 1
              RowASIENTOS_STOCK_ITEMS_DETALLE.CODIGO = CodigoItemElemento
              RowASIENTOS_STOCK_ITEMS_DETALLE.DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(CodigoItemElemento, Nothing)
              RowASIENTOS_STOCK_ITEMS_DETALLE.OBSERVACIONES = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(CodigoItemElemento, trs)
              RowASIENTOS_STOCK_ITEMS_DETALLE.UNIDAD_MEDIDA = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(CodigoItemElemento, trs)
              RowASIENTOS_STOCK_ITEMS_DETALLE.NUMERO_LOTE = ""
              RowASIENTOS_STOCK_ITEMS_DETALLE.NUMERO_PROVEEDOR = Integer.MinValue

              'CANTIDADES
              '------------------------------------------------------------------------
              If RowITEM.CANTIDAD >= 0 Then
                RowASIENTOS_STOCK_ITEMS_DETALLE.CANTIDAD_INGRESO = 0
                RowASIENTOS_STOCK_ITEMS_DETALLE.CANTIDAD_EGRESO = RowITEM.CANTIDAD * CantidadItemElemento
              Else
                RowASIENTOS_STOCK_ITEMS_DETALLE.CANTIDAD_INGRESO = -1 * RowITEM.CANTIDAD * CantidadItemElemento
                RowASIENTOS_STOCK_ITEMS_DETALLE.CANTIDAD_EGRESO = 0
              End If

              RowASIENTOS_STOCK_ITEMS_DETALLE.NUMERO_ALMACEN = Numero_Almacen
              RowASIENTOS_STOCK_ITEMS_DETALLE.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(CodigoItemElemento, trs)
              ' Set only when the cost date is not the default Date; otherwise this element row
              ' keeps no FECHA_PRECIO_COMPRA.
              If oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(CodigoItemElemento, trs) <> Nothing Then
                RowASIENTOS_STOCK_ITEMS_DETALLE.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(CodigoItemElemento, trs)
              End If
              RowASIENTOS_STOCK_ITEMS_DETALLE.OBSERVACIONES = ""
              dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(RowASIENTOS_STOCK_ITEMS_DETALLE)
            End If
            '--------------------------------------------------------------------------------------------------------------------
          Next
        End If
      End If
    Next

    ' oASIENTOS_STOCK.INSERT is called only when at least one row was built. Otherwise no stock
    ' entry exists, and later lookups through SELECT_REGISTRO find none.
    If dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Rows.Count > 0 Then
      oASIENTOS_STOCK.INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.ProvisionRodados,
                             registro, Fecha, "RD", "X", Numero1, Numero2, Numero_Rodado, Integer.MinValue,
                             99, "", Dominio_Rodado, Integer.MinValue, Observaciones,
                             Short.MinValue, Integer.MinValue, dsASIENTOS_STOCK)
    End If
  End Sub

#End Region

#Region "ASIENTOS_COSTOS"

  ''' <summary>
  ''' Creates or updates one cost concept for each item whose sale item has
  ''' PROVISION_GENERA_ASIENTO_COSTO set and a cost account that can be resolved, valued at the
  ''' current PRECIO_COSTO times the quantity. The concept number is saved on the item row so
  ''' DELETE_ASIENTOS_COSTOS and INSERT_ASIENTOS_COSTOS_DESTINOS can find it later. Progress lines
  ''' are added to LOG_STRING_BUILDER_GT.
  ''' </summary>
  Private Shared Sub INSERT_ASIENTOS_COSTOS(ByVal trs As SqlTransaction,
                                            ByVal registro As Integer)
    '----------------------------------------------------------------------------------------------------------------------------------------
    Dim Fecha As DateTime
    Dim Numero1 As Integer
    Dim Numero2 As Integer
    Dim Numero_Rodado As Short
    Dim Dominio_Rodado As String
    Dim Numero_Almacen As Short
    Dim Observaciones As String
    Dim F_Alta As DateTime
    'RECUPERO EL NUMERO DE CENTRO DE COSTO DEL REGISTRO DE PROVICIONES DE RODADOS
    '----------------------------------------------------------------------------------------------------------------------------------------
    Using CMD_SELECT_PRV As New SqlCommand("SELECT * FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection, trs)
      ' The header is read through trs, so it sees values written earlier in the same transaction.
      CMD_SELECT_PRV.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      CMD_SELECT_PRV.Parameters.AddWithValue("@REGISTRO", registro)
      Dim DR_PRV As SqlDataReader = CMD_SELECT_PRV.ExecuteReader
      DR_PRV.Read()
      Fecha = DR_PRV.Item("FECHA")
      Numero1 = DR_PRV.Item("NUMERO1")
      Numero2 = DR_PRV.Item("NUMERO2")
      If DR_PRV.Item("NUMERO_RODADO") IsNot DBNull.Value Then
        Numero_Rodado = DR_PRV.Item("NUMERO_RODADO")
      Else
        Numero_Rodado = Short.MinValue
      End If
      Dominio_Rodado = DR_PRV.Item("DOMINIO_RODADO").ToString
      Numero_Almacen = DR_PRV.Item("NUMERO_ALMACEN")
      Observaciones = DR_PRV.Item("OBSERVACIONES").ToString
      F_Alta = Convert.ToDateTime(DR_PRV.Item("F_ALTA"))
      DR_PRV.Close()
    End Using
    '----------------------------------------------------------------------------------------------------------------------------------------
    Dim dsPROVISIONES_RODADOS As New DataSetPROVISIONES_RODADOS
    ' Uses the same inner join as INSERT_ASIENTOS_STOCK, so items with no TABLA_ITEMS_VENTA row
    ' get no cost concept.
    Dim Cmd_SQL As String = "SELECT * FROM PROVISIONES_RODADOS_ITEMS INNER JOIN TABLA_ITEMS_VENTA ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT And TABLA_ITEMS_VENTA.CODIGO = PROVISIONES_RODADOS_ITEMS.CODIGO WHERE PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT And PROVISIONES_RODADOS_ITEMS.REGISTRO = @REGISTRO"
    Using CMD As New SqlDataAdapter(Cmd_SQL, trs.Connection)
      CMD.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      CMD.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
      CMD.SelectCommand.Transaction = trs
      CMD.Fill(dsPROVISIONES_RODADOS.ITEMS)
    End Using
    For Each RowITEM As DataSetPROVISIONES_RODADOS.ITEMSRow In dsPROVISIONES_RODADOS.ITEMS
      ' Reads the sale item's own cost account, its generate-cost flag and its family code for
      ' this CUIT.
      Dim sql As String = "SELECT REGISTRO_CUENTA_COSTO, PROVISION_GENERA_ASIENTO_COSTO, CODIGO_FAMILIA FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
      Dim registro_cuenta_costo As Integer
      Dim codigo_familia_item As Integer
      Dim genera_asiento_costo As Boolean
      Using cmd_select As New SqlCommand(sql, trs.Connection, trs)
        cmd_select.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd_select.Parameters.AddWithValue("@CODIGO", RowITEM.CODIGO)
        Dim dr3 As SqlDataReader = cmd_select.ExecuteReader
        If dr3.Read Then
          genera_asiento_costo = dr3.Item("PROVISION_GENERA_ASIENTO_COSTO")
          If dr3.Item("REGISTRO_CUENTA_COSTO") IsNot DBNull.Value Then
            ' Item(0) is REGISTRO_CUENTA_COSTO, the first column selected. An account set on the
            ' item takes priority, and the family is checked only when the item has none.
            registro_cuenta_costo = dr3.Item(0)
            codigo_familia_item = Integer.MinValue
          Else
            registro_cuenta_costo = Integer.MinValue
            If dr3.Item("CODIGO_FAMILIA") IsNot DBNull.Value Then
              codigo_familia_item = dr3.Item("CODIGO_FAMILIA")
            Else
              codigo_familia_item = Integer.MinValue
            End If
          End If
        Else
          ' An unknown code leaves both the account and the family at the Integer.MinValue
          ' sentinel.
          registro_cuenta_costo = Integer.MinValue
          codigo_familia_item = Integer.MinValue
        End If
        dr3.Close()
      End Using

      ' Falls back to the cost account of the item's family in TABLA_FAMILIAS_ITEMS. For example,
      ' an item with no account in family 12, whose account is 340, uses 340. If the family has no
      ' account or no row, the sentinel stays and the item is logged as skipped.
      If registro_cuenta_costo = Integer.MinValue Then
        If codigo_familia_item <> Integer.MinValue Then
          Dim sql2 As String = "SELECT REGISTRO_CUENTA_COSTO FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO"
          Using cmd_select2 As New SqlCommand(sql2, trs.Connection, trs)
            cmd_select2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_select2.Parameters.AddWithValue("@CODIGO", codigo_familia_item)
            Dim dr4 As SqlDataReader = cmd_select2.ExecuteReader
            If dr4.Read Then
              If dr4.Item(0) IsNot DBNull.Value Then
                registro_cuenta_costo = dr4.Item(0)
              Else
                registro_cuenta_costo = Integer.MinValue
              End If
            Else
              registro_cuenta_costo = Integer.MinValue
            End If
            dr4.Close()
          End Using
        End If
      End If

      If genera_asiento_costo = True Then
        If registro_cuenta_costo <> Integer.MinValue Then
          '-----------------------------------------------
          Dim precio_costo As Decimal
          ' Uses PRECIO_COSTO as it is when the concepts are generated, not the price on the
          ' document date, so each rebuild revalues the cost. For example, 150 × 4 units gives
          ' 600.
          Using cmd As New SqlCommand("SELECT PRECIO_COSTO FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", RowITEM.CODIGO)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            dr.Read()
            precio_costo = dr.Item(0)
            dr.Close()
          End Using
          ' A new concept is created when the item row has no concept number. The number INSERT
          ' returns is written both to the in-memory row and to the stored item row.
          If RowITEM.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
            RowITEM.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = oASIENTOS_COSTOS_CONCEPTOS.INSERT(trs,
                                                                                           mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.ProvisionRodados,
                                                                                           Fecha,
                                                                                           "X",
                                                                                           Numero1,
                                                                                           Numero2,
                                                                                           "RD",
                                                                                           Integer.MinValue,
                                                                                           "ALMACEN",
                                                                                           registro_cuenta_costo,
                                                                                           mTiposGeneral.TiposConceptoCostoENUM.ItemVenta,
                                                                                           RowITEM.CODIGO,
                                                                                           RowITEM.DESCRIPCION,
                                                                                           RowITEM.UNIDAD_MEDIDA,
                                                                                           RowITEM.CANTIDAD,
                                                                                           precio_costo * RowITEM.CANTIDAD)
            oPROVISIONES_RODADOS_ITEMS.UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(trs, registro, RowITEM.RENGLON, RowITEM.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
          Else
            ' An existing concept is updated in place with the same values, so its number and
            ' anything linked to it stay the same.
            oASIENTOS_COSTOS_CONCEPTOS.UPDATE(trs, mDB.P_NUMERO_LOCAL, RowITEM.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.ProvisionRodados,
                                              Fecha,
                                              "X",
                                              Numero1,
                                              Numero2,
                                              "RD",
                                              Integer.MinValue,
                                              "ALMACEN",
                                              registro_cuenta_costo,
                                              mTiposGeneral.TiposConceptoCostoENUM.ItemVenta,
                                              RowITEM.CODIGO,
                                              RowITEM.DESCRIPCION,
                                              RowITEM.UNIDAD_MEDIDA,
                                              RowITEM.CANTIDAD,
                                              precio_costo * RowITEM.CANTIDAD)
            ' Writes the unchanged number back to the item row, the same as the insert path does.
            oPROVISIONES_RODADOS_ITEMS.UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(trs, registro, RowITEM.RENGLON, RowITEM.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
          End If
          'Actualizo el contador de la asignación de costos
          oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, mDB.P_NUMERO_LOCAL, RowITEM.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
          ' Logged only for items whose cost was recorded. Items without the generate flag are
          ' skipped without a log line.
          LOG_STRING_BUILDER_GT.AppendLine("Se registro el costo del Item de venta " & RowITEM.CODIGO & " " & RowITEM.DESCRIPCION)
        Else
          ' Logged when the flag is set but neither the item nor its family supplies a cost
          ' account.
          LOG_STRING_BUILDER_GT.AppendLine("Se omite el Item de venta " & RowITEM.CODIGO & " " & RowITEM.DESCRIPCION & " -> Está sin código de concepto de costo.")
        End If
      End If
    Next RowITEM
  End Sub

  ''' <summary>
  ''' Assigns the whole cost of each item to one cost center. For every item that has a concept,
  ''' existing destinations for that concept under the current local are deleted, and one new Manual
  ''' destination is inserted with the item's quantity and quantity × current PRECIO_COSTO. Calling
  ''' it again therefore replaces the destinations instead of adding more. Items with no concept
  ''' number get no destination.
  ''' </summary>
  Public Shared Sub INSERT_ASIENTOS_COSTOS_DESTINOS(ByVal trs As SqlTransaction,
                                                    ByVal registro As Integer,
                                                    ByVal registro_centro_costo As Integer)
    'TRAIGO LA INFORMACIÓN QUE ME FALTA
    Dim dtPROVISIONES_RODADOS_ITEMS As New DataTable
    Dim Fecha As Date
    Dim Numero1 As Integer
    Dim Numero2 As Integer
    ' The date and document number from the header are copied onto every destination.
    Using cmd As New SqlCommand("SELECT FECHA, NUMERO1, NUMERO2 FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("REGISTRO", registro)
      Dim dr As SqlDataReader = cmd.ExecuteReader
      dr.Read()
      Fecha = dr.Item("FECHA")
      Numero1 = dr.Item("NUMERO1")
      Numero2 = dr.Item("NUMERO2")
      dr.Close()
    End Using
    Using CMD As New SqlDataAdapter("SELECT * FROM PROVISIONES_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection)
      CMD.SelectCommand.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
      CMD.SelectCommand.Parameters.AddWithValue("REGISTRO", registro)
      CMD.SelectCommand.Transaction = trs
      CMD.Fill(dtPROVISIONES_RODADOS_ITEMS)
      For Each RowITEMS As DataRow In dtPROVISIONES_RODADOS_ITEMS.Rows
        ' Only items linked to a concept by INSERT_ASIENTOS_COSTOS take part; NULL links are
        ' skipped.
        If RowITEMS.Item("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS") IsNot DBNull.Value Then
          Dim Registro_Asientos_Costos_Conceptos As Integer = RowITEMS.Item("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS")
          'BORRO SI EXISTE EL ASIENTO DEL DESTINO
          Using CMD_DELETE_ASIENTOS_COSTOS_DESTINOS As New SqlCommand("DELETE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS And REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", trs.Connection, trs)
            ' Deleting first means a second assignment to another cost center moves the cost
            ' instead of splitting it.
            CMD_DELETE_ASIENTOS_COSTOS_DESTINOS.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
            CMD_DELETE_ASIENTOS_COSTOS_DESTINOS.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", mDB.P_NUMERO_LOCAL)
            CMD_DELETE_ASIENTOS_COSTOS_DESTINOS.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", Registro_Asientos_Costos_Conceptos)
            CMD_DELETE_ASIENTOS_COSTOS_DESTINOS.ExecuteNonQuery()
            'INSERTO EL ASIENTO DEL DESTINO 
            Dim precio_costo As Decimal
            Using cmd_precio As New SqlCommand("SELECT PRECIO_COSTO FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO", trs.Connection, trs)
              cmd_precio.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
              cmd_precio.Parameters.AddWithValue("@CODIGO", RowITEMS.Item("CODIGO").ToString)
              Dim dr As SqlDataReader = cmd_precio.ExecuteReader
              dr.Read()
              precio_costo = dr.Item(0)
              dr.Close()
            End Using
            ' For example, 4 units at PRECIO_COSTO 150 give a destination of quantity 4 and amount
            ' 600, all charged to registro_centro_costo.
            Call oASIENTOS_COSTOS_DESTINOS.INSERT(trs,
                                                  mDB.P_NUMERO_LOCAL,
                                                  Registro_Asientos_Costos_Conceptos,
                                                  mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.Manual,
                                                  Fecha,
                                                  Numero1,
                                                  Numero2,
                                                  RowITEMS.Item("DESCRIPCION").ToString,
                                                  registro_centro_costo,
                                                  CDec(RowITEMS.Item("CANTIDAD")),
                                                  CDec(RowITEMS.Item("CANTIDAD")) * precio_costo)
            'Actualizo el contador de la asignación de costos
            oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, mDB.P_NUMERO_LOCAL, Registro_Asientos_Costos_Conceptos)
            ' Adds one log line for each item whose destination was written.
            LOG_STRING_BUILDER_GT.AppendLine("Se registro el destino para el Item de venta " & RowITEMS.Item("CODIGO").ToString & " " & RowITEMS.Item("DESCRIPCION").ToString)
          End Using
        End If
      Next
    End Using
  End Sub

  ''' <summary>
  ''' Deletes each cost concept linked from this document's items under mDB.P_NUMERO_LOCAL, then
  ''' clears the links on all its item rows in one statement. The item rows themselves are kept.
  ''' </summary>
  Private Shared Sub DELETE_ASIENTOS_COSTOS(ByVal trs As SqlTransaction,
                                            ByVal registro As Integer)
    '---------------------------------------------------------------------------
    'BORRO DE COSTOS
    '---------------------------------------------------------------------------
    Dim dsPRV_ITEMS As New DataSetPROVISIONES_RODADOS.ITEMSDataTable
    Dim CMD_PRV_ITEMS As String = "SELECT * FROM PROVISIONES_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO"
    Using cmd As New SqlDataAdapter(CMD_PRV_ITEMS, trs.Connection)
      cmd.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.SelectCommand.Transaction = trs
      ' The items are loaded through trs so links written earlier in the same transaction are
      ' seen.
      cmd.Fill(dsPRV_ITEMS)
      For Each rowPRV As DataSetPROVISIONES_RODADOS.ITEMSRow In dsPRV_ITEMS
        If Not rowPRV.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
          oASIENTOS_COSTOS_CONCEPTOS.DELETE(trs, mDB.P_NUMERO_LOCAL, rowPRV.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
        End If
      Next
    End Using
    ' Clearing the links makes the next INSERT_ASIENTOS_COSTOS take the insert path for every item
    ' instead of trying to update concepts that no longer exist.
    Using CMD_ITEMS As New SqlCommand("UPDATE PROVISIONES_RODADOS_ITEMS SET REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = NULL WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection, trs)
      CMD_ITEMS.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      CMD_ITEMS.Parameters.AddWithValue("@REGISTRO", registro)
      CMD_ITEMS.ExecuteNonQuery()
    End Using
  End Sub

#End Region

#Region "UPDATE CAMPOS"

  '-------------------------------------------------------------------------------------------------------------------------------------------------

#Region "NUMERO_ALMACEN"

  ''' <summary>
  ''' Changes only the almacen, on the header and on the existing stock entry, and also stamps
  ''' F_MODI and USUARIO. The stock rows are not rebuilt, so which items are stock-controlled is not
  ''' checked again for the new almacen, and no stock entry is created if none existed.
  ''' </summary>
  Public Shared Sub UPDATE_NUMERO_ALMACEN(ByVal trs As SqlTransaction,
                                          ByVal registro As Integer,
                                          ByVal numero_almacen As Short)

    Using cmd As New SqlCommand("UPDATE 
      PROVISIONES_RODADOS 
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
    'ACTUALIZO LA FECHA DE MODIFICACION
    UPDATE_F_MODI(trs, registro, Now, mDB.USUARIO)

    'ACTUALIZO EL NUMERO DE ALMACEN EN ASIENTOS DE PRODUCTO

    Dim REGISTRO_ASIENTOS_STOCK As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.ProvisionRodados,
                                                                            mDB.P_NUMERO_LOCAL,
                                                                            registro)
    ' When there is no stock entry, only the header changes.
    If REGISTRO_ASIENTOS_STOCK <> 0 Then
      oASIENTOS_STOCK.UPDATE_NUMERO_ALMACEN(trs, mDB.P_NUMERO_LOCAL, REGISTRO_ASIENTOS_STOCK, numero_almacen)
    End If

    '-------------------------------------------------------------------------------------------------------------------------------------------------


  End Sub

  ''' <summary>
  ''' Reads the almacen on its own connection. A missing document gives Nothing, which converts to
  ''' 0.
  ''' </summary>
  Public Shared Function SELECT_NUMERO_ALMACEN(ByVal registro As Integer) As Short

    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT NUMERO_ALMACEN FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        ' A NULL NUMERO_ALMACEN cannot be converted to Short, so the implicit conversion throws
        ' InvalidCastException.
        Return cmd.ExecuteScalar
      End Using
    End Using
  End Function

#End Region

#Region "F_MODI"

  ''' <summary>
  ''' Stamps the modification time and user. The field updaters in this region call it right after
  ''' their own change, inside the same trs.
  ''' </summary>
  Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlTransaction,
                                  ByVal registro As Integer,
                                  ByVal f_modi As DateTime,
                                  ByVal usuario As String)

    Using cmd As New SqlCommand("UPDATE PROVISIONES_RODADOS SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@F_MODI", f_modi)
      cmd.Parameters.AddWithValue("@USUARIO", usuario)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

#End Region

#Region "NUMERO UNIDAD DE NEGOCIO"

  Public Shared Function SELECT_NUMERO_UNIDAD_NEGOCIO(ByVal registro As Integer) As Byte
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT 
                                      NUMERO_UNIDAD_NEGOCIO
                                      FROM PROVISIONES_RODADOS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      REGISTRO = @REGISTRO", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        Dim valor As Object = cmd.ExecuteScalar
        ' NULL becomes 0, which matches INSERT and UPDATE storing a 0 business unit as NULL.
        If valor Is DBNull.Value Then Return 0
        Return valor
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Writes the value as given, so 0 is stored as 0 instead of NULL. SELECT_NUMERO_UNIDAD_NEGOCIO
  ''' returns 0 in both cases.
  ''' </summary>
  Public Shared Sub UPDATE_NUMERO_UNIDAD_NEGOCIO(ByVal trs As SqlTransaction,
                                                 ByVal registro As Integer,
                                                 ByVal numero_unidad_negocio As Byte)

    Using cmd As New SqlCommand("UPDATE PROVISIONES_RODADOS SET NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
      cmd.ExecuteNonQuery()
    End Using
    UPDATE_F_MODI(trs, registro, Now, mDB.USUARIO)
  End Sub

#End Region

#Region "NUMERO_ESTABLECIMIENTO"

  Public Shared Function SELECT_NUMERO_ESTABLECIMIENTO(ByVal registro As Integer) As Short
    Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()
      Using cmd As New SqlCommand("SELECT 
                                      NUMERO_ESTABLECIMIENTO 
                                      FROM PROVISIONES_RODADOS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      REGISTRO = @REGISTRO", cn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        Dim valor As Object = cmd.ExecuteScalar
        ' NULL becomes the Short.MinValue sentinel, the same value INSERT and UPDATE turn into
        ' NULL.
        If valor Is DBNull.Value Then Return Short.MinValue
        Return valor
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Writes the value as given, with no sentinel-to-NULL mapping, and then stamps F_MODI and
  ''' USUARIO in the same transaction.
  ''' </summary>
  Public Shared Sub UPDATE_NUMERO_ESTABLECIMIENTO(ByVal trs As SqlTransaction,
                                                 ByVal registro As Integer,
                                                 ByVal numero_establecimiento As Short)

    Using cmd As New SqlCommand("UPDATE PROVISIONES_RODADOS SET NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
      cmd.ExecuteNonQuery()
    End Using
    UPDATE_F_MODI(trs, registro, Now, mDB.USUARIO)
  End Sub

#End Region

  '-------------------------------------------------------------------------------------------------------------------------------------------------

#End Region

End Class
