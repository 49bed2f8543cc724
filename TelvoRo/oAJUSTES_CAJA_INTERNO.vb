''' <summary>
''' Keeps internal cash adjustment rows in AJUSTES_CAJA_INTERNO. Each row holds a debit or credit
''' amount against an account, tied to a cash box and a closing number, and is keyed by
''' REGISTRO_CUIT, NUMERO_LOCAL and a per-local REGISTRO. CREATE builds the table, and INSERT picks
''' the next REGISTRO and writes the row. UPDATE and DELETE address a row by the same three-part
''' key, and SELECT_FECHA reads back its date. Writes run on the caller's SqlTransaction, so they
''' commit or roll back with it, and REGISTRO_CUIT always comes from mDB rather than from an
''' argument.
''' </summary>
Public Class oAJUSTES_CAJA_INTERNO

  ''' <summary>
  ''' Unfiltered query over every column and row, across all REGISTRO_CUIT and NUMERO_LOCAL values,
  ''' so callers needing one company's rows must filter it themselves.
  ''' </summary>
  Public Shared SQL As String = "SELECT * FROM AJUSTES_CAJA_INTERNO"

  Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

    Dim sSQL As String

    ' The primary key makes REGISTRO unique only within a REGISTRO_CUIT and NUMERO_LOCAL pair, so
    ' two locals can each hold a REGISTRO 1; running this when the table already exists raises a
    ' SqlException.
    sSQL = "
         CREATE TABLE 
         AJUSTES_CAJA_INTERNO (
         REGISTRO_CUIT INT NOT NULL, 
         NUMERO_LOCAL TINYINT NOT NULL, 
         REGISTRO INT NOT NULL, 
         FECHA DATETIME,
         NOMBRE NVARCHAR(50), 
         CODIGO_CUENTA SMALLINT, 
         DESCRIPCION_CUENTA NVARCHAR(50), 
         IMPORTE_DEBE MONEY, 
         IMPORTE_HABER MONEY, 
         TIPO_CAMBIO MONEY, 
         OBSERVACIONES NVARCHAR(255), 
         NUMERO_CAJA SMALLINT,  
         NUMERO_CIERRE_CAJA INT, 
         F_ALTA DATETIME, 
         F_MODI DATETIME, 
         USUARIO NVARCHAR(30),
         NUMERO_TRANSMISION INT, 
         CONSTRAINT PK_AJUSTES_CAJA_INTERNO PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"

    Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  Public Shared Function INSERT(trs As SqlClient.SqlTransaction, _
                                numero_local As Byte, _
                                fecha As Date, _
                                nombre As String, _
                                codigo_cuenta As Short, _
                                descripcion_cuenta As String, _
                                importe_debe As Decimal, _
                                importe_haber As Decimal, _
                                tipo_cambio As Decimal, _
                                numero_caja As Integer, _
                                numero_cierre As Integer, _
                                observaciones As String) As Integer

     Dim registro As Integer
     Dim sSQL As String

      ' Next REGISTRO is the highest number already used for this company and local plus one: with
      ' rows up to 41 it gives 42, and with no rows ISNULL turns the empty MAX into 0 so the first
      ' row gets 1. UPDLOCK with HOLDLOCK keeps that range locked until the transaction ends, so a
      ' second INSERT for the same local waits instead of reading the same maximum and colliding
      ' on the primary key.
      sSQL = "SELECT ISNULL(MAX(REGISTRO), 0) FROM AJUSTES_CAJA_INTERNO WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL"
      Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         registro = CInt(cmd.ExecuteScalar()) + 1
      End Using

      sSQL = "
      INSERT INTO AJUSTES_CAJA_INTERNO (
      REGISTRO_CUIT,
      NUMERO_LOCAL, 
      REGISTRO, 
      FECHA,
      NOMBRE,
      CODIGO_CUENTA,
      DESCRIPCION_CUENTA, 
      OBSERVACIONES,
      IMPORTE_DEBE,
      IMPORTE_HABER,
      TIPO_CAMBIO,
      NUMERO_CAJA, 
      NUMERO_CIERRE_CAJA,
      F_ALTA, 
      USUARIO, 
      NUMERO_TRANSMISION
      ) VALUES (
      @REGISTRO_CUIT,
      @NUMERO_LOCAL,    
      @REGISTRO, 
      @FECHA,
      @NOMBRE,
      @CODIGO_CUENTA,
      @DESCRIPCION_CUENTA, 
      @OBSERVACIONES,
      @IMPORTE_DEBE,
      @IMPORTE_HABER,
      @TIPO_CAMBIO,
      @NUMERO_CAJA, 
      @NUMERO_CIERRE_CAJA,
      @F_ALTA, 
      @USUARIO, 
      @NUMERO_TRANSMISION
      )"

      Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        cmd.Parameters.AddWithValue("@FECHA", fecha)
        cmd.Parameters.AddWithValue("@NOMBRE", nombre)
        cmd.Parameters.AddWithValue("@CODIGO_CUENTA", codigo_cuenta)
        cmd.Parameters.AddWithValue("@DESCRIPCION_CUENTA", descripcion_cuenta)
        cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
        cmd.Parameters.AddWithValue("@IMPORTE_DEBE", importe_debe)
        cmd.Parameters.AddWithValue("@IMPORTE_HABER", importe_haber)
        cmd.Parameters.AddWithValue("@TIPO_CAMBIO", tipo_cambio)
        cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
        cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre)
        cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
        cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
        ' The transmission number is fetched through the same transaction while parameters are
        ' built, so it is read before the INSERT runs and shares its commit or rollback.
        cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
        cmd.ExecuteNonQuery()

        ' Returning inside Using still disposes the command; the caller needs this REGISTRO to
        ' address the row in UPDATE, DELETE or SELECT_FECHA.
        Return registro

      End Using

   End Function

   Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, _
                            numero_local As Byte, _
                            registro As Integer, _
                            fecha As Date, _
                            nombre As String, _
                            codigo_cuenta As Short, _
                            descripcion_cuenta As String, _
                            importe_debe As Decimal, _
                            importe_haber As Decimal, _
                            tipo_cambio As Decimal, _
                            numero_caja As Integer, _
                            numero_cierre As Integer, _
                            observaciones As String)
      Dim sSQL As String

      ' The key columns, F_ALTA, USUARIO and NUMERO_TRANSMISION keep their inserted values; a key
      ' matching no row updates nothing and raises no error.
      sSQL = "
      UPDATE AJUSTES_CAJA_INTERNO SET 
      FECHA = @FECHA,
      NOMBRE = @NOMBRE,
      CODIGO_CUENTA = @CODIGO_CUENTA,
      DESCRIPCION_CUENTA = @DESCRIPCION_CUENTA, 
      IMPORTE_DEBE = @IMPORTE_DEBE,
      IMPORTE_HABER = @IMPORTE_HABER,
      TIPO_CAMBIO = @TIPO_CAMBIO,
      OBSERVACIONES = @OBSERVACIONES
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND
      NUMERO_LOCAL = @NUMERO_LOCAL AND 
      REGISTRO = @REGISTRO
      "

      Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@FECHA", fecha)
         cmd.Parameters.AddWithValue("@NOMBRE", nombre)
         cmd.Parameters.AddWithValue("@CODIGO_CUENTA", codigo_cuenta)
         cmd.Parameters.AddWithValue("@DESCRIPCION_CUENTA", descripcion_cuenta)
         cmd.Parameters.AddWithValue("@IMPORTE_DEBE", importe_debe)
         cmd.Parameters.AddWithValue("@IMPORTE_HABER", importe_haber)
         cmd.Parameters.AddWithValue("@TIPO_CAMBIO", tipo_cambio)
         cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
      cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
      cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre)
      cmd.ExecuteNonQuery()

      End Using

   End Sub

   Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, _
                            numero_local As Byte, _
                            registro As Integer)
      Dim sSQL As String

      ' The WHERE covers the full primary key, so at most one row goes and a missing row is
      ' ignored; a deleted REGISTRO is handed out again by INSERT only if it was the highest,
      ' since numbering is MAX plus one.
      sSQL = "
      DELETE AJUSTES_CAJA_INTERNO 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND
      NUMERO_LOCAL = @NUMERO_LOCAL AND
      REGISTRO = @REGISTRO 
      "

      Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.ExecuteNonQuery()

      End Using

   End Sub

    Public Shared Function SELECT_FECHA(numero_local As Byte, registro As Integer) As Date

        ' Runs on its own connection outside any caller transaction, so it takes no part in one
        ' and may wait on rows such a transaction has locked.
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT FECHA FROM AJUSTES_CAJA_INTERNO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn)
                cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("REGISTRO", registro)
                ' With no matching row ExecuteScalar returns Nothing and CDate yields the default
                ' Date; a stored NULL FECHA comes back as DBNull and the conversion throws
                ' InvalidCastException.
                Return CDate(cmd.ExecuteScalar)
            End Using

        End Using

    End Function

End Class
