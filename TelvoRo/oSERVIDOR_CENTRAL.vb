' Reports whether a connection to the central server can be opened, returning False instead of
' throwing on any failure and closing the test connection at once.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Public Class oSERVIDOR_CENTRAL

    Public Shared Function TratarDeAbrirConexion() As Boolean

        Try
            Using trsSC As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
                trsSC.Open()

                TratarDeAbrirConexion = True

            End Using
        Catch ex As Exception
            TratarDeAbrirConexion = False
        End Try
    End Function
End Class
