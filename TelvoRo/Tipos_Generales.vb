' Creates, seeds and queries a set of SQL Server lookup tables: currencies with their exchange
' rates, internal-provision destinations and issue modes, credit-invoice states, per-registry
' sales-invoice states, vehicle provision supplier kinds and issue modes, and final scale-ticket
' kinds. Each class's CREATE runs its DDL on the caller's transaction. Except in
' oTABLA_ESTADOS_VENTAS_FACTURAS, CREATE then calls INICIALIZA, which deletes every row and
' re-inserts a fixed set through INSERT on that same transaction. Methods that take no transaction
' open their own connection from mDB.CADENA_CONEXION_SQLSERVER and so run apart from any open trs.
' Seeded keys are literal bytes or members of the mTiposGeneral and Module2 enums, and the lookups
' must be given those same values.
Imports System.Data.SqlClient

''' <summary>
''' Shared members over TIPOS_MONEDA, one row per currency keyed by a byte TIPO; the SIGNO column is
''' filled from the parameter named simbolo.
''' </summary>
Public Class oTIPOS_MONEDA

    ''' <summary>
    ''' Meant to run once per database: a second call fails at CREATE TABLE. Table creation and
    ''' seeding share trs, so a rollback discards both.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As System.Data.SqlClient.SqlTransaction)

        Dim transact_sql As String = "
         CREATE TABLE TIPOS_MONEDA (
         TIPO TINYINT NOT NULL, 
         DESCRIPCION NVARCHAR(60), 
         SIGNO NVARCHAR(5), 
         CODIGO_AFIP NVARCHAR(10), 
         FECHA_COTIZACION DATETIME, 
         COTIZACION REAL, 
         CONSTRAINT PK_TIPOS_MONEDA PRIMARY KEY (TIPO))
         "

        ' The command gets both trs.Connection and trs, because SqlCommand must be given the
        ' pending local transaction of its connection.
        Using cmd As New SqlClient.SqlCommand(transact_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' INICIALIZA needs the table created just above, and it runs inside the same transaction
        ' so it can see that table before commit.
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Each new row starts with no rate date and a rate of 0; UPDATE_COTIZACION or
    ''' UPDATE_COTIZACION_VENTAS sets them later. A tipo that already exists violates
    ''' PK_TIPOS_MONEDA and throws.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String, _
                             ByVal simbolo As String, ByVal codigo_afip As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_MONEDA (TIPO, DESCRIPCION, SIGNO, CODIGO_AFIP, FECHA_COTIZACION, COTIZACION) VALUES (@TIPO, @DESCRIPCION, @SIGNO, @CODIGO_AFIP, @FECHA_COTIZACION, @COTIZACION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@SIGNO", simbolo)
            cmd.Parameters.AddWithValue("@CODIGO_AFIP", codigo_afip)
            ' A NULL date is what SELECT_FECHA_COTIZACION turns back into Nothing.
            cmd.Parameters.AddWithValue("@FECHA_COTIZACION", DBNull.Value)
            ' AddWithValue infers Int32 from the literal 0; SQL Server converts it to REAL when
            ' storing.
            cmd.Parameters.AddWithValue("@COTIZACION", 0)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Precondition: a row must exist for tipo. When none matches, Read returns False and the dr(0)
    ''' access throws. A NULL DESCRIPCION comes back as an empty string, because DBNull.ToString
    ''' returns "".
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Byte) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_MONEDA WHERE TIPO = @TIPO", cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_DESCRIPCION = dr(0).ToString
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same lookup pattern as SELECT_DESCRIPCION, with the same row precondition; with the seeded
    ''' data, tipo 2 returns "U$S".
    ''' </summary>
    Public Shared Function SELECT_SIGNO(ByVal tipo As Byte) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT SIGNO FROM TIPOS_MONEDA WHERE TIPO = @TIPO", cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_SIGNO = dr(0).ToString
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Changes only COTIZACION and leaves FECHA_COTIZACION as it was, so SELECT_FECHA_COTIZACION
    ''' keeps returning the earlier date. An unknown tipo updates zero rows and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE_COTIZACION_VENTAS(ByVal tipo As Byte, ByVal cotizacion As Double)

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("UPDATE TIPOS_MONEDA SET COTIZACION = @COTIZACION WHERE TIPO = @TIPO", cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                ' The Double is stored in a REAL column, which has single precision, so digits
                ' beyond about seven significant figures are rounded away.
                cmd.Parameters.AddWithValue("@COTIZACION", cotizacion)
                cmd.ExecuteNonQuery()

            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Writes rate and date together. A date equal to Nothing is stored as NULL, which is the same
    ''' state a freshly inserted row has.
    ''' </summary>
    Public Shared Sub UPDATE_COTIZACION(ByVal tipo As Byte, ByVal fecha_cotizacion As Date, ByVal cotizacion As Double)

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("UPDATE TIPOS_MONEDA SET FECHA_COTIZACION = @FECHA_COTIZACION, COTIZACION = @COTIZACION WHERE TIPO = @TIPO", cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                ' For a Date, Nothing means the default value 0001-01-01 00:00:00. Only that exact
                ' value becomes NULL; any other date is written as given. DATETIME cannot hold
                ' years before 1753, so the default date could not be stored as a value anyway.
                If fecha_cotizacion <> Nothing Then
                    cmd.Parameters.AddWithValue("@FECHA_COTIZACION", fecha_cotizacion)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_COTIZACION", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@COTIZACION", cotizacion)
                cmd.ExecuteNonQuery()

            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Reverses the NULL mapping of UPDATE_COTIZACION: NULL yields Nothing (the default Date), so
    ''' callers compare the result with Nothing. A row created by INSERT returns Nothing until
    ''' UPDATE_COTIZACION gives it a date. A row must exist for tipo.
    ''' </summary>
    Public Shared Function SELECT_FECHA_COTIZACION(ByVal tipo As Byte) As Date

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT FECHA_COTIZACION FROM TIPOS_MONEDA WHERE TIPO = @TIPO", cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                ' The NULL test comes before CDate, because CDate throws on DBNull.
                If dr("FECHA_COTIZACION") IsNot DBNull.Value Then
                    SELECT_FECHA_COTIZACION = CDate(dr("FECHA_COTIZACION"))
                Else
                    SELECT_FECHA_COTIZACION = Nothing
                End If

                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' ISNULL covers a NULL column. When no row matches, ExecuteScalar returns Nothing and
    ''' CDec(Nothing) is 0, so an unknown tipo also reads as 0. Right after INICIALIZA, tipo 1 gives
    ''' 1 and tipos 2 and 3 give 0.
    ''' </summary>
    Public Shared Function SELECT_COTIZACION(ByVal tipo As Byte) As Decimal

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT ISNULL(COTIZACION, 0) FROM TIPOS_MONEDA WHERE TIPO = @TIPO", cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                ' REAL arrives from the reader as a Single, and CDec converts it to Decimal.
                SELECT_COTIZACION = CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same lookup shape and row precondition as SELECT_DESCRIPCION; for the seeded rows it yields
    ''' "PES", "DOL" and "012".
    ''' </summary>
    Public Shared Function SELECT_CODIGO_AFIP(ByVal tipo As Byte) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT CODIGO_AFIP FROM TIPOS_MONEDA WHERE TIPO = @TIPO", cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_CODIGO_AFIP = dr(0).ToString
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Resets the table to exactly three currencies. Every existing row is deleted first, including
    ''' any saved rates and dates, so calling this on a table in use discards them.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_MONEDA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The keys 1, 2 and 3 are the tipo values the lookups above expect.
        INSERT(trs, 1, "PESOS", "$", "PES")
        INSERT(trs, 2, "DOLAR", "U$S", "DOL")
        INSERT(trs, 3, "REAL", "R$", "012")

        ' Every row has rate 0 at this point. The statement below raises only TIPO 1 (PESOS) to 1,
        ' so the end state is 1, 0, 0 for tipos 1, 2, 3, with every date NULL.
        Using cmd As New SqlClient.SqlCommand("UPDATE TIPOS_MONEDA SET COTIZACION = 0", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Pesos
        Using cmd As New SqlClient.SqlCommand("UPDATE TIPOS_MONEDA SET COTIZACION = 1 WHERE TIPO = 1", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class

''' <summary>
''' Holds a short description and a longer comment for each destination kind; TIPO values are those
''' of mTiposGeneral.TiposDestinoProvisionInternaENUM.
''' </summary>
Public Class oTIPOS_DESTINO_PROVISION_INTERNA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim transact_sql As String = "CREATE TABLE TIPOS_DESTINO_PROVISION_INTERNA (" & _
                                     "TIPO TINYINT NOT NULL, " & _
                                     "DESCRIPCION NVARCHAR(50), " & _
                                     "COMENTARIOS NVARCHAR(512), " & _
                                     "CONSTRAINT PK_TIPOS_DESTINO_PROVISION_INTERNA PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(transact_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' AddWithValue takes the SQL type from the enum's underlying numeric type, so the key is
    ''' stored as the member's number.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposDestinoProvisionInternaENUM, ByVal descripcion As String, ByVal comentarios As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_DESTINO_PROVISION_INTERNA (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' The WHERE clause is built by concatenation: VB's &amp; turns the enum into its numeric text,
    ''' so the query compares TIPO with that number. A matching row must exist; otherwise Read
    ''' returns False and dr("descripcion") throws.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposDestinoProvisionInternaENUM) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_DESTINO_PROVISION_INTERNA WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                ' Column lookup by name falls back to a case-insensitive match in SqlDataReader,
                ' so "descripcion" finds DESCRIPCION.
                SELECT_DESCRIPCION = dr("descripcion").ToString
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same key handling and row precondition as SELECT_DESCRIPCION; a NULL COMENTARIOS returns "".
    ''' </summary>
    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As mTiposGeneral.TiposDestinoProvisionInternaENUM) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT COMENTARIOS FROM TIPOS_DESTINO_PROVISION_INTERNA WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_COMENTARIOS = dr(0).ToString
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes every row and seeds two destinations inside trs.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_DESTINO_PROVISION_INTERNA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Only Almacen and Consumo get rows, so for any other enum value both lookups throw.
        INSERT(trs, mTiposGeneral.TiposDestinoProvisionInternaENUM.Almacen, "ALMACEN", "Los artículos se trasladan de almacen.")
        INSERT(trs, mTiposGeneral.TiposDestinoProvisionInternaENUM.Consumo, "CONSUMO", "Los artículos son afectados al consumo interno.")

    End Sub

End Class

''' <summary>
''' Create, seed and insert only; no lookup is defined here. DESCRIPCION holds up to 40 characters.
''' </summary>
Public Class oTIPOS_ESTADO_FACTURA_CREDITO

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim transact_sql As String = "CREATE TABLE TIPOS_ESTADO_FACTURA_CREDITO (" & _
                                     "TIPO TINYINT NOT NULL, " & _
                                     "DESCRIPCION NVARCHAR(40), " & _
                                     "CONSTRAINT PK_TIPOS_ESTADO_FACTURA_CREDITO PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(transact_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposEstadoFacturasCreditoENUM, ByVal descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_ESTADO_FACTURA_CREDITO (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_ESTADO_FACTURA_CREDITO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Five states, keyed by their TiposEstadoFacturasCreditoENUM numbers. The longest text,
        ' "INFORMADA AL AGENTE DE DEPOSITO", has 31 characters and fits in NVARCHAR(40).
        INSERT(trs, mTiposGeneral.TiposEstadoFacturasCreditoENUM.Emitido, "EMITIDO")
        INSERT(trs, mTiposGeneral.TiposEstadoFacturasCreditoENUM.Recepcionado, "RECEPCIONADO")
        INSERT(trs, mTiposGeneral.TiposEstadoFacturasCreditoENUM.Aceptado, "ACEPTADO")
        INSERT(trs, mTiposGeneral.TiposEstadoFacturasCreditoENUM.Rechazado, "RECHAZADO")
        INSERT(trs, mTiposGeneral.TiposEstadoFacturasCreditoENUM.InformadoAgenteDeposito, "INFORMADA AL AGENTE DE DEPOSITO")

    End Sub

