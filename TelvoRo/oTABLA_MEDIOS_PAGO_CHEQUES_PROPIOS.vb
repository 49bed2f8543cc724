' Maintains the bank, branch and account details of own-cheque payment methods, one row per
' REGISTRO_CUIT and code. INSERT, UPDATE and DELETE take the caller's SqlTransaction and leave
' commit or rollback to it. EXISTE and the three SELECT functions each open their own connection
' from CADENA_CONEXION_SQLSERVER(Integer.MinValue) and run outside that transaction. Every
' statement filters or keys on the current REGISTRO_CUIT, so codes are only unique within it.
Imports System.Data.SqlClient

Public Class oTABLA_MEDIOS_PAGO_CHEQUES_PROPIOS

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sQuery As String

      ' The composite primary key means the same CODIGO can be reused under a different
      ' REGISTRO_CUIT, but not twice under the same one.
      sQuery = _
      "CREATE TABLE TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS (" & _
      "REGISTRO_CUIT INT NOT NULL, " & _
      "CODIGO SMALLINT NOT NULL, " & _
      "CODIGO_BANCO NVARCHAR(10), " & _
      "CODIGO_SUCURSAL NVARCHAR(10), " & _
      "NUMERO_CUENTA NVARCHAR(22), " & _
      "CONSTRAINT PK_TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

      Using cmd As New SqlCommand(sQuery, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                            ByVal codigo As Short, _
                            ByVal codigo_banco As String, _
                            ByVal codigo_sucursal As String, _
                            ByVal numero_cuenta As String)

      ' Inserting a code that already exists for this REGISTRO_CUIT violates the primary key and
      ' throws; EXISTE can be checked first, but it reads on a separate connection.
      Using cmd As New SqlCommand("INSERT INTO TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS (" & _
                                  "REGISTRO_CUIT, " & _
                                  "CODIGO, " & _
                                  "CODIGO_BANCO, " & _
                                  "CODIGO_SUCURSAL, " & _
                                  "NUMERO_CUENTA) " & _
                                  "VALUES (" & _
                                  "@REGISTRO_CUIT, " & _
                                  "@CODIGO, " & _
                                  "@CODIGO_BANCO, " & _
                                  "@CODIGO_SUCURSAL, " & _
                                  " @NUMERO_CUENTA)", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         cmd.Parameters.AddWithValue("@CODIGO_BANCO", codigo_banco)
         cmd.Parameters.AddWithValue("@CODIGO_SUCURSAL", codigo_sucursal)
         cmd.Parameters.AddWithValue("@NUMERO_CUENTA", numero_cuenta)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Sub UPDATE(ByVal trs As SqlTransaction, _
                            ByVal codigo As Short, _
                            ByVal codigo_banco As String, _
                            ByVal codigo_sucursal As String, _
                            ByVal numero_cuenta As String)

      ' Changes only the three detail columns; if no row has this code nothing is updated or
      ' inserted and no error is raised.
      Using cmd As New SqlCommand(" " & _
                                  "UPDATE " & _
                                  "TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS " & _
                                  "SET " & _
                                  "CODIGO_BANCO = @CODIGO_BANCO, " & _
                                  "CODIGO_SUCURSAL = @CODIGO_SUCURSAL, " & _
                                  "NUMERO_CUENTA = @NUMERO_CUENTA " & _
                                  "WHERE " & _
                                  "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                  "CODIGO = @CODIGO", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         cmd.Parameters.AddWithValue("@CODIGO_BANCO", codigo_banco)
         cmd.Parameters.AddWithValue("@CODIGO_SUCURSAL", codigo_sucursal)
         cmd.Parameters.AddWithValue("@NUMERO_CUENTA", numero_cuenta)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Sub DELETE(ByVal trs As SqlTransaction,
                            ByVal codigo As Short)

      ' Removes at most one row, as REGISTRO_CUIT and CODIGO form the primary key.
      Using cmd As New SqlCommand("DELETE FROM TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Function EXISTE(ByVal codigo As Short) As Boolean

      Using conn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         conn.Open()
         Dim sSelect As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
         Using cmd As New SqlCommand(sSelect, conn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            ' With the full primary key in the filter, COUNT(*) is 0 or 1.
            If CInt(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using

   End Function

   Public Shared Function SELECT_CODIGO_BANCO(ByVal codigo As Short) As String

      Using conn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         conn.Open()
         Using cmd As New SqlCommand("SELECT CODIGO_BANCO FROM TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", conn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            ' No matching row makes ExecuteScalar return Nothing and ToString throw; a NULL column
            ' is returned as DBNull, which becomes an empty string.
            Return cmd.ExecuteScalar.ToString
         End Using
      End Using

   End Function

   Public Shared Function SELECT_CODIGO_SUCURSAL(ByVal codigo As Short) As String

      Using conn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         conn.Open()
         Using cmd As New SqlCommand("SELECT CODIGO_SUCURSAL FROM TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", conn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            ' Same lookup as SELECT_CODIGO_BANCO on another column, with the same Nothing and
            ' DBNull outcomes.
            Return cmd.ExecuteScalar.ToString
         End Using
      End Using

   End Function

   Public Shared Function SELECT_NUMERO_CUENTA(ByVal codigo As Short) As String

      Using conn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         conn.Open()
         Using cmd As New SqlCommand("SELECT NUMERO_CUENTA FROM TABLA_MEDIOS_PAGO_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", conn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            ' Reads the account number with its own connection and query, so the three SELECT
            ' functions can return values from different moments if the row changes between calls.
            Return cmd.ExecuteScalar.ToString
         End Using
      End Using

   End Function

End Class
