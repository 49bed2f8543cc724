' Maintains (CODIGO, TIPO) pairs for each REGISTRO_CUIT and provides creation, insertion,
' existence checks, deletion and renaming of a code. Writes run on the caller's transaction, while
' both EXISTE overloads open their own connection and take no part in that transaction. The
' primary key (REGISTRO_CUIT, CODIGO, TIPO) lets one code carry several types but each pair only
' once.
Imports System.Data.SqlClient

Public Class oTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK

  Public Shared Sub CREATE(trs As SqlTransaction)

    Dim ln_create As String

    ln_create = "CREATE TABLE TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK ( 
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           CODIGO NVARCHAR(12) NOT NULL, 
                           TIPO NVARCHAR(50) NOT NULL, 
                           DESCRIPCION NVARCHAR(50), 
                           CONSTRAINT PK_TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK PRIMARY KEY (REGISTRO_CUIT, CODIGO, TIPO))"

    Using cmd = New SqlCommand(ln_create, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Fills only the key columns, so DESCRIPCION stays NULL. Inserting a pair that already exists
  ''' raises a primary key violation.
  ''' </summary>
  Public Shared Sub INSERT(trs As SqlTransaction, _
                           codigo As String, _
                           tipo As String)

    Dim ln_insert As String

    ln_insert = "
      INSERT INTO TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK 
      (
      REGISTRO_CUIT, 
      CODIGO, 
      TIPO
      ) VALUES (
      @REGISTRO_CUIT, 
      @CODIGO, 
      @TIPO
      )"

    Using cmd = New SqlCommand(ln_insert, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@TIPO", tipo)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' True when the code has at least one type of any kind. Returning from inside the Using blocks
  ''' still disposes the command and the connection.
  ''' </summary>
  Public Shared Function EXISTE(ByVal codigo As String) As Boolean

    Dim ln_select As String

    Using cnx = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()

      ln_select = "SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"

      Using cmd = New SqlCommand(ln_select, cnx)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        If CInt(cmd.ExecuteScalar) > 0 Then
          Return True
        Else
          Return False
        End If

      End Using
    End Using

  End Function

  ''' <summary>
  ''' Tests one exact pair, whereas the single-argument overload accepts any type.
  ''' </summary>
  Public Shared Function EXISTE(ByVal codigo As String, _
                                ByVal tipo As String) As Boolean

    Dim ln_select As String

    Using cnx = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()

      ln_select = "SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND TIPO = @TIPO"

      Using cmd = New SqlCommand(ln_select, cnx)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)
        cmd.Parameters.AddWithValue("@TIPO", tipo)

        If CInt(cmd.ExecuteScalar) > 0 Then
          Return True
        Else
          Return False
        End If

      End Using
    End Using

  End Function

  ''' <summary>
  ''' Removes one pair; when the pair does not exist, nothing happens and no error is raised.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlTransaction, _
                           ByVal codigo As String, _
                           ByVal tipo As String)

    Dim ln_delete As String

    ln_delete = "
         DELETE FROM TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         CODIGO = @CODIGO AND 
         TIPO = @TIPO"

    Using cmd = New SqlCommand(ln_delete, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@TIPO", tipo)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Removes every type attached to the code in a single statement.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlTransaction, _
                           ByVal codigo As String)

    Dim ln_delete As String

    ln_delete = "
         DELETE FROM TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         CODIGO = @CODIGO"

    Using cmd = New SqlCommand(ln_delete, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Moves all types from codigo_viejo to codigo_nuevo in one UPDATE. If codigo_nuevo already has
  ''' any of the same types, the key violation fails the whole statement and no row is renamed. For
  ''' example, old code A with types X and Y and new code B holding X raises an error, and A keeps
  ''' both X and Y.
  ''' </summary>
  Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)

    Dim ln_SQLCommand As String

    ln_SQLCommand = "UPDATE TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO"

    Using cmd = New SqlCommand(ln_SQLCommand, trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
      cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
      cmd.ExecuteNonQuery()

    End Using

  End Sub

End Class
