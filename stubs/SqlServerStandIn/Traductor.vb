' Stand-in for SQL Server: turns the T-SQL the program sends into MariaDB SQL. The text is cut into
' tokens nested by parentheses; parameter values are written in as literals; then each level is rewritten:
' TOP n -> LIMIT n, ISNULL, LEN, STR, CONVERT/CAST, ISNUMERIC, '+' on strings -> CONCAT, dbo., [names], N'...',
' DELETE without FROM, table hints (UPDLOCK -> FOR UPDATE), CREATE TABLE types, catalog views (SYSDATABASES, OBJECT_ID, INFORMATION_SCHEMA, SYS.INDEXES).

Class TraduccionException
  Inherits Exception
  Public Numero As Integer
  Sub New(numero As Integer, mensaje As String)
    MyBase.New(mensaje)
    Me.Numero = numero
  End Sub
End Class

Class Sentencia
  Public Sql As String, Comando As Integer, Ddl As Boolean, Usar As String, Deshacer As String
End Class

' A token: W word, N number, S string literal, L other literal, O operator, G parenthesised group (Hijos).
Class Nodo
  Public Tipo As Char, Texto As String, Hijos As List(Of Nodo)
  Sub New(tipo As Char, texto As String, Optional hijos As List(Of Nodo) = Nothing)
    Me.Tipo = tipo : Me.Texto = texto : Me.Hijos = hijos
  End Sub
  Function Es(ParamArray p As String()) As Boolean
    Return Tipo = "W"c AndAlso p.Any(Function(x) String.Equals(x, Texto, StringComparison.OrdinalIgnoreCase))
  End Function
  Function Op(t As String) As Boolean
    Return Tipo = "O"c AndAlso Texto = t
  End Function
End Class

