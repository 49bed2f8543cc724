' Reads single values of remito lines and headers from the central server's VENTAS_REMITOS_ITEMS
' and VENTAS_REMITOS tables. Each function opens its own short-lived connection from oDBCentral
' and returns one scalar. The filter uses the shared REGISTRO_CUIT plus the store number, the
' record and, for lines, RENGLON. No transaction is used, so each call sees the central data as
' committed at that moment. Every function throws if the connection cannot be opened;
' oSERVIDOR_CENTRAL.TratarDeAbrirConexion tests this without throwing.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Public Class oSERVIDOR_CENTRAL_VENTAS_REMITOS_ITEMS

    ''' <summary>
    ''' Lines are also keyed by NUMERO_LOCAL, so the same registro and renglon from two stores are
    ''' separate rows.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String

        Using trsSC As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            trsSC.Open()
            Using cmd As New SqlCommand("SELECT CODIGO FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsSC)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                ' A NULL code returns an empty string. When no line matches, ToString is called on
                ' Nothing and throws.
                SELECT_CODIGO = cmd.ExecuteScalar.ToString
            End Using
        End Using

    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String

        Using trsSC As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            trsSC.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsSC)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                SELECT_DESCRIPCION = cmd.ExecuteScalar.ToString
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the line's unit-type number as a Short.
    ''' </summary>
    Public Shared Function SELECT_TIPO_UNIDAD_MEDIDA(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Short

        Using trsSC As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            trsSC.Open()
            Using cmd As New SqlCommand("SELECT TIPO_UNIDAD_MEDIDA FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsSC)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                ' CShort turns Nothing, the result when no row matches, into 0. A NULL
                ' TIPO_UNIDAD_MEDIDA arrives as DBNull and throws InvalidCastException.
                SELECT_TIPO_UNIDAD_MEDIDA = CShort(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function SELECT_UNIDAD_MEDIDA(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String

        Using trsSC As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            trsSC.Open()
            Using cmd As New SqlCommand("SELECT UNIDAD_MEDIDA FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsSC)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                ' A NULL unit of measure gives an empty string, and a missing line throws
                ' NullReferenceException.
                SELECT_UNIDAD_MEDIDA = cmd.ExecuteScalar.ToString
            End Using
        End Using

    End Function


    ''' <summary>
    ''' Reads the header table rather than the lines, so no renglon is needed.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DESTINATARIO(ByVal numero_local As Byte, ByVal registro As Integer) As TiposDestinatarioRemitosVentaENUM

        Using trsSC As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            trsSC.Open()
            Using cmd As New SqlCommand("SELECT TIPO_DESTINATARIO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trsSC)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' The value is converted to Byte and cast to the enum without checking that the
                ' number is a defined member. A missing header yields 0 through CByte(Nothing),
                ' while a NULL value throws InvalidCastException.
                SELECT_TIPO_DESTINATARIO = CType(CByte(cmd.ExecuteScalar), TiposDestinatarioRemitosVentaENUM)
            End Using
        End Using

    End Function


End Class
