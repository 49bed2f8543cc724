''' <summary>
''' Keeps connection settings for a central SQL Server database in shared fields and derives
''' connection values from them. ParametrosConexionBaseDatosCentral must run first; until then both
''' properties are built from empty strings. Each property reads the fields again on every access.
''' </summary>
Public Class oDBCentral

    Public Shared USUARIO_CENTRAL As String = "NADIE"
    Public Shared SERVIDOR_SQLSERVER_CENTRAL As String = ""
    Public Shared INSTANCIA_SQLSERVER_CENTRAL As String = ""
    Public Shared LOGIN_NAME_SQLSERVER_CENTRAL As String = ""
    Public Shared PASSWORD_SQLSERVER_CENTRAL As String = ""
    Public Shared INTEGRATED_SECURITY_CENTRAL As Boolean = False
    Public Shared NOMBRE_BASE_DATOS_CENTRAL As String = ""

    ''' <summary>
    ''' Overwrites all five fields on each call; INTEGRATED_SECURITY_CENTRAL and USUARIO_CENTRAL are
    ''' left unchanged.
    ''' </summary>
    Public Shared Sub ParametrosConexionBaseDatosCentral(ByVal pServidor_sqlserver As String _
                                                         , ByVal pInstancia_sqlserver As String _
                                                         , ByVal pLogin_name_sqlserver As String _
                                                         , ByVal pPassword_sqlserver As String _
                                                         , ByVal pNombre_base_datos As String)

        SERVIDOR_SQLSERVER_CENTRAL = pServidor_sqlserver
        INSTANCIA_SQLSERVER_CENTRAL = pInstancia_sqlserver
        LOGIN_NAME_SQLSERVER_CENTRAL = pLogin_name_sqlserver
        PASSWORD_SQLSERVER_CENTRAL = pPassword_sqlserver
        NOMBRE_BASE_DATOS_CENTRAL = pNombre_base_datos

    End Sub

    Public Shared ReadOnly Property CADENA_CONEXION_SQLSERVER_CENTRAL() As String
        Get
            ' Arguments go in a different order from the fields: the database name comes before
            ' the login and password.
            Return GetCadenaConexion(SERVIDOR_SQLSERVER_CENTRAL _
                                     , INSTANCIA_SQLSERVER_CENTRAL _
                                     , NOMBRE_BASE_DATOS_CENTRAL _
                                     , LOGIN_NAME_SQLSERVER_CENTRAL _
                                     , PASSWORD_SQLSERVER_CENTRAL)
        End Get
    End Property

    Public Shared ReadOnly Property SERVIDOR_SET_CONECTION_CRYSTAL_CENTRAL() As String
        Get
            ' For example, server "SRV1" and instance "SQLEXPRESS" give "SRV1\SQLEXPRESS", while
            ' an empty instance gives "SRV1" alone.
            If INSTANCIA_SQLSERVER_CENTRAL <> "" Then
                Return SERVIDOR_SQLSERVER_CENTRAL & "\" & INSTANCIA_SQLSERVER_CENTRAL
            Else
                Return SERVIDOR_SQLSERVER_CENTRAL
            End If
        End Get
    End Property

End Class
