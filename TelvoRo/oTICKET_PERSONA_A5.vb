' Same per-CUIT ticket store as TICKET_FECRED, held in TICKET_PERSONA_A5 with REGISTRO_CUIT as the
' primary key. UPDATE inserts or replaces the ticket, SELECT_TICKET reads it, and DELETE removes
' it, each on its own connection. The CUIT is written into the SQL text as a number, and only the
' ticket itself is passed as @TICKET.
Option Explicit On 

Imports System.Data.SqlClient

Public Class oTICKET_PERSONA_A5

#Region "Create"

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      Dim sSQL As String

      sSQL = "CREATE TABLE 
                           TICKET_PERSONA_A5 (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           TICKET NVARCHAR(MAX), 
                           CONSTRAINT PK_TICKET_PERSONA_A5 PRIMARY KEY (REGISTRO_CUIT))"
      Using cm As New SqlCommand(sSQL, trs.Connection, trs)
         cm.ExecuteNonQuery()
      End Using

   End Sub

#End Region

   ''' <summary>
   ''' Checks for the CUIT's row, then runs UPDATE or INSERT. Either way one row holding TicketXML
   ''' remains, since the primary key allows no second row.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal TicketXML As String)
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Dim hayRegistro As Integer
         Using cm As New SqlCommand("SELECT COUNT(*) FROM TICKET_PERSONA_A5 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cn)
            hayRegistro = cm.ExecuteScalar()
         End Using

         If hayRegistro > 0 Then
            Using cmUpdate As New SqlCommand("UPDATE TICKET_PERSONA_A5 SET TICKET = @TICKET WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cn)
               cmUpdate.Parameters.AddWithValue("@TICKET", TicketXML)
               cmUpdate.ExecuteScalar()
            End Using
         Else
            ' The CUIT is placed directly in the VALUES list, and only the ticket text is a
            ' parameter.
            Using cmUpdate As New SqlCommand("INSERT INTO TICKET_PERSONA_A5 (REGISTRO_CUIT, TICKET) VALUES (" & mDB.REGISTRO_CUIT & ", @TICKET)", cn)
               cmUpdate.Parameters.AddWithValue("@TICKET", TicketXML)
               cmUpdate.ExecuteScalar()
            End Using
         End If
      End Using
   End Sub

   Public Shared Sub DELETE()
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmUpdate As New SqlCommand("DELETE FROM TICKET_PERSONA_A5 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cn)
            cmUpdate.ExecuteNonQuery()
         End Using
      End Using
   End Sub

   ''' <summary>
   ''' Returns the ticket, or an empty string when there is no row or TICKET is NULL.
   ''' </summary>
   Public Shared Function SELECT_TICKET() As String
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlCommand("SELECT TICKET FROM TICKET_PERSONA_A5 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cn)
            Dim dr As SqlDataReader
            dr = cm.ExecuteReader()
            If dr.Read() Then
               SELECT_TICKET = dr.Item(0).ToString
            Else
               SELECT_TICKET = ""
            End If
            dr.Close()
         End Using
      End Using
   End Function

End Class
