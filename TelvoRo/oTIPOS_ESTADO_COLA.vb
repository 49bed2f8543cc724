' Builds and seeds the TIPOS_ESTADO_COLA lookup table, which pairs each TiposEstadoColaENUM value
' with a text description. CREATE runs its DDL on the caller's transaction and then calls
' INICIALIZA, which empties the table and writes six fixed rows through INSERT, so after either
' call the table holds exactly that set. SELECT_DESCRIPCION reads one description on a separate
' connection of its own.
Imports System.Data.SqlClient

Public Class oTIPOS_ESTADO_COLA

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sSQL As String =
         "CREATE TABLE TIPOS_ESTADO_COLA " &
         "(TIPO TINYINT NOT NULL, " &
         "DESCRIPCION NVARCHAR(50), " &
         "CONSTRAINT PK_TIPO_ESTADO_COLA PRIMARY KEY (TIPO))"
      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      INICIALIZA(trs)

   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As mTiposGeneral.TiposEstadoColaENUM, ByVal descripcion As String)

      Using cmd As New SqlCommand("INSERT INTO TIPOS_ESTADO_COLA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@TIPO", tipo)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion) : cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposEstadoColaENUM) As String

      Dim dr As SqlDataReader
      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_ESTADO_COLA " &
                                     "WHERE TIPO = " & tipo, cn)
            dr = cmd.ExecuteReader

            ' The result of Read is not checked, so if no row matches, the column access below
            ' throws instead of returning a value.
            dr.Read()
            SELECT_DESCRIPCION = dr("descripcion").ToString()
            dr.Close()

         End Using
      End Using

   End Function

   Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)

      ' Deleting first lets INICIALIZA run again on a populated table without primary key
      ' violations on TIPO.
      Using cmd As New SqlCommand("DELETE FROM TIPOS_ESTADO_COLA", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      INSERT(trs, mTiposGeneral.TiposEstadoColaENUM.Pendiente, "PENDIENTE")
      INSERT(trs, mTiposGeneral.TiposEstadoColaENUM.Grabado, "GRABADO")
      INSERT(trs, mTiposGeneral.TiposEstadoColaENUM.Descartado, "DESCARTADO")
      INSERT(trs, mTiposGeneral.TiposEstadoColaENUM.Recuperado, "RECUPERADO")
      INSERT(trs, mTiposGeneral.TiposEstadoColaENUM.Rechazado, "BORRADO")
      INSERT(trs, mTiposGeneral.TiposEstadoColaENUM.excepcion, "EXCEPCION")

   End Sub

End Class
