' Stores at most one TICKET text per REGISTRO_CUIT, a limit enforced by the primary key, and
' reads, replaces or deletes it for the current mDB.REGISTRO_CUIT. Except CREATE, which runs on
' the caller's transaction, each method opens its own connection, so each change is committed by
' itself.
Imports System.Data.SqlClient

Public Class oTICKET_PERSONA_A4

    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        Dim SQL As String = "CREATE TABLE TICKET_PERSONA_A4 " +
                            "(REGISTRO_CUIT INTEGER NOT NULL, " +
                            "TICKET NVARCHAR(MAX), " +
                            "CONSTRAINT PK_TICKET_PERSONA_A4 PRIMARY KEY " +
                            "(REGISTRO_CUIT))"
        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Counts the existing row, then updates it when the count is above zero and inserts it
    ''' otherwise. The first call for a REGISTRO_CUIT inserts, and later calls replace the text. A
    ''' Nothing TicketXML is stored as an empty string.
    ''' </summary>
    Public Shared Sub [UPDATE](ByVal TicketXML As String)
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()

            '- MIRA SI EXISTE 
            Dim CantidadRegistros As Integer
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TICKET_PERSONA_A4 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnSQLServer)
                CantidadRegistros = CInt(cmd.ExecuteScalar)
            End Using

            If CantidadRegistros > 0 Then
                'SI EXISTE HAGO UPDATE
                Using cmd As New SqlCommand("UPDATE TICKET_PERSONA_A4 SET TICKET = @TICKET " & "WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnSQLServer)
                    cmd.Parameters.AddWithValue("@TICKET", If(TicketXML, ""))
                    cmd.ExecuteScalar()
                End Using
            Else
                'SI NO EXISTE HAGO INSERT
                Using cmd As New SqlCommand("INSERT INTO TICKET_PERSONA_A4 (REGISTRO_CUIT, TICKET) " &
                                            "VALUES (" & mDB.REGISTRO_CUIT & ",@TICKET)", cnSQLServer)
                    cmd.Parameters.AddWithValue("@TICKET", If(TicketXML, ""))
                    cmd.ExecuteScalar()
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Removes the text for the current REGISTRO_CUIT. If none exists, it deletes nothing and
    ''' raises no error.
    ''' </summary>
    Public Shared Sub [DELETE]()
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()
            Using cmd As New SqlCommand("DELETE FROM TICKET_PERSONA_A4 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnSQLServer)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns an empty string when no row exists. A NULL TICKET also yields an empty string
    ''' through DBNull's ToString, so a caller cannot tell a missing row from an empty one.
    ''' </summary>
    Public Shared Function [SELECT_TICKET]() As String
        Using cnSQLServer As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnSQLServer.Open()
            Using cmd As New SqlCommand("SELECT TICKET FROM TICKET_PERSONA_A4 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnSQLServer)

                Dim oread As SqlDataReader
                oread = cmd.ExecuteReader

                If oread.Read Then
                    SELECT_TICKET = oread.Item(0).ToString
                Else
                    SELECT_TICKET = ""
                End If

                oread.Close()
            End Using
        End Using
    End Function

End Class
