' Keeps a one-row table of money amounts and a percentage. CREATE builds the table inside the
' caller's transaction, inserts the single row, then writes each column's starting value through
' the per-column UPDATE methods. Each UPDATE sets its column with no WHERE clause, so it changes
' every row; that is correct only while the table holds the one row INSERT made. Each SELECT opens
' its own connection and reads its column with ExecuteScalar, outside any caller transaction.
Imports System.Data.SqlClient

Public Class oTABLA_CONSTANTES
   ''' <summary>
   ''' Runs entirely on trs's connection and transaction, so a failure at any step lets the caller
   ''' roll back the table creation together with the seeded values.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      Dim sql As String = "
      CREATE TABLE TABLA_CONSTANTES (
      IMPORTE_MAXIMO_EFECTIVO MONEY,
      IMPORTE_MAXIMO_TARJETA MONEY,
      IMPORTE_MAXIMO_TIQUE MONEY,
      IMPORTE_MAXIMO_TIQUE_FACTURA_B MONEY,
      IMPORTE_MAXIMO_TIQUE_FACTURA_A MONEY,
      IMPORTE_PROHIBIDO_PUNTO_VENTA_MINORISTA MONEY,
      PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO MONEY,
      PERCEPCION_IIBB_MISIONES_PORCENTAJE_NO_INSCRIPTO MONEY
      )
      "

      Using cmd As New SqlCommand(sql, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' The row must exist before the UPDATE calls below. On an empty table they would affect zero
      ' rows without error, and every SELECT would then return 0.
      INSERT(trs)
      UPDATE_IMPORTE_MAXIMO_EFECTIVO(trs, 30767)
      UPDATE_IMPORTE_MAXIMO_TARJETA(trs, 61534)
      UPDATE_IMPORTE_MAXIMO_TIQUE(trs, 100000)
      UPDATE_IMPORTE_MAXIMO_TIQUE_FACTURA_B(trs, 999999)
      UPDATE_IMPORTE_MAXIMO_TIQUE_FACTURA_A(trs, 999999)
      UPDATE_IMPORTE_PROHIBIDO_PUNTO_VENTA_MINORISTA(trs, 999999)
      ' Replaces the 100 that INSERT wrote into this column, so the stored starting value is 300.
      UPDATE_PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO(trs, 300)
      UPDATE_PERCEPCION_IIBB_MISIONES_PORCENTAJE_NO_INSCRIPTO(trs, 5)
   End Sub
   ''' <summary>
   ''' Adds one row with only PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO filled in; the other columns
   ''' start NULL. The table has no key, so a second call adds a second row. After that, every
   ''' UPDATE changes both rows, and each SELECT returns whichever row ExecuteScalar reads first.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction)
      Using cmd As New SqlCommand("INSERT INTO TABLA_CONSTANTES (PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO) VALUES (100)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   ''' <summary>
   ''' Sets any column named by campo to valor, for callers that choose the column at run time. The
   ''' name is wrapped in brackets with each ] doubled, so campo "A]B" becomes [A]]B]. A Nothing
   ''' campo is treated as an empty string.
   ''' </summary>
   Public Shared Sub UPDATE_VALOR(trs As SqlTransaction, ByVal campo As String, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET [" & If(campo, "").Replace("]", "]]") & "] = @VALOR", trs.Connection, trs)
         ' AddWithValue infers the SQL type from valor's runtime type; for example, an Integer is
         ' sent as int and the server converts it to the MONEY column.
         cmd.Parameters.AddWithValue("@VALOR", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   ''' <summary>
   ''' Like every UPDATE_ method here, it has no WHERE clause and runs on the caller's transaction,
   ''' so the change becomes permanent only when trs commits.
   ''' </summary>
   Public Shared Sub UPDATE_IMPORTE_MAXIMO_EFECTIVO(ByVal trs As SqlTransaction, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET IMPORTE_MAXIMO_EFECTIVO = @IMPORTE_MAXIMO_EFECTIVO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@IMPORTE_MAXIMO_EFECTIVO", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   Public Shared Sub UPDATE_IMPORTE_MAXIMO_TARJETA(ByVal trs As SqlTransaction, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET IMPORTE_MAXIMO_TARJETA = @IMPORTE_MAXIMO_TARJETA", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@IMPORTE_MAXIMO_TARJETA", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   ''' <summary>
   ''' Reads on a fresh connection, not on a caller's transaction. ExecuteScalar returns the column
   ''' from the first row. With no rows it yields Nothing, which CType turns into 0. A NULL column
   ''' value makes CType throw InvalidCastException.
   ''' </summary>
   Public Shared Function SELECT_IMPORTE_MAXIMO_EFECTIVO() As Decimal
      Dim result As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT IMPORTE_MAXIMO_EFECTIVO FROM TABLA_CONSTANTES", cn)
            result = CType(cmd.ExecuteScalar, Decimal)
         End Using
      End Using
      Return result
   End Function
   Public Shared Function SELECT_IMPORTE_MAXIMO_TARJETA() As Decimal
      Dim result As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT IMPORTE_MAXIMO_TARJETA FROM TABLA_CONSTANTES", cn)
            result = CType(cmd.ExecuteScalar, Decimal)
         End Using
      End Using
      Return result
   End Function

   Public Shared Sub UPDATE_IMPORTE_MAXIMO_TIQUE(ByVal trs As SqlTransaction, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET IMPORTE_MAXIMO_TIQUE = @IMPORTE_MAXIMO_TIQUE", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@IMPORTE_MAXIMO_TIQUE", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   Public Shared Function SELECT_IMPORTE_MAXIMO_TIQUE() As Decimal
      Dim result As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT IMPORTE_MAXIMO_TIQUE FROM TABLA_CONSTANTES", cn)
            result = CType(cmd.ExecuteScalar, Decimal)
         End Using
      End Using
      Return result
   End Function
   Public Shared Sub UPDATE_IMPORTE_MAXIMO_TIQUE_FACTURA_B(ByVal trs As SqlTransaction, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET IMPORTE_MAXIMO_TIQUE_FACTURA_B = @IMPORTE_MAXIMO_TIQUE_FACTURA_B", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@IMPORTE_MAXIMO_TIQUE_FACTURA_B", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   Public Shared Function SELECT_IMPORTE_MAXIMO_TIQUE_FACTURA_B() As Decimal
      Dim result As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT IMPORTE_MAXIMO_TIQUE_FACTURA_B FROM TABLA_CONSTANTES", cn)
            result = CType(cmd.ExecuteScalar, Decimal)
         End Using
      End Using
      Return result
   End Function
   Public Shared Sub UPDATE_IMPORTE_MAXIMO_TIQUE_FACTURA_A(ByVal trs As SqlTransaction, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET IMPORTE_MAXIMO_TIQUE_FACTURA_A = @IMPORTE_MAXIMO_TIQUE_FACTURA_A", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@IMPORTE_MAXIMO_TIQUE_FACTURA_A", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   Public Shared Function SELECT_IMPORTE_MAXIMO_TIQUE_FACTURA_A() As Decimal
      Dim result As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT IMPORTE_MAXIMO_TIQUE_FACTURA_A FROM TABLA_CONSTANTES", cn)
            result = CType(cmd.ExecuteScalar, Decimal)
         End Using
      End Using
      Return result
   End Function

   Public Shared Sub UPDATE_IMPORTE_PROHIBIDO_PUNTO_VENTA_MINORISTA(ByVal trs As SqlTransaction, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET IMPORTE_PROHIBIDO_PUNTO_VENTA_MINORISTA = @IMPORTE_PROHIBIDO_PUNTO_VENTA_MINORISTA", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@IMPORTE_PROHIBIDO_PUNTO_VENTA_MINORISTA", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   Public Shared Function SELECT_IMPORTE_PROHIBIDO_PUNTO_VENTA_MINORISTA() As Decimal
      Dim result As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT IMPORTE_PROHIBIDO_PUNTO_VENTA_MINORISTA FROM TABLA_CONSTANTES", cn)
            result = CType(cmd.ExecuteScalar, Decimal)
         End Using
      End Using
      Return result
   End Function

   Public Shared Sub UPDATE_PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO(ByVal trs As SqlTransaction, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO = @PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   ''' <summary>
   ''' CREATE seeds this column with 5. The column is MONEY, so a fractional percentage such as 3.5
   ''' is stored as given rather than rounded to a whole number.
   ''' </summary>
   Public Shared Sub UPDATE_PERCEPCION_IIBB_MISIONES_PORCENTAJE_NO_INSCRIPTO(ByVal trs As SqlTransaction, ByVal valor As Object)
      Using cmd As New SqlCommand("UPDATE TABLA_CONSTANTES SET PERCEPCION_IIBB_MISIONES_PORCENTAJE_NO_INSCRIPTO = @PERCEPCION_IIBB_MISIONES_PORCENTAJE_NO_INSCRIPTO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@PERCEPCION_IIBB_MISIONES_PORCENTAJE_NO_INSCRIPTO", valor)
         cmd.ExecuteNonQuery()
      End Using
   End Sub
   Public Shared Function SELECT_PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO() As Decimal
      Dim result As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT PERCEPCION_IIBB_MISIONES_IMPORTE_MINIMO FROM TABLA_CONSTANTES", cn)
            result = CType(cmd.ExecuteScalar, Decimal)
         End Using
      End Using
      Return result
   End Function
   ''' <summary>
   ''' Returns the stored number as a Decimal with no scaling; for the seeded value it returns 5,
   ''' not 0.05.
   ''' </summary>
   Public Shared Function SELECT_PERCEPCION_IIBB_MISIONES_PORCENTAJE_NO_INSCRIPTO() As Decimal
      Dim result As Decimal
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmd As New SqlCommand("SELECT PERCEPCION_IIBB_MISIONES_PORCENTAJE_NO_INSCRIPTO FROM TABLA_CONSTANTES", cn)
            result = CType(cmd.ExecuteScalar, Decimal)
         End Using
      End Using
      Return result
   End Function
End Class
