''' <summary>
''' Keeps the vehicle rows (TABLA_RODADOS) of the company held in mDB.REGISTRO_CUIT, keyed by that
''' value plus NUMERO. CREATE, DELETE, INSERT and UPDATE run on the caller's open transaction, so
''' the caller decides when the changes commit or roll back. EXISTE and the SELECT_ functions
''' instead open and close their own connection, so they cannot see rows written by a transaction
''' that has not committed. DELETE also removes the vehicle's item rows through oTABLA_RODADOS_ITEMS
''' in the same transaction, and every statement stamps or filters by the shared mDB values.
''' </summary>
Public Class oTABLA_RODADOS
  ''' <summary>
  ''' Listing query with a search column: STR pads NUMERO to ten characters and LTRIM drops the
  ''' padding, so NUMERO 7, DOMINIO AB123 and DESCRIPCION Camion give "7 AB123 Camion". It has no
  ''' WHERE, so any caller must add the REGISTRO_CUIT filter. Under SQL Server's default settings, a
  ''' NULL DOMINIO or DESCRIPCION makes TEXTO_BUSCAR NULL.
  ''' </summary>
  Public Shared SQL As String =
    "
      SELECT TABLA_RODADOS.*,
      LTRIM(STR(TABLA_RODADOS.NUMERO)) + ' ' + TABLA_RODADOS.DOMINIO + ' ' + DESCRIPCION AS TEXTO_BUSCAR 
      FROM TABLA_RODADOS 
      "

#Region "I --> Create, Delete, Insert y Update"

  Public Shared Sub [CREATE](ByVal trs As SqlClient.SqlTransaction)

    ' The composite primary key lets each company reuse the same NUMERO values, and a second
    ' INSERT with the same pair fails.
    Dim sq As String = "CREATE TABLE TABLA_RODADOS " _
                        & "(REGISTRO_CUIT INT NOT NULL, NUMERO SMALLINT NOT NULL, " _
                        & "DOMINIO NVARCHAR(10), DESCRIPCION NVARCHAR(50), " _
                        & "F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), " _
                        & "CONSTRAINT PK_TABLA_RODADOS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO))"

    Using cm As New SqlClient.SqlCommand(sq, trs.Connection, trs)

      cm.ExecuteNonQuery()
    End Using
  End Sub

  Public Shared Sub [DELETE](ByVal trs As SqlClient.SqlTransaction, ByVal numero As Short)

    Using cm As New SqlClient.SqlCommand("DELETE FROM TABLA_RODADOS " _
                                      & "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)

      cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cm.Parameters.AddWithValue("@NUMERO", numero)

      cm.ExecuteNonQuery()
    End Using

    ' Runs after the parent row is gone but inside the same transaction, so a failure here can
    ' still roll back both deletes.
    oTABLA_RODADOS_ITEMS.DELETE(trs, numero)
  End Sub

  Public Shared Sub [INSERT](ByVal trs As SqlClient.SqlTransaction,
                             ByVal numero As Short,
                             ByVal dominio As String,
                             ByVal descripcion As String
                             )

    Using cm As New SqlClient.SqlCommand("INSERT INTO TABLA_RODADOS " _
                                      & "(REGISTRO_CUIT, NUMERO, DOMINIO, DESCRIPCION, F_ALTA, USUARIO) VALUES " _
                                      & "(@REGISTRO_CUIT, @NUMERO, @DOMINIO, @DESCRIPCION, @F_ALTA, @USUARIO)", trs.Connection, trs)

      cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cm.Parameters.AddWithValue("@NUMERO", numero)
      cm.Parameters.AddWithValue("@DOMINIO", dominio)
      cm.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      ' Only F_ALTA is set on insert, so F_MODI stays NULL until the first UPDATE.
      cm.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
      cm.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      cm.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Rewrites DOMINIO and DESCRIPCION, and F_MODI and USUARIO then record the latest change. No row
  ''' changes if the pair does not exist, and nothing reports that case.
  ''' </summary>
  Public Shared Sub [UPDATE](ByVal trs As SqlClient.SqlTransaction,
                             ByVal numero As Integer,
                             ByVal dominio As String,
                             ByVal descripcion As String
                             )

    Using cm As New SqlClient.SqlCommand("UPDATE TABLA_RODADOS " _
                                       & "SET DOMINIO = @DOMINIO, " _
                                       & "DESCRIPCION = @DESCRIPCION, " _
                                       & "F_MODI = @F_MODI, " _
                                       & "USUARIO = @USUARIO " _
                                       & "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " _
                                       & "NUMERO = @NUMERO", trs.Connection, trs)

      cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cm.Parameters.AddWithValue("@NUMERO", numero)
      cm.Parameters.AddWithValue("@DOMINIO", dominio)
      cm.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      cm.Parameters.AddWithValue("@F_MODI", DateTime.Now)
      cm.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

      cm.ExecuteNonQuery()
    End Using

  End Sub

#End Region

#Region "II --> Exist"

  Public Shared Function EXISTE(ByVal numero As Short) As Boolean

    Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()

      Using cm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_RODADOS " _
                                         & "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " _
                                         & "NUMERO = @NUMERO", cn)
        cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cm.Parameters.AddWithValue("@NUMERO", numero)

        ' COUNT(*) comes back as an Integer, and CLng widens it. Because of the primary key the
        ' count is either 0 or 1.
        If CLng(cm.ExecuteScalar()) > 0 Then
          Return True
        End If

        Return False
      End Using
    End Using

  End Function

#End Region

#Region "III --> Select"

  Public Shared Function SELECT_DOMINIO(ByVal numero As Short) As String

    Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()

      Using cm As New SqlClient.SqlCommand("SELECT DOMINIO FROM TABLA_RODADOS " _
                                         & "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " _
                                         & "NUMERO = @NUMERO", cn)
        cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cm.Parameters.AddWithValue("@NUMERO", numero)

        ' If no row matches, ExecuteScalar returns Nothing, which CStr passes through as Nothing.
        ' A stored NULL comes back as DBNull instead, and CStr cannot convert that.
        Return CStr(cm.ExecuteScalar())
      End Using
    End Using

  End Function

  Public Shared Function SELECT_DESCRIPCION(ByVal numero As Short) As String

    Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cn.Open()

      Using cm As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TABLA_RODADOS " _
                                         & "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " _
                                         & "NUMERO = @NUMERO", cn)
        cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cm.Parameters.AddWithValue("@NUMERO", numero)

        ' Follows the same lookup as SELECT_DOMINIO, so a missing row and a NULL DESCRIPCION
        ' behave the same way here.
        Return CStr(cm.ExecuteScalar())
      End Using
    End Using

  End Function

#End Region

End Class
