' Creates the APP_PREVENTAS_ITEMS table inside the caller's transaction, so the DDL commits or
' rolls back with the caller's other work; a row is keyed by REGISTRO_CUIT, device number,
' preventa number and item code together.
Imports System.Data.SqlClient

Public Class oAPP_PREVENTAS_ITEMS

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sSQL As String =
         "
         CREATE TABLE APP_PREVENTAS_ITEMS ( 
         REGISTRO_CUIT INTEGER NOT NULL,  
         NUMERO_DISPOSITIVO INT,  
         NUMERO_PREVENTA BIGINT, 
         CODIGO NVARCHAR(12),  
         DESCRIPCION NVARCHAR(255),  
         CANTIDAD FLOAT,  
         PRECIO_FINAL MONEY,  
         CODIGO_LISTA_PRECIOS INT,  
         CONSTRAINT PK_APP_PREVENTAS_ITEMS PRIMARY KEY (REGISTRO_CUIT, NUMERO_DISPOSITIVO, NUMERO_PREVENTA, CODIGO))"
      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

End Class