Class Traductor

  Private Shared ReadOnly Paradas As New HashSet(Of String)(("SELECT FROM WHERE AND OR NOT AS ON THEN ELSE WHEN END CASE IS IN LIKE BETWEEN ORDER GROUP BY " &
    "HAVING SET VALUES JOIN INNER OUTER LEFT RIGHT CROSS FULL DESC ASC DISTINCT TOP EXISTS INTO UPDATE DELETE INSERT LIMIT UNION ALL WITH USE REGEXP").Split(" "c), StringComparer.OrdinalIgnoreCase)
  Private Shared ReadOnly FuncionesTexto As New HashSet(Of String)("LTRIM RTRIM STR RIGHT LEFT SUBSTRING UPPER LOWER REPLACE CONCAT LPAD RPAD REPLICATE CHAR NCHAR SPACE".Split(" "c), StringComparer.OrdinalIgnoreCase)
  Private Shared ReadOnly Textos As New HashSet(Of String)("NVARCHAR VARCHAR NCHAR CHAR".Split(" "c), StringComparer.OrdinalIgnoreCase)
  Private Shared ReadOnly columnas As New Dictionary(Of String, HashSet(Of String))
  Private ReadOnly cn As Conexion, prm As Dictionary(Of String, Literal)

  Sub New(cn As Conexion, prm As Dictionary(Of String, Literal))
    Me.cn = cn : Me.prm = prm
  End Sub

  ' After DDL the cached names of text columns are stale.
  Shared Sub Olvidar()
    SyncLock columnas
      columnas.Clear()
    End SyncLock
  End Sub

  Function Traducir(tsql As String) As List(Of Sentencia)
    Dim res As New List(Of Sentencia), actual As New List(Of Nodo)
    For Each n In Tokenizar(tsql, True).Concat({New Nodo("O"c, ";")})
      If Not n.Op(";") Then
        actual.Add(n)
      ElseIf actual.Count > 0 Then
        res.Add(Traducir(actual)) : actual = New List(Of Nodo)
      End If
    Next
    Return res
  End Function

  Private Function Traducir(l As List(Of Nodo)) As Sentencia
    Dim s As New Sentencia, dos = If(l.Count > 1, l(1), New Nodo("O"c, ""))
    Select Case l(0).Texto.ToUpperInvariant()
      Case "SELECT" : s.Comando = &HC1
      Case "INSERT" : s.Comando = &HC3
      Case "DELETE" : s.Comando = &HC4
      Case "UPDATE" : s.Comando = &HC5
      Case "CREATE", "ALTER", "DROP" : s.Ddl = True
      Case "USE" : s.Usar = dos.Texto.Trim("`"c)
    End Select
    ' MariaDB has no compatibility levels; a database is just created, with the case-insensitive collation.
    If l(0).Es("ALTER") AndAlso dos.Es("DATABASE") AndAlso l.Any(Function(n) n.Es("COMPATIBILITY_LEVEL")) Then Return s
    If l(0).Es("CREATE") AndAlso dos.Es("DATABASE") Then
      s.Sql = "CREATE DATABASE " & l(2).Texto & " CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci" : Return s
    End If
    If l(0).Es("DELETE") AndAlso Not dos.Es("FROM") Then l.Insert(1, New Nodo("W"c, "FROM"))
    Procesar(l, l(0).Es("CREATE", "ALTER") AndAlso dos.Es("TABLE"))
    s.Sql = Texto(l)
    Dim k = l.FindIndex(Function(n) n.Es("ON"))
    If l(0).Es("CREATE") AndAlso l(1).Es("TABLE") Then s.Deshacer = "DROP TABLE IF EXISTS " & l(2).Texto
    If l(0).Es("CREATE") AndAlso l(1).Es("INDEX") AndAlso k > 0 Then s.Deshacer = "DROP INDEX IF EXISTS " & l(2).Texto & " ON " & l(k + 1).Texto
    Return s
  End Function

  Private Sub Procesar(l As List(Of Nodo), ddl As Boolean)
    For Each n In l
      If n.Tipo = "G"c Then Procesar(n.Hijos, ddl)
    Next
    ' Table hints WITH (UPDLOCK, HOLDLOCK): MariaDB locks the rows it reads with FOR UPDATE.
    Dim bloquear = False, w = l.FindIndex(Function(x) x.Es("WITH"))
    ' Only hint lists made up entirely of UPDLOCK and HOLDLOCK are dropped, and a row lock is
    ' added only when UPDLOCK is among them; in SQL Server, HOLDLOCK alone still holds shared
    ' locks to the end of the transaction.
    Do While w >= 0 AndAlso w + 1 < l.Count AndAlso l(w + 1).Tipo = "G"c AndAlso l(w + 1).Hijos.Count > 0 AndAlso
        l(w + 1).Hijos.All(Function(x) x.Op(",") OrElse x.Es("UPDLOCK", "HOLDLOCK"))
      bloquear = bloquear OrElse l(w + 1).Hijos.Any(Function(x) x.Es("UPDLOCK"))
      l.RemoveRange(w, 2) : w = l.FindIndex(w, Function(x) x.Es("WITH"))
    Loop
    Dim limite As String = Nothing, k = l.FindIndex(Function(x) x.Es("TOP"))
    ' Only TOP followed by a plain number right after SELECT or DISTINCT becomes LIMIT; SQL Server
    ' also takes TOP (expression) and TOP n PERCENT, which are left here as written.
    If k > 0 AndAlso k + 1 < l.Count AndAlso l(k + 1).Tipo = "N"c AndAlso l(k - 1).Es("SELECT", "DISTINCT") Then limite = l(k + 1).Texto : l.RemoveRange(k, 2)
    Dim a = 0, j = 0
    Do While j <= l.Count
      If j = l.Count OrElse Frontera(l, j) Then j = Concatenar(l, a, j, ddl) : a = j + 1
      j += 1
    Loop
    Reescribir(l, ddl)
    If limite IsNot Nothing Then l.Add(New Nodo("W"c, "LIMIT")) : l.Add(New Nodo("N"c, limite))
    If bloquear AndAlso l(0).Es("SELECT") Then l.Add(New Nodo("W"c, "FOR")) : l.Add(New Nodo("W"c, "UPDATE"))
  End Sub

  ' Where a chain of '+' ends: a comma, a comparison, a keyword, or a column alias.
  Private Shared Function Frontera(l As List(Of Nodo), j As Integer) As Boolean
    Dim n = l(j), sig = If(j + 1 < l.Count, l(j + 1), Nothing)
    If n.Tipo = "O"c Then Return Not "+-*/%.".Contains(n.Texto)
    If n.Tipo <> "W"c Then Return False
    If Paradas.Contains(n.Texto) Then Return Not (n.Es("LEFT", "RIGHT") AndAlso sig IsNot Nothing AndAlso sig.Tipo = "G"c)
    Return j > 0 AndAlso l(j - 1).Tipo <> "O"c AndAlso Not (sig IsNot Nothing AndAlso (sig.Tipo = "G"c OrElse sig.Op(".")))
  End Function

  ' a + b + ... between a and b: CONCAT(a, b, ...) when a term is text and none is a number, as T-SQL decides by type.
  Private Function Concatenar(l As List(Of Nodo), a As Integer, b As Integer, ddl As Boolean) As Integer
    Dim terminos As New List(Of List(Of Nodo)) From {New List(Of Nodo)}
    For k = a To b - 1
      If l(k).Op("-") Then Return b
      If l(k).Op("+") Then terminos.Add(New List(Of Nodo)) Else terminos.Last().Add(l(k))
    Next
    If terminos.Count < 2 OrElse terminos.Any(Function(t) t.Count = 0) Then Return b
    If Not terminos.Any(AddressOf EsTexto) OrElse terminos.Any(Function(t) t.Count = 1 AndAlso t(0).Tipo = "N"c) Then Return b
    Dim hijos As New List(Of Nodo)
    For Each t In terminos
      If hijos.Count > 0 Then hijos.Add(New Nodo("O"c, ","))
      hijos.AddRange(t)
    Next
    Reescribir(hijos, ddl)
    l.RemoveRange(a, b - a)
    l.InsertRange(a, {New Nodo("W"c, "CONCAT"), New Nodo("G"c, "", hijos)})
    Return a + 2
  End Function

  Private Function EsTexto(t As List(Of Nodo)) As Boolean
    If t.Count = 1 AndAlso t(0).Tipo = "S"c Then Return True
    If t.Count = 1 AndAlso t(0).Tipo = "G"c Then Return EsTexto(t(0).Hijos)
    If t.Count = 1 AndAlso t(0).Tipo = "W"c Then Return ColumnaTexto(t(0).Texto)
    If t.Count = 3 AndAlso t(1).Op(".") Then Return ColumnaTexto(t(2).Texto)
    If t.Count <> 2 OrElse t(0).Tipo <> "W"c OrElse t(1).Tipo <> "G"c Then Return False
    Dim h = t(1).Hijos, k = h.FindLastIndex(Function(x) x.Es("AS"))
    If FuncionesTexto.Contains(t(0).Texto) Then Return True
    If t(0).Es("CONVERT") Then Return h.Count > 0 AndAlso Textos.Contains(h(0).Texto)
    If t(0).Es("CAST") Then Return k >= 0 AndAlso k + 1 < h.Count AndAlso Textos.Contains(h(k + 1).Texto)
    Return t(0).Es("ISNULL", "IFNULL", "COALESCE") AndAlso Partir(h).Any(AddressOf EsTexto)
  End Function

  ' A name that is a text column in every table of the current database that has it.
  Private Function ColumnaTexto(nombre As String) As Boolean
    Dim base = cn.BaseActual.ToLowerInvariant(), nombres As HashSet(Of String) = Nothing
    SyncLock columnas
      If Not columnas.TryGetValue(base, nombres) Then
        nombres = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' A name counts as text only when every column of that name in the current database is a
        ' text type, so a column that is text in one table and numeric in another is never turned
        ' into CONCAT; SQL Server goes by the type of the column actually named.
        Using c As New MySqlConnector.MySqlCommand("SELECT COLUMN_NAME FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() GROUP BY COLUMN_NAME " &
            "HAVING MIN(DATA_TYPE IN ('varchar','char','text','tinytext','mediumtext','longtext')) = 1", cn.Db), r = c.ExecuteReader()
          While r.Read()
            nombres.Add(r.GetString(0))
          End While
        End Using
        columnas(base) = nombres
      End If
    End SyncLock
    Return nombres.Contains(nombre.Trim("`"c))
  End Function

  Private Sub Reescribir(l As List(Of Nodo), ddl As Boolean)
    Dim i = 0
    While i < l.Count
      Dim n = l(i), sig = If(i + 1 < l.Count, l(i + 1), New Nodo("O"c, "")), ant = If(i > 0, l(i - 1), New Nodo("O"c, ""))
      Dim g = sig.Tipo = "G"c, h = If(g, sig.Hijos, Nothing), a = If(g, Partir(h), Nothing)
      If n.Tipo = "W"c Then
        Select Case n.Texto.ToUpperInvariant()
          Case "DBO" : If sig.Op(".") Then l.RemoveRange(i, 2) : Continue While
          Case "CLUSTERED", "NONCLUSTERED" : l.RemoveAt(i) : Continue While
          Case "ISNULL" : n.Texto = "IFNULL"
          Case "LEN" : If g Then i = Cambiar(l, i, 2, "CHAR_LENGTH(RTRIM(" & Texto(h) & "))") : Continue While
          ' Only blanks, an optional sign and plain decimal digits count here; SQL Server's
          ' ISNUMERIC also gives 1 for currency signs and exponents such as '1e5'.
          Case "ISNUMERIC" : If g Then i = Cambiar(l, i, 2, "(" & Texto(h) & " REGEXP '^[ ]*[-+]?([0-9]+[.]?[0-9]*|[.][0-9]+)[ ]*$')") : Continue While
          Case "STR"
            If g Then
              Dim dec = If(a.Count > 2, Texto(a(2)), "0")
              ' The defaults of length 10 and 0 decimals are SQL Server's, but LPAD cuts a number
              ' too long for the length, where SQL Server's STR gives asterisks.
              i = Cambiar(l, i, 2, "LPAD(CAST(ROUND(" & Texto(a(0)) & ", " & dec & ") AS DECIMAL(38, " & dec & ")), " & If(a.Count > 1, Texto(a(1)), "10") & ", ' ')")
              Continue While
            End If
          ' A third, style argument of CONVERT is dropped, so dates are not formatted the way SQL
          ' Server's styles would format them.
          Case "CONVERT" : If g AndAlso a.Count > 1 Then i = Cambiar(l, i, 2, "CAST(" & Texto(a(1)) & " AS " & TipoCast(a(0)) & ")") : Continue While
          Case "CAST"
            Dim k = If(g, h.FindLastIndex(Function(x) x.Es("AS")), -1)
            If k > 0 Then i = Cambiar(l, i, 2, "CAST(" & Texto(h.GetRange(0, k)) & " AS " & TipoCast(h.Skip(k + 1).ToList()) & ")") : Continue While
          Case "OBJECT_ID"
            If g Then
              ' The number is the CRC32 of the table name, masked to 31 bits, found only among
              ' tables of the current database, with everything up to the last dot cut off; SQL
              ' Server's OBJECT_ID gives the catalog's own id and also finds views and procedures.
              i = Cambiar(l, i, 2, "(SELECT CRC32(TABLE_NAME) & 2147483647 FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = SUBSTRING_INDEX(" & Texto(h) & ", '.', -1))")
              Continue While
            End If
          Case "SYSDATABASES" : i = Cambiar(l, i, 1, "(SELECT SCHEMA_NAME AS NAME FROM information_schema.SCHEMATA) AS SYSDATABASES") : Continue While
          Case "INFORMATION_SCHEMA", "SYS"
            If sig.Op(".") AndAlso i + 2 < l.Count Then
              Dim vista = l(i + 2).Texto.ToUpperInvariant(), conAlias = i + 3 < l.Count AndAlso l(i + 3).Tipo = "W"c AndAlso Not Paradas.Contains(l(i + 3).Texto) OrElse i + 3 < l.Count AndAlso l(i + 3).Es("AS")
              Dim desde = If(vista = "INDEXES", "SELECT DISTINCT INDEX_NAME AS NAME, CRC32(TABLE_NAME) & 2147483647 AS OBJECT_ID FROM information_schema.STATISTICS", "SELECT * FROM information_schema." & vista)
              i = Cambiar(l, i, 3, "(" & desde & " WHERE TABLE_SCHEMA = DATABASE())" & If(conAlias, "", " AS " & vista)) : Continue While
            End If
          Case "CONSTRAINT" : If ddl AndAlso i > 0 AndAlso Not ant.Op(",") AndAlso Not ant.Es("ADD") Then l.Insert(i, New Nodo("O"c, ",")) : i += 1
          Case "ON" : If ddl AndAlso sig.Texto.Trim("`"c).Equals("PRIMARY", StringComparison.OrdinalIgnoreCase) Then l.RemoveRange(i, 2) : Continue While
          Case Else
            If ddl AndAlso ant.Tipo = "W"c Then
              Dim tipo = TipoColumna(n.Texto.ToUpperInvariant(), g AndAlso Texto(h).ToUpperInvariant() = "MAX", g)
              If tipo IsNot Nothing AndAlso tipo.StartsWith("LONG") AndAlso g Then i = Cambiar(l, i, 2, tipo) : Continue While
              If tipo IsNot Nothing Then n.Texto = tipo
            End If
        End Select
      End If
      i += 1
    End While
  End Sub

  ' Column types of CREATE TABLE / ALTER TABLE ADD in MariaDB terms (Nothing: the same).
  Private Shared Function TipoColumna(t As String, max As Boolean, grupo As Boolean) As String
    If max Then Return If(t = "VARBINARY", "LONGBLOB", If(Textos.Contains(t), "LONGTEXT", Nothing))
    Select Case t
      Case "NVARCHAR" : Return "VARCHAR"
      Case "NCHAR" : Return "CHAR"
      Case "TINYINT" : Return "TINYINT UNSIGNED"
      Case "BIT" : Return "BOOLEAN"
      Case "MONEY" : Return "DECIMAL(19,4)"
      Case "SMALLMONEY" : Return "DECIMAL(10,4)"
      Case "DATETIME", "SMALLDATETIME", "DATETIME2" : Return "DATETIME(3)"
      Case "REAL" : Return "FLOAT"
      Case "XML", "NTEXT", "TEXT" : Return "LONGTEXT"
      Case "IMAGE" : Return "LONGBLOB"
      Case "UNIQUEIDENTIFIER" : Return "CHAR(36)"
      Case "FLOAT" : Return If(grupo, Nothing, "DOUBLE")
      Case "DECIMAL", "NUMERIC" : Return If(grupo, Nothing, "DECIMAL(18,0)")
    End Select
    Return Nothing
  End Function

  Private Shared Function TipoCast(a As List(Of Nodo)) As String
    Dim t = Texto(a).ToUpperInvariant()
    ' Any length given with a text type is dropped, so CAST(x AS VARCHAR(5)) is not cut to five
    ' characters as SQL Server cuts it; BIT becomes UNSIGNED, which keeps 5 as 5, where SQL Server
    ' gives 1.
    Select Case t.Split("("c)(0).Trim()
      Case "INT", "INTEGER", "SMALLINT", "TINYINT", "BIGINT" : Return "SIGNED"
      Case "NVARCHAR", "VARCHAR", "CHAR", "NCHAR", "NTEXT", "TEXT", "SYSNAME" : Return "CHAR"
      Case "DATETIME", "SMALLDATETIME", "DATETIME2" : Return "DATETIME(3)"
      Case "MONEY" : Return "DECIMAL(19,4)"
      Case "FLOAT" : Return "DOUBLE"
      Case "REAL" : Return "FLOAT"
      Case "BIT" : Return "UNSIGNED"
    End Select
    Return t
  End Function

  Private Shared Function Partir(l As List(Of Nodo)) As List(Of List(Of Nodo))
    Dim r As New List(Of List(Of Nodo)) From {New List(Of Nodo)}
    For Each n In l
      If n.Op(",") Then r.Add(New List(Of Nodo)) Else r.Last().Add(n)
    Next
    Return r
  End Function

  ' Replaces cuantos tokens at i by the tokens of a MariaDB text; returns the index after them.
  Private Function Cambiar(l As List(Of Nodo), i As Integer, cuantos As Integer, texto As String) As Integer
    Dim nuevos = Tokenizar(texto, False)
    l.RemoveRange(i, cuantos)
    l.InsertRange(i, nuevos)
    Return i + nuevos.Count
  End Function

  Shared Function Texto(l As List(Of Nodo)) As String
    Dim sb As New StringBuilder, ant As Nodo = Nothing
    For Each n In l
      If ant IsNot Nothing AndAlso Not (ant.Op(".") OrElse n.Op(".") OrElse n.Op(",") OrElse (n.Tipo = "G"c AndAlso ant.Tipo = "W"c)) Then sb.Append(" "c)
      sb.Append(If(n.Tipo = "G"c, "(" & Texto(n.Hijos) & ")", n.Texto))
      ant = n
    Next
    Return sb.ToString()
  End Function

  ' SQL Server names may have 128 characters, MariaDB's 64: a longer one is cut and marked with a hash of the whole.
  Private Shared Function Corto(nombre As String) As String
    If nombre.Length <= 64 Then Return nombre
    Dim h As UInteger = 2166136261UI
    For Each c In nombre.ToUpperInvariant()
      h = (h Xor AscW(c)) * 16777619UI
    Next
    Return nombre.Substring(0, 55) & "_" & h.ToString("X8")
  End Function

  Private Shared Function Letra(c As Char) As Boolean
    Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c
  End Function

  ' Tokens nested by parentheses; with conParametros each @name becomes the literal of its value.
  Private Function Tokenizar(t As String, conParametros As Boolean) As List(Of Nodo)
    Dim raiz As New List(Of Nodo), pila As New Stack(Of List(Of Nodo)), cur = raiz, i = 0, n = t.Length
    While i < n
      Dim c = t(i), sig = If(i + 1 < n, t(i + 1), ChrW(0)), j = i + 1
      If Char.IsWhiteSpace(c) Then
      ElseIf c = "-"c AndAlso sig = "-"c Then
        j = t.IndexOf(vbLf, i) : If j < 0 Then j = n
      ElseIf c = "/"c AndAlso sig = "*"c Then
        j = t.IndexOf("*/", i + 2) : j = If(j < 0, n, j + 2)
      ElseIf c = "'"c OrElse (c = "N"c OrElse c = "n"c) AndAlso sig = "'"c Then
        Dim ini = If(c = "'"c, i, i + 1)
        j = ini + 1
        Do While j < n AndAlso (t(j) <> "'"c OrElse j + 1 < n AndAlso t(j + 1) = "'"c)
          j += If(t(j) = "'"c, 2, 1)
        Loop
        j = Math.Min(n, j + 1)
        cur.Add(New Nodo("S"c, t.Substring(ini, j - ini)))
      ElseIf c = "["c OrElse c = """"c OrElse c = "`"c Then
        j = t.IndexOf(If(c = "["c, "]"c, c), i + 1) : If j < 0 Then j = n
        cur.Add(New Nodo("W"c, "`" & t.Substring(i + 1, j - i - 1).Replace("`", "``") & "`"))
        j += 1
      ElseIf c = "@"c AndAlso sig <> "@"c Then
        Do While j < n AndAlso Letra(t(j))
          j += 1
        Loop
        Dim nombre = t.Substring(i + 1, j - i - 1), v As Literal = Nothing
        If Not conParametros Then
          cur.Add(New Nodo("W"c, "@" & nombre))
        ElseIf prm Is Nothing OrElse Not prm.TryGetValue(nombre, v) Then
          Throw New TraduccionException(137, "Must declare the scalar variable ""@" & nombre & """.")
        ElseIf v Is Nothing Then
          Throw New TraduccionException(8178, "The parameterized query expects the parameter '@" & nombre & "', which was not supplied.")
        Else
          cur.Add(New Nodo(v.Tipo, v.Texto))
        End If
      ElseIf Char.IsDigit(c) OrElse c = "."c AndAlso Char.IsDigit(sig) Then
        Do While j < n AndAlso (Char.IsDigit(t(j)) OrElse t(j) = "."c)
          j += 1
        Loop
        If j + 1 < n AndAlso (t(j) = "E"c OrElse t(j) = "e"c) AndAlso (Char.IsDigit(t(j + 1)) OrElse "+-".Contains(t(j + 1)) AndAlso j + 2 < n AndAlso Char.IsDigit(t(j + 2))) Then
          j += 2
          Do While j < n AndAlso Char.IsDigit(t(j))
            j += 1
          Loop
        End If
        cur.Add(New Nodo("N"c, t.Substring(i, j - i)))
      ElseIf Letra(c) OrElse c = "@"c Then
        j = i + If(c = "@"c, 2, 1)
        Do While j < n AndAlso Letra(t(j))
          j += 1
        Loop
        cur.Add(New Nodo("W"c, Corto(t.Substring(i, j - i))))
      ElseIf c = "("c Then
        Dim g As New Nodo("G"c, "", New List(Of Nodo))
        cur.Add(g) : pila.Push(cur) : cur = g.Hijos
      ElseIf c = ")"c Then
        If pila.Count > 0 Then cur = pila.Pop()
      ElseIf i + 1 < n AndAlso {"<=", ">=", "<>", "!=", "!<", "!>"}.Contains(t.Substring(i, 2)) Then
        cur.Add(New Nodo("O"c, t.Substring(i, 2).Replace("!<", ">=").Replace("!>", "<="))) : j = i + 2
      Else
        cur.Add(New Nodo("O"c, c))
      End If
      i = j
    End While
    Return raiz
  End Function

End Class
