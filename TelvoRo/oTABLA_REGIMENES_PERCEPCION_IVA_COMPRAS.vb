' Keeps regimes, each a numeric code and a description under a REGISTRO_CUIT, in
' TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS. Only CREATE runs on the caller's transaction. INSERT,
' UPDATE, DELETE, EXISTE and SELECT_DESCRIPCION each open their own connection, so their changes
' take effect at once and cannot be rolled back with a caller's transaction. Every method except
' CREATE touches only rows of the current REGISTRO_CUIT.
Imports System.Data.SqlClient

Public Class oTABLA_REGIMENES_PERCEPCION_IVA_COMPRAS

    ''' <summary>
    ''' CODIGO is SMALLINT, but the methods take an Integer. A code outside -32768 to 32767, such as
    ''' 40000, overflows on INSERT and matches no row in the other methods.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)
        Dim SQL As String

        SQL = "CREATE TABLE TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS (" + _
              "REGISTRO_CUIT INTEGER NOT NULL, " + _
              "CODIGO SMALLINT NOT NULL, " + _
              "DESCRIPCION NVARCHAR(50), " + _
              "F_ALTA DATETIME, " + _
              "F_MODI DATETIME, " + _
              "USUARIO NVARCHAR(30), " + _
              "CONSTRAINT PK_TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"
        Using CMD As New SqlCommand(SQL, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Stamps F_ALTA with the local clock and USUARIO from scope, and leaves F_MODI NULL. A code
    ''' already used under the current REGISTRO_CUIT breaks the primary key and the insert throws.
    ''' </summary>
    Public Shared Sub INSERT(codigo As Integer, _
                             descripcion As String)
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("INSERT INTO TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS " + _
                                        "(REGISTRO_CUIT, CODIGO, DESCRIPCION, F_ALTA, USUARIO) " + _
                                        "VALUES (@REGISTRO_CUIT, @CODIGO, @DESCRIPCION, @F_ALTA, @USUARIO)", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@CODIGO", codigo)
                CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                CMD.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
                CMD.Parameters.AddWithValue("@USUARIO", USUARIO)
                CMD.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Changes only the description and sets F_MODI. Both key values are written into the statement
    ''' text as integer digits. An unknown code updates nothing and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE(codigo As Integer, _
                             descripcion As String)
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("UPDATE TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS " + _
                                        "SET DESCRIPCION = @DESCRIPCION, " + _
                                        "F_MODI = @F_MODI, " + _
                                        "USUARIO = @USUARIO " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = " + codigo.ToString, CN)
                CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                CMD.Parameters.AddWithValue("@F_MODI", DateTime.Now)
                CMD.Parameters.AddWithValue("@USUARIO", USUARIO)
                CMD.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Removes the single regime with this code under the current REGISTRO_CUIT. An unknown code
    ''' deletes nothing and raises no error.
    ''' </summary>
    Public Shared Sub DELETE(codigo As Integer)
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("DELETE FROM TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = " + codigo.ToString, CN)
                CMD.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The composite primary key limits COUNT(*) to 0 or 1. Convert.ToInt32 turns that scalar into
    ''' an integer before it is compared with zero.
    ''' </summary>
    Public Shared Function EXISTE(codigo As Integer) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT COUNT(*) FROM TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = " + codigo.ToString, CN)
                If Convert.ToInt32(CMD.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the column by name. The lowercase "descripcion" still finds DESCRIPCION because
    ''' SqlDataReader falls back to a case-insensitive match. It returns an empty string both for a
    ''' missing row and for a NULL description.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(codigo As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT DESCRIPCION FROM TABLA_REGIMEN_PERCEPCION_IVA_COMPRAS " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = " + codigo.ToString, CN)
                Dim READER As SqlDataReader = CMD.ExecuteReader

                If READER.Read Then
                    Return READER("descripcion").ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

End Class
