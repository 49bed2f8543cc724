' Holds a CODIGO for each combination of REGISTRO_CUIT and TiposImputacionContableValesCompraENUM
' type, with the same layout and methods as the tax imputation table but its own table and enum.
' REGISTRO_CUIT comes from outside these methods, so every read and write is scoped to whichever
' value is current when it runs. CREATE and INICIALIZA seed the ValesCompraEmitidos row with a
' NULL code inside the caller's transaction.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient

Public Class oTABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA
   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      Dim sql As String = "CREATE TABLE TABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA " & _
                          "(REGISTRO_CUIT INT, TIPO TINYINT NOT NULL, CODIGO NVARCHAR(14), COMENTARIOS NVARCHAR(50), " & _
                          "CONSTRAINT PK_TABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA PRIMARY KEY (REGISTRO_CUIT, TIPO))"
      Using cmd As New SqlCommand(sql, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using
      ' Must follow the CREATE TABLE above on the same transaction; otherwise the seed INSERT
      ' finds no table.
      INICIALIZA(trs)
   End Sub
   ''' <summary>
   ''' An explicit DBNull.Value and Nothing are handled alike, so a database NULL read elsewhere can
   ''' be passed straight through; both store NULL.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As TiposImputacionContableValesCompraENUM, ByVal codigo As Object)
      Using cmd As New SqlCommand("INSERT INTO TABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA (REGISTRO_CUIT, TIPO, CODIGO) VALUES (@REGISTRO_CUIT, @TIPO, @CODIGO)", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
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
   Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal tipo As TiposImputacionContableValesCompraENUM, ByVal codigo As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA " & _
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
   ''' Closes the reader before the connection is disposed. A missing row and a NULL CODIGO both
   ''' give "".
   ''' </summary>
   Public Shared Function SELECT_CODIGO(ByVal tipo As TiposImputacionContableValesCompraENUM) As String
      Dim resultado As String
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT CODIGO FROM TABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA " & _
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
   ''' <summary>
   ''' The primary key on REGISTRO_CUIT and TIPO keeps the count at 0 or 1 for the current
   ''' REGISTRO_CUIT.
   ''' </summary>
   Public Shared Function EXISTE(ByVal tipo As TiposImputacionContableValesCompraENUM) As Boolean
      Dim resultado As Boolean
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUTACIONES_CONTABLES_VALES_COMPRA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & CType(tipo, Byte), cn)
            resultado = CType(cmd.ExecuteScalar, Integer) > 0
         End Using
      End Using
      Return resultado
   End Function
   ''' <summary>
   ''' Leaves CODIGO NULL, so SELECT_CODIGO returns "" for this type until UPDATE sets a code.
   ''' </summary>
   Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
      INSERT(trs, TiposImputacionContableValesCompraENUM.ValesCompraEmitidos, Nothing)
   End Sub
End Class
