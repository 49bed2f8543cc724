' Stand-in for SQL Server: the TDS tokens the stand-in answers with, and the RPC parameter values it reads.
Imports System.IO
Imports System.Globalization

Class Salida

  Public M As New MemoryStream

  Sub B(ParamArray v As Byte())
    M.Write(v, 0, v.Length)
  End Sub

  Sub U16(v As Integer)
    B(CByte(v And 255), CByte((v >> 8) And 255))
  End Sub

  Sub I32(v As Integer)
    B(BitConverter.GetBytes(v))
  End Sub

  Sub BVar(s As String)
    B(BVarBytes(s))
  End Sub

  Shared Function BVarBytes(s As String) As Byte()
    Return New Byte() {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
  End Function

  Shared Function Var(v As Byte()) As Byte()
    Return New Byte() {CByte(v.Length)}.Concat(v).ToArray()
  End Function

  Sub Done(token As Byte, estado As Integer, comando As Integer, cuenta As Long)
    B(token) : U16(estado) : U16(comando) : B(BitConverter.GetBytes(cuenta))
  End Sub

  Sub Err(numero As Integer, clase As Byte, mensaje As String)
    Dim t As New Salida
    t.I32(numero) : t.B(1, clase) : t.U16(mensaje.Length) : t.B(Encoding.Unicode.GetBytes(mensaje)) : t.BVar("STANDIN") : t.BVar("") : t.I32(1)
    B(&HAA) : U16(CInt(t.M.Length)) : B(t.M.ToArray())
  End Sub

  Sub Env(tipo As Byte, nuevo As Byte(), viejo As Byte())
    B(&HE3) : U16(1 + nuevo.Length + viejo.Length) : B(tipo) : B(nuevo) : B(viejo)
  End Sub

  ' One value of a ROW in the column type chosen by Conexion.Resultado.
  Sub Valor(tipo As Char, escala As Byte, v As Object)
    Dim nulo = IsDBNull(v) OrElse v Is Nothing
    Select Case tipo
      Case "s"c, "x"c
        If nulo Then B(BitConverter.GetBytes(-1L)) : Return
        Dim d = If(tipo = "x"c, CType(v, Byte()), Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture)))
        B(BitConverter.GetBytes(CLng(d.Length)))
        If d.Length > 0 Then I32(d.Length) : B(d)
        I32(0)
      Case Else
        If nulo Then B(0) : Return
        Select Case tipo
          Case "b"c : B(1, CByte(If(CBool(v), 1, 0)))
          Case "1"c : B(1, CByte(v))
          Case "2"c : B(2) : B(BitConverter.GetBytes(CShort(v)))
          Case "4"c : B(4) : B(BitConverter.GetBytes(CInt(v)))
          Case "8"c : B(8) : B(BitConverter.GetBytes(CLng(v)))
          Case "f"c : B(4) : B(BitConverter.GetBytes(CSng(v)))
          Case "d"c : B(8) : B(BitConverter.GetBytes(CDbl(v)))
          Case "t"c
            Dim f = CDate(v), dias = (f.Date - New Date(1900, 1, 1)).Days, tics = CLng(Math.Round(f.TimeOfDay.Ticks * 3D / 100000D))
            If tics >= 25920000 Then dias += 1 : tics = 0
            B(8) : I32(dias) : I32(CInt(tics))
          Case "m"c
            ' With the scale capped at 10 by Conexion.Resultado, a DECIMAL(20,12) value of
            ' 0.123456789012 goes out as 0.1234567890, where SQL Server keeps the column's scale.
            Dim d = Decimal.Round(CDec(v), escala), u = Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, escala))), bits = Decimal.GetBits(u)
            B(17, CByte(If(d < 0, 0, 1))) : I32(bits(0)) : I32(bits(1)) : I32(bits(2)) : I32(0)
        End Select
    End Select
  End Sub

End Class

