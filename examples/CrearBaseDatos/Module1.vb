Imports System.Data.SqlClient
Imports TelvoRo

''' <summary>
''' TelvoRo's example: creates a database that ELVEDOR can start on, through oARMADO_BASE_DATOS, and
''' registers a company and a scale in it. Server, login and password come from
''' stubs/sqlserver-standin.conf, or from environment variables of the same names.
''' Usage: mono CrearBaseDatos.exe [NOMBRE_BASE_DATOS [CUIT]]
''' </summary>
Module Module1

    Sub Main(ByVal args As String())
        Dim nombre As String = If(args.Length > 0, args(0), "ELVEDOR")
        Dim cuit As String = If(args.Length > 1, args(1), "20000000001")
        Dim servidor As String = Valor("STANDIN_ADDRESS") & "," & Valor("STANDIN_PORT")

        'CREO LA BASE DE DATOS Y SUS TABLAS
        If oSQLServerManagement.EXISTE_DATABASE(servidor, "", nombre, Valor("STANDIN_LOGIN"), Valor("STANDIN_PASSWORD")) Then
            Console.WriteLine("La base de datos " & nombre & " ya existe.")
            Exit Sub
        End If
        oSQLServerManagement.CREATE_DATABASE(servidor, "", nombre, IO.Path.GetTempPath(), Valor("STANDIN_LOGIN"), Valor("STANDIN_PASSWORD"))
        mDB.ParametrosConexionBaseDatos(servidor, "", Valor("STANDIN_LOGIN"), Valor("STANDIN_PASSWORD"), nombre)
        oARMADO_BASE_DATOS.CREATE()

        'EMPRESA Y BASCULA
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Dim trs As SqlTransaction = cnn.BeginTransaction()
            mDB.REGISTRO_CUIT = oTABLA_CUITS.INSERT(trs, "EMPRESA", mTiposGeneral.TiposCondicionIvaEmpresasENUM.ResponsableInscripto, mTiposGeneral.TiposRegimenIngresosBrutosENUM.Local,
                                                    cuit, "", "", Date.Today, "", "", "", "", "", "", "", "", "", "", "", "", 0, mTiposGeneral.TiposPersonaEnum.Juridica,
                                                    "", "", "", "", "", "", "", "")
            oTABLA_BASCULAS.INSERT(trs, 1, "BASCULA 1", "", "", "")
            trs.Commit()
        End Using

        Console.WriteLine("Base de datos " & nombre & ": empresa " & mDB.REGISTRO_CUIT & " (CUIT " & cuit & "), báscula 1.")
    End Sub

    ''' <summary>
    ''' A setting of the SQL Server stand-in: the environment variable, else stubs/sqlserver-standin.conf.
    ''' </summary>
    Private Function Valor(ByVal nombre As String) As String
        Dim v As String = Environment.GetEnvironmentVariable(nombre)
        If Not String.IsNullOrEmpty(v) Then Return v
        Dim d As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.File.Exists(IO.Path.Combine(d.FullName, "stubs", "sqlserver-standin.conf"))
            d = d.Parent
        End While
        For Each linea As String In IO.File.ReadAllLines(IO.Path.Combine(d.FullName, "stubs", "sqlserver-standin.conf"))
            If linea.StartsWith(nombre & "=") Then Return linea.Substring(nombre.Length + 1)
        Next
        Return ""
    End Function

End Module
