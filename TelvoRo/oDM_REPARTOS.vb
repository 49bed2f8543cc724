''' <summary>
''' Keeps runs in DM_REPARTOS for each company, each numbered by REGISTRO within mDB.REGISTRO_CUIT,
''' and gives the SQL to read them. INSERT picks the next number under a lock and returns it, UPDATE
''' rewrites a run by that number, and DELETE removes the run together with its DM_REPARTOS_PEDIDOS
''' rows. Every write takes the caller's transaction, so the numbering lock and the paired deletes
''' hold until that transaction commits or rolls back. F_ALTA, F_MODI and USUARIO are filled from
''' the clock and mDB.USUARIO, not passed in by the caller.
''' </summary>
Public Class oDM_REPARTOS

   ''' <summary>
   ''' Not filtered by REGISTRO_CUIT, so it returns the runs of every company.
   ''' </summary>
   Public Shared ReadOnly Property SQL As String
      Get
         Return "
            SELECT * FROM DM_REPARTOS
            "
      End Get
   End Property

   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
      ' REGISTRO restarts for each company because the key is the pair (REGISTRO_CUIT, REGISTRO).
      Dim sSQL As String = "
         CREATE TABLE DM_REPARTOS (
         REGISTRO_CUIT INT NOT NULL,
         REGISTRO INTEGER NOT NULL, 
         FECHA DATETIME, 
         NUMERO1 INT, 
         NUMERO2 INT, 
         TRANSPORTE NVARCHAR(50), 
         DESCRIPCION NVARCHAR(50), 
         F_ALTA DATETIME, 
         F_MODI DATETIME, 
         USUARIO NVARCHAR(30), 
         VER NVARCHAR(20), 
         CONSTRAINT PK_DM_REPARTOS PRIMARY KEY (REGISTRO_CUIT, REGISTRO))
         "

      Using CMD As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         CMD.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Returns the new REGISTRO to the caller. TRANSPORTE is written neither here nor in UPDATE, so
   ''' it stays NULL.
   ''' </summary>
   Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal fecha As Date, ByVal numero1 As Integer, ByVal numero2 As Integer,
                                 ByVal descripcion As String, ByVal ver As String) As Integer

      Dim regitro As Integer
      ' The next number is read inside trs, and the company's range stays locked until trs ends.
      ' ISNULL turns an empty company into 0, so its first run is 1. If the highest is 41, the
      ' new run gets 42.
      Using CMD As New SqlClient.SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM DM_REPARTOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         regitro = CInt(CMD.ExecuteScalar()) + 1
      End Using

      Dim sSQL As String
      sSQL = "
      INSERT INTO dbo.DM_REPARTOS 
      (
      REGISTRO_CUIT,
      REGISTRO,
      FECHA,
      NUMERO1,
      NUMERO2,
      DESCRIPCION,
      F_ALTA,
      F_MODI,
      USUARIO,
      VER)
      VALUES
      (
      @REGISTRO_CUIT,
      @REGISTRO,
      @FECHA,
      @NUMERO1,
      @NUMERO2,
      @DESCRIPCION,
      @F_ALTA,
      @F_MODI,
      @USUARIO, 
      @VER
      )"
      ' Must run after the SELECT above and on the same trs. The lock taken there stops another
      ' INSERT for this company from reading the same maximum before this row exists.
      Using CMD As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         CMD.Parameters.AddWithValue("@REGISTRO", regitro)
         CMD.Parameters.AddWithValue("@FECHA", fecha)
         CMD.Parameters.AddWithValue("@NUMERO1", numero1)
         CMD.Parameters.AddWithValue("@NUMERO2", numero2)
         CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         ' F_ALTA and F_MODI each read Date.Now separately, so they can differ by a few ticks.
         CMD.Parameters.AddWithValue("@F_ALTA", Date.Now)
         CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
         CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
         CMD.Parameters.AddWithValue("@VER", ver)

         CMD.ExecuteNonQuery()
      End Using

      Return regitro

   End Function

   ''' <summary>
   ''' Rewrites every editable column of one run, matched by company and REGISTRO, and stamps
   ''' F_MODI with the current time.
   ''' </summary>
   Public Shared Function UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal fecha As Date, ByVal numero1 As Integer, ByVal numero2 As Integer,
                                 ByVal descripcion As String, ByVal ver As String) As Integer

      Dim sSQL As String = "
      UPDATE DM_REPARTOS 
      SET 
      FECHA = @FECHA,
      NUMERO1 = @NUMERO1,
      NUMERO2 = @NUMERO2,
      DESCRIPCION = @DESCRIPCION,
      F_MODI = @F_MODI,
      USUARIO = @USUARIO,
      VER = @VER
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND
      REGISTRO = @REGISTRO
      "

      Using CMD As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         CMD.Parameters.AddWithValue("@REGISTRO", registro)
         CMD.Parameters.AddWithValue("@FECHA", fecha)
         CMD.Parameters.AddWithValue("@NUMERO1", numero1)
         CMD.Parameters.AddWithValue("@NUMERO2", numero2)
         CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         ' F_ALTA is left out of the SET list, so the creation time survives every update.
         CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
         CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
         CMD.Parameters.AddWithValue("@VER", ver)

         CMD.ExecuteNonQuery()
      End Using

      ' Returns the number it was given even when no row matched, because the affected-row count
      ' from ExecuteNonQuery is discarded.
      Return registro

   End Function


   ''' <summary>
   ''' Both deletes use trs, so the run and its DM_REPARTOS_PEDIDOS rows are removed or kept
   ''' together. Deleting a number that does not exist removes nothing and raises no error.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
      Using CMD As New SqlClient.SqlCommand("DELETE FROM DM_REPARTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         CMD.Parameters.AddWithValue("@REGISTRO", registro)
         CMD.ExecuteNonQuery()
      End Using

      Using CMD As New SqlClient.SqlCommand("DELETE FROM DM_REPARTOS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         CMD.Parameters.AddWithValue("@REGISTRO", registro)
         CMD.ExecuteNonQuery()
      End Using

   End Sub

End Class