End Class

''' <summary>
''' Rows are split by REGISTRO_CUIT. INSERT, UPDATE, DELETE and SELECT_DESCRIPCION all bind
''' mDB.REGISTRO_CUIT, so the same CODIGO can exist once per registry. CREATE seeds nothing; rows
''' come only from INSERT.
''' </summary>
Public Class oTABLA_ESTADOS_VENTAS_FACTURAS

    ''' <summary>
    ''' This text has no REGISTRO_CUIT filter, so it returns the rows of every registry. As a Public
    ''' Shared field, any code can replace it.
    ''' </summary>
    Public Shared SQL As String = "SELECT * FROM TABLA_ESTADOS_VENTAS_FACTURAS"

    ''' <summary>
    ''' Creates the table only; unlike the other CREATE methods here, it makes no INICIALIZA call.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim transact_sql As String = "CREATE TABLE TABLA_ESTADOS_VENTAS_FACTURAS (
                           REGISTRO_CUIT INT NOT NULL, 
                           CODIGO SMALLINT NOT NULL, 
                           DESCRIPCION NVARCHAR(MAX), 
                           CONSTRAINT PK_TABLA_ESTADOS_VENTAS_FACTURAS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        Using cmd As New SqlClient.SqlCommand(transact_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' The key is the pair (mDB.REGISTRO_CUIT, codigo). Inserting a codigo that already exists for
    ''' the current registry violates the primary key and throws.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal codigo As Short, ByVal descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TABLA_ESTADOS_VENTAS_FACTURAS (REGISTRO_CUIT, CODIGO, DESCRIPCION) VALUES (@REGISTRO_CUIT, @CODIGO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub


    ''' <summary>
    ''' Affects at most one row, the one for the current registry and codigo. An unknown codigo
    ''' updates nothing and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal codigo As Short, ByVal descripcion As String)

        Using cmd As New SqlClient.SqlCommand("UPDATE 
          TABLA_ESTADOS_VENTAS_FACTURAS 
          SET DESCRIPCION = @DESCRIPCION 
          WHERE 
          REGISTRO_CUIT = @REGISTRO_CUIT AND 
          CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' codigo is an Integer here while the other methods take Short. AddWithValue sends it as int,
    ''' and SQL Server compares it with the SMALLINT column. A missing row deletes nothing.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal codigo As Integer)

        Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ESTADOS_VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Needs a row for the current registry and codigo; otherwise Read returns False and the column
    ''' access throws. The NVARCHAR(MAX) description is returned whole.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As Short) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TABLA_ESTADOS_VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_DESCRIPCION = dr("descripcion").ToString
                dr.Close()
            End Using
        End Using

    End Function


End Class

''' <summary>
''' Issue modes for internal provisions; the seeded keys are the literal bytes 1 and 2.
''' </summary>
Public Class oTIPOS_FORMA_EMISION_PROVISIONES_INTERNAS

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim transact_sql As String = "CREATE TABLE TIPOS_FORMA_EMISION_PROVISIONES_INTERNAS (" & _
                                     "TIPO TINYINT NOT NULL, " & _
                                     "DESCRIPCION NVARCHAR(40), " & _
                                     "CONSTRAINT PK_TIPOS_FORMA_EMISION_PROVISIONES_INTERNAS PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(transact_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_FORMA_EMISION_PROVISIONES_INTERNAS (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' tipo is typed as TiposDestinoProvisionInternaENUM, and its number is concatenated directly
    ''' as the TIPO key. It must therefore be 1 or 2 to find a seeded row; any other value makes the
    ''' column access throw.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposDestinoProvisionInternaENUM) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_FORMA_EMISION_PROVISIONES_INTERNAS WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_DESCRIPCION = dr("descripcion").ToString
                dr.Close()
            End Using
        End Using

    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_FORMA_EMISION_PROVISIONES_INTERNAS", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Key 1 is MANUAL and key 2 is AUTOMATICO, the same pair seeded for vehicle provisions
        ' below.
        INSERT(trs, 1, "MANUAL")
        INSERT(trs, 2, "AUTOMATICO")

    End Sub

