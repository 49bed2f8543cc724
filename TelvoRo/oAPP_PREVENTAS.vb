' Keeps the pre-sale records in APP_PREVENTAS, one row per pre-sale. Each row is keyed by
' REGISTRO_CUIT, NUMERO_DISPOSITIVO and NUMERO_PREVENTA. CREATE and UPDATE_ESTADO run inside the
' caller's transaction. SELECT_ESTADO reads a row's state in that same transaction. The SQL
' property joins each row to device, delivery-location and route names for listing.
Imports System.Data.SqlClient
Imports TelvoRo.mDB

Public Class oAPP_PREVENTAS
   ''' <summary>
   ''' All joins are LEFT JOINs, so a pre-sale with no matching device or location still appears,
   ''' with NULL names. The route is reached through the location's NUMERO_RUTA, so a missing
   ''' location also leaves the route NULL. In the CASE, a NULL ESTADO fails "= 0" and is shown as
   ''' 'ATENDIDO'.
   ''' </summary>
   Public Shared ReadOnly Property SQL As String = "
   SELECT APP_PREVENTAS.*, 
   DM_TABLA_DISPOSITIVOS.NOMBRE AS NOMBRE_DISPOSITIVO, 
   DM_TABLA_LOCALES_REPARTO.NUMERO_RUTA,
   DM_TABLA_RUTAS.DESCRIPCION AS DESCRIPCION_RUTA,
   CASE WHEN APP_PREVENTAS.ESTADO = 0 THEN 'PENDIENTE' ELSE 'ATENDIDO' END AS DESCRIPCION_ESTADO
   FROM APP_PREVENTAS 
   LEFT JOIN DM_TABLA_DISPOSITIVOS ON DM_TABLA_DISPOSITIVOS.REGISTRO_CUIT = APP_PREVENTAS.REGISTRO_CUIT AND DM_TABLA_DISPOSITIVOS.NUMERO = APP_PREVENTAS.NUMERO_DISPOSITIVO
   LEFT JOIN DM_TABLA_LOCALES_REPARTO ON DM_TABLA_LOCALES_REPARTO.REGISTRO_CUIT = APP_PREVENTAS.REGISTRO_CUIT AND DM_TABLA_LOCALES_REPARTO.NUMERO = APP_PREVENTAS.NUMERO_LOCAL_REPARTO
   LEFT JOIN DM_TABLA_RUTAS ON DM_TABLA_RUTAS.REGISTRO_CUIT = APP_PREVENTAS.REGISTRO_CUIT AND DM_TABLA_RUTAS.NUMERO = DM_TABLA_LOCALES_REPARTO.NUMERO_RUTA
   "
   ''' <summary>
   ''' The composite primary key allows only one row per device and pre-sale number within a
   ''' REGISTRO_CUIT. It also makes those three columns non-nullable.
   ''' </summary>
   Shared Sub CREATE(trs As SqlTransaction)
      Dim SQL As String
      SQL = "
         CREATE TABLE APP_PREVENTAS (
         REGISTRO_CUIT INTEGER NOT NULL, 
         NUMERO_DISPOSITIVO INT, 
         NUMERO_PREVENTA BIGINT, 
         FECHA DATETIME, 
         NUMERO_CLIENTE INT, 
         NOMBRE_CLIENTE NVARCHAR(50), 
         NUMERO_LOCAL_REPARTO INTEGER, 
         DESCRIPCION_LOCAL_REPARTO NVARCHAR(50), 
         DESCRIPCION NVARCHAR(128), 
         ESTADO TINYINT,          
         F_ALTA DATETIME, 
         USUARIO NVARCHAR(30), 
         TRANSMITIDO BIT, 
         CONSTRAINT PK_APP_PREVENTAS PRIMARY KEY (REGISTRO_CUIT, NUMERO_DISPOSITIVO, NUMERO_PREVENTA))"
      Using cmd As New SqlCommand(SQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   Public Shared Sub UPDATE_ESTADO(trs As SqlTransaction, numero_dispositivo As Integer, numero_preventa As Long, estado As mAPPTipos.APPDMTiposEstadoRepartoENUM)
      ' REGISTRO_CUIT is not a parameter; it is read from outside the class at call time. If no
      ' row matches the key, nothing changes and no error is raised. The enum goes in as its
      ' underlying integer, which fits the TINYINT column.
      Using cmd As New SqlCommand("UPDATE APP_PREVENTAS SET ESTADO = @ESTADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_DISPOSITIVO = @NUMERO_DISPOSITIVO AND NUMERO_PREVENTA = @NUMERO_PREVENTA", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_DISPOSITIVO", numero_dispositivo)
         cmd.Parameters.AddWithValue("@NUMERO_PREVENTA", numero_preventa)
         cmd.Parameters.AddWithValue("@ESTADO", estado)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   Public Shared Function SELECT_ESTADO(trs As SqlTransaction, numero_dispositivo As Integer, numero_preventa As Long) As mAPPTipos.APPDMTiposEstadoRepartoENUM
      Dim res As mAPPTipos.APPDMTiposEstadoRepartoENUM
      Using cmd As New SqlCommand("SELECT ESTADO FROM APP_PREVENTAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_DISPOSITIVO = @NUMERO_DISPOSITIVO AND NUMERO_PREVENTA = @NUMERO_PREVENTA", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_DISPOSITIVO", numero_dispositivo)
         cmd.Parameters.AddWithValue("@NUMERO_PREVENTA", numero_preventa)
         ' A missing row or a NULL ESTADO gives Nothing, which CType turns into the enum's 0 value.
         Dim valor As Object = cmd.ExecuteScalar
         ' DBNull cannot be converted to the enum and would throw an InvalidCastException, so it
         ' is replaced before the CType.
         If valor Is DBNull.Value Then valor = Nothing
         res = CType(valor, mAPPTipos.APPDMTiposEstadoRepartoENUM)
         cmd.ExecuteNonQuery()
      End Using
      Return res
   End Function

End Class
