' Manages the item codes attached to each vehicle in TABLA_RODADOS_ITEMS, and reads the latest and
' previous values recorded for those codes in PROVISIONES_RODADOS and PROVISIONES_RODADOS_ITEMS.
' Methods that write take the caller's transaction. Methods that read open their own connection
' per call, so they run outside any transaction the caller holds. Decimal.MinValue is the shared
' "no value" marker: UPDATE_KM_INICIAL stores NULL for it, and the readers return it when nothing
' is found. Every statement filters by the externally held REGISTRO_CUIT.
Imports System.Data.SqlClient
Imports TelvoRo.mDB

Public Class oTABLA_RODADOS_ITEMS
   ''' <summary>
   ''' The LEFT JOIN keeps items whose vehicle header is missing; they show NULL DOMINIO and
   ''' DESCRIPCION.
   ''' </summary>
   Public Shared SQL As String = "SELECT 
      TABLA_RODADOS_ITEMS.*,
      TABLA_RODADOS.DOMINIO,
      TABLA_RODADOS.DESCRIPCION
      FROM 
      TABLA_RODADOS_ITEMS 
      LEFT JOIN TABLA_RODADOS ON 
      TABLA_RODADOS.REGISTRO_CUIT = TABLA_RODADOS_ITEMS.REGISTRO_CUIT AND 
      TABLA_RODADOS.NUMERO = TABLA_RODADOS_ITEMS.NUMERO"
   ''' <summary>
   ''' The clustered key (REGISTRO_CUIT, NUMERO, CODIGO) allows each code only once per vehicle and
   ''' makes CODIGO non-nullable. CANTIDAD and KM_INICIAL are FLOAT and may be NULL.
   ''' </summary>
   Shared Sub CREATE(trs As SqlTransaction)
      Dim SQL As String
      SQL = "CREATE TABLE TABLA_RODADOS_ITEMS (REGISTRO_CUIT INT NOT NULL, NUMERO SMALLINT NOT NULL, CODIGO NVARCHAR(12), CANTIDAD FLOAT, KM_INICIAL FLOAT, CONSTRAINT PK_TABLA_RODADOS_ITEMS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO, CODIGO))"
      Using cmd As New SqlCommand(SQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Removes every item of the vehicle in one statement. A vehicle with no items is a no-op.
   ''' </summary>
   Shared Sub DELETE(trs As SqlTransaction, numero As Short)
      Using cmd As New SqlCommand("DELETE FROM TABLA_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO", numero)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Removes only the one keyed item; a code the vehicle does not have affects no rows.
   ''' </summary>
   Shared Sub DELETE(trs As SqlTransaction, numero As Short, codigo As String)
      Using cmd As New SqlCommand("DELETE FROM TABLA_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO = @CODIGO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO", numero)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         cmd.ExecuteNonQuery()
      End Using
   End Sub


   ''' <summary>
   ''' Only four columns are listed, so CANTIDAD is left NULL and KM_INICIAL is set to NULL.
   ''' Inserting a code the vehicle already has violates the primary key and raises a SqlException,
   ''' so callers can test EXISTE first.
   ''' </summary>
   Shared Sub INSERT(trs As SqlTransaction, numero As Short, codigo As String)
      Using cmd As New SqlCommand("INSERT INTO TABLA_RODADOS_ITEMS (REGISTRO_CUIT, NUMERO, CODIGO, KM_INICIAL) VALUES (@REGISTRO_CUIT, @NUMERO, @CODIGO, @KM_INICIAL)", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO", numero)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         cmd.Parameters.AddWithValue("@CANTIDAD", DBNull.Value)
         cmd.Parameters.AddWithValue("@KM_INICIAL", DBNull.Value)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Opens its own connection instead of using a transaction. It therefore does not take part in,
   ''' or see the uncommitted work of, a transaction the caller has open.
   ''' </summary>
   Shared Function EXISTE(numero As Short, codigo As String) As Boolean
      Dim res As Boolean
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO = @CODIGO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            ' COUNT(*) always returns one row. Because the three filters form the primary key, the
            ' count can only be 0 or 1.
            If CLng(cmd.ExecuteScalar()) > 0 Then
               res = True
            Else
               res = False
            End If
         End Using
      End Using
      Return res
   End Function

   ''' <summary>
   ''' The km is passed as a Decimal and stored in the FLOAT column. Calling with Decimal.MinValue
   ''' clears the value to NULL instead.
   ''' </summary>
   Shared Sub UPDATE_KM_INICIAL(trs As SqlTransaction, numero As Integer, codigo As String, km_inicial As Decimal)
      Using cmd As New SqlCommand("UPDATE TABLA_RODADOS_ITEMS SET KM_INICIAL = @KM_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO = @CODIGO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO", numero)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         If km_inicial <> Decimal.MinValue Then
            cmd.Parameters.AddWithValue("@KM_INICIAL", km_inicial)
         Else
            cmd.Parameters.AddWithValue("@KM_INICIAL", DBNull.Value)
         End If
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' The first step, EXISTE, uses one connection and the read uses a second. Both a missing item
   ''' and a NULL KM_INICIAL come back as Decimal.MinValue, so callers cannot tell them apart.
   ''' </summary>
   Shared Function SELECT_KM_INICIAL(numero As Short, codigo As String) As Decimal
      Dim res As Decimal
      If EXISTE(numero, codigo) Then
         Dim o As Object
         Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT KM_INICIAL FROM TABLA_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO = @CODIGO", cn)
               cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
               cmd.Parameters.AddWithValue("@NUMERO", numero)
               cmd.Parameters.AddWithValue("@CODIGO", codigo)
               o = cmd.ExecuteScalar
               ' A stored FLOAT arrives as a Double and is converted implicitly to Decimal on
               ' assignment.
               If o IsNot DBNull.Value Then
                  res = o
               Else
                  res = Decimal.MinValue
               End If
            End Using
         End Using
      Else
         res = Decimal.MinValue
      End If
      Return res
   End Function

   ''' <summary>
   ''' Takes KM_ACTUAL from the header of the vehicle's supply record with the highest REGISTRO that
   ''' includes this code; this and the reads below join the header for its NUMERO_RODADO, so items
   ''' whose header row is missing are skipped.
   ''' </summary>
   Shared Function SELECT_KM_ACTUAL(numero As Short, codigo As String) As Decimal
      Dim res As Decimal
      Dim o As Object
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("
            SELECT 
            TOP 1 
            PROVISIONES_RODADOS.KM_ACTUAL 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO 
            ORDER BY PROVISIONES_RODADOS_ITEMS.REGISTRO DESC", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            ' With no matching supply record, ExecuteScalar returns Nothing. For example, a code
            ' never supplied to vehicle 3 gives Decimal.MinValue.
            o = cmd.ExecuteScalar()
            If o IsNot Nothing Then
               res = o
            Else
               res = Decimal.MinValue
            End If
         End Using
      End Using
      Return res
   End Function


   ''' <summary>
   ''' Returns the vehicle-level KM_ACTUAL from the second most recent supply record that includes
   ''' this code. It runs two queries on one connection: the first finds the highest REGISTRO, and
   ''' the second reads the latest record below it. Decimal.MinValue means there are fewer than two
   ''' such records.
   ''' </summary>
   Shared Function SELECT_KM_ACTUAL_PENULTIMO_REGISTRO(numero As Short, codigo As String) As Decimal
      Dim res As Decimal
      Dim o As Object
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Dim ultimo_registro As Integer
         Using cmd As New SqlCommand("
            SELECT 
            MAX(PROVISIONES_RODADOS_ITEMS.REGISTRO) 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            o = cmd.ExecuteScalar
            ' MAX over no rows still returns one row holding NULL, so DBNull here means the code
            ' was never supplied to the vehicle. The early Return still disposes the command and
            ' connection through the Using blocks.
            If o Is DBNull.Value Then
               Return Decimal.MinValue
            End If
            ultimo_registro = o
         End Using
         ' Suppose the code appears in records 5, 9 and 12. Then ultimo_registro is 12, the filter
         ' leaves 5 and 9, and DESC ordering picks record 9. SqlClient binds parameters by name,
         ' so the order of the AddWithValue calls does not matter.
         Using cmd As New SqlCommand("
            SELECT 
            TOP 1 
            PROVISIONES_RODADOS.KM_ACTUAL 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO AND 
            PROVISIONES_RODADOS_ITEMS.REGISTRO < @ULTIMO_REGISTRO
            ORDER BY PROVISIONES_RODADOS_ITEMS.REGISTRO DESC", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@ULTIMO_REGISTRO", ultimo_registro)
            o = cmd.ExecuteScalar()
            ' With only one record for the code, the strict "<" filter leaves no rows, and Nothing
            ' yields Decimal.MinValue.
            If o IsNot Nothing Then
               res = o
            Else
               res = Decimal.MinValue
            End If
         End Using
      End Using
      Return res
   End Function

   ''' <summary>
   ''' Unlike SELECT_KM_ACTUAL, this reads the item-level KM_ANTERIOR from the latest record. It
   ''' treats both a missing row and a NULL column as "no value".
   ''' </summary>
   Shared Function SELECT_KM_ANTERIOR(numero As Short, codigo As String) As Decimal
      Dim res As Decimal
      Dim o As Object
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("
            SELECT 
            TOP 1 
            PROVISIONES_RODADOS_ITEMS.KM_ANTERIOR 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO 
            ORDER BY PROVISIONES_RODADOS_ITEMS.REGISTRO DESC", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            o = cmd.ExecuteScalar
            If o IsNot Nothing AndAlso o IsNot DBNull.Value Then
               ' CInt rounds to the nearest whole number, with ties going to the even one. So
               ' 15234.6 becomes 15235 and 15234.5 becomes 15234. A value outside the Integer
               ' range throws OverflowException.
               res = CInt(o)
            Else
               res = Decimal.MinValue
            End If
         End Using
      End Using
      Return res
   End Function


   ''' <summary>
   ''' Same two-step lookup as SELECT_KM_ACTUAL_PENULTIMO_REGISTRO, but it returns the item's
   ''' KM_ANTERIOR from the second most recent record.
   ''' </summary>
   Shared Function SELECT_KM_ANTERIOR_PENULTIMO_REGISTRO(numero As Short, codigo As String) As Decimal
      Dim res As Decimal
      Dim o As Object
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Dim ultimo_registro As Integer
         Using cmd As New SqlCommand("
            SELECT 
            MAX(PROVISIONES_RODADOS_ITEMS.REGISTRO) 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            o = cmd.ExecuteScalar
            If o Is DBNull.Value Then
               Return Decimal.MinValue
            End If
            ultimo_registro = o
         End Using
         ' A NULL KM_ANTERIOR in the chosen record is also mapped to Decimal.MinValue by the check
         ' below.
         Using cmd As New SqlCommand("
            SELECT 
            TOP 1 
            PROVISIONES_RODADOS_ITEMS.KM_ANTERIOR 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO AND 
            PROVISIONES_RODADOS_ITEMS.REGISTRO < @ULTIMO_REGISTRO
            ORDER BY PROVISIONES_RODADOS_ITEMS.REGISTRO DESC", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@ULTIMO_REGISTRO", ultimo_registro)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            o = cmd.ExecuteScalar
            If o IsNot Nothing AndAlso o IsNot DBNull.Value Then
               res = CInt(o)
            Else
               res = Decimal.MinValue
            End If
         End Using
      End Using
      Return res
   End Function

   ''' <summary>
   ''' Reads the quantity from the latest supply record's item row in PROVISIONES_RODADOS_ITEMS, not
   ''' the CANTIDAD column of TABLA_RODADOS_ITEMS. When no record includes the code, it returns
   ''' Decimal.MinValue.
   ''' </summary>
   Shared Function SELECT_CANTIDAD(numero As Short, codigo As String) As Decimal
      Dim res As Decimal
      Dim o As Object
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("
            SELECT 
            TOP 1 
            PROVISIONES_RODADOS_ITEMS.CANTIDAD 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO 
            ORDER BY PROVISIONES_RODADOS_ITEMS.REGISTRO DESC", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            o = cmd.ExecuteScalar()
            If o IsNot Nothing Then
               res = o
            Else
               res = Decimal.MinValue
            End If
         End Using
      End Using
      Return res
   End Function

   ''' <summary>
   ''' Returns the item quantity from the second most recent supply record holding this code. It
   ''' uses the same MAX-then-below lookup as the other penultimate readers, with Decimal.MinValue
   ''' when fewer than two records exist.
   ''' </summary>
   Shared Function SELECT_CANTIDAD_PENULTIMO_REGISTRO(numero As Short, codigo As String) As Decimal
      Dim res As Decimal
      Dim o As Object
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Dim ultimo_registro As Integer
         Using cmd As New SqlCommand("
            SELECT 
            MAX(PROVISIONES_RODADOS_ITEMS.REGISTRO) 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            o = cmd.ExecuteScalar
            If o Is DBNull.Value Then
               Return Decimal.MinValue
            End If
            ultimo_registro = o
         End Using
         ' Records sharing the vehicle but lacking this code are not considered. If the code
         ' appears in records 4 and 10, the result is the CANTIDAD of record 4.
         Using cmd As New SqlCommand("
            SELECT 
            TOP 1 
            PROVISIONES_RODADOS_ITEMS.CANTIDAD 
            FROM PROVISIONES_RODADOS_ITEMS 
            INNER JOIN PROVISIONES_RODADOS ON 
            PROVISIONES_RODADOS.REGISTRO_CUIT = PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.REGISTRO = PROVISIONES_RODADOS_ITEMS.REGISTRO 
            WHERE 
            PROVISIONES_RODADOS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            PROVISIONES_RODADOS.NUMERO_RODADO = @NUMERO AND 
            PROVISIONES_RODADOS_ITEMS.CODIGO = @CODIGO AND 
            PROVISIONES_RODADOS_ITEMS.REGISTRO < @ULTIMO_REGISTRO 
            ORDER BY PROVISIONES_RODADOS_ITEMS.REGISTRO DESC", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@ULTIMO_REGISTRO", ultimo_registro)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            o = cmd.ExecuteScalar()
            If o IsNot Nothing Then
               res = o
            Else
               res = Decimal.MinValue
            End If
         End Using
      End Using
      Return res
   End Function

End Class
