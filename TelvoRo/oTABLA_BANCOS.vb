' Keeps a table of bank codes and names, with CODIGO as primary key and no REGISTRO_CUIT column,
' so the rows are not split by REGISTRO_CUIT. CREATE and INSERT run on the caller's transaction.
' The three lookups each open their own connection from
' CADENA_CONEXION_SQLSERVER(Integer.MinValue) and run outside any caller transaction.
Imports System.Data.SqlClient

Public Class oTABLA_BANCOS

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sQuery As String

      sQuery = _
      "
      CREATE TABLE TABLA_BANCOS (
      CODIGO INT NOT NULL, 
      NOMBRE NVARCHAR(80), 
      CONSTRAINT PK_TABLA_BANCOS PRIMARY KEY (CODIGO))
      "

      Using cmd As New SqlCommand(sQuery, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                            ByVal codigo As Integer, _
                            ByVal nombre As String)

      ' A duplicate CODIGO is rejected by the primary key and raises a SqlException inside the
      ' caller's transaction.
      Using cmd As New SqlCommand("INSERT INTO TABLA_BANCOS (CODIGO, NOMBRE) VALUES (@CODIGO, @NOMBRE)", _
                                  trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         cmd.Parameters.AddWithValue("@NOMBRE", nombre)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Function SELECT_NOMBRE(ByVal codigo As Integer) As String

      Using conn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         conn.Open()
         Using cmd As New SqlCommand("SELECT NOMBRE FROM TABLA_BANCOS WHERE CODIGO = @CODIGO", conn)
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            ' ExecuteScalar returns Nothing when no bank has this code, so ToString throws; a NULL
            ' NOMBRE comes back as DBNull and becomes an empty string.
            Return cmd.ExecuteScalar.ToString
         End Using
      End Using

   End Function

   Public Shared Function EXISTE(ByVal nombre As String) As Boolean

      Using conn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         conn.Open()
         Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_BANCOS WHERE NOMBRE = @NOMBRE", conn)
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            ' COUNT(*) always yields one row, so the cast gets a number; NOMBRE is not unique, so
            ' a count above 1 also returns True.
            If CInt(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using

   End Function

   Public Shared Function SELECT_CODIGO(ByVal nombre As String) As Integer

      Using conn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         conn.Open()
         Using cmd As New SqlCommand("SELECT CODIGO FROM TABLA_BANCOS WHERE NOMBRE = @NOMBRE", conn)
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            ' CInt(Nothing) is 0, so an unknown name returns 0; if several banks share the name,
            ' the first row returned is used and, with no ORDER BY, which one that is is not
            ' fixed.
            Return CInt(cmd.ExecuteScalar)
         End Using
      End Using

   End Function

End Class
