' Creates and fills a table of error entries for a sales document keyed by REGISTRO_CUIT,
' NUMERO_LOCAL and REGISTRO, with a code, a type text and a description in each entry. CREATE is
' run once to make the table and its index, and INSERT adds one row per call. A document can
' collect any number of entries, and both methods work inside the caller's transaction.
Imports System.Data.SqlClient

Public Class oCOLA_VENTAS_FACTURAS_ERRORES

  Public Shared Sub CREATE(ByVal trs As SqlTransaction)

    Dim str As String = "CREATE TABLE COLA_VENTAS_FACTURAS_ERRORES (" &
                        "REGISTRO_CUIT INTEGER NOT NULL, " &
                        "NUMERO_LOCAL TINYINT NOT NULL, " &
                        "REGISTRO INTEGER NOT NULL, " &
                        "CODIGO INT, " &
                        "TIPO NVARCHAR(255), " &
                        "DESCRIPCION NVARCHAR(MAX)" &
                        ")"

    Using cmd As New SqlCommand(str, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

    ' The index is not unique, so several error rows for the same document are allowed; it only
    ' speeds lookups by that key.
    Using cmd As New SqlCommand("CREATE INDEX " &
                                "IX_COLA_VENTAS_FACTURAS_ERRORES " &
                                "ON COLA_VENTAS_FACTURAS_ERRORES (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' REGISTRO_CUIT comes from the enclosing scope rather than from a parameter. tipo is bounded by
  ''' NVARCHAR(255) while descripcion is NVARCHAR(MAX), so of the two only tipo can fail for length.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo As String, ByVal codigo As Integer, ByVal descripcion As String)

    Using cmd As New SqlCommand("INSERT INTO COLA_VENTAS_FACTURAS_ERRORES " &
                                "(REGISTRO_CUIT, " &
                                "NUMERO_LOCAL, " &
                                "REGISTRO, " &
                                "TIPO, " &
                                "CODIGO, " &
                                "DESCRIPCION" &
                                ") " &
                                "VALUES (" &
                                "@REGISTRO_CUIT, " &
                                "@NUMERO_LOCAL, " &
                                "@REGISTRO, " &
                                "@TIPO, " &
                                "@CODIGO, " &
                                "@DESCRIPCION" &
                               ")", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.Parameters.AddWithValue("@TIPO", tipo)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      cmd.ExecuteNonQuery()
      cmd.Parameters.Clear()
    End Using

  End Sub

End Class
