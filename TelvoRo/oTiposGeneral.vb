''' <summary>
''' Each class manages one SQL Server lookup table: it creates the table, fills it with a fixed set
''' of rows, inserts single rows, and reads single values back. CREATE runs the DDL on the caller's
''' transaction and then calls INICIALIZA. INICIALIZA deletes every row and calls INSERT once per
''' seed row, all on that same transaction, so the caller's commit or rollback covers the whole
''' setup. The read methods do not use that transaction. Each one opens its own connection from
''' mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue) and closes it before returning.
''' </summary>
Public Class oTIPOS_DOCUMENTO

    ''' <summary>
    ''' Creates TIPOS_DOCUMENTO and seeds it in one pass on the caller's transaction. If the table
    ''' already exists, ExecuteNonQuery throws and INICIALIZA is never reached.
    ''' </summary>
    Public Shared Sub CREATE_TIPOS_DOCUMENTO(trs As SqlClient.SqlTransaction)

        Dim sqlString As String

        ' tipos de documento
        sqlString = "CREATE TABLE TIPOS_DOCUMENTO " & _
                    "(TIPO SMALLINT NOT NULL, " & _
                    "DESCRIPCION NVARCHAR(40), " & _
                    "TIPO_AFIP SMALLINT, " & _
                    "ADMITE_PROVEEDOR BIT, " & _
                    "CONSTRAINT PK_TIPOS_DOCUMENTO PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sqlString, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Seeding has to come after the CREATE because every INSERT targets the new table. Both
        ' steps share trs, so one rollback removes the table and its rows together.
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Adds one row through the caller's transaction using named parameters. A TIPO that is already
    ''' present breaks PK_TIPOS_DOCUMENTO, and ExecuteNonQuery throws.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, _
                             tipo As Int16, _
                             descripcion As String, _
                             tipo_afip As Int16, _
                             admite_proveedor As Boolean)

        Using Cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_DOCUMENTO " & _
                                              "(TIPO, DESCRIPCION, TIPO_AFIP, ADMITE_PROVEEDOR) " & _
                                              "VALUES (@TIPO, @DESCRIPCION, @TIPO_AFIP, @ADMITE_PROVEEDOR)", _
                                              trs.Connection, trs)
            Cmd.Parameters.AddWithValue("@TIPO", tipo)
            Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            Cmd.Parameters.AddWithValue("@TIPO_AFIP", tipo_afip)
            Cmd.Parameters.AddWithValue("@ADMITE_PROVEEDOR", admite_proveedor)
            Cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Maps an internal TIPO to its TIPO_AFIP by reading the first row of the result. With the
    ''' seeded data, tipo 3 returns 96 and tipo 99 returns 99. If no row matches, Read returns False
    ''' and the Item access throws.
    ''' </summary>
    Public Shared Function SELECT_TIPO_AFIP(tipo As Integer) As Integer

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_AFIP FROM TIPOS_DOCUMENTO WHERE TIPO = " & _
                                                 tipo, Cnn2)
                Dim rdr As SqlClient.SqlDataReader = cmd.ExecuteReader
                rdr.Read()
                ' The Object from the reader is converted to Integer on assignment, so a NULL
                ' TIPO_AFIP (DBNull) fails here rather than yielding a number.
                SELECT_TIPO_AFIP = rdr.Item(0)
                rdr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reverse lookup from a TIPO_AFIP to the internal TIPO. With the seed data, 96 gives 3 and 80
    ''' gives 1. If nothing matches, ExecuteScalar returns Nothing, which becomes 0 on assignment
    ''' and not an error.
    ''' </summary>
    Public Shared Function SELECT_TIPO(tipo_afip As Integer) As mTiposGeneral.TiposDocumentoENUM

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO FROM TIPOS_DOCUMENTO WHERE TIPO_AFIP = " & _
                                                 tipo_afip, Cnn2)
                ' TIPO_AFIP has no unique constraint. If two rows share a value, ExecuteScalar
                ' returns the first column of whichever row the server sends first.
                SELECT_TIPO = cmd.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' The enum argument is joined into the SQL text as its numeric value, so the query compares
    ''' against the stored TIPO number. If no row exists, the Item access after a failed Read
    ''' throws.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(tipo As mTiposGeneral.TiposDocumentoENUM) As String

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using Cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_DOCUMENTO WHERE TIPO = " & tipo,  _
                                                    Cnn2)
                Dim rdr As SqlClient.SqlDataReader = Cmd.ExecuteReader
                rdr.Read()

                ' ToString turns a NULL DESCRIPCION (DBNull) into an empty string instead of
                ' throwing.
                SELECT_DESCRIPCION = rdr.Item(0).ToString
                rdr.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Resets the table to exactly the 38 rows below by deleting everything first. That makes it
    ''' callable again on an existing table without primary-key clashes. Any rows added outside this
    ''' list are lost.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_DOCUMENTO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' ADMITE_PROVEEDOR is True only for TIPO 1, 3 and 10. Every other seeded row gets False.
        INSERT(trs, 1, "CUIT", 80, True)
        INSERT(trs, 2, "CUIL", 86, False)
        INSERT(trs, 3, "DNI", 96, True)
        INSERT(trs, 4, "LE", 89, False)
        INSERT(trs, 5, "LC", 90, False)
        INSERT(trs, 6, "CI EXTRANJERA", 91, False)
        ' TIPO 7 stores TIPO_AFIP 0. SELECT_TIPO(0) therefore returns 7, while a TIPO_AFIP with no
        ' row returns 0.
        INSERT(trs, 7, "CI POLICIA FEDERAL", 0, False)
        INSERT(trs, 8, "PASAPORTE", 94, False)
        INSERT(trs, 9, "CERTIFICADO DE MIGRACION", 30, False)
        INSERT(trs, 10, "CDI", 87, True)
        ' Rows 11 to 33 map in order to TIPO_AFIP 1 to 24, skipping 15. TIPO 24 maps to 14 and
        ' TIPO 25 maps to 16.
        INSERT(trs, 11, "CI Buenos Aires", 1, False)
        INSERT(trs, 12, "CI Catamarca", 2, False)
        INSERT(trs, 13, "CI Córdoba", 3, False)
        INSERT(trs, 14, "CI Corrientes", 4, False)
        INSERT(trs, 15, "CI Entre Ríos", 5, False)
        INSERT(trs, 16, "CI Jujuy", 6, False)
        INSERT(trs, 17, "CI Mendoza", 7, False)
        INSERT(trs, 18, "CI La Rioja", 8, False)
        INSERT(trs, 19, "CI Salta", 9, False)
        INSERT(trs, 20, "CI San Juan", 10, False)
        INSERT(trs, 21, "CI San Luis", 11, False)
        INSERT(trs, 22, "CI Santa Fe", 12, False)
        INSERT(trs, 23, "CI Santiago del Estero", 13, False)
        INSERT(trs, 24, "CI Tucumán", 14, False)
        INSERT(trs, 25, "CI Chaco", 16, False)
        INSERT(trs, 26, "CI Chubut", 17, False)
        INSERT(trs, 27, "CI Formosa", 18, False)
        INSERT(trs, 28, "CI Misiones", 19, False)
        INSERT(trs, 29, "CI Neuquén", 20, False)
        INSERT(trs, 30, "CI La Pampa", 21, False)
        INSERT(trs, 31, "CI Río Negro", 22, False)
        INSERT(trs, 32, "CI Santa Cruz", 23, False)
        INSERT(trs, 33, "CI Tierra del Fuego", 24, False)
        INSERT(trs, 34, "EN TRAMITE", 92, False)
        INSERT(trs, 35, "ACTA NACIMIENTO", 93, False)
        INSERT(trs, 36, "CI Bs. As. RNP", 95, False)
        INSERT(trs, 37, "Usado por Anses para Padrón", 88, False)
        ' 99 is the only TIPO outside the consecutive 1 to 37 range, and it maps to the same
        ' TIPO_AFIP value.
        INSERT(trs, 99, "SIN IDENTIFICAR", 99, False)

    End Sub

End Class
''' <summary>
''' Creates, seeds and reads the two-row TIPOS_ESTADO_CONCILIACION lookup table, following the same
''' CREATE, INICIALIZA and INSERT sequence on the caller's transaction.
''' </summary>
Public Class oTIPOS_ESTADO_CONCILIACION

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim sqlstring As String

        ' COMENTARIOS is never written by INSERT, so seeded rows keep NULL there. TIPO is TINYINT
        ' to match the Byte parameter of INSERT.
        sqlString = "CREATE TABLE TIPOS_ESTADO_CONCILIACION (" & _
                    "TIPO TINYINT NOT NULL, " & _
                    "DESCRIPCION NVARCHAR(50), " & _
                    "COMENTARIOS NVARCHAR(255), " & _
                    "CONSTRAINT PK_TIPOS_ESTADO_CONCILIACION PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sqlstring, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Inserts TIPO and DESCRIPCION only, through the caller's transaction. A repeated TIPO
    ''' violates the primary key and throws.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, _
                             tipo As Byte, _
                             descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_ESTADO_CONCILIACION (TIPO, DESCRIPCION) " & _
                                              "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Reads the description for a TIPO on a separate connection. If no row matches, Read returns
    ''' False and the Item access throws.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(tipo As Byte) As String

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using Cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_ESTADO_CONCILIACION WHERE TIPO = " & tipo, Cnn2)
                Dim rdr As SqlClient.SqlDataReader = Cmd.ExecuteReader
                rdr.Read()

                ' The column is fetched by name in lower case. SqlDataReader falls back to a
                ' case-insensitive match, so it resolves to DESCRIPCION. ToString maps a NULL to
                ' an empty string.
                SELECT_DESCRIPCION = rdr.Item("descripcion").ToString()
                rdr.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes all rows and reinserts 1 and 2, so the table holds exactly these two states after
    ''' every call.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using Cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_ESTADO_CONCILIACION", trs.Connection, trs)
            Cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "CONCILIADO")
        INSERT(trs, 2, "FALTA CONCILIAR")

    End Sub

