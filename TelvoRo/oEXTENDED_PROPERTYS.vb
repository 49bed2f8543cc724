' Reads and writes a VERSION extended property on dbo tables, holding a table's version number as
' text. Adding and updating the property run on the caller's transaction. SELECT_VERSION reads
' through a fresh connection and returns an empty string when the property does not exist, because
' ExecuteScalar gives Nothing and Convert.ToString turns that into an empty string.
Imports System.Data.SqlClient

Public Class oEXTENDED_PROPERTYS

  Public Shared Sub CTEATE_VERSION(ByVal trs As SqlTransaction, ByVal tabla As String, ByVal numero_version As Integer)

    Using sqlConexion As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      sqlConexion.Open()

      ' The number is spliced into the statement as text, so 7 becomes N'7', while the table name
      ' is passed as the @TABLA parameter. sp_addextendedproperty raises an error if the property
      ' already exists, which is why later changes go through UPDATE_VERSION.
      Using sqlComando As New SqlCommand("EXEC sys.sp_addextendedproperty @name = N'VERSION', @value = N'" & numero_version.ToString.Trim & "', @level0type = N'SCHEMA', @level0name = 'dbo', @level1type = N'TABLE', @level1name = @TABLA", trs.Connection, trs)
        sqlComando.Parameters.AddWithValue("@TABLA", tabla)
        sqlComando.ExecuteNonQuery()
      End Using

    End Using

  End Sub

  Public Shared Function SELECT_VERSION(ByVal tabla As String) As String

    Using sqlConexion As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      sqlConexion.Open()

      ' fn_listextendedproperty returns one row for the VERSION property of the named dbo table,
      ' or no rows when it is absent.
      Using sqlComando As New SqlCommand("SELECT VALUE FROM fn_listextendedproperty (N'VERSION', 'schema', 'dbo', 'table', @TABLA, NULL, NULL)", sqlConexion)
        sqlComando.Parameters.AddWithValue("@TABLA", tabla)
        SELECT_VERSION = Convert.ToString(sqlComando.ExecuteScalar)
      End Using

    End Using

  End Function

  Public Shared Sub UPDATE_VERSION(ByVal trs As SqlTransaction, ByVal tabla As String, ByVal numero_version As Integer)

    Using sqlConexion As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      sqlConexion.Open()

      ' sp_updateextendedproperty raises an error when the property is missing, so CTEATE_VERSION
      ' must have run for the table first.
      Using sqlComando As New SqlCommand("EXEC sys.sp_updateextendedproperty @name = N'VERSION', @value = N'" & numero_version.ToString.Trim & "', @level0type = N'SCHEMA', @level0name = 'dbo', @level1type = N'TABLE', @level1name = @TABLA", trs.Connection, trs)
        sqlComando.Parameters.AddWithValue("@TABLA", tabla)
        sqlComando.ExecuteNonQuery()
      End Using

    End Using

  End Sub

End Class
