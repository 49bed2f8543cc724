' Stand-in for SQL Server: a TDS server on loopback for Mono's System.Data.SqlClient that hands the
' work to a private MariaDB through MySqlConnector. It is no SQL Server: it only speaks what the program sends.
' Settings: stubs/sqlserver-standin.conf (KEY=VALUE lines), overridden by environment variables of the same name.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

  Private ReadOnly Ajustes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

  Function Ajuste(nombre As String, porDefecto As String) As String
    Dim v = Environment.GetEnvironmentVariable(nombre)
    If String.IsNullOrEmpty(v) AndAlso Ajustes.ContainsKey(nombre) Then v = Ajustes(nombre)
    Return If(String.IsNullOrEmpty(v), porDefecto, v)
  End Function

  Sub Main(args As String())
    ' The settings file: the first argument, else sqlserver-standin.conf in the exe's folder or one above it.
    Dim archivo = If(args.Length > 0, args(0), Nothing)
    Dim dir = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
    While archivo Is Nothing AndAlso Not String.IsNullOrEmpty(dir)
      If IO.File.Exists(IO.Path.Combine(dir, "sqlserver-standin.conf")) Then archivo = IO.Path.Combine(dir, "sqlserver-standin.conf")
      dir = IO.Path.GetDirectoryName(dir)
    End While
    If archivo IsNot Nothing Then
      For Each linea In IO.File.ReadAllLines(archivo)
        Dim p = linea.IndexOf("="c)
        If p > 0 AndAlso Not linea.TrimStart().StartsWith("#") Then Ajustes(linea.Substring(0, p).Trim()) = linea.Substring(p + 1).Trim()
      Next
    End If
    Dim escucha As New TcpListener(IPAddress.Parse(Ajuste("STANDIN_ADDRESS", "127.0.0.1")), CInt(Ajuste("STANDIN_PORT", "14330")))
    escucha.Start()
    Console.WriteLine("SQL Server stand-in listening on " & escucha.LocalEndpoint.ToString())
    Do
      Dim c As New Conexion(escucha.AcceptSocket())
      Dim t As New Thread(AddressOf c.Atender) With {.IsBackground = True}
      t.Start()
    Loop
  End Sub

End Module