End Class
''' <summary>
''' Creates, seeds and reads the lookup table TIPOS_FORMA_EMISION_FACTURA. The class name is plural,
''' but every statement uses the singular table name.
''' </summary>
Public Class oTIPOS_FORMA_EMISION_FACTURAS

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim sqlstring As String

        ' The table is created as TIPOS_FORMA_EMISION_FACTURA, and every statement in this class
        ' uses that exact name.
        sqlString = "CREATE TABLE TIPOS_FORMA_EMISION_FACTURA (" & _
                    "TIPO TINYINT NOT NULL, " & _
                    "DESCRIPCION NVARCHAR(40), " & _
                    "CONSTRAINT PK_TIPOS_FORMA_EMISION_FACTURA PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sqlstring, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Inserts one row through the caller's transaction. A duplicate TIPO throws on the primary
    ''' key.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, _
                       tipo As Byte, _
                       descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_FORMA_EMISION_FACTURA (TIPO, DESCRIPCION) " & _
                                              "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Looks up the description for an enum value on its own connection. A missing row makes the
    ''' Item access throw after Read returns False.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(tipo As mTiposGeneral.TiposFormaEmisionFacturaENUM) As String

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            ' CByte converts the enum to its number before it is joined into the SQL. An enum
            ' value above 255 throws OverflowException before any query runs.
            Using Cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_FORMA_EMISION_FACTURA WHERE TIPO = " & CByte(tipo), Cnn2)
                Dim rdr As SqlClient.SqlDataReader = Cmd.ExecuteReader
                rdr.Read()

                SELECT_DESCRIPCION = rdr.Item("descripcion").ToString()
                rdr.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Tells whether a TIPO row exists by counting matches. COUNT(*) always returns a number, so
    ''' the result is True for one or more rows and False for zero.
    ''' </summary>
    Public Shared Function EXISTE(tipo As Byte) As Boolean

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIPOS_FORMA_EMISION_FACTURA WHERE TIPO = @TIPO", Cnn2)
                cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                If cmd.ExecuteScalar > 0 Then EXISTE = True Else EXISTE = False
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Resets the table to the six rows 1 to 6 by deleting first, so repeated calls do not clash on
    ''' the primary key.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_FORMA_EMISION_FACTURA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "MANUAL")
        INSERT(trs, 2, "WEB SERVICE WSFEV1")
        INSERT(trs, 3, "IMPRESORA FISCAL 1G")
        INSERT(trs, 4, "FORMULARIO PREIMPRESO")
        INSERT(trs, 5, "IMPRESORA FISCAL 2G")
        INSERT(trs, 6, "FACTURA OTRO")

    End Sub

End Class
''' <summary>
''' Creates, seeds and reads the catalogue of fiscal printer types. Each row holds a driver, brand,
''' model, paper kind and a model number. The getters each return one column for a TIPO.
''' </summary>
Public Class oTIPOS_IMPRESORA_FISCAL

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim sqlstring As String

        ' TIPO is INT here, but INSERT takes an Int16, so rows added through this class stay
        ' within the Int16 range.
        sqlString = "CREATE TABLE TIPOS_IMPRESORA_FISCAL (" & _
                    "TIPO INT NOT NULL, " & _
                    "DRIVER SMALLINT, " & _
                    "MARCA NVARCHAR(50), " & _
                    "MODELO NVARCHAR(50), " & _
                    "PAPEL NVARCHAR(20), " & _
                    "HASAR_NUMERO_MODELO INT, " & _
                    "CONSTRAINT PK_TIPOS_IMPRESORA_FISCAL PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sqlstring, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Inserts one printer row through the caller's transaction. The driver enum is passed directly
    ''' as a parameter value. A repeated TIPO throws on the primary key.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, _
                             tipo As Int16, _
                             driver As mTiposGeneral.TiposDRIVERIFENUM, _
                             marca As String, _
                             modelo As String, _
                             papel As String, _
                             hasar_numero_modelo As Integer)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_IMPRESORA_FISCAL (TIPO, DRIVER, MARCA, MODELO, PAPEL, HASAR_NUMERO_MODELO) " & _
                                              "VALUES (@TIPO, @DRIVER, @MARCA, @MODELO, @PAPEL, @HASAR_NUMERO_MODELO)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DRIVER", driver)
            cmd.Parameters.AddWithValue("@MARCA", marca)
            cmd.Parameters.AddWithValue("@MODELO", modelo)
            cmd.Parameters.AddWithValue("@PAPEL", papel)
            cmd.Parameters.AddWithValue("@HASAR_NUMERO_MODELO", hasar_numero_modelo)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Counts rows with the given TIPO and returns True when the count is above zero. With the seed
    ''' data, 26 gives False because no row uses it.
    ''' </summary>
    Public Shared Function EXISTE(tipo As Integer) As Boolean

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIPOS_IMPRESORA_FISCAL WHERE TIPO = " & tipo, Cnn2)
                If cmd.ExecuteScalar > 0 Then EXISTE = True Else EXISTE = False
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the MARCA of the first matching row. With no match, the Item access after a failed
    ''' Read throws. A NULL becomes an empty string through ToString.
    ''' </summary>
    Public Shared Function SELECT_MARCA(tipo As Integer) As String

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using Cmd As New SqlClient.SqlCommand("SELECT MARCA FROM TIPOS_IMPRESORA_FISCAL WHERE TIPO = " & tipo, Cnn2)
                Dim rdr As SqlClient.SqlDataReader = Cmd.ExecuteReader
                rdr.Read()

                SELECT_MARCA = rdr.Item(0).ToString
                rdr.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same pattern as SELECT_MARCA, reading MODELO. For example, tipo 3 yields "SMH/PR 5F" with
    ''' the seed data.
    ''' </summary>
    Public Shared Function SELECT_MODELO(tipo As Integer) As String

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using Cmd As New SqlClient.SqlCommand("SELECT MODELO FROM TIPOS_IMPRESORA_FISCAL WHERE TIPO = " & tipo, Cnn2)
                Dim rdr As SqlClient.SqlDataReader = Cmd.ExecuteReader
                rdr.Read()

                SELECT_MODELO = rdr.Item(0).ToString
                rdr.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns HASAR_NUMERO_MODELO through ExecuteScalar. A missing TIPO gives Nothing, which
    ''' converts to 0. Seeded non-HASAR-driver rows hold Integer.MinValue and return that value; for
    ''' example, tipo 3 returns 10 and tipo 23 returns Integer.MinValue.
    ''' </summary>
    Public Shared Function SELECT_HASAR_NUMERO_MODELO(tipo As Integer) As Integer

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using Cmd As New SqlClient.SqlCommand("SELECT HASAR_NUMERO_MODELO FROM TIPOS_IMPRESORA_FISCAL WHERE TIPO = " & tipo, Cnn2)
                SELECT_HASAR_NUMERO_MODELO = Cmd.ExecuteScalar()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reads DRIVER as the enum through ExecuteScalar. A TIPO with no row yields Nothing, which
    ''' converts to the enum's 0 value instead of throwing.
    ''' </summary>
    Public Shared Function SELECT_DRIVER(tipo As Integer) As mTiposGeneral.TiposDRIVERIFENUM

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using Cmd As New SqlClient.SqlCommand("SELECT DRIVER FROM TIPOS_IMPRESORA_FISCAL WHERE TIPO = " & tipo, Cnn2)
                SELECT_DRIVER = Cmd.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns PAPEL through ExecuteScalar. When no row matches, the result is Nothing rather than
    ''' an empty string.
    ''' </summary>
    Public Shared Function SELECT_PAPEL(tipo As Integer) As String

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using Cmd As New SqlClient.SqlCommand("SELECT PAPEL FROM TIPOS_IMPRESORA_FISCAL WHERE TIPO = " & tipo, Cnn2)
                SELECT_PAPEL = Cmd.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes every printer row and inserts 25 fixed rows: TIPO 1 to 14, 20 to 25, 27 to 29, 31
    ''' and 32. The call order does not matter because only the primary key ties the rows together.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_IMPRESORA_FISCAL", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Equipos originales
        INSERT(trs, 1, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 615F", CONST_TIPO_PAPEL_TICKET, 2)
        INSERT(trs, 2, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P PR4F", CONST_TIPO_PAPEL_TICKET, 3)
        INSERT(trs, 3, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/PR 5F", CONST_TIPO_PAPEL_TICKET, 10)
        INSERT(trs, 4, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 951F", CONST_TIPO_PAPEL_TICKET, 5)
        INSERT(trs, 5, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 715F", CONST_TIPO_PAPEL_TICKET, 9)
        INSERT(trs, 6, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 441F", CONST_TIPO_PAPEL_TICKET, 32)

        ' TIPO 7 to 14 use CONST_TIPO_PAPEL_PAGINA, while TIPO 1 to 6 above use
        ' CONST_TIPO_PAPEL_TICKET.
        INSERT(trs, 7, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 320F", CONST_TIPO_PAPEL_PAGINA, 8)
        INSERT(trs, 8, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 321F", CONST_TIPO_PAPEL_PAGINA, 13)
        INSERT(trs, 9, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 322F", CONST_TIPO_PAPEL_PAGINA, 14)
        INSERT(trs, 10, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 340F", CONST_TIPO_PAPEL_PAGINA, 41)
        INSERT(trs, 11, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 1120F", CONST_TIPO_PAPEL_PAGINA, 35)
        INSERT(trs, 12, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/PL 8F", CONST_TIPO_PAPEL_PAGINA, 12)
        INSERT(trs, 13, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/PL 23F", CONST_TIPO_PAPEL_PAGINA, 28)
        INSERT(trs, 14, mTiposGeneral.TiposDRIVERIFENUM.HASAR, "HASAR", "SMH/P 330F", CONST_TIPO_PAPEL_PAGINA, 19)

        ' The EPSON rows store Integer.MinValue in HASAR_NUMERO_MODELO, so
        ' SELECT_HASAR_NUMERO_MODELO returns that value for them.
        INSERT(trs, 23, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON TM300AF", CONST_TIPO_PAPEL_TICKET, Integer.MinValue)
        INSERT(trs, 24, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON TMT285F", CONST_TIPO_PAPEL_TICKET, Integer.MinValue)
        INSERT(trs, 25, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON TMU950F", CONST_TIPO_PAPEL_TICKET, Integer.MinValue)

        INSERT(trs, 27, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON TM2000AF", CONST_TIPO_PAPEL_TICKET, Integer.MinValue)
        INSERT(trs, 28, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON TM2000AF+", CONST_TIPO_PAPEL_TICKET, Integer.MinValue)
        INSERT(trs, 29, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON TMU220AF/AF II+", CONST_TIPO_PAPEL_TICKET, Integer.MinValue)

        ' TIPO 20 to 22 are inserted after 23 to 29. This is harmless because each INSERT is
        ' independent and the keys stay unique.
        INSERT(trs, 20, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON LX300F", CONST_TIPO_PAPEL_PAGINA, Integer.MinValue)
        INSERT(trs, 21, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON LX300F+", CONST_TIPO_PAPEL_PAGINA, Integer.MinValue)
        INSERT(trs, 22, mTiposGeneral.TiposDRIVERIFENUM.EPSON, "EPSON", "EPSON FX880F", CONST_TIPO_PAPEL_PAGINA, Integer.MinValue)

        ' carga hasar que utiliza dll
        INSERT(trs, 31, mTiposGeneral.TiposDRIVERIFENUM.HASAR_NT_DLL, "HASAR NT DLL", "SMH/P 1000F - DRIVER DLL", CONST_TIPO_PAPEL_TICKET, Integer.MinValue)

        ' carga hasar que utiliza ocx
        INSERT(trs, 32, mTiposGeneral.TiposDRIVERIFENUM.HASAR_NT_OCX, "HASAR NT OCX", "SMH/P 1000F - DRIVER OCX", CONST_TIPO_PAPEL_TICKET, Integer.MinValue)

    End Sub

End Class
''' <summary>
''' Creates, seeds and reads the three-row TIPOS_CONCEPTO_COMPRA lookup table, using the same
''' CREATE, INICIALIZA and INSERT order on the caller's transaction.
''' </summary>
Public Class oTIPOS_CONCEPTO_COMPRA

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim sqlstring As String

        sqlstring = "CREATE TABLE TIPOS_CONCEPTO_COMPRA (" & _
                    "TIPO TINYINT NOT NULL, " & _
                    "DESCRIPCION NVARCHAR(60), " & _
                    "CONSTRAINT PK_TIPOS_CONCEPTO_COMPRA PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sqlstring, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Inserts one row through the caller's transaction. A repeated TIPO throws on the primary key.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, _
                             tipo As Byte, _
                             descripcion As String)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONCEPTO_COMPRA (TIPO, DESCRIPCION) " & _
                                              "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            ' A Nothing description is replaced by an empty string. A parameter whose Value is
            ' null is treated by ADO.NET as not supplied and the command fails.
            cmd.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, ""))
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Reads the description for a TIPO on a separate connection. A missing row makes the Item
    ''' access throw after Read returns False.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(tipo As Byte) As String

        Using Cnn2 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn2.Open()
            Using Cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONCEPTO_COMPRA WHERE TIPO = " & tipo, Cnn2)
                Dim rdr As SqlClient.SqlDataReader = Cmd.ExecuteReader
                rdr.Read()

                SELECT_DESCRIPCION = rdr.Item(0).ToString()
                rdr.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes all rows and reinserts TIPO 1, 2 and 99, leaving exactly those three concepts.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using Cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONCEPTO_COMPRA", trs.Connection, trs)
            Cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "ITEM")
        INSERT(trs, 2, "GASTO")
        INSERT(trs, 99, "SIN CODIFICAR")

    End Sub

End Class
