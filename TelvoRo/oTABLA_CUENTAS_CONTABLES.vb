' Keeps the chart of accounting accounts, one set per company, keyed by REGISTRO_CUIT and account
' code. The shared SQL text serves searches that span all companies, while the methods that touch
' rows filter by or write mDB.REGISTRO_CUIT. CREATE, INSERT, UPDATE and DELETE_ALL run inside a
' transaction the caller supplies, so a full reload can clear and refill the chart as one unit.
' DELETE, EXISTE, SELECT_COUNT and SELECT_DESCRIPCION each open and close their own connection and
' take effect at once.
Imports System.Data.SqlClient

Public Class oTABLA_CUENTAS_CONTABLES

    ''' <summary>
    ''' There is no WHERE clause, so this returns accounts of every company unless the caller adds a
    ''' REGISTRO_CUIT filter. LTRIM and RTRIM strip surrounding spaces from the code text. For
    ''' example, code 1101 with description Caja gives "1101 Caja". A NULL description
    ''' makes TEXTO_BUSCAR NULL.
    ''' </summary>
    Public Shared SQL As String = vbCrLf & _
                                 "                                 SELECT TABLA_CUENTAS_CONTABLES.*, " & vbCrLf & _
                                 "                                 LTRIM(RTRIM(TABLA_CUENTAS_CONTABLES.CODIGO)) + ' ' + TABLA_CUENTAS_CONTABLES.DESCRIPCION AS TEXTO_BUSCAR" & vbCrLf & _
                                 "                                 FROM TABLA_CUENTAS_CONTABLES"

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sql As String

        ' The key pairs company and code, so the same code can exist once for each company.
        sql = "CREATE TABLE TABLA_CUENTAS_CONTABLES " & _
              "(REGISTRO_CUIT INTEGER NOT NULL, " & _
              "CODIGO NVARCHAR(14) NOT NULL, " & _
              "DESCRIPCION NVARCHAR(60), " & _
              "F_ALTA DATETIME, " & _
              "F_MODI DATETIME, " & _
              "USUARIO NVARCHAR(30), " & _
              "CONSTRAINT PK_TABLA_CUENTAS_CONTABLES PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Stamps F_ALTA with the local clock and the current user, and F_MODI stays NULL until UPDATE
    ''' runs. A code already present for this company breaks the primary key, and the insert throws.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal codigo As String, ByVal descripcion As String)
        Using cmd As New SqlCommand("INSERT INTO TABLA_CUENTAS_CONTABLES " & _
                                    "(REGISTRO_CUIT, CODIGO, DESCRIPCION, F_ALTA, USUARIO) " & _
                                    "VALUES " & _
                                    "(@REGISTRO_CUIT, @CODIGO, @DESCRIPCION, @F_ALTA, @USUARIO)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Changes only the description and the audit fields, so F_ALTA keeps its creation time. A code
    ''' that does not exist matches no row, and nothing happens, with no error raised.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal codigo As String, ByVal descripcion As String)
            Using cmd As New SqlCommand("UPDATE TABLA_CUENTAS_CONTABLES SET " & _
                                        "DESCRIPCION = @DESCRIPCION, " & _
                                        "F_MODI = @F_MODI, " & _
                                        "USUARIO = @USUARIO " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.ExecuteNonQuery()
            End Using
    End Sub

    ''' <summary>
    ''' Deletes at once on its own connection, so a caller's transaction cannot roll it back. A code
    ''' with no row means nothing is removed.
    ''' </summary>
    Public Shared Sub DELETE(ByVal codigo As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("DELETE FROM TABLA_CUENTAS_CONTABLES " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Because the code is part of the key, the count for one company and code is 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As String) As Boolean
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUENTAS_CONTABLES " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)

                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts only the current company's accounts, so an empty chart, or a company with no accounts
    ''' yet, returns 0.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Long
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUENTAS_CONTABLES " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Return CInt(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns an empty string both when the code is missing and when its description is NULL,
    ''' because DBNull converts to an empty string. Callers cannot tell the two cases apart from the
    ''' result.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As String) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TABLA_CUENTAS_CONTABLES " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)

                Dim dr As SqlDataReader = cmd.ExecuteReader

                If dr.Read Then
                    SELECT_DESCRIPCION = dr("descripcion").ToString
                Else
                    SELECT_DESCRIPCION = ""
                End If

                ' The result is already set through the function name, which VB returns when the
                ' method ends, so closing the reader here loses nothing.
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Removes the whole chart of the current company inside the caller's transaction. A following
    ''' run of INSERT calls can then rebuild it, and a rollback restores the old accounts.
    ''' </summary>
    Public Shared Sub DELETE_ALL(ByVal trs As SqlTransaction)
        Using cmd As New SqlCommand("DELETE FROM TABLA_CUENTAS_CONTABLES " & _
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
