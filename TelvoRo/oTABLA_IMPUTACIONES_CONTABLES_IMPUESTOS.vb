' Stores one CODIGO per pair of REGISTRO_CUIT and TiposImputacionContableImpuestosENUM type.
' REGISTRO_CUIT is never a parameter: every method uses the value in scope when it runs. CREATE
' builds the table inside the caller's transaction and runs INICIALIZA, which adds the Acreedor
' row with a NULL code so that UPDATE can later change it. Writes use the caller's transaction,
' while SELECT_CODIGO and EXISTE each open their own connection.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient

Public Class oTABLA_IMPUTACIONES_CONTABLES_IMPUESTOS
   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      Dim sql As String = "CREATE TABLE TABLA_IMPUTACIONES_CONTABLES_IMPUESTOS " & _
                          "(REGISTRO_CUIT INT, TIPO TINYINT NOT NULL, CODIGO NVARCHAR(14), COMENTARIOS NVARCHAR(50), " & _
                          "CONSTRAINT PK_TABLA_IMPUTACIONES_CONTABLES_IMPUESTOS PRIMARY KEY (REGISTRO_CUIT, TIPO))"
      Using cmd As New SqlCommand(sql, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using
      INICIALIZA(trs)
   End Sub
   ''' <summary>
   ''' Nothing and DBNull.Value both store NULL in CODIGO. Any other object goes to AddWithValue,
   ''' which takes its SQL type from the runtime type. A second row for the same REGISTRO_CUIT and
   ''' tipo violates the primary key.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As TiposImputacionContableImpuestosENUM, ByVal codigo As Object)
      Using cmd As New SqlCommand("INSERT INTO TABLA_IMPUTACIONES_CONTABLES_IMPUESTOS (REGISTRO_CUIT, TIPO, CODIGO) VALUES (@REGISTRO_CUIT, @TIPO, @CODIGO)", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         ' The enum is passed here as a parameter, but the other methods put it into the WHERE
         ' text as a Byte. Either way its value must fit TIPO's TINYINT range of 0 to 255.
         cmd.Parameters.AddWithValue("@TIPO", tipo)
         If codigo IsNot Nothing Then
            If codigo IsNot DBNull.Value Then
               cmd.Parameters.AddWithValue("@CODIGO", codigo)
            Else
               cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
            End If
         Else
            cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
         End If
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   ''' <summary>
   ''' Changes nothing when the pair has no row, so EXISTE tells whether INSERT is needed instead.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal tipo As TiposImputacionContableImpuestosENUM, ByVal codigo As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_IMPUTACIONES_CONTABLES_IMPUESTOS " & _
                                  "SET CODIGO = @CODIGO " & _
                                  "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & CType(tipo, Byte), trs.Connection, trs)
         If codigo IsNot Nothing Then
            If codigo IsNot DBNull.Value Then
               cmd.Parameters.AddWithValue("@CODIGO", codigo)
            Else
               cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
            End If
         Else
            cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
         End If
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   ''' <summary>
   ''' Returns "" when the pair has no row and also when CODIGO is NULL, as after INICIALIZA, so the
   ''' two cases can't be told apart here; EXISTE can tell them apart.
   ''' </summary>
   Public Shared Function SELECT_CODIGO(ByVal tipo As TiposImputacionContableImpuestosENUM) As String
      Dim resultado As String
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT CODIGO FROM TABLA_IMPUTACIONES_CONTABLES_IMPUESTOS " & _
                                     "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & CType(tipo, Byte), cn)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
               resultado = dr.Item("CODIGO").ToString
            Else
               resultado = ""
            End If
            dr.Close()
         End Using
      End Using
      Return resultado
   End Function
   Public Shared Function EXISTE(ByVal tipo As TiposImputacionContableImpuestosENUM) As Boolean
      Dim resultado As Boolean
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUTACIONES_CONTABLES_IMPUESTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & CType(tipo, Byte), cn)
            resultado = CType(cmd.ExecuteScalar, Integer) > 0
         End Using
      End Using
      Return resultado
   End Function
   Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
      INSERT(trs, TiposImputacionContableImpuestosENUM.Acreedor, Nothing)
   End Sub
End Class
