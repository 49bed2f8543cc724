' Tests of the SQL Server stand-in (stubs/SqlServerStandIn): Mono's SqlClient against it, the work done by MariaDB.
' Settings (port, login, password) from stubs/sqlserver-standin.conf or environment variables of the same name.
Public Class StandInTests

  Private Shared Function Ajuste(nombre As String) As String
    If Environment.GetEnvironmentVariable(nombre) <> "" Then Return Environment.GetEnvironmentVariable(nombre)
    Dim dir = AppDomain.CurrentDomain.BaseDirectory
    Do Until IO.File.Exists(IO.Path.Combine(dir, "stubs", "sqlserver-standin.conf"))
      dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
    Loop
    Return IO.File.ReadAllLines(IO.Path.Combine(dir, "stubs", "sqlserver-standin.conf")).First(Function(l) l.StartsWith(nombre & "=")).Substring(nombre.Length + 1)
  End Function

  ' The connection string as TelvoRo's mDB.CADENA_CONEXION_SQLSERVER builds it.
  Private Shared Function Cadena(base As String, Optional clave As String = Nothing) As String
    Return "Data Source=" & Ajuste("STANDIN_ADDRESS") & "," & Ajuste("STANDIN_PORT") & "; Initial Catalog = " & base & "; MultipleActiveResultSets=True; User ID =" &
      Ajuste("STANDIN_LOGIN") & "; Password =" & If(clave, Ajuste("STANDIN_PASSWORD"))
  End Function

  Private Shared Function Abrir() As SqlConnection
    Using cn As New SqlConnection(Cadena("master"))
      cn.Open()
      Dim cmd As New SqlCommand("SELECT COUNT(*) FROM DBO.SYSDATABASES WHERE NAME = @NAME", cn)
      cmd.Parameters.AddWithValue("@NAME", "STANDIN_PRUEBAS")
      If CInt(cmd.ExecuteScalar()) = 0 Then
        Call New SqlCommand("CREATE DATABASE [STANDIN_PRUEBAS] ON PRIMARY (NAME = [STANDIN_PRUEBAS], FILENAME = 'D:\Data\STANDIN_PRUEBAS.mdf', SIZE = 3072KB, MAXSIZE = UNLIMITED, FILEGROWTH = 1024KB) " &
                            "LOG ON (NAME = [STANDIN_PRUEBAS_log], FILENAME = 'D:\Data\STANDIN_PRUEBAS_log.ldf', SIZE = 1024KB, MAXSIZE = 2048GB, FILEGROWTH = 10%)", cn).ExecuteNonQuery()
        Call New SqlCommand("ALTER DATABASE [STANDIN_PRUEBAS] SET COMPATIBILITY_LEVEL = 100", cn).ExecuteNonQuery()
      End If
    End Using
    Dim r As New SqlConnection(Cadena("STANDIN_PRUEBAS"))
    r.Open()
    Return r
  End Function

  <Fact>
  Public Sub UnaClaveErradaNoAbre()
    Using cn As New SqlConnection(Cadena("master", "otra"))
      Assert.Throws(Of SqlException)(Sub() cn.Open())
    End Using
  End Sub

  <Fact>
  Public Sub TablaConTodosLosTiposEnUnaTransaccionConLectorAbierto()
    Using cn = Abrir()
      Dim trs = cn.BeginTransaction()
      Call New SqlCommand("CREATE TABLE PRUEBA_TIPOS (REGISTRO_CUIT INT NOT NULL, REGISTRO INTEGER NOT NULL, TIPO TINYINT, RENGLON SMALLINT, GRANDE BIGINT, ANULADO BIT, " &
        "IMPORTE MONEY, CANTIDAD DECIMAL, PESO REAL, FACTOR FLOAT, FECHA DATETIME, DIA DATE, NOMBRE NVARCHAR(50), LETRA CHAR(1), DETALLES NVARCHAR(MAX), FORMATO XML, " &
        "LOGOTIPO IMAGE CONSTRAINT PK_PRUEBA_TIPOS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, REGISTRO))", trs.Connection, trs).ExecuteNonQuery()
      Call New SqlCommand("CREATE INDEX IX_FECHA ON PRUEBA_TIPOS (FECHA)", trs.Connection, trs).ExecuteNonQuery()
      Dim fecha = New Date(2024, 1, 15, 10, 30, 0)
      For r = 1 To 3
        Dim cmd As New SqlCommand("INSERT INTO dbo.PRUEBA_TIPOS (REGISTRO_CUIT, REGISTRO, TIPO, RENGLON, GRANDE, ANULADO, IMPORTE, CANTIDAD, PESO, FACTOR, FECHA, DIA, NOMBRE, LETRA, DETALLES, FORMATO, LOGOTIPO) " &
          "VALUES (@REGISTRO_CUIT, @REGISTRO, @TIPO, @RENGLON, @GRANDE, @ANULADO, @IMPORTE, @CANTIDAD, @PESO, @FACTOR, @FECHA, @DIA, @NOMBRE, @LETRA, @DETALLES, @FORMATO, @LOGOTIPO)", trs.Connection, trs)
        With cmd.Parameters
          .AddWithValue("@REGISTRO_CUIT", 7) : .AddWithValue("REGISTRO", r) : .AddWithValue("@TIPO", CByte(200 + r)) : .AddWithValue("@RENGLON", CShort(r))
          .AddWithValue("@GRANDE", 5000000000L) : .AddWithValue("@ANULADO", r = 2) : .AddWithValue("@IMPORTE", 1234.5678D * r) : .AddWithValue("@CANTIDAD", 3D)
          .AddWithValue("@PESO", 1.5F) : .AddWithValue("@FACTOR", 0.25R) : .AddWithValue("@FECHA", fecha.AddDays(r)) : .AddWithValue("@DIA", "20240115")
          .AddWithValue("@NOMBRE", If(r = 3, CObj(DBNull.Value), "Ñandú o'Higgins " & r)) : .AddWithValue("@LETRA", DayOfWeek.Monday)
          .AddWithValue("@DETALLES", New String("x"c, 9000)) : .AddWithValue("@FORMATO", "<a/>") : .AddWithValue("@LOGOTIPO", New Byte() {1, 2, 3, CByte(r)})
        End With
        Assert.Equal(1, cmd.ExecuteNonQuery())
      Next
      ' A reader stays open on the connection while other commands run in the same transaction (MARS).
      Dim dr = New SqlCommand("SELECT * FROM prueba_tipos WHERE registro_cuit = 7 ORDER BY REGISTRO", trs.Connection, trs).ExecuteReader()
      Assert.True(dr.Read())
      Assert.Equal(CByte(201), dr("tipo")) : Assert.Equal(CShort(1), dr("RENGLON")) : Assert.Equal(5000000000L, dr("GRANDE")) : Assert.Equal(False, dr("ANULADO"))
      Assert.Equal(1234.5678D, dr("IMPORTE")) : Assert.Equal(3D, dr("CANTIDAD")) : Assert.Equal(1.5F, dr("PESO")) : Assert.Equal(0.25R, dr("FACTOR"))
      Assert.Equal(fecha.AddDays(1), dr("FECHA")) : Assert.Equal(New Date(2024, 1, 15), dr("DIA")) : Assert.Equal("Ñandú o'Higgins 1", dr("NOMBRE"))
      Assert.Equal("1", dr("LETRA")) : Assert.Equal(9000, dr("DETALLES").ToString().Length) : Assert.Equal(New Byte() {1, 2, 3, 1}, dr("LOGOTIPO"))
      Dim upd As New SqlCommand("UPDATE PRUEBA_TIPOS SET IMPORTE = IMPORTE + 1 WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE = 'ÑANDÚ O''HIGGINS 2 '", trs.Connection, trs)
      upd.Parameters.AddWithValue("@REGISTRO_CUIT", 7)
      Assert.Equal(1, upd.ExecuteNonQuery())
      Assert.True(dr.Read())
      Assert.Equal(True, dr("ANULADO"))
      dr.Close()
      Dim escalar = Function(sql As String) New SqlCommand(sql, trs.Connection, trs).ExecuteScalar()
      Assert.Equal(3, escalar("SELECT COUNT(*) FROM PRUEBA_TIPOS"))
      Assert.Null(escalar("SELECT NOMBRE FROM PRUEBA_TIPOS WHERE REGISTRO = 99"))
      Assert.Equal(DBNull.Value, escalar("SELECT NOMBRE FROM PRUEBA_TIPOS WHERE REGISTRO = 3"))
      Assert.Equal(4, escalar("SELECT ISNULL(MAX(REGISTRO), 0) + 1 FROM PRUEBA_TIPOS WHERE REGISTRO_CUIT = 7"))
      Assert.Equal(2, New SqlCommand("DELETE PRUEBA_TIPOS WHERE REGISTRO > 1", trs.Connection, trs).ExecuteNonQuery())
      trs.Rollback()
      Assert.Equal(DBNull.Value, New SqlCommand("SELECT OBJECT_ID('PRUEBA_TIPOS')", cn).ExecuteScalar())
    End Using
  End Sub

  <Fact>
  Public Sub TraduceLasFormasDeTSqlDelPrograma()
    Using cn = Abrir()
      Dim t As New DataTable
      Using da As New SqlDataAdapter("SELECT TOP 1" & "ISNULL(RIGHT('00000' + LTRIM(STR(@N)), 5), '') + '-' + 'A' AS NUMERO, LTRIM(STR(12.6)) + ' - ' + N'√' AS TEXTO, @N + 1 AS SUMA, " &
          "CONVERT(NVARCHAR, 42) + 'x' AS CONV, CAST('7' AS INT) AS ENTERO, LEN('abc  ') AS LARGO, ISNUMERIC('12') AS NUM, YEAR('20240115') AS ANIO, MONTH(@F) AS MES, " &
          "CASE WHEN 'abc' = 'ABC ' THEN 1 ELSE 0 END AS IGUALES", cn)
        da.SelectCommand.Parameters.AddWithValue("@N", 42)
        da.SelectCommand.Parameters.AddWithValue("@F", New Date(2024, 3, 1))
        da.Fill(t)
      End Using
      Dim f = t.Rows(0)
      Assert.Equal({"00042-A", "13 - √", "43", "42x", "7", "3", "1", "2024", "3", "1"}, t.Columns.Cast(Of DataColumn).Select(Function(c) f(c).ToString()).ToArray())
      Assert.Equal(GetType(Integer), t.Columns("SUMA").DataType)
      Assert.Equal(0, New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'NO_EXISTE'", cn).ExecuteScalar())
    End Using
  End Sub

End Class