' A parameter value as MariaDB text: Tipo S (string literal), N (number), L (other literal: date, binary, NULL).
Class Literal

  Public Tipo As Char, Texto As String

  Sub New(tipo As Char, texto As String)
    Me.Tipo = tipo : Me.Texto = texto
  End Sub

  Shared Function Cadena(s As String) As Literal
    Return New Literal("S"c, "'" & s.Replace("'", "''") & "'")
  End Function

  Shared Function Numero(v As Object) As Literal
    Return New Literal("N"c, Convert.ToString(v, CultureInfo.InvariantCulture))
  End Function

  Shared Function Fecha(f As Date) As Literal
    Return New Literal("L"c, "'" & f.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) & "'")
  End Function

  ' TYPE_INFO and value of one RPC parameter, from position p (moved past it). Nothing marks NULL.
  Shared Function Leer(m As Byte(), ByRef p As Integer) As Literal
    Dim t = m(p), n As Integer
    p += 1
    Select Case t
      Case &H26, &H68, &H6D, &H6E, &H6F, &H24 ' INTN BITN FLTN MONEYN DATETIMEN GUID
        n = m(p + 1) : p += 2
        If n = 0 Then Return Nulo()
        Dim v = m.Skip(p).Take(n).ToArray()
        p += n
        Select Case t
          Case &H26 : Return Numero(If(n = 1, CObj(v(0)), If(n = 2, CObj(BitConverter.ToInt16(v, 0)), If(n = 4, CObj(BitConverter.ToInt32(v, 0)), BitConverter.ToInt64(v, 0)))))
          Case &H68 : Return Numero(If(v(0) = 0, 0, 1))
          Case &H6D : Return New Literal("N"c, If(n = 4, BitConverter.ToSingle(v, 0).ToString("R", CultureInfo.InvariantCulture), BitConverter.ToDouble(v, 0).ToString("R", CultureInfo.InvariantCulture)))
          Case &H6E : Return Numero(If(n = 4, BitConverter.ToInt32(v, 0), (CLng(BitConverter.ToInt32(v, 0)) << 32) Or BitConverter.ToUInt32(v, 4)) / 10000D)
          Case &H6F
            If n = 4 Then Return Fecha(New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2)))
            Return Fecha(New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(v, 0)).AddTicks(CLng(Math.Round(BitConverter.ToUInt32(v, 4) * 100000D / 3D))))
          Case Else : Return Cadena(New Guid(v).ToString())
        End Select
      Case &H6A, &H6C ' DECIMALN NUMERICN
        Dim escala = m(p + 2)
        n = m(p + 3) : p += 4
        If n = 0 Then Return Nulo()
        Dim b(15) As Byte
        Array.Copy(m, p + 1, b, 0, n - 1)
        Dim d = New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), m(p) = 0, escala)
        p += n
        Return Numero(d)
      Case &H28, &H29, &H2A ' DATE TIME DATETIME2
        Dim escala = If(t = &H28, 0, CInt(m(p)))
        If t <> &H28 Then p += 1
        n = m(p) : p += 1
        If n = 0 Then Return Nulo()
        Dim tl = n - If(t = &H29, 0, 3), tics As Long = 0, dias As Integer = 0
        For i = tl - 1 To 0 Step -1
          tics = tics * 256 + m(p + i)
        Next
        If t <> &H29 Then dias = m(p + tl) Or (m(p + tl + 1) << 8) Or (m(p + tl + 2) << 16)
        p += n
        Dim f = New Date(1, 1, 1).AddDays(dias).AddTicks(tics * CLng(Math.Pow(10, 7 - escala)))
        Return If(t = &H29, New Literal("L"c, "'" & f.ToString("HH:mm:ss.fffffff") & "'"), Fecha(f))
      Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD ' (N)VARCHAR (N)CHAR VARBINARY BINARY
        Dim maximo = BitConverter.ToUInt16(m, p), d As Byte()
        p += If(t = &HA5 OrElse t = &HAD, 2, 7)
        If maximo = &HFFFF Then
          d = Plp(m, p)
        Else
          n = BitConverter.ToUInt16(m, p) : p += 2
          If n = &HFFFF Then Return Nulo()
          d = m.Skip(p).Take(n).ToArray() : p += n
        End If
        Return Bytes(t, d)
      Case &H63, &H23, &H22 ' NTEXT TEXT IMAGE
        p += If(t = &H22, 4, 9)
        n = BitConverter.ToInt32(m, p) : p += 4
        If n = -1 Then Return Nulo()
        Dim d = m.Skip(p).Take(n).ToArray()
        p += n
        Return Bytes(t, d)
      Case Else
        ' Parameter types not listed above, such as datetimeoffset or xml, end here, and
        ' Conexion.Rpc then refuses the whole call, where SQL Server accepts them.
        Throw New NotSupportedException("TDS type " & t)
    End Select
  End Function

  Private Shared Function Nulo() As Literal
    Return New Literal("L"c, "NULL")
  End Function

  Private Shared Function Bytes(t As Byte, d As Byte()) As Literal
    If d Is Nothing Then Return Nulo()
    If t = &HA5 OrElse t = &HAD OrElse t = &H22 Then Return New Literal("L"c, "X'" & BitConverter.ToString(d).Replace("-", "") & "'")
    ' Non-Unicode text is decoded as ISO-8859-1 whatever collation the parameter carried (its
    ' bytes were skipped above), where SQL Server uses that collation's code page.
    Return Cadena(If(t = &HE7 OrElse t = &HEF OrElse t = &H63, Encoding.Unicode, Encoding.GetEncoding("iso-8859-1")).GetString(d))
  End Function

  Private Shared Function Plp(m As Byte(), ByRef p As Integer) As Byte()
    Dim total = BitConverter.ToInt64(m, p)
    p += 8
    If total = -1 Then Return Nothing
    Dim r As New List(Of Byte)
    Do
      Dim n = BitConverter.ToInt32(m, p)
      p += 4
      If n = 0 Then Exit Do
      r.AddRange(m.Skip(p).Take(n)) : p += n
    Loop
    Return r.ToArray()
  End Function

End Class
