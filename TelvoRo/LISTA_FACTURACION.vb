''' <summary>
''' Stores billing lists and the comprobantes attached to them in SQL Server, with one class of
''' shared methods per table and a third table holding each comprobante's item lines. Methods that
''' take a SqlTransaction run on that transaction's connection and leave commit or rollback to the
''' caller. The rest open their own connection from CADENA_CONEXION_SQLSERVER and finish on their
''' own. Apart from the CREATE statements, each query is restricted to the current REGISTRO_CUIT, so
''' list and comprobante numbers are assigned separately for each REGISTRO_CUIT. New numbers are
''' taken as the maximum plus one under UPDLOCK and HOLDLOCK inside the caller's transaction, and a
''' comprobante's items are written in the same transaction as its header.
''' </summary>
Public Class oTABLA_LISTAS_FACTURACION

   ''' <summary>
   ''' Creates the list table inside the caller's transaction; the primary key on REGISTRO_CUIT and
   ''' REGISTRO makes a second insert of the same number fail instead of storing a duplicate.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

      Dim query As String = "CREATE TABLE TABLA_LISTAS_FACTURACION (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO SMALLINT, DESCRIPCION NVARCHAR(80), TIPO_CONCEPTO_FE TINYINT, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_LISTAS_FACTURACION PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Adds a list and returns the number it was given, which callers pass back to UPDATE, DELETE
   ''' and SELECT_TIPO_CONCEPTO_FE. The lookup and the insert share trs, so the lock taken by the
   ''' lookup lasts until the caller ends that transaction.
   ''' </summary>
   Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal descripcion As String, tipo_concepto_fe As mTiposGeneral.TiposConceptoFacturaVentaENUM) As Integer

      Dim query As String
      Dim registro As Integer

      ' UPDLOCK with HOLDLOCK keeps the range locked until the transaction ends, so a second
      ' caller reading the maximum for the same REGISTRO_CUIT waits instead of computing the same
      ' next number. Example: existing numbers 1, 2 and 5 give a maximum of 5 and a new number of
      ' 6; gaps are not refilled.
      query = "SELECT MAX(REGISTRO) FROM TABLA_LISTAS_FACTURACION WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = " & REGISTRO_CUIT
      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         With cmd.ExecuteReader
            If .Read Then
               ' MAX over no rows still returns one row holding NULL, so this branch gives the
               ' first list number 1; the outer Else is reached only if no row comes back at all.
               If Not IsDBNull(.Item(0)) Then
                  registro = CInt(.Item(0)) + 1
               Else
                  registro = 1
               End If
            Else
               registro = 1
            End If
            ' The reader has to be closed before the INSERT runs, because the connection allows
            ' only one open reader at a time unless multiple active result sets are enabled.
            .Close()
         End With
      End Using

      query = "INSERT INTO " & _
              "TABLA_LISTAS_FACTURACION " & _
              "(REGISTRO_CUIT, REGISTRO, DESCRIPCION, TIPO_CONCEPTO_FE, F_ALTA, USUARIO) " & _
              "VALUES (@REGISTRO_CUIT, @REGISTRO, @DESCRIPCION, @TIPO_CONCEPTO_FE, @F_ALTA, @USUARIO)"
      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         cmd.Parameters.AddWithValue("@TIPO_CONCEPTO_FE", tipo_concepto_fe)
         ' F_ALTA takes the local clock of the machine running this code, not the server's; F_MODI
         ' stays NULL until UPDATE sets it.
         cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()
      End Using

      Return registro

   End Function

   ''' <summary>
   ''' Rewrites the description and concept type of one list and stamps F_MODI and USUARIO; a number
   ''' that matches no row updates nothing and raises no error.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal descripcion As String, tipo_concepto_fe As mTiposGeneral.TiposConceptoFacturaVentaENUM)

      Dim query As String

      query = "UPDATE " & _
              "TABLA_LISTAS_FACTURACION " & _
              "SET " & _
              "DESCRIPCION = @DESCRIPCION, " & _
              "TIPO_CONCEPTO_FE = @TIPO_CONCEPTO_FE, " & _
              "F_MODI = @F_MODI, " & _
              "USUARIO = @USUARIO " & _
              "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro
      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         cmd.Parameters.AddWithValue("@TIPO_CONCEPTO_FE", tipo_concepto_fe)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Runs outside any transaction on its own connection, so the delete is committed at once;
   ''' comprobantes and items that point at this list are left in their tables.
   ''' </summary>
   Public Shared Sub DELETE(ByVal registro As Integer)

      Dim query As String

      query = "DELETE FROM " & _
              "TABLA_LISTAS_FACTURACION " & _
              "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro
      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand(query, cnn)
            cmd.ExecuteNonQuery()
         End Using
      End Using

   End Sub

   ''' <summary>
   ''' Returns the concept type stored for one list, using a connection of its own and no
   ''' transaction.
   ''' </summary>
   Public Shared Function SELECT_TIPO_CONCEPTO_FE(ByVal registro As Integer) As mTiposGeneral.TiposConceptoFacturaVentaENUM

      Dim tipo_concepto_fe As mTiposGeneral.TiposConceptoFacturaVentaENUM

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand("SELECT TIPO_CONCEPTO_FE FROM TABLA_LISTAS_FACTURACION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            With cmd.ExecuteReader
               ' Precondition: the list must exist, because with no row Read returns False and the
               ' Item access below throws.
               .Read()
               ' TIPO_CONCEPTO_FE is a TINYINT, so it is read back as a Byte and converted to the
               ' enum; the lookup by column name falls back to a case-insensitive match.
               tipo_concepto_fe = CByte(.Item("tipo_concepto_fe"))
               .Close()
            End With
         End Using
      End Using

      Return tipo_concepto_fe

   End Function

End Class

''' <summary>
''' Keeps the comprobantes of each list, keyed by REGISTRO_CUIT, REGISTRO_LISTA and
''' REGISTRO_COMPROBANTE, together with their item lines in
''' TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS under the same three values.
''' </summary>
Public Class oTABLA_LISTAS_FACTURACION_COMPROBANTES

   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

      ' The table declares no primary key, so a comprobante number stays unique within a list only
      ' through INSERT's numbering; VIGENCIA_DESDE and VIGENCIA_HASTA hold at most 7 characters.
      Dim query As String = "
      CREATE TABLE TABLA_LISTAS_FACTURACION_COMPROBANTES ( 
      REGISTRO_CUIT INTEGER NOT NULL,  
      REGISTRO_LISTA SMALLINT,  
      REGISTRO_COMPROBANTE INT,  
      DESCRIPCION NVARCHAR(80),  
      VIGENCIA_DESDE NVARCHAR(7),  
      VIGENCIA_HASTA NVARCHAR(7),  
      OBSERVACIONES NVARCHAR(255),  
      NUMERO_CLIENTE INT,  
      TIPO_COMPROBANTE SMALLINT,  
      F_ALTA DATETIME,  
      F_MODI DATETIME,  
      USUARIO NVARCHAR(30))
      "

      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Adds a comprobante header and one item row for each row of dtItems, all inside trs, and
   ''' returns the comprobante number. An empty dtItems stores a header with no items.
   ''' </summary>
   Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro_lista As Integer, ByVal numero_cliente As Integer, ByVal tipo_comprobante As mTiposGeneral.TiposComprobanteENUM, ByVal vigencia_desde As String, ByVal vigencia_hasta As String,
                                 ByVal observaciones As String, ByVal dtItems As DataSetTABLA_LISTAS_FACTURACION.ITEMSDataTable, Optional ByVal registro_comprobante As Object = Nothing) As Integer

      Dim query As String


      ' When registro_comprobante is supplied, that number is used as given and no lookup runs.
      ' Otherwise numbering restarts for each list, so lists 1 and 2 can each have a comprobante
      ' 1.
      If IsNothing(registro_comprobante) Then
         query = "
         SELECT MAX(REGISTRO_COMPROBANTE) 
         FROM TABLA_LISTAS_FACTURACION_COMPROBANTES WITH (UPDLOCK, HOLDLOCK) 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         REGISTRO_LISTA = @REGISTRO_LISTA"


         Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO_LISTA", registro_lista)
            With cmd.ExecuteReader
               If .Read Then
                  If Not IsDBNull(.Item(0)) Then
                     ' The maximum-plus-one rule used for list numbers, applied within one list: a
                     ' list whose highest comprobante is 3 gets 4 next, and an empty list gets 1.
                     registro_comprobante = Convert.ToInt32(.Item(0)) + 1
                  Else
                     registro_comprobante = 1
                  End If
               Else
                  registro_comprobante = 1
               End If
               .Close()
            End With
         End Using
      End If


      ' F_MODI is left NULL here and is filled in later by UPDATE or UPDATE_VIGENCIA.
      query = "
      INSERT INTO TABLA_LISTAS_FACTURACION_COMPROBANTES 
      (
      REGISTRO_CUIT, 
      REGISTRO_LISTA, 
      REGISTRO_COMPROBANTE, 
      NUMERO_CLIENTE, 
      TIPO_COMPROBANTE, 
      VIGENCIA_DESDE, 
      VIGENCIA_HASTA, 
      OBSERVACIONES, 
      F_ALTA, 
      USUARIO
      ) 
      VALUES 
      (
      @REGISTRO_CUIT, 
      @REGISTRO_LISTA, 
      @REGISTRO_COMPROBANTE, 
      @NUMERO_CLIENTE, 
      @TIPO_COMPROBANTE, 
      @VIGENCIA_DESDE, 
      @VIGENCIA_HASTA, 
      @OBSERVACIONES, 
      @F_ALTA, 
      @USUARIO
      )"
      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO_LISTA", registro_lista)
         cmd.Parameters.AddWithValue("@REGISTRO_COMPROBANTE", registro_comprobante)
         cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
         cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
         cmd.Parameters.AddWithValue("@VIGENCIA_DESDE", vigencia_desde)
         cmd.Parameters.AddWithValue("@VIGENCIA_HASTA", vigencia_hasta)
         cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
         cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()
      End Using

      ' Each item carries the same three key values as its header, which is how UPDATE and DELETE
      ' later find all of a comprobante's items.
      For Each item As DataSetTABLA_LISTAS_FACTURACION.ITEMSRow In dtItems.Rows

         query = "
         INSERT INTO TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS 
         (
         REGISTRO_CUIT, 
         REGISTRO_LISTA, 
         REGISTRO_COMPROBANTE, 
         CODIGO, 
         DESCRIPCION, 
         CANTIDAD, 
         PRECIO, 
         PORCENTAJE_BONIFICACION, 
         TIPO_ITEM_STOCK
         ) 
         VALUES (
         @REGISTRO_CUIT, 
         @REGISTRO_LISTA, 
         @REGISTRO_COMPROBANTE, 
         @CODIGO, 
         @DESCRIPCION, 
         @CANTIDAD, 
         @PRECIO, 
         @PORCENTAJE_BONIFICACION, 
         @TIPO_ITEM_STOCK
         )"
         Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO_LISTA", registro_lista)
            cmd.Parameters.AddWithValue("@REGISTRO_COMPROBANTE", registro_comprobante)
            ' An empty CODIGO is stored as NULL instead of an empty string; in VB a Nothing string
            ' also compares equal to "", so it takes the same branch.
            If item.CODIGO <> "" Then
               cmd.Parameters.AddWithValue("@CODIGO", item.CODIGO)
            Else
               cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", item.DESCRIPCION)
            cmd.Parameters.AddWithValue("@CANTIDAD", item.CANTIDAD)
            cmd.Parameters.AddWithValue("@PRECIO", item.PRECIO)
            cmd.Parameters.AddWithValue("@PORCENTAJE_BONIFICACION", item.PORCENTAJE_BONIFICACION)
            cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", item.TIPO_ITEM_STOCK)
            cmd.ExecuteNonQuery()
         End Using
      Next

      ' registro_comprobante is an Object here, so the return converts it to Integer; a
      ' caller-supplied value must therefore be convertible to one.
      Return registro_comprobante

   End Function

   ''' <summary>
   ''' Rewrites a comprobante's header and replaces all of its items within trs, then returns the
   ''' comprobante number it was given. dtItems must hold the full set of items, not just the
   ''' changed ones, because every existing item is removed first.
   ''' </summary>
   Public Shared Function UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal registro_lista As Integer, ByVal registro_comprobante As Integer, ByVal numero_cliente As Integer, ByVal tipo_comprobante As mTiposGeneral.TiposComprobanteENUM, ByVal vigencia_desde As String,
                                 ByVal vigencia_hasta As String, ByVal observaciones As String, ByVal dtItems As DataSetTABLA_LISTAS_FACTURACION.ITEMSDataTable) As Integer

      Dim query As String

      query = "
      UPDATE TABLA_LISTAS_FACTURACION_COMPROBANTES 
      SET 
      NUMERO_CLIENTE = @NUMERO_CLIENTE, 
      TIPO_COMPROBANTE = @TIPO_COMPROBANTE, 
      VIGENCIA_DESDE = @VIGENCIA_DESDE, 
      VIGENCIA_HASTA = @VIGENCIA_HASTA, 
      OBSERVACIONES = @OBSERVACIONES, 
      F_MODI = @F_MODI, 
      USUARIO = @USUARIO 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      REGISTRO_LISTA = @REGISTRO_LISTA AND 
      REGISTRO_COMPROBANTE = @REGISTRO_COMPROBANTE"

      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO_LISTA", registro_lista)
         cmd.Parameters.AddWithValue("@REGISTRO_COMPROBANTE", registro_comprobante)
         cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
         cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
         cmd.Parameters.AddWithValue("@VIGENCIA_DESDE", vigencia_desde)
         cmd.Parameters.AddWithValue("@VIGENCIA_HASTA", vigencia_hasta)
         cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()
      End Using

      ' Items are deleted and reinserted instead of matched row by row; if the caller rolls trs
      ' back, the old items return together with the old header.
      query = "
      DELETE 
      FROM TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      REGISTRO_LISTA = @REGISTRO_LISTA AND 
      REGISTRO_COMPROBANTE = @REGISTRO_COMPROBANTE"

      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO_LISTA", registro_lista)
         cmd.Parameters.AddWithValue("@REGISTRO_COMPROBANTE", registro_comprobante)
         cmd.ExecuteNonQuery()
      End Using

      ' Same item insert as in INSERT, including NULL for an empty CODIGO; an empty dtItems leaves
      ' the comprobante with no items.
      For Each item As DataSetTABLA_LISTAS_FACTURACION.ITEMSRow In dtItems.Rows

         query = "
         INSERT INTO TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS 
         (
         REGISTRO_CUIT, 
         REGISTRO_LISTA, 
         REGISTRO_COMPROBANTE, 
         CODIGO, 
         DESCRIPCION, 
         CANTIDAD, 
         PRECIO, 
         PORCENTAJE_BONIFICACION, 
         TIPO_ITEM_STOCK
         ) 
         VALUES 
         (
         @REGISTRO_CUIT, 
         @REGISTRO_LISTA, 
         @REGISTRO_COMPROBANTE, 
         @CODIGO, 
         @DESCRIPCION, 
         @CANTIDAD, 
         @PRECIO, 
         @PORCENTAJE_BONIFICACION, 
         @TIPO_ITEM_STOCK
         )"

         Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO_LISTA", registro_lista)
            cmd.Parameters.AddWithValue("@REGISTRO_COMPROBANTE", registro_comprobante)
            If item.CODIGO <> "" Then
               cmd.Parameters.AddWithValue("@CODIGO", item.CODIGO)
            Else
               cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", item.DESCRIPCION)
            cmd.Parameters.AddWithValue("@CANTIDAD", item.CANTIDAD)
            cmd.Parameters.AddWithValue("@PRECIO", item.PRECIO)
            cmd.Parameters.AddWithValue("@PORCENTAJE_BONIFICACION", item.PORCENTAJE_BONIFICACION)
            cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", item.TIPO_ITEM_STOCK)
            cmd.ExecuteNonQuery()
         End Using
      Next

      Return registro_comprobante

   End Function

   ''' <summary>
   ''' Stamps one comprobante's VIGENCIA value, F_MODI and USUARIO inside the caller's transaction,
   ''' matching on the same three key values as UPDATE.
   ''' </summary>
   Public Shared Sub UPDATE_VIGENCIA(ByVal trs As SqlClient.SqlTransaction, ByVal registro_lista As Integer, ByVal registro_comprobante As Integer, ByVal vigencia As String)

      Dim query As String

      query = "UPDATE " & _
              "TABLA_LISTAS_FACTURACION_COMPROBANTES " & _
              "SET " & _
              "VIGENCIA = @VIGENCIA, " & _
              "F_MODI = @F_MODI, " & _
              "USUARIO = @USUARIO " & _
              "WHERE " & _
              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
              "REGISTRO_LISTA = @REGISTRO_LISTA AND " & _
              "REGISTRO_COMPROBANTE = @REGISTRO_COMPROBANTE"

      Using cmd As New SqlClient.SqlCommand(query, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO_LISTA", registro_lista)
         cmd.Parameters.AddWithValue("@REGISTRO_COMPROBANTE", registro_comprobante)
         cmd.Parameters.AddWithValue("@VIGENCIA", vigencia)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Reports whether a comprobante number is already in use in a list, on its own connection
   ''' outside any transaction.
   ''' </summary>
   Public Shared Function EXISTE(ByVal registro_lista As Integer, ByVal registro_comprobante As Integer) As Boolean

      Dim query As String

      query = "SELECT COUNT(*) FROM TABLA_LISTAS_FACTURACION_COMPROBANTES WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO_LISTA = " & registro_lista & " AND REGISTRO_COMPROBANTE = " & registro_comprobante

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand(query, cnn)
            ' COUNT(*) comes back as a boxed Int32 and is converted to Long for the comparison;
            ' any count above zero, duplicates included, counts as present.
            If Convert.ToInt64(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Reports whether any comprobante in any list of the current REGISTRO_CUIT refers to this
   ''' client number.
   ''' </summary>
   Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean

      Dim query As String

      query = "SELECT COUNT(*) FROM TABLA_LISTAS_FACTURACION_COMPROBANTES WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & " NUMERO_CLIENTE = " & numero_cliente

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand(query, cnn)
            If CLng(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Removes one comprobante and its items in a transaction that this method opens itself, so the
   ''' header and the items are removed together or not at all.
   ''' </summary>
   Public Shared Sub DELETE(ByVal registro_lista As Integer, ByVal registro_comprobante As Integer)

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()

         ' If either delete throws, Commit is skipped, and closing the connection at End Using
         ' rolls back whatever the transaction had done.
         Dim trs As SqlClient.SqlTransaction = cnn.BeginTransaction

         Dim query As String

         query = "DELETE FROM " & _
                 "TABLA_LISTAS_FACTURACION_COMPROBANTES " & _
                 "WHERE " & _
                 "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                 "REGISTRO_LISTA = " & registro_lista & " AND " & _
                 "REGISTRO_COMPROBANTE = " & registro_comprobante

         Using cmd As New SqlClient.SqlCommand(query, cnn, trs)
            cmd.ExecuteNonQuery()
         End Using

         query = "DELETE FROM " & _
                 "TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS " & _
                 "WHERE " & _
                 "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                 "REGISTRO_LISTA = " & registro_lista & " AND " & _
                 "REGISTRO_COMPROBANTE = " & registro_comprobante

         Using cmd As New SqlClient.SqlCommand(query, cnn, trs)
            cmd.ExecuteNonQuery()
         End Using

         ' Commit runs last, only after both deletes have succeeded.
         trs.Commit()
      End Using

   End Sub

   ''' <summary>
   ''' Returns the client number of one comprobante; when no row matches, ExecuteScalar returns
   ''' Nothing, which converts to 0.
   ''' </summary>
   Public Shared Function SELECT_NUMERO_CLIENTE(ByVal registro_lista As Integer, ByVal registro_comprobante As Integer) As Integer

      Dim query As String
      Dim numero_cliente As Integer

      query = "SELECT NUMERO_CLIENTE FROM " & _
              "TABLA_LISTAS_FACTURACION_COMPROBANTES " & _
              "WHERE " & _
              "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
              "REGISTRO_LISTA = " & registro_lista & " AND " & _
              "REGISTRO_COMPROBANTE = " & registro_comprobante

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand(query, cnn)
            numero_cliente = cmd.ExecuteScalar
         End Using
      End Using

      Return numero_cliente

   End Function


   ''' <summary>
   ''' Returns the VIGENCIA_DESDE text of one comprobante exactly as stored.
   ''' </summary>
   Public Shared Function SELECT_VIGENCIA_DESDE(ByVal registro_lista As Integer, ByVal registro_comprobante As Integer) As String

      Dim query As String
      Dim vigencia_desde As String

      query = "SELECT VIGENCIA_DESDE FROM " &
              "TABLA_LISTAS_FACTURACION_COMPROBANTES " &
              "WHERE " &
              "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " &
              "REGISTRO_LISTA = " & registro_lista & " AND " &
              "REGISTRO_COMPROBANTE = " & registro_comprobante

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand(query, cnn)
            ' A NULL column comes back as DBNull, whose ToString gives an empty string; no
            ' matching row gives Nothing, and the ToString call then throws.
            vigencia_desde = cmd.ExecuteScalar.ToString
         End Using
      End Using

      Return vigencia_desde

   End Function

   ''' <summary>
   ''' Same lookup as SELECT_VIGENCIA_DESDE, but for VIGENCIA_HASTA, with the same NULL and
   ''' missing-row behavior.
   ''' </summary>
   Public Shared Function SELECT_VIGENCIA_HASTA(ByVal registro_lista As Integer, ByVal registro_comprobante As Integer) As String

      Dim query As String
      Dim vigencia_hasta As String

      query = "SELECT VIGENCIA_HASTA FROM " & _
              "TABLA_LISTAS_FACTURACION_COMPROBANTES " & _
              "WHERE " & _
              "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
              "REGISTRO_LISTA = " & registro_lista & " AND " & _
              "REGISTRO_COMPROBANTE = " & registro_comprobante

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand(query, cnn)
            vigencia_hasta = cmd.ExecuteScalar.ToString
         End Using
      End Using

      Return vigencia_hasta

   End Function
   ''' <summary>
   ''' Returns a comprobante's type, passing the three key values as parameters instead of placing
   ''' them in the query text.
   ''' </summary>
   Public Shared Function SELECT_TIPO_COMPROBANTE(ByVal registro_lista As Integer, ByVal registro_comprobante As Integer) As mTiposGeneral.TiposComprobanteENUM

      Dim tipo_comprobante As mTiposGeneral.TiposComprobanteENUM

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand("
         SELECT 
         TIPO_COMPROBANTE 
         FROM TABLA_LISTAS_FACTURACION_COMPROBANTES 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         REGISTRO_LISTA = @REGISTRO_LISTA AND 
         REGISTRO_COMPROBANTE = @REGISTRO_COMPROBANTE", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO_LISTA", registro_lista)
            cmd.Parameters.AddWithValue("@REGISTRO_COMPROBANTE", registro_comprobante)
            ' TIPO_COMPROBANTE is a SMALLINT, so the scalar is converted to Short before it
            ' becomes the enum; no matching row yields Nothing, which CShort turns into 0.
            tipo_comprobante = CShort(cmd.ExecuteScalar)
         End Using
      End Using

      Return tipo_comprobante

   End Function

End Class
