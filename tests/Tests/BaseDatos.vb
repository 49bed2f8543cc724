Imports System.Data.SqlClient
Imports TelvoRo

''' <summary>
''' Test helper: a new, empty database on the SQL Server stand-in that tests/run.sh starts
''' (server, login and password from stubs/sqlserver-standin.conf, or the STANDIN_* variables),
''' with the program's connection set to it through mDB.ParametrosConexionBaseDatos.
''' </summary>
Public Module BaseDatos

   Public ReadOnly Property SERVIDOR As String
      Get
         Return Valor("STANDIN_ADDRESS") & "," & Valor("STANDIN_PORT")
      End Get
   End Property

   Public ReadOnly Property LOGIN As String
      Get
         Return Valor("STANDIN_LOGIN")
      End Get
   End Property

   Public ReadOnly Property PASSWORD As String
      Get
         Return Valor("STANDIN_PASSWORD")
      End Get
   End Property

   ''' <summary>
   ''' The first password of SUPERVISOR in the databases that Completa builds.
   ''' </summary>
   Public Const CONTRASENIA_SUPERVISOR As String = "Prueba.1234"

   Private Function Valor(nombre As String) As String
      Dim v = Environment.GetEnvironmentVariable(nombre)
      If Not String.IsNullOrEmpty(v) Then Return v
      Dim conf = IO.Path.Combine(RaizRepositorio(), "stubs", "sqlserver-standin.conf")
      For Each linea In IO.File.ReadAllLines(conf)
         If linea.StartsWith(nombre & "=") Then Return linea.Substring(nombre.Length + 1)
      Next
      Throw New InvalidOperationException(nombre & " is not set")
   End Function

   Public Function RaizRepositorio() As String
      Dim d = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
      While d IsNot Nothing AndAlso Not IO.File.Exists(IO.Path.Combine(d.FullName, "ELVEDOR.sln"))
         d = d.Parent
      End While
      Return d.FullName
   End Function

   ''' <summary>
   ''' Drops the database of that name if it is there, creates it empty and points mDB at it.
   ''' </summary>
   Public Sub Nueva(nombre As String)
      Using cnn As New SqlConnection("Data Source=" & SERVIDOR & ";Initial Catalog=master;User ID=" & LOGIN & ";Password=" & PASSWORD)
         cnn.Open()
         Using cmd As New SqlCommand("DROP DATABASE IF EXISTS [" & nombre & "]", cnn)
            cmd.ExecuteNonQuery()
         End Using
      End Using
      oSQLServerManagement.CREATE_DATABASE(SERVIDOR, "", nombre, IO.Path.GetTempPath(), LOGIN, PASSWORD)
      mDB.ParametrosConexionBaseDatos(SERVIDOR, "", LOGIN, PASSWORD, nombre)
   End Sub

   ''' <summary>
   ''' A new database (Nueva) with every table of the program and its seeds, built by TelvoRo's
   ''' routine oARMADO_BASE_DATOS.CREATE, as the program and the example build one.
   ''' </summary>
   Public Sub Completa(nombre As String)
      Nueva(nombre)
      ' The first password of SUPERVISOR, which the installer gives (see the Fenix_Mensajes_Pantalla_GT stand-in).
      If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("FENIX_SUPERVISOR_PASSWORD")) Then Environment.SetEnvironmentVariable("FENIX_SUPERVISOR_PASSWORD", CONTRASENIA_SUPERVISOR)
      oARMADO_BASE_DATOS.CREATE()
   End Sub

   ''' <summary>
   ''' Runs the given work in one transaction on the program's connection and commits it.
   ''' </summary>
   Public Sub EnTransaccion(trabajo As Action(Of SqlTransaction))
      Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Dim trs = cnn.BeginTransaction()
         trabajo(trs)
         trs.Commit()
      End Using
   End Sub

End Module
