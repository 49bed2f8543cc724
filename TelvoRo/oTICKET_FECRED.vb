' Keeps one ticket text for each CUIT in TICKET_FECRED, with REGISTRO_CUIT as the primary key.
' UPDATE writes the ticket by inserting or updating, SELECT_TICKET reads it back, and DELETE
' removes it. Each of these opens its own connection and does not take part in any caller
' transaction.
Option Explicit On 

Imports System.Data.SqlClient

Public Class oTICKET_FECRED

#Region "Create"

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      Dim sSQL As String

      sSQL = "CREATE TABLE 
                           TICKET_FECRED (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           TICKET NVARCHAR(MAX), 
                           CONSTRAINT PK_TICKET_FECRED PRIMARY KEY (REGISTRO_CUIT))"
      Using cm As New SqlCommand(sSQL, trs.Connection, trs)
         cm.ExecuteNonQuery()
      End Using

   End Sub

#End Region

   ''' <summary>
   ''' Counts the current CUIT's row first, then updates that row or inserts a new one. After the
   ''' call, one row holds TicketXML. The count and the write are separate statements with no
   ''' transaction around them.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal TicketXML As String)
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Dim hayRegistro As Integer
         Using cm As New SqlCommand("SELECT COUNT(*) FROM TICKET_FECRED WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            hayRegistro = cm.ExecuteScalar()
         End Using

         If hayRegistro > 0 Then
            Using cmUpdate As New SqlCommand("UPDATE TICKET_FECRED SET TICKET = @TICKET WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
               cmUpdate.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
               cmUpdate.Parameters.AddWithValue("@TICKET", TicketXML)
               ' ExecuteScalar runs the UPDATE like any other statement, and its return value is
               ' ignored.
               cmUpdate.ExecuteScalar()
            End Using
         Else
            Using cmUpdate As New SqlCommand("INSERT INTO TICKET_FECRED (REGISTRO_CUIT, TICKET) VALUES (@REGISTRO_CUIT, @TICKET)", cn)
               cmUpdate.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
               cmUpdate.Parameters.AddWithValue("@TICKET", TicketXML)
               cmUpdate.ExecuteScalar()
            End Using
         End If
      End Using
   End Sub

   ''' <summary>
   ''' Removes the current CUIT's ticket. If there is no row, nothing is deleted and no error is
   ''' raised.
   ''' </summary>
   Public Shared Sub DELETE()
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cmUpdate As New SqlCommand("DELETE FROM TICKET_FECRED WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cn)
            cmUpdate.ExecuteNonQuery()
         End Using
      End Using
   End Sub

   ''' <summary>
   ''' Returns the stored ticket, or an empty string when the CUIT has no row. A NULL TICKET also
   ''' gives an empty string, because DBNull.Value.ToString returns one.
   ''' </summary>
   Public Shared Function SELECT_TICKET() As String
      Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cn.Open()
         Using cm As New SqlCommand("SELECT TICKET FROM TICKET_FECRED WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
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
