' Stand-in for SQL Server: one client connection. TDS 7.4 as Mono's SqlClient sends it: prelogin (no
' encryption), login7, SQL batches, RPC sp_executesql, transaction requests, attention, and MARS (SMP sessions that
' share this connection's single MariaDB session and transaction).
Imports System.IO
Imports System.Net.Sockets
Imports MySqlConnector

Class Conexion

  Private Class Sesion
    Public Sid As Integer = -1, Crudo As New List(Of Byte), Mensaje As New MemoryStream, Tipo As Byte, Reset As Boolean
    Public Enviados As UInteger, Recibidos As UInteger
  End Class

  Private Shared ReadOnly Colacion As Byte() = {&H9, &H4, &HD0, &H0, &H34}
  Private Shared ultimaTransaccion As Long
  Private ReadOnly sock As Socket, red As NetworkStream
  Private ReadOnly sesiones As New Dictionary(Of Integer, Sesion)
  Private mars As Boolean, tamPaquete As Integer = 4096
  Private baseInicial As String = "master", trsActual As Long
  Private ReadOnly deshacer As New List(Of String) ' undoes the DDL of the open transaction, as SQL Server rolls it back
  Friend BaseActual As String = "master"
  Friend Db As MySqlConnection

  Sub New(s As Socket)
    sock = s : red = New NetworkStream(s, True)
  End Sub

  Sub Atender()
    Dim unica As New Sesion
    Try
      Do
        Dim h = Leer(1)
        If h Is Nothing Then Exit Do
        If mars AndAlso h(0) = &H53 Then
          Dim r = Leer(15), sid = BitConverter.ToUInt16(r, 1), largo = BitConverter.ToInt32(r, 3)
          Dim datos = If(largo > 16, Leer(largo - 16), New Byte() {})
          Select Case r(0)
            Case 1 : sesiones(sid) = New Sesion With {.Sid = sid}
            Case 4 : sesiones.Remove(sid)
            Case 8
              Dim s = sesiones(sid)
              s.Recibidos += 1UI
              s.Crudo.AddRange(datos)
              While s.Crudo.Count >= 8 AndAlso s.Crudo.Count >= s.Crudo(2) * 256 + s.Crudo(3)
                Dim n = s.Crudo(2) * 256 + s.Crudo(3), pk = s.Crudo.GetRange(0, n).ToArray()
                s.Crudo.RemoveRange(0, n)
                Paquete(s, pk(0), pk(1), pk, 8)
              End While
              If s.Mensaje.Length > 0 Then Smp(s, 2, Nothing) ' ACK: widen the client's window for long requests
          End Select
        Else
          Dim r = Leer(7), largo = r(1) * 256 + r(2)
          Paquete(unica, h(0), r(0), Leer(largo - 8), 0)
        End If
      Loop
    Catch ex As Exception
      If Not TypeOf ex Is IOException AndAlso Not TypeOf ex Is ObjectDisposedException Then Console.WriteLine(ex.ToString())
    Finally
      red.Dispose()
      If trsActual <> 0 Then Revertir()
      If Db IsNot Nothing Then Db.Dispose()
    End Try
  End Sub

  Private Function Leer(n As Integer) As Byte()
    Dim b(n - 1) As Byte, p = 0
    While p < n
      Dim k = red.Read(b, p, n - p)
      If k <= 0 Then Return Nothing
      p += k
    End While
    Return b
  End Function

  ' One TDS packet of a session: gathered until end of message, then served.
  Private Sub Paquete(s As Sesion, tipo As Byte, estado As Byte, datos As Byte(), desde As Integer)
    If datos Is Nothing Then Throw New IOException("closed")
    If s.Mensaje.Length = 0 Then s.Tipo = tipo : s.Reset = (estado And &H8) <> 0
    s.Mensaje.Write(datos, desde, datos.Length - desde)
    If (estado And 1) = 0 Then Return
    Dim m = s.Mensaje.ToArray()
    s.Mensaje.SetLength(0)
    Dim o As New Salida
    If s.Reset Then Reiniciar(o)
    Select Case s.Tipo
      Case &H12 : PreLogin(s, m) : Return
      Case &H10 : If Not Login(o, m) Then Enviar(s, o) : sock.Close() : Return
      Case 1 : Ejecutar(o, Encoding.Unicode.GetString(m, BitConverter.ToInt32(m, 0), m.Length - BitConverter.ToInt32(m, 0)), Nothing, False)
      Case 3 : Rpc(o, m)
      Case &HE : Transaccion(o, m)
      ' This loop serves one message at a time, so an attention is read only after the previous
      ' request has been answered and cancels nothing here; SQL Server stops the running request.
      Case 6 : o.Done(&HFD, &H20, 0, 0)
      Case Else : o.Err(50000, 16, "TDS message type " & s.Tipo & " is not supported by the stand-in.") : o.Done(&HFD, 2, 0, 0)
    End Select
    Enviar(s, o)
  End Sub

  ' A reused pooled connection: roll back what was left open and go back to the login's database.
  Private Sub Reiniciar(o As Salida)
    ' A reset here only rolls back and returns to the login's database; SQL Server also drops
    ' temporary tables and restores session options, which here stay in the MariaDB session.
    If trsActual <> 0 Then Revertir()
    If BaseActual <> baseInicial Then Sql("USE `" & baseInicial & "`") : BaseActual = baseInicial
    o.Env(18, New Byte() {0}, New Byte() {0})
  End Sub

  Private Sub Revertir()
    Sql("ROLLBACK")
    trsActual = 0
    For k = deshacer.Count - 1 To 0 Step -1
      Try
        Sql(deshacer(k))
      Catch ex As MySqlException
      End Try
    Next
    deshacer.Clear()
  End Sub

  Private Sub PreLogin(s As Sesion, m As Byte())
    Dim p = 0, pideMars = False
    While p < m.Length AndAlso m(p) <> &HFF
      If m(p) = 4 Then pideMars = m(m(p + 1) * 256 + m(p + 2)) <> 0
      p += 5
    End While
    ' VERSION 11.0, ENCRYPTION not supported, INSTOPT, MARS
    Dim o As New Salida
    o.B(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 11, 0, &HC, &H38, 0, 0, 2, 0, CByte(If(pideMars, 1, 0)))
    Enviar(s, o, 4)
    mars = pideMars
  End Sub

  Private Function Login(o As Salida, m As Byte()) As Boolean
    Dim texto = Function(pos As Integer) Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, pos), BitConverter.ToUInt16(m, pos + 2) * 2)
    tamPaquete = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(m, 8)))
    Dim usuario = texto(40), base = texto(68)
    Dim clave = New Byte(BitConverter.ToUInt16(m, 46) * 2 - 1) {}
    For i = 0 To clave.Length - 1
      Dim b = m(BitConverter.ToUInt16(m, 44) + i) Xor &HA5
      clave(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
    Next
    ' Only the one login named in the settings is accepted, not SQL Server's own logins.
    If usuario <> Ajuste("STANDIN_LOGIN", "sa") OrElse Encoding.Unicode.GetString(clave) <> Ajuste("STANDIN_PASSWORD", "") Then
      o.Err(18456, 14, "Login failed for user '" & usuario & "'.") : o.Done(&HFD, 2, 0, 0)
      Return False
    End If
    Db = New MySqlConnection("Server=127.0.0.1;Port=" & Ajuste("STANDIN_MARIADB_PORT", "14331") & ";User ID=" & Ajuste("STANDIN_MARIADB_USER", "root") &
      ";Password=" & Ajuste("STANDIN_MARIADB_PASSWORD", "") & ";Pooling=false;AllowUserVariables=true;DefaultCommandTimeout=0;TreatTinyAsBoolean=true;ConvertZeroDateTime=true")
    Db.Open()
    Sql("CREATE DATABASE IF NOT EXISTS master; SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_BACKSLASH_ESCAPES'); SET SESSION TRANSACTION ISOLATION LEVEL READ COMMITTED")
    If base = "" Then base = "master"
    Try
      Sql("USE `" & base.Replace("`", "``") & "`")
    Catch ex As MySqlException
      o.Err(4060, 11, "Cannot open database """ & base & """ requested by the login. The login failed.")
      o.Err(18456, 14, "Login failed for user '" & usuario & "'.") : o.Done(&HFD, 2, 0, 0)
      Return False
    End Try
    baseInicial = base : BaseActual = base
    o.Env(1, Salida.BVarBytes(base), Salida.BVarBytes("master"))
    o.Env(7, New Byte() {5, 9, 4, &HD0, 0, &H34}, New Byte() {0})
    Dim ack As New Salida
    ack.B(1, &H74, 0, 0, 4) : ack.BVar("Microsoft SQL Server") : ack.B(11, 0, &HC, &H38)
    o.B(&HAD) : o.U16(CInt(ack.M.Length)) : o.B(ack.M.ToArray())
    o.Env(4, Salida.BVarBytes(tamPaquete.ToString()), Salida.BVarBytes("4096"))
    o.Done(&HFD, 0, 0, 0)
    Return True
  End Function

  Friend Sub Sql(texto As String)
    Using c As New MySqlCommand(texto, Db)
      c.ExecuteNonQuery()
    End Using
  End Sub

  ' RPC: sp_executesql (proc id 10) with its statement, declarations and values.
  Private Sub Rpc(o As Salida, m As Byte())
    Dim p = BitConverter.ToInt32(m, 0), largo = BitConverter.ToUInt16(m, p), nombre = "sp_executesql"
    p += 2
    If largo = &HFFFF Then
      If BitConverter.ToUInt16(m, p) <> 10 Then nombre = "proc " & BitConverter.ToUInt16(m, p)
      p += 2
    Else
      nombre = Encoding.Unicode.GetString(m, p, largo * 2) : p += largo * 2
    End If
    p += 2
    Dim valores As New List(Of KeyValuePair(Of String, Literal))
    Try
      While p < m.Length
        Dim n = m(p), nom = Encoding.Unicode.GetString(m, p + 1, n * 2)
        p += 1 + n * 2
        Dim porDefecto = (m(p) And 2) <> 0
        p += 1
        Dim v = Literal.Leer(m, p)
        valores.Add(New KeyValuePair(Of String, Literal)(nom, If(porDefecto, Nothing, v)))
      End While
    Catch ex As Exception
      o.Err(50000, 16, "Parameter not understood by the stand-in: " & ex.Message) : o.Done(&HFE, 2, 0, 0) : Return
    End Try
    ' Only sp_executesql, called by name or by procedure id 10, is served; any other procedure
    ' gets error 2812 here instead of being run.
    If Not nombre.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse valores.Count = 0 Then
      o.Err(2812, 16, "Could not find stored procedure '" & nombre & "'.") : o.Done(&HFE, 2, 0, 0) : Return
    End If
    Dim prm As New Dictionary(Of String, Literal)(StringComparer.OrdinalIgnoreCase)
    For i = 2 To valores.Count - 1
      prm(valores(i).Key.Trim().TrimStart("@"c)) = valores(i).Value
    Next
    Dim texto = valores(0).Value.Texto
    Ejecutar(o, texto.Substring(1, texto.Length - 2).Replace("''", "'"), prm, True)
  End Sub

  Private Sub Transaccion(o As Salida, m As Byte())
    Dim p = BitConverter.ToInt32(m, 0)
    Try
      Select Case BitConverter.ToUInt16(m, p)
        Case 5
          Sql("START TRANSACTION")
          trsActual = Threading.Interlocked.Increment(ultimaTransaccion)
          o.Env(8, Salida.Var(BitConverter.GetBytes(trsActual)), New Byte() {0})
        Case 7, 8
          Dim confirmar = BitConverter.ToUInt16(m, p) = 7
          o.Env(CByte(If(confirmar, 9, 10)), New Byte() {0}, Salida.Var(BitConverter.GetBytes(trsActual)))
          If confirmar Then Sql("COMMIT") : trsActual = 0 : deshacer.Clear() Else Revertir()
        Case Else
          o.Err(50000, 16, "Transaction request not supported by the stand-in.") : o.Done(&HFD, 2, 0, 0) : Return
      End Select
      o.Done(&HFD, 0, 0, 0)
    Catch ex As MySqlException
      o.Err(Numero(ex), 16, ex.Message) : o.Done(&HFD, 2, 0, 0)
    End Try
  End Sub

  Private Shared Function Numero(ex As MySqlException) As Integer
    ' Only these five MariaDB numbers are mapped; every other MariaDB failure reaches the client
    ' as 50000.
    Select Case ex.Number
      Case 1062 : Return 2627
      Case 1146 : Return 208
      Case 1054 : Return 207
      Case 1050 : Return 2714
      Case 1205 : Return 1222
      Case Else : Return 50000
    End Select
  End Function

  ' Runs a T-SQL text: translated statement by statement, each result sent as SQL Server would.
  Private Sub Ejecutar(o As Salida, tsql As String, prm As Dictionary(Of String, Literal), rpc As Boolean)
    Dim fin As Byte = If(rpc, CByte(&HFF), CByte(&HFD))
    Try
      Dim sentencias = New Traductor(Me, prm).Traducir(tsql)
      For k = 0 To sentencias.Count - 1
        Dim st = sentencias(k), mas = If(k < sentencias.Count - 1 AndAlso Not rpc, 1, 0)
        If st.Sql Is Nothing Then o.Done(fin, mas, 0, 0) : Continue For
        Using c As New MySqlCommand(st.Sql, Db), r = c.ExecuteReader()
          If r.FieldCount > 0 Then
            Dim filas As New Salida, n = Resultado(filas, r)
            o.B(filas.M.ToArray()) : o.Done(fin, mas Or &H10, &HC1, n)
          Else
            r.Close()
            If st.Usar IsNot Nothing Then o.Env(1, Salida.BVarBytes(st.Usar), Salida.BVarBytes(BaseActual)) : BaseActual = st.Usar
            If Not st.Ddl Then o.Done(fin, mas Or &H10, st.Comando, r.RecordsAffected) : Continue For
            ' MariaDB commits before and after DDL: the rest of the client's transaction goes on in a new one.
            Traductor.Olvidar() : o.Done(fin, mas, 0, 0)
            If trsActual <> 0 Then Sql("START TRANSACTION")
            If trsActual <> 0 AndAlso st.Deshacer IsNot Nothing Then deshacer.Add(st.Deshacer)
          End If
        End Using
      Next
      ' No RETURNVALUE tokens are sent, only a status of 0, so OUTPUT parameters get no values
      ' back, unlike in SQL Server.
      If rpc Then o.B(&H79) : o.I32(0) : o.Done(&HFE, 0, 0, 0)
    Catch ex As Exception
      Console.WriteLine("Error: " & ex.Message & vbLf & "  in: " & tsql)
      ' Any error ends the batch at the failing statement, so later statements never run; in SQL
      ' Server many errors end only their own statement.
      o.Err(If(TypeOf ex Is MySqlException, Numero(ex), If(TypeOf ex Is TraduccionException, CType(ex, TraduccionException).Numero, 50000)), 16, ex.Message)
      o.Done(If(rpc, CByte(&HFE), fin), 2, 0, 0)
    End Try
  End Sub

  ' COLMETADATA and ROWs of one result; the column types as SQL Server declares them.
  Private Shared Function Resultado(o As Salida, r As MySqlDataReader) As Long
    Dim n = r.FieldCount, filas As New List(Of Object())
    Dim esquema = r.GetSchemaTable()
    ' Every row is held in memory before anything is written, because the type declared for a
    ' computed column depends on all its values; SQL Server streams rows.
    While r.Read()
      Dim f(n - 1) As Object
      r.GetValues(f)
      filas.Add(f)
    End While
    Dim tipos(n - 1) As Char, escalas(n - 1) As Byte
    o.B(&H81) : o.U16(n)
    For i = 0 To n - 1
      Dim t = r.GetFieldType(i), j = i, calculada = String.IsNullOrEmpty(TryCast(esquema.Rows(i)("BaseColumnName"), String))
      ' So the declared type follows the data here: a computed bigint column holding 3 and 5 is
      ' declared int, while one holding 3000000000 is declared bigint.
      Dim cabe = Function() calculada AndAlso filas.All(Function(f) IsDBNull(f(j)) OrElse (CDec(f(j)) >= Integer.MinValue AndAlso CDec(f(j)) <= Integer.MaxValue AndAlso CDec(f(j)) = Decimal.Truncate(CDec(f(j)))))
      escalas(i) = CByte(Math.Min(10, If(IsDBNull(esquema.Rows(i)("NumericScale")), 0, CInt(esquema.Rows(i)("NumericScale")))))
      Select Case Type.GetTypeCode(t)
        Case TypeCode.Boolean : tipos(i) = "b"c
        Case TypeCode.Byte : tipos(i) = "1"c
        Case TypeCode.SByte, TypeCode.Int16 : tipos(i) = "2"c
        Case TypeCode.UInt16, TypeCode.Int32 : tipos(i) = "4"c
        Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64 : tipos(i) = If(cabe(), "4"c, "8"c) ' COUNT(*), MAX(x)+1: int
        Case TypeCode.Decimal : tipos(i) = If(escalas(i) = 0 AndAlso cabe(), "4"c, "m"c)             ' SUM(int): int
        Case TypeCode.Single : tipos(i) = "f"c
        Case TypeCode.Double : tipos(i) = "d"c
        Case TypeCode.DateTime : tipos(i) = "t"c
        Case Else : tipos(i) = If(t Is GetType(Byte()), "x"c, "s"c)
      End Select
      o.I32(0) : o.U16(1)
      Select Case tipos(i)
        Case "b"c : o.B(&H68, 1)
        Case "1"c, "2"c, "4"c, "8"c : o.B(&H26, CByte(Val(tipos(i))))
        Case "f"c : o.B(&H6D, 4)
        Case "d"c : o.B(&H6D, 8)
        ' Every decimal is declared with precision 38 and a scale of at most 10, not the column's
        ' own, and Valor rounds each value to that scale.
        Case "m"c : o.B(&H6A, 17, 38, escalas(i))
        Case "t"c : o.B(&H6F, 8)
        Case "x"c : o.B(&HA5, &HFF, &HFF)
        Case Else : o.B(&HE7, &HFF, &HFF) : o.B(Colacion)
      End Select
      o.BVar(r.GetName(i))
    Next
    For Each f In filas
      o.B(&HD1)
      For i = 0 To n - 1
        o.Valor(tipos(i), escalas(i), f(i))
      Next
    Next
    Return filas.Count
  End Function

  ' Splits a response into TDS packets (type 4), each in an SMP DATA header when MARS is on.
  Private Sub Enviar(s As Sesion, o As Salida, Optional tipo As Byte = 4)
    Dim datos = o.M.ToArray(), p = 0, id = 1
    Do
      Dim n = Math.Min(tamPaquete - 8, datos.Length - p)
      Dim pk(n + 7) As Byte
      pk(0) = tipo : pk(1) = CByte(If(p + n >= datos.Length, 1, 0)) : pk(2) = CByte((n + 8) >> 8) : pk(3) = CByte((n + 8) And 255) : pk(6) = CByte(id And 255)
      Array.Copy(datos, p, pk, 8, n)
      If s.Sid >= 0 Then Smp(s, 8, pk) Else red.Write(pk, 0, pk.Length)
      p += n : id += 1
    Loop While p < datos.Length
  End Sub

  Private Sub Smp(s As Sesion, bandera As Byte, datos As Byte())
    Dim n = If(datos Is Nothing, 0, datos.Length), h(15 + n) As Byte
    h(0) = &H53 : h(1) = bandera
    BitConverter.GetBytes(CUShort(s.Sid)).CopyTo(h, 2)
    BitConverter.GetBytes(16 + n).CopyTo(h, 4)
    BitConverter.GetBytes(If(bandera = 8, s.Enviados, s.Enviados - 1UI)).CopyTo(h, 8)
    BitConverter.GetBytes(s.Recibidos + 4UI).CopyTo(h, 12)
    If bandera = 8 Then s.Enviados += 1UI
    If n > 0 Then Array.Copy(datos, 0, h, 16, n)
    red.Write(h, 0, h.Length)
  End Sub

End Class
