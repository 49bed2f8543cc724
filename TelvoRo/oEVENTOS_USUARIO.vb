''' <summary>
''' Appends user events to EVENTOS_USUARIO as one numbered sequence for each company. INSERT locks
''' the company's range, takes MAX(REGISTRO) + 1, writes the row in the caller's transaction and
''' returns the new number.
''' </summary>
Public Class oEVENTOS_USUARIO

   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
      Dim sSQL As String = "CREATE TABLE EVENTOS_USUARIO (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO INTEGER NOT NULL, TIPO_EVENTO TINYINT, FECHA DATETIME, DESCRIPCION NVARCHAR(255), F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_EVENTOS_USUARIO PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
      Using CMD As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         CMD.ExecuteNonQuery()
      End Using
   End Sub

   Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo_evento As mTiposGeneral.TiposEventosUsuarioENUM, ByVal fecha As Date, ByVal descripcion As String) As Integer

      Dim regitro As Integer
      ' UPDLOCK with HOLDLOCK keeps the company's range locked until trs ends, so two inserts
      ' cannot get the same number. With no events yet, ISNULL yields 0 and the first event gets
      ' 1.
      Using CMD As New SqlClient.SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM EVENTOS_USUARIO WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         regitro = CInt(CMD.ExecuteScalar()) + 1
      End Using

      Dim sSQL As String
      ' F_MODI is not in the column list, so new events keep it NULL.
      sSQL = "INSERT INTO EVENTOS_USUARIO (REGISTRO_CUIT, REGISTRO, TIPO_EVENTO, FECHA, DESCRIPCION, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @REGISTRO, @TIPO_EVENTO, @FECHA, @DESCRIPCION, @F_ALTA, @USUARIO)"
      Using CMD As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         CMD.Parameters.AddWithValue("@REGISTRO", regitro)
         ' The enum is sent as its underlying integer. TIPO_EVENTO is TINYINT, so a value outside
         ' 0 to 255 makes the insert fail.
         CMD.Parameters.AddWithValue("@TIPO_EVENTO", tipo_evento)
         CMD.Parameters.AddWithValue("@FECHA", fecha)
         CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         CMD.Parameters.AddWithValue("@F_ALTA", Date.Now)
         CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

         CMD.ExecuteNonQuery()
      End Using

      Return regitro

   End Function

End Class
