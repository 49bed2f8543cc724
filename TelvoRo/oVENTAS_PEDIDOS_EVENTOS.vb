' Keeps a numbered log of dated events for each sales order in VENTAS_PEDIDOS_EVENTOS, keyed by
' REGISTRO_CUIT, local number, order number and line (RENGLON). Every method runs on the caller's
' SqlTransaction and its connection, and takes REGISTRO_CUIT from the value in scope rather than
' from a parameter. INSERT and DELETE both pass the order's resulting highest event line to
' oVENTAS_PEDIDOS.UPDATE_RENGLON_EVENTO, so that figure changes in the same transaction as the
' event rows. UPDATE changes only the date and text of an existing line.
Imports System.Data.SqlClient

Public Class oVENTAS_PEDIDOS_EVENTOS

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      ' The four-column primary key makes RENGLON unique only within one order, and INSERT relies
      ' on that to number each order's events independently from 1.
      Dim sSql = "
      CREATE TABLE VENTAS_PEDIDOS_EVENTOS ( 
      REGISTRO_CUIT INTEGER NOT NULL,  
      NUMERO_LOCAL TINYINT NOT NULL,  
      REGISTRO INTEGER NOT NULL,  
      RENGLON SMALLINT NOT NULL,  
      FECHA DATE,  
      DESCRIPCION NVARCHAR(255),  
      CONSTRAINT PK_VENTAS_PEDIDOS_EVENTOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON))"
      Using Cmd As New SqlCommand(sSql, trs.Connection, trs)
         Cmd.ExecuteNonQuery()
      End Using
   End Sub

   Public Shared Function INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal fecha As Date,
                                 ByVal descripcion As String) As Short

      Dim renglon As Short
      ' UPDLOCK with HOLDLOCK keeps a range lock until the transaction ends, so two concurrent
      ' inserts for the same order cannot both read the same maximum and then collide on the
      ' primary key.
      Using Cmd As New SqlCommand("SELECT MAX(RENGLON) FROM VENTAS_PEDIDOS_EVENTOS WITH (UPDLOCK, HOLDLOCK)" &
                                  " WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO",
                                       trs.Connection, trs)
         Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         Cmd.Parameters.AddWithValue("@REGISTRO", registro)
         Dim Rdr = Cmd.ExecuteReader()
         If Rdr.Read Then
            If Not IsDBNull(Rdr(0)) Then
               renglon = CShort(Rdr(0)) + 1S
            Else
               renglon = 1S
            End If
         Else
            renglon = 1S
         End If
         Rdr.Close()
      End Using

      Using Cmd As New SqlCommand("INSERT INTO VENTAS_PEDIDOS_EVENTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, FECHA, DESCRIPCION)" &
                                  " VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @FECHA, @DESCRIPCION)", trs.Connection, trs)
         Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         Cmd.Parameters.AddWithValue("@REGISTRO", registro)
         Cmd.Parameters.AddWithValue("@RENGLON", renglon)
         Cmd.Parameters.AddWithValue("@FECHA", fecha)
         Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         Cmd.ExecuteNonQuery()
      End Using
      '
      ' ACTUALIZO EL ULTIMO
      oVENTAS_PEDIDOS.UPDATE_RENGLON_EVENTO(trs, numero_local, registro, renglon)
      ' Returns the assigned line so the caller can address this event in later UPDATE or DELETE
      ' calls.
      Return renglon
   End Function

   Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal fecha As Date,
                            ByVal descripcion As String)
      ' Key columns are left untouched, and a key that matches no row changes nothing and raises
      ' no error.
      Using Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS_EVENTOS SET DESCRIPCION = @DESCRIPCION, FECHA = @FECHA" &
                                  " WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON",
                                       trs.Connection, trs)
         Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         Cmd.Parameters.AddWithValue("@REGISTRO", registro)
         Cmd.Parameters.AddWithValue("@RENGLON", renglon)
         Cmd.Parameters.AddWithValue("@FECHA", fecha)
         Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         Cmd.ExecuteNonQuery()
      End Using
   End Sub

   Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short)
      '
      ' VEO SI EL EVENTO ES EL ULTIMO Y SI ES ME BUSCO EL ANTERIOR
      Dim ultimo_renglon As Integer = oVENTAS_PEDIDOS.SELECT_RENGLON_EVENTO(numero_local, registro)
      Dim uRenglon As Short
      Using Cmd As New SqlCommand("SELECT MAX(RENGLON) FROM VENTAS_PEDIDOS_EVENTOS" &
                                  " WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON <> @RENGLON",
                                  trs.Connection, trs)
         Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         Cmd.Parameters.AddWithValue("@REGISTRO", registro)
         Cmd.Parameters.AddWithValue("@RENGLON", renglon)
         Dim Rdr = Cmd.ExecuteReader()
         If Rdr.Read Then
            If Rdr(0) IsNot DBNull.Value Then
               uRenglon = Rdr(0)
            Else
               ' When the line being deleted is the order's only event, Short.MinValue is passed
               ' on in place of a line number.
               uRenglon = Short.MinValue
            End If
         Else
            uRenglon = Short.MinValue
         End If
         Rdr.Close()
      End Using
      '
      ' ACTUALIZO EL ULTIMO REGISTRO
      oVENTAS_PEDIDOS.UPDATE_RENGLON_EVENTO(trs, numero_local, registro, uRenglon)
      '
      ' BORRO EL EVENTO
      Using Cmd As New SqlCommand("DELETE FROM VENTAS_PEDIDOS_EVENTOS" &
                                  " WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON",
                                  trs.Connection, trs)
         Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         Cmd.Parameters.AddWithValue("@REGISTRO", registro)
         Cmd.Parameters.AddWithValue("@RENGLON", renglon)
         Cmd.ExecuteNonQuery()
      End Using
   End Sub

End Class