End Class

''' <summary>
''' Supplier kinds for vehicle provisions, keyed by TiposProveedorProvisionRodadosENUM members and
''' seeded with two rows.
''' </summary>
Public Class oTIPOS_PROVEEDOR_PROVISION_INTERNA_RODADOS

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim transact_sql As String = "CREATE TABLE TIPOS_PROVEEDOR_PROVISION_INTERNA_RODADOS (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(40), CONSTRAINT PK_TIPOS_PROVEEDOR_PROVISION_INTERNA_RODADOS PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(transact_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposProveedorProvisionRodadosENUM, ByVal descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_PROVEEDOR_PROVISION_INTERNA_RODADOS (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Concatenates the enum's number into the SQL, as the other lookups do. It throws when no row
    ''' matches.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposProveedorProvisionRodadosENUM) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_PROVEEDOR_PROVISION_INTERNA_RODADOS WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_DESCRIPCION = dr("descripcion").ToString
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes every row, then seeds AlmacenInterno and ProveedorExterno inside trs.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_PROVEEDOR_PROVISION_INTERNA_RODADOS", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, mTiposGeneral.TiposProveedorProvisionRodadosENUM.AlmacenInterno, "ALMACEN INTERNO")
        INSERT(trs, mTiposGeneral.TiposProveedorProvisionRodadosENUM.ProveedorExterno, "PROVEEDOR EXTERNO")

    End Sub


End Class

''' <summary>
''' Issue modes for vehicle provisions. INSERT takes a Byte while SELECT_DESCRIPCION takes
''' TiposFormaEmisionProvisionRodadosENUM, so only enum values numerically equal to 1 or 2 find a
''' seeded row.
''' </summary>
Public Class oTIPOS_FORMA_EMISION_PROVISIONES_RODADOS

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim transact_sql As String = "CREATE TABLE TIPOS_FORMA_EMISION_PROVISIONES_RODADOS (TIPO TINYINT NOT NULL, " & _
                                     "DESCRIPCION NVARCHAR(40), CONSTRAINT PK_TIPOS_FORMA_EMISION_PROVISIONES_RODADOS PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(transact_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_FORMA_EMISION_PROVISIONES_RODADOS (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposFormaEmisionProvisionRodadosENUM) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_FORMA_EMISION_PROVISIONES_RODADOS WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_DESCRIPCION = dr("descripcion").ToString
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes every row, then seeds keys 1 (MANUAL) and 2 (AUTOMATICO).
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_FORMA_EMISION_PROVISIONES_RODADOS", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "MANUAL")
        INSERT(trs, 2, "AUTOMATICO")

    End Sub

