Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Public Class oSERVIDOR_CENTRAL

    ''' <summary>
    ''' Returns True only if Open succeeds. Any exception, including a malformed connection string,
    ''' gives False.
    ''' </summary>
    Public Shared Function TratarDeAbrirConexion() As Boolean

        Using trsSC As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            Try
                trsSC.Open()

                TratarDeAbrirConexion = True

            Catch ex As Exception
                TratarDeAbrirConexion = False
            End Try
        End Using
    End Function
End Class
