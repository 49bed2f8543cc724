' Creates and seeds TIPOS_RETENCION_ORDENES_PAGO, which pairs each TiposRetencionOrdenesPagoENUM
' value with a description of at most 60 characters. CREATE runs in the caller's transaction and
' at once calls INICIALIZA, which wipes the table and inserts three retention types.
' SELECT_DESCRIPCION runs on its own connection, outside the caller's transaction.
Imports System.Data.SqlClient

Public Class oTIPOS_RETENCION_ORDENES_PAGO

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sSQL As String =
         "CREATE TABLE TIPOS_RETENCION_ORDENES_PAGO " &
         "(TIPO TINYINT NOT NULL, " &
         "DESCRIPCION NVARCHAR(60), " &
         "CONSTRAINT PK_TIPOS_RETENCION_ORDENES_PAGO PRIMARY KEY (TIPO))"
      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      INICIALIZA(trs)

   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As mTiposGeneral.TiposRetencionOrdenesPagoENUM, ByVal descripcion As String)

      Using cmd As New SqlCommand("INSERT INTO TIPOS_RETENCION_ORDENES_PAGO (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@TIPO", tipo)
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion) : cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposRetencionOrdenesPagoENUM) As String

      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_RETENCION_ORDENES_PAGO " &
                                     "WHERE TIPO = @TIPO", cn)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            ' ExecuteScalar returns Nothing when no row matches, which makes ToString throw; a
            ' NULL DESCRIPCION comes back as DBNull and becomes an empty string.
            Return cmd.ExecuteScalar().ToString

         End Using
      End Using

   End Function

   Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)

      ' Wiping the table before seeding means that repeated calls leave exactly the three rows
      ' below.
      Using cmd As New SqlCommand("DELETE FROM TIPOS_RETENCION_ORDENES_PAGO", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      INSERT(trs, mTiposGeneral.TiposRetencionOrdenesPagoENUM.IngresosBrutos, "RETENCION IIBB")
      INSERT(trs, mTiposGeneral.TiposRetencionOrdenesPagoENUM.IVA, "RETECION IVA")
      INSERT(trs, mTiposGeneral.TiposRetencionOrdenesPagoENUM.Ganancias, "RETECION GANANCIAS")

   End Sub

End Class