End Class

''' <summary>
''' Final scale-ticket kinds keyed by Module2.TiposTiqueBasculaFinalENUM; DESCRIPCION holds at most
''' 15 characters.
''' </summary>
Public Class oTIPOS_TIQUE_BASCULA_FINAL

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim transact_sql As String = "CREATE TABLE TIPOS_TIQUE_BASCULA_FINAL (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(15), CONSTRAINT PK_TIPOS_TIQUE_BASCULA_FINAL PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(transact_sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As Module2.TiposTiqueBasculaFinalENUM, ByVal descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_TIQUE_BASCULA_FINAL (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Not Shared, unlike every other member in this file, so it must be called on an instance, for
    ''' example New oTIPOS_TIQUE_BASCULA_FINAL().SELECT_DESCRIPCION(tipo). It throws when no row
    ''' matches, and returns "" for a NULL description.
    ''' </summary>
    Public Function SELECT_DESCRIPCION(ByVal tipo As Module2.TiposTiqueBasculaFinalENUM) As String

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_TIQUE_BASCULA_FINAL WHERE TIPO = " & tipo, cnn)
                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_DESCRIPCION = dr(0).ToString
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes every row, then seeds only Compra and Interno, so no other enum member has a
    ''' description.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_TIQUE_BASCULA_FINAL", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, Module2.TiposTiqueBasculaFinalENUM.Compra, "COMPRA")
        INSERT(trs, Module2.TiposTiqueBasculaFinalENUM.Interno, "INTERNO")

    End Sub

End Class
