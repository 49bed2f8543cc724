' Reads and writes client records in TABLA_CLIENTES, along with each client's tax exclusions in
' TABLA_CLIENTES_EXCLUSION_IMPUESTOS, and sums the current-account movements that make up a
' client's balance. Apart from the shared SELECT text and the two CREATE TABLE routines, every
' statement filters on or writes mDB.REGISTRO_CUIT, so the same client NUMERO can exist once per
' REGISTRO_CUIT. Methods that take a SqlTransaction run inside the caller's transaction and leave
' the commit to the caller; the others open their own connection for each call, and DELETE also
' opens and commits its own transaction. Optional values travel as sentinels: Short.MinValue,
' Integer.MinValue and a sale condition of 0 are written as NULL, and the single-column readers
' turn NULL back into a sentinel or a default. SELECT_CTACTE_SALDO adds and subtracts eight
' separate sum queries, each run on its own connection, to get a balance.
Imports System.Data.SqlClient

Public Class oTABLA_CLIENTES

    ''' <summary>
    ''' Shared SELECT over every client row, with lookup descriptions joined in. Each join is a LEFT
    ''' JOIN, so a client whose code has no matching lookup row is still returned, with NULL in that
    ''' description column. The price-list join matches on both REGISTRO_CUIT and CODIGO.
    ''' TEXTO_BUSCAR joins number, document, name, locality and observations with spaces, and
    ''' LTRIM(STR(...)) turns NUMERO into text without STR's left padding. Only OBSERVACIONES is
    ''' wrapped in ISNULL, so under SQL Server's default null concatenation a NULL in any of the
    ''' other parts makes the whole TEXTO_BUSCAR NULL.
    ''' </summary>
    Public Const SQL As String = "SELECT TABLA_CLIENTES.*, LTRIM(STR(TABLA_CLIENTES.NUMERO)) + ' ' + TABLA_CLIENTES.NUMERO_DOCUMENTO + ' ' + TABLA_CLIENTES.NOMBRE + ' ' + TABLA_CLIENTES.LOCALIDAD + ' ' + ISNULL(TABLA_CLIENTES.OBSERVACIONES, '') AS TEXTO_BUSCAR, TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, TABLA_LISTAS_PRECIOS.DESCRIPCION AS DESCRIPCION_LISTA_PRECIOS, TIPOS_CUENTA_CORRIENTE.DESCRIPCION AS DESCRIPCION_TIPO_CUENTA_CORRIENTE FROM TABLA_CLIENTES LEFT JOIN TIPOS_CONDICION_VENTA ON TIPOS_CONDICION_VENTA.TIPO = TABLA_CLIENTES.CONDICION_VENTA LEFT JOIN TIPOS_CONDICION_IVA_CLIENTES ON TIPOS_CONDICION_IVA_CLIENTES.TIPO = TABLA_CLIENTES.CONDICION_IVA LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = TABLA_CLIENTES.TIPO_DOCUMENTO LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = TABLA_CLIENTES.CODIGO_PROVINCIA LEFT JOIN TABLA_LISTAS_PRECIOS ON TABLA_LISTAS_PRECIOS.REGISTRO_CUIT = TABLA_CLIENTES.REGISTRO_CUIT AND TABLA_LISTAS_PRECIOS.CODIGO = TABLA_CLIENTES.CODIGO_LISTA_PRECIOS LEFT JOIN TIPOS_CUENTA_CORRIENTE ON TIPOS_CUENTA_CORRIENTE.TIPO = TABLA_CLIENTES.TIPO_CUENTA_CORRIENTE"

    ''' <summary>
    ''' Creates the client table inside the caller's transaction. The composite primary key
    ''' (REGISTRO_CUIT, NUMERO) makes client numbers unique only within one REGISTRO_CUIT.
    ''' CODIGO_LISTA_PRECIOS is declared INT NULL, which is what allows INSERT and UPDATE to store
    ''' NULL for the Integer.MinValue sentinel. The statement fails if the table already exists.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim SQL As String = "CREATE TABLE TABLA_CLIENTES (REGISTRO_CUIT INTEGER NOT NULL, NUMERO INTEGER NOT NULL, NOMBRE NVARCHAR(50), " &
                            "CONDICION_IVA TINYINT, CONDICION_IIBB TINYINT, TIPO_DOCUMENTO SMALLINT, NUMERO_DOCUMENTO NVARCHAR(15), NUMERO_INSCIIBB " &
                            "NVARCHAR(15), CALLE NVARCHAR(50), NUMERO_CASA NVARCHAR(6), PISO NVARCHAR(5), DPTO NVARCHAR(5), LOCALIDAD NVARCHAR(50), " &
                            "CP NVARCHAR(6), CODIGO_PROVINCIA SMALLINT, PAIS NVARCHAR(50), CONDICION_VENTA TINYINT, CODIGO_LISTA_PRECIOS INT NULL, PORCENTAJE_DESCUENTO REAL, " &
                            "PORCENTAJE_RECARGO_CTACTE REAL, TE NVARCHAR(50), MAIL NVARCHAR(255), CONTACTO NVARCHAR(50), ADMITIR_NUMERO_DOCUMENTO_REPETIDO BIT, " &
                            "TIPO_CUENTA_CORRIENTE TINYINT, IMPORTE_CREDITO MONEY, FECHA_MAIL_RESUMEN DATETIME, NOMBRE_GRUPO1 NVARCHAR(50), OBSERVACIONES NVARCHAR(MAX), F_ALTA DATETIME, " &
                            "F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_CLIENTES PRIMARY KEY (REGISTRO_CUIT, NUMERO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Creates the exclusion table, with one row per client and tax code. Because the key spans all
    ''' three columns, a given CODIGO_IMPUESTO can appear only once per client, so duplicate codes
    ''' in the DataTable passed to INSERT or UPDATE would make the second insert fail and leave the
    ''' caller's transaction to handle the error.
    ''' </summary>
    Public Shared Sub CREATE_TABLA_CLIENTES_EXCLUSION_IMPUESTOS(ByVal trs As SqlClient.SqlTransaction)

        Dim SQL As String = "CREATE TABLE TABLA_CLIENTES_EXCLUSION_IMPUESTOS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO INTEGER NOT NULL, CODIGO_IMPUESTO TINYINT, CONSTRAINT PK_TABLA_CLIENTES_EXCLUSION_IMPUESTOS PRIMARY KEY (REGISTRO_CUIT ASC, NUMERO ASC, CODIGO_IMPUESTO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    ''' <summary>
    ''' Adds a client, then its tax exclusions, then optionally raises the repeated-document flag on
    ''' every client sharing its document, all within the caller's transaction. REGISTRO_CUIT and
    ''' USUARIO are not parameters; they come from mDB at the time of the call. A NUMERO that
    ''' already exists for this REGISTRO_CUIT violates the primary key, and the exception reaches
    ''' the caller before any exclusion rows are written.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal numero As Integer, _
                             ByVal nombre As String, _
                             ByVal condicion_iva As Byte, _
                             ByVal condicion_iibb As mTiposGeneral.TiposCondicionIIBBClientesEnum, _
                             ByVal tipo_documento As mTiposGeneral.TiposDocumentoENUM, _
                             ByVal numero_documento As String, _
                             ByVal numero_insciibb As String, _
                             ByVal calle As String, _
                             ByVal numero_casa As String, _
                             ByVal piso As String, _
                             ByVal dpto As String, _
                             ByVal localidad As String, _
                             ByVal cp As String, _
                             ByVal codigo_provincia As Object, _
                             ByVal pais As String, _
                             ByVal tipo_condicion_venta As mTiposGeneral.TiposCondicionVentaENUM, _
                             ByVal te As String, _
                             ByVal mail As String, _
                             ByVal contacto As String, _
                             ByVal codigo_lista_precios As Integer, _
                             ByVal porcentaje_descuento As Decimal, _
                             ByVal porcentaje_recargo_ctacte As Decimal, _
                             ByVal admitir_numero_documento_repetido As Boolean, _
                             ByVal tipo_cuenta_corriente As mTiposGeneral.TiposCuentaCorrienteENUM, _
                             ByVal importe_credito As Decimal, _
                             ByVal nombre_grupo1 As String, _
                             ByVal observaciones As String, _
                             ByVal dtTABLA_CLIENTES_EXCLUSION_IMPUESTOS As DataSetTABLA_CLIENTES.TABLA_CLIENTES_EXCLUSION_IMPUESTOSDataTable)

        ' F_MODI is not in the column list, so a new row starts with F_MODI NULL and only UPDATE
        ' fills it.
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TABLA_CLIENTES (REGISTRO_CUIT, NUMERO, NOMBRE, CONDICION_IVA, CONDICION_IIBB, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NUMERO_INSCIIBB, CALLE, NUMERO_CASA, PISO, DPTO, LOCALIDAD, CP, CODIGO_PROVINCIA, PAIS, CONDICION_VENTA, CODIGO_LISTA_PRECIOS, PORCENTAJE_DESCUENTO, PORCENTAJE_RECARGO_CTACTE, TE, MAIL, CONTACTO, ADMITIR_NUMERO_DOCUMENTO_REPETIDO, TIPO_CUENTA_CORRIENTE, IMPORTE_CREDITO, NOMBRE_GRUPO1, OBSERVACIONES, F_ALTA, USUARIO) " & _
                                               "VALUES (@REGISTRO_CUIT, @NUMERO, @NOMBRE, @CONDICION_IVA, @CONDICION_IIBB, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NUMERO_INSCIIBB, @CALLE, @NUMERO_CASA, @PISO, @DPTO, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @PAIS, @CONDICION_VENTA, @CODIGO_LISTA_PRECIOS, @PORCENTAJE_DESCUENTO, @PORCENTAJE_RECARGO_CTACTE, @TE, @MAIL, @CONTACTO, @ADMITIR_NUMERO_DOCUMENTO_REPETIDO, @TIPO_CUENTA_CORRIENTE, @IMPORTE_CREDITO, @NOMBRE_GRUPO1, @OBSERVACIONES, @F_ALTA, @USUARIO)", trs.Connection, trs)

            ' The owning REGISTRO_CUIT is taken from mDB rather than from the caller, so the row
            ' always belongs to the currently selected REGISTRO_CUIT.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            ' The string arguments are bound as given. SqlClient treats a parameter whose Value is
            ' Nothing as not supplied, so these need to be strings (possibly empty). The
            ' NUMERO_DOCUMENTO filters in the UPDATE further down and in the lookups use If(...,
            ' "") for the same reason.
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@CONDICION_IIBB", condicion_iibb)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NUMERO_INSCIIBB", numero_insciibb)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)

            ' codigo_provincia is an Object so callers can pass Nothing, DBNull or a number; all
            ' three "absent" forms end up as NULL. For example, 5 stores 5, while Short.MinValue
            ' (-32768), DBNull.Value or Nothing store NULL. SELECT_CODIGO_PROVINCIA later reads a
            ' NULL back as 0, not as Short.MinValue.
            If codigo_provincia IsNot Nothing Then
                If codigo_provincia IsNot DBNull.Value Then
                    ' CShort must be able to convert the object; a value outside the Short range
                    ' or a non-numeric string throws here, before the row is inserted.
                    If CShort(codigo_provincia) <> Short.MinValue Then
                        cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
                    Else
                        cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@PAIS", pais)

            ' A sale condition whose numeric value is 0 is stored as NULL. SELECT_CONDICION_VENTA
            ' wraps the column in ISNULL(..., 0), so the 0 comes back unchanged on reading.
            If CByte(tipo_condicion_venta) <> 0 Then
                cmd.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)
            Else
                cmd.Parameters.AddWithValue("@CONDICION_VENTA", DBNull.Value)
            End If

            ' Integer.MinValue means "no price list" and is stored as NULL.
            ' SELECT_CODIGO_LISTA_PRECIO returns Integer.MinValue for a NULL column, so the
            ' sentinel survives a write-then-read round trip.
            If codigo_lista_precios <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            cmd.Parameters.AddWithValue("@PORCENTAJE_RECARGO_CTACTE", porcentaje_recargo_ctacte)
            cmd.Parameters.AddWithValue("@TE", te)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            cmd.Parameters.AddWithValue("@CONTACTO", contacto)
            cmd.Parameters.AddWithValue("@ADMITIR_NUMERO_DOCUMENTO_REPETIDO", admitir_numero_documento_repetido)
            cmd.Parameters.AddWithValue("@TIPO_CUENTA_CORRIENTE", tipo_cuenta_corriente)
            cmd.Parameters.AddWithValue("@IMPORTE_CREDITO", importe_credito)
            cmd.Parameters.AddWithValue("@NOMBRE_GRUPO1", nombre_grupo1)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            ' F_ALTA is stamped from the application machine's clock, not from the database
            ' server's.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

            cmd.ExecuteNonQuery()

        End Using

        ' Exclusion rows are written only after the client row exists and reuse the same numero. A
        ' Nothing table means no exclusions, and an empty one inserts nothing either. Each row
        ' gets its own command, so N exclusions cost N round trips.
        If dtTABLA_CLIENTES_EXCLUSION_IMPUESTOS IsNot Nothing Then
            For Each rw As DataSetTABLA_CLIENTES.TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow In dtTABLA_CLIENTES_EXCLUSION_IMPUESTOS.Rows
                Using cmd As New SqlClient.SqlCommand("INSERT INTO TABLA_CLIENTES_EXCLUSION_IMPUESTOS (REGISTRO_CUIT, NUMERO, CODIGO_IMPUESTO) VALUES (@REGISTRO_CUIT, @NUMERO, @CODIGO_IMPUESTO)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO", numero)
                    cmd.Parameters.AddWithValue("@CODIGO_IMPUESTO", rw.CODIGO_IMPUESTO)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End If

        ' When the new client allows a repeated document, the flag is set on every client of this
        ' REGISTRO_CUIT with the same TIPO_DOCUMENTO and NUMERO_DOCUMENTO, including the row just
        ' inserted. For example, if client 12 already has document type 80 and number X and the
        ' new client 40 is inserted with the same pair and the flag set, client 12 is flagged too.
        ' The flag is only ever raised here, never cleared.
        If admitir_numero_documento_repetido Then

            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CLIENTES SET ADMITIR_NUMERO_DOCUMENTO_REPETIDO = 1 " & _
                                                  "WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT.ToString & " AND " & _
                                                  "TIPO_DOCUMENTO = " & CInt(tipo_documento) & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", trs.Connection, trs)

                ' Nothing becomes an empty string, so the filter matches clients stored with ''
                ' and never those with a NULL document, since NULL = '' is not true in SQL.
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))
                cmd.ExecuteNonQuery()

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Rewrites every editable column of one client and replaces its tax exclusions, within the
    ''' caller's transaction. NUMERO and REGISTRO_CUIT identify the row and are not changed, and
    ''' F_ALTA is left as INSERT wrote it. Unlike INSERT, nothing here copies
    ''' ADMITIR_NUMERO_DOCUMENTO_REPETIDO to other clients that share the document.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal numero As Integer, _
                             ByVal nombre As String, _
                             ByVal condicion_iva As Byte, _
                             ByVal condicion_iibb As mTiposGeneral.TiposCondicionIIBBClientesEnum, _
                             ByVal tipo_documento As mTiposGeneral.TiposDocumentoENUM, _
                             ByVal numero_documento As String, _
                             ByVal numero_insciibb As String, _
                             ByVal calle As String, _
                             ByVal numero_casa As String, _
                             ByVal piso As String, _
                             ByVal dpto As String, _
                             ByVal localidad As String, _
                             ByVal cp As String, _
                             ByVal codigo_provincia As Short, _
                             ByVal pais As String, _
                             ByVal tipo_condicion_venta As mTiposGeneral.TiposCondicionVentaENUM, _
                             ByVal te As String, _
                             ByVal mail As String, _
                             ByVal contacto As String, _
                             ByVal codigo_lista_precios As Integer, _
                             ByVal porcentaje_descuento As Decimal, _
                             ByVal porcentaje_recargo_ctacte As Decimal, _
                             ByVal admitir_numero_documento_repetido As Boolean, _
                             ByVal tipo_cuenta_corriente As mTiposGeneral.TiposCuentaCorrienteENUM, _
                             ByVal importe_credito As Decimal, _
                             ByVal nombre_grupo1 As String, _
                             ByVal observaciones As String, _
                             ByVal dtTABLA_CLIENTES_EXCLUSION_IMPUESTOS As DataSetTABLA_CLIENTES.TABLA_CLIENTES_EXCLUSION_IMPUESTOSDataTable)

        ' The WHERE clause is built by concatenating the two integer keys; every other value goes
        ' through a parameter.
        Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CLIENTES SET " & _
                                              "                                   NOMBRE = @NOMBRE, " & _
                                              "                                   CONDICION_IVA = @CONDICION_IVA, " & _
                                              "                                   CONDICION_IIBB = @CONDICION_IIBB, " & _
                                              "                                   TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " & _
                                              "                                   NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, " & _
                                              "                                   NUMERO_INSCIIBB = @NUMERO_INSCIIBB, " & _
                                              "                                   CALLE = @CALLE, " & _
                                              "                                   NUMERO_CASA = @NUMERO_CASA, " & _
                                              "                                   PISO = @PISO, " & _
                                              "                                   DPTO = @DPTO, " & _
                                              "                                   LOCALIDAD = @LOCALIDAD, " & _
                                              "                                   CP = @CP, " & _
                                              "                                   CODIGO_PROVINCIA = @CODIGO_PROVINCIA, " & _
                                              "                                   PAIS = @PAIS, " & _
                                              "                                   CONDICION_VENTA = @CONDICION_VENTA, " & _
                                              "                                   CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS, " & _
                                              "                                   PORCENTAJE_DESCUENTO = @PORCENTAJE_DESCUENTO, " & _
                                              "                                   PORCENTAJE_RECARGO_CTACTE = @PORCENTAJE_RECARGO_CTACTE, " & _
                                              "                                   TE = @TE, " & _
                                              "                                   MAIL = @MAIL, " & _
                                              "                                   CONTACTO = @CONTACTO, " & _
                                              "                                   ADMITIR_NUMERO_DOCUMENTO_REPETIDO = @ADMITIR_NUMERO_DOCUMENTO_REPETIDO, " & _
                                              "                                   TIPO_CUENTA_CORRIENTE = @TIPO_CUENTA_CORRIENTE, " & _
                                              "                                   IMPORTE_CREDITO = @IMPORTE_CREDITO, " & _
                                              "                                   NOMBRE_GRUPO1 = @NOMBRE_GRUPO1, " & _
                                              "                                   OBSERVACIONES = @OBSERVACIONES, " & _
                                              "                                   F_MODI = @F_MODI, " & _
                                              "                                   USUARIO = @USUARIO " & _
                                              "                                   WHERE " & _
                                              "                                   REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@CONDICION_IIBB", condicion_iibb)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NUMERO_INSCIIBB", numero_insciibb)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)

            ' codigo_provincia is a Short here, not an Object as in INSERT, so only the
            ' Short.MinValue sentinel maps to NULL.
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@PAIS", pais)

            ' Same mapping as INSERT: a sale condition of 0 is written as NULL.
            If CByte(tipo_condicion_venta) <> 0 Then
                cmd.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)
            Else
                cmd.Parameters.AddWithValue("@CONDICION_VENTA", DBNull.Value)
            End If

            ' Same sentinel as INSERT: Integer.MinValue is written as NULL.
            If codigo_lista_precios <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            cmd.Parameters.AddWithValue("@PORCENTAJE_RECARGO_CTACTE", porcentaje_recargo_ctacte)
            cmd.Parameters.AddWithValue("@TE", te)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            cmd.Parameters.AddWithValue("@CONTACTO", contacto)
            cmd.Parameters.AddWithValue("@ADMITIR_NUMERO_DOCUMENTO_REPETIDO", admitir_numero_documento_repetido)
            cmd.Parameters.AddWithValue("@TIPO_CUENTA_CORRIENTE", tipo_cuenta_corriente)
            cmd.Parameters.AddWithValue("@IMPORTE_CREDITO", importe_credito)
            cmd.Parameters.AddWithValue("@NOMBRE_GRUPO1", nombre_grupo1)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            ' F_MODI and USUARIO record the latest edit; USUARIO is overwritten with the current
            ' mDB.USUARIO.
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

            ' The affected-row count is not checked. If numero matches no client, nothing is
            ' updated, no error is raised, and the exclusion steps below still run.
            cmd.ExecuteNonQuery()

        End Using

        ' Exclusions are replaced wholesale rather than diffed: every existing row for the client
        ' is deleted first, then the table's rows are inserted. After the call the stored
        ' exclusions match the DataTable exactly, and passing Nothing leaves the client with no
        ' exclusions at all.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_CLIENTES_EXCLUSION_IMPUESTOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Rows are inserted after the delete, so codes carried over from the old set do not
        ' collide with the primary key.
        If dtTABLA_CLIENTES_EXCLUSION_IMPUESTOS IsNot Nothing Then
            For Each rw As DataSetTABLA_CLIENTES.TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow In dtTABLA_CLIENTES_EXCLUSION_IMPUESTOS.Rows
                Using cmd As New SqlClient.SqlCommand("INSERT INTO TABLA_CLIENTES_EXCLUSION_IMPUESTOS (REGISTRO_CUIT, NUMERO, CODIGO_IMPUESTO) VALUES (@REGISTRO_CUIT, @NUMERO, @CODIGO_IMPUESTO)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO", numero)
                    cmd.Parameters.AddWithValue("@CODIGO_IMPUESTO", rw.CODIGO_IMPUESTO)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End If

    End Sub

    ''' <summary>
    ''' Removes a client and its exclusions in a transaction of its own, on a new connection, so it
    ''' cannot join a caller's transaction.
    ''' </summary>
    Public Shared Sub DELETE(ByVal numero As Integer)

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim trs As SqlClient.SqlTransaction
            ' Both deletes share this transaction, so either both take effect at the commit or
            ' neither does.
            trs = cn.BeginTransaction
            Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_CLIENTES_EXCLUSION_IMPUESTOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)
                cmd.ExecuteNonQuery()
            End Using
            ' If either delete throws, Commit is never reached; disposing the connection at End
            ' Using then ends the open transaction without committing it, and neither delete is
            ' kept.
            trs.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' True when a client with this number exists under the current REGISTRO_CUIT. COUNT(*) always
    ''' returns one row, so ExecuteScalar never yields Nothing here.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero As Integer) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' True when any client of this REGISTRO_CUIT has the given document type and number.
    ''' tipo_documento is concatenated as a number and numero_documento is passed as a parameter.
    ''' </summary>
    Public Shared Function EXISTE_DOCUMENTO(ByVal tipo_documento As Short, ByVal numero_documento As String) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIPO_DOCUMENTO = " & tipo_documento & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cn)
                ' Nothing is compared as '', matching the INSERT flag update, so a NULL document
                ' is never counted as a match.
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Client number for a document type and number, or Integer.MinValue when no client has them.
    ''' </summary>
    Public Shared Function SELECT_NUMERO(ByVal tipo_documento As Short, ByVal numero_documento As String) As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIPO_DOCUMENTO = " & tipo_documento & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cn)
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))

                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader

                ' Only the first row is read. When several clients share the document, which the
                ' repeated-document flag allows, the query has no ORDER BY, so which client's
                ' number comes back is up to the server.
                If dr.Read Then
                    SELECT_NUMERO = Convert.ToInt32(dr.Item("numero"))
                Else
                    SELECT_NUMERO = Integer.MinValue
                End If

                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Highest client number used under this REGISTRO_CUIT; ISNULL turns the MAX of an empty set
    ''' into 0, so a REGISTRO_CUIT with no clients returns 0 rather than failing in CInt.
    ''' </summary>
    Public Shared Function SELECT_ULTIMO_NUMERO() As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT ISNULL(MAX(NUMERO), 0) AS MAX_NUMERO FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cn)
                Dim MAX_NUMERO As Integer = CInt(cmd.ExecuteScalar)
                Return MAX_NUMERO
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Client name, or "" when the client is missing. A NULL NOMBRE also gives "" because
    ''' DBNull.ToString is empty, so the two cases cannot be told apart.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT NOMBRE FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)

                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader

                If dr.Read Then
                    SELECT_NOMBRE = dr.Item("nombre").ToString
                Else
                    SELECT_NOMBRE = ""
                End If

                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' IVA condition as the enum.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_IVA(ByVal numero As Integer) As mTiposGeneral.TiposCondicionIVAClientesENUM

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CONDICION_IVA FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)

                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader

                ' A missing client returns Nulo; a row whose CONDICION_IVA is NULL makes CByte
                ' throw instead.
                If dr.Read Then
                    Return CType(CByte(dr.Item("condicion_iva")), mTiposGeneral.TiposCondicionIVAClientesENUM)
                Else
                    Return mTiposGeneral.TiposCondicionIVAClientesENUM.Nulo
                End If

            End Using
        End Using

    End Function

    ''' <summary>
    ''' IIBB condition as a raw Byte: 0 when the client is missing, and an exception from CByte when
    ''' the column is NULL.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_IIBB(ByVal numero As Integer) As Byte

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CONDICION_IIBB FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)

                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader

                If dr.Read Then
                    Return CByte(dr.Item("condicion_iibb"))
                Else
                    Return 0
                End If

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Document type through ExecuteScalar.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DOCUMENTO(ByVal numero As Integer) As mTiposGeneral.TiposDocumentoENUM

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_DOCUMENTO FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                ' With no matching row ExecuteScalar returns Nothing and CShort(Nothing) is 0, so
                ' a missing client yields the enum value 0; a NULL column returns DBNull, which
                ' CShort rejects.
                Return CType(CShort(cmd.ExecuteScalar), mTiposGeneral.TiposDocumentoENUM)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Province code, with both "no such client" and "NULL column" returning 0. A province written
    ''' as Short.MinValue by INSERT or UPDATE is stored as NULL and therefore reads back as 0, not
    ''' as the sentinel.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_PROVINCIA(ByVal numero As Integer) As Short

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_PROVINCIA FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)

                Dim dr As SqlDataReader
                dr = cmd.ExecuteReader

                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        Return (CShort(dr.Item(0)))
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sale condition as the enum.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_VENTA(ByVal numero As Integer) As mTiposGeneral.TiposCondicionVentaENUM

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' ISNULL turns a stored NULL back into 0, undoing the INSERT/UPDATE mapping; a missing
            ' client gives Nothing, which CByte also converts to 0.
            Using cmd As New SqlCommand("SELECT ISNULL(CONDICION_VENTA, 0) FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Return CType(CByte(cmd.ExecuteScalar), mTiposGeneral.TiposCondicionVentaENUM)

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Price-list code, or Integer.MinValue when the column is NULL, mirroring the sentinel INSERT
    ''' and UPDATE write.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_LISTA_PRECIO(ByVal numero As Integer) As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_LISTA_PRECIOS FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                ' The result of Read is not checked, so the client must exist: with no row,
                ' reading Item fails instead of returning a sentinel.
                dr.Read()
                If dr.Item("CODIGO_LISTA_PRECIOS") IsNot DBNull.Value Then
                    SELECT_CODIGO_LISTA_PRECIO = CInt(dr.Item("CODIGO_LISTA_PRECIOS"))
                Else
                    SELECT_CODIGO_LISTA_PRECIO = Integer.MinValue
                End If
                dr.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Street of one client. This and the readers below for NUMERO_CASA, PISO, DPTO, CP,
    ''' NUMERO_DOCUMENTO, LOCALIDAD and MAIL share one pattern: the first column of the first row as
    ''' text, with "" both when the client is missing and when the column is NULL.
    ''' </summary>
    Public Shared Function SELECT_CALLE(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CALLE FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_NUMERO_CASA(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_CASA FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_PISO(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT PISO FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_DPTO(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DPTO FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_CODIGO_POSTAL(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CP FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_NUMERO_DOCUMENTO(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_LOCALIDAD(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT LOCALIDAD FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_MAIL(ByVal numero As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT MAIL FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deletes every client of the current REGISTRO_CUIT inside the caller's transaction. Only
    ''' TABLA_CLIENTES is touched; rows in TABLA_CLIENTES_EXCLUSION_IMPUESTOS for those clients stay
    ''' unless the caller removes them separately.
    ''' </summary>
    Public Shared Sub DELETE_ALL(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Current-account type as the enum, with Nulo for a NULL column.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CUENTA_CORRIENTE(ByVal numero As Integer) As mTiposGeneral.TiposCuentaCorrienteENUM

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_CUENTA_CORRIENTE FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                ' As in SELECT_CODIGO_LISTA_PRECIO, Read is not checked, so a missing client makes
                ' the Item access fail.
                dr.Read()
                If dr.Item(0) IsNot DBNull.Value Then
                    SELECT_TIPO_CUENTA_CORRIENTE = CType(CByte(dr.Item(0)), mTiposGeneral.TiposCuentaCorrienteENUM)
                Else
                    SELECT_TIPO_CUENTA_CORRIENTE = mTiposGeneral.TiposCuentaCorrienteENUM.Nulo
                End If
                dr.Close()

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Credit amount for one client. Unlike the other single-column readers, it connects through
    ''' oDBCentral's connection string, so it reads TABLA_CLIENTES from that database.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_CREDITO(ByVal numero As Integer) As Decimal

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            Using cmd As New SqlCommand("SELECT IMPORTE_CREDITO FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                ' No row gives Nothing, which CDec turns into 0; a NULL IMPORTE_CREDITO returns
                ' DBNull, which CDec rejects.
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Current-account balance of one client in one currency over an optional date range. Each term
    ''' comes from its own query on a separate connection, run one after another. Invoice totals,
    ''' purchase vouchers and receipt applications of advances raise the balance; receipt amounts
    ''' applied to invoices and vouchers, advances received, and the cash and other-credit parts of
    ''' the counted invoices lower it. T1001 and excluir_incobrable reach only the invoice queries
    ''' (T1001 also reaches the receipt-to-invoice query), and the voucher sum takes no currency.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_SALDO(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal T1001 As Boolean, ByVal excluir_incobrable As Boolean, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal
        Dim TOTAL_VENTAS_FACTURAS_CTACTE_IMPORTE_TOTAL As Decimal = 0
        Dim TOTAL_VALES_COMPRA_IMPORTE_CTACTE As Decimal = 0
        Dim TOTAL_VENTAS_FACTURAS_IMPORTE_CONTADO As Decimal = 0
        Dim TOTAL_VENTAS_FACTURAS_IMPORTE_OTROS_CREDITOS As Decimal = 0
        Dim TOTAL_RECIBOS_IMPORTE_FACTURAS As Decimal = 0
        Dim TOTAL_RECIBOS_IMPORTE_VALES_COMPRA As Decimal = 0
        Dim TOTAL_RECIBOS_IMPORTE_ADELANTOS As Decimal = 0
        Dim TOTAL_RECIBOS_IMPORTE_IMPUTACIONES_ADELANTOS As Decimal = 0

        ' TOTAL_VENTAS_FACTURAS_CTACTE_IMPORTE_TOTAL
        TOTAL_VENTAS_FACTURAS_CTACTE_IMPORTE_TOTAL = SELECT_CTACTE_TOTAL_VENTAS_FACTURAS_CTACTE_IMPORTE_TOTAL(numero, fecha_desde, fecha_hasta, T1001, excluir_incobrable, tipo_moneda)

        ' TOTAL_VALES_COMPRA_IMPORTE_CTACTE
        TOTAL_VALES_COMPRA_IMPORTE_CTACTE = SELECT_CTACTE_TOTAL_VALES_COMPRA_IMPORTE_CTACTE(numero, fecha_desde, fecha_hasta)


        ' TOTAL_RECIBOS_IMPORTE_IMPUTACIONES_ADELANTOS
        TOTAL_RECIBOS_IMPORTE_IMPUTACIONES_ADELANTOS = SELECT_CTACTE_TOTAL_RECIBOS_IMPORTE_IMPUTACIONES_ADELANTOS(numero, fecha_desde, fecha_hasta, tipo_moneda)

        ' TOTAL_RECIBOS_IMPORTE_FACTURAS
        TOTAL_RECIBOS_IMPORTE_FACTURAS = SELECT_CTACTE_TOTAL_RECIBOS_IMPORTE_FACTURAS(numero, fecha_desde, fecha_hasta, T1001, tipo_moneda)

        ' TOTAL_RECIBOS_IMPORTE_VALES_COMPRA
        TOTAL_RECIBOS_IMPORTE_VALES_COMPRA = SELECT_CTACTE_TOTAL_RECIBOS_IMPORTE_VALES_COMPRA(numero, fecha_desde, fecha_hasta, tipo_moneda)

        ' TOTAL_RECIBOS_IMPORTE_ADELANTOS
        TOTAL_RECIBOS_IMPORTE_ADELANTOS = SELECT_CTACTE_TOTAL_RECIBOS_IMPORTE_ADELANTOS(numero, fecha_desde, fecha_hasta, tipo_moneda)

        ' TOTAL_VENTAS_FACTURAS_IMPORTE_CONTADO
        TOTAL_VENTAS_FACTURAS_IMPORTE_CONTADO = SELECT_CTACTE_TOTAL_VENTAS_FACTURAS_IMPORTE_CONTADO(numero, fecha_desde, fecha_hasta, T1001, excluir_incobrable, tipo_moneda)

        ' TOTAL_VENTAS_FACTURAS_IMPORTE_OTROS_CREDITOS
        TOTAL_VENTAS_FACTURAS_IMPORTE_OTROS_CREDITOS = SELECT_CTACTE_TOTAL_VENTAS_FACTURAS_IMPORTE_OTROS_CREDITOS(numero, fecha_desde, fecha_hasta, T1001, excluir_incobrable, tipo_moneda)


        ' Worked example: invoices 1000, vouchers 200 and applied advances 150 give 1350; receipts
        ' on invoices 600, on vouchers 100, advances 300, cash 50 and other credits 20 give 1070;
        ' the balance is 1350 - 1070 = 280. A negative result means the subtracted items exceed
        ' the charges.
        Return (TOTAL_VENTAS_FACTURAS_CTACTE_IMPORTE_TOTAL + TOTAL_VALES_COMPRA_IMPORTE_CTACTE + TOTAL_RECIBOS_IMPORTE_IMPUTACIONES_ADELANTOS _
               - TOTAL_RECIBOS_IMPORTE_FACTURAS - TOTAL_RECIBOS_IMPORTE_VALES_COMPRA - TOTAL_RECIBOS_IMPORTE_ADELANTOS _
               - TOTAL_VENTAS_FACTURAS_IMPORTE_CONTADO - TOTAL_VENTAS_FACTURAS_IMPORTE_OTROS_CREDITOS)

    End Function

    ''' <summary>
    ''' Sum of IMPORTE_TOTAL over the client's non-annulled, current-account invoices in the given
    ''' currency, leaving out Ficticio invoices. When excluir_incobrable is True the INCOBRABLE test
    ''' becomes "1 = 0", so only INCOBRABLE = 0 invoices remain.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_TOTAL_VENTAS_FACTURAS_CTACTE_IMPORTE_TOTAL(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal T1001 As Boolean, ByVal excluir_incobrable As Boolean, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        ' "1 = 1" is a neutral seed: with both dates at their default it filters nothing, and each
        ' bound can be appended with " AND " without checking whether anything came before.
        Dim WHERE_FECHA As String = "1 = 1"

        ' A Date equal to Nothing (the default value) means that bound is open. The yyyyMMdd
        ' literal is read by SQL Server the same way under any language or date-format setting,
        ' and it carries no time, so each bound is midnight of that day.
        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND VENTAS_FACTURAS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND VENTAS_FACTURAS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        ' The current-account sums all connect through oDBCentral, while the SELECT_SALDO_DEUDA_*
        ' queries further down use mDB's connection string.
        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            ' Enum values are concatenated as their numbers. With T1001 True the type test reduces
            ' to "1 = 1", so FC_X_RECIBO_T1001 invoices are included. With excluir_incobrable
            ' False the INCOBRABLE test is likewise always true. The cash and other-credit sums use the
            ' same flag.
            Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE_TOTAL), 0) " & _
                                        "FROM   VENTAS_FACTURAS " & _
                                        "WHERE (VENTAS_FACTURAS.TIPO_COMPROBANTE <> " & mTiposGeneral.TiposComprobanteENUM.TipoN1001 & " OR " & If(T1001, 1, 0).ToString & " = 1) AND TIPO_INTERNO <> " & mTiposGeneral.TiposInternoFacturaENUM.Ficticio & " AND REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND ANULADO = 0 AND TIPO_MONEDA = " & tipo_moneda & " AND NUMERO_CLIENTE = " & numero & " AND (VENTAS_FACTURAS.INCOBRABLE = 0 OR 1 = " & (If(excluir_incobrable = False, "1", "0").ToString) & ") AND CONDICION_VENTA = " & mTiposGeneral.TiposCondicionVentaENUM.CuentaCorriente & " AND " & WHERE_FECHA
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sum of purchase vouchers charged to the client. Only non-annulled rows with
    ''' REGISTRO_PRIMITIVO NULL count, and there is no currency or T1001 filter, so vouchers in any
    ''' currency are added to the balance.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_TOTAL_VALES_COMPRA_IMPORTE_CTACTE(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND VALES_COMPRA.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND VALES_COMPRA.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE), 0) FROM VALES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND ANULADO = 0 AND REGISTRO_PRIMITIVO IS NULL AND NUMERO_CLIENTE = " & numero & " AND " & WHERE_FECHA
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Cash part of the same invoice set as the total query: same type, internal-type, currency,
    ''' condition, annulment, uncollectible and date filters, summing IMPORTE_CONTADO instead.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_TOTAL_VENTAS_FACTURAS_IMPORTE_CONTADO(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal T1001 As Boolean, ByVal excluir_incobrable As Boolean, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND VENTAS_FACTURAS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND VENTAS_FACTURAS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            ' Uncollectible invoices are left out on the same flag as in the total, so the cash part
            ' of each invoice counted there is subtracted.
            Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE_CONTADO), 0) " & _
                                        "FROM   VENTAS_FACTURAS " & _
                                        "WHERE (VENTAS_FACTURAS.TIPO_COMPROBANTE <> " & mTiposGeneral.TiposComprobanteENUM.TipoN1001 & " OR " & If(T1001, 1, 0).ToString & " = 1) AND TIPO_INTERNO <> " & mTiposGeneral.TiposInternoFacturaENUM.Ficticio & " AND REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero & " AND (VENTAS_FACTURAS.INCOBRABLE = 0 OR 1 = " & (If(excluir_incobrable = False, "1", "0").ToString) & ") AND ANULADO = 0 AND TIPO_MONEDA = " & tipo_moneda & " AND CONDICION_VENTA = " & mTiposGeneral.TiposCondicionVentaENUM.CuentaCorriente & " AND " & WHERE_FECHA
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sum of the amounts applied from advances (IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA) on the
    ''' client's non-annulled receipts in the currency, filtered by receipt date. It enters the
    ''' balance with a plus sign while advances received are subtracted.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_TOTAL_RECIBOS_IMPORTE_IMPUTACIONES_ADELANTOS(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA), 0) FROM RECIBOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero & " AND ANULADO = 0 AND TIPO_MONEDA = " & tipo_moneda & " AND " & WHERE_FECHA
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Other-credit part of the same invoice set as the total query, summing IMPORTE_OTROS_CREDITOS
    ''' with identical filters, so each counted invoice's other credits are subtracted once.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_TOTAL_VENTAS_FACTURAS_IMPORTE_OTROS_CREDITOS(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal T1001 As Boolean, ByVal excluir_incobrable As Boolean, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND VENTAS_FACTURAS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND VENTAS_FACTURAS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE_OTROS_CREDITOS), 0) " & _
                                        "FROM   VENTAS_FACTURAS " & _
                                        "WHERE (VENTAS_FACTURAS.TIPO_COMPROBANTE <> " & mTiposGeneral.TiposComprobanteENUM.TipoN1001 & " OR " & If(T1001, 1, 0).ToString & " = 1) AND TIPO_INTERNO <> " & mTiposGeneral.TiposInternoFacturaENUM.Ficticio & " AND REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero & " AND (VENTAS_FACTURAS.INCOBRABLE = 0 OR 1 = " & (If(excluir_incobrable = False, "1", "0").ToString) & ") AND ANULADO = 0 AND TIPO_MONEDA = " & tipo_moneda & " AND CONDICION_VENTA = " & mTiposGeneral.TiposCondicionVentaENUM.CuentaCorriente & " AND " & WHERE_FECHA
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sum of receipt lines applied to invoices, limited by the receipt's client, currency,
    ''' annulment and date.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_TOTAL_RECIBOS_IMPORTE_FACTURAS(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal T1001 As Boolean, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            ' The inner joins drop any receipt line whose receipt or invoice row is absent. The
            ' invoice contributes only its TIPO_COMPROBANTE to the T1001 test, so its own
            ' annulment, condition and currency are not checked here.
            Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(RECIBOS_FACTURAS.IMPORTE), 0) " & _
                                        "FROM RECIBOS_FACTURAS " & _
                                        "INNER JOIN RECIBOS ON RECIBOS.REGISTRO_CUIT = RECIBOS_FACTURAS.REGISTRO_CUIT AND RECIBOS.REGISTRO = RECIBOS_FACTURAS.REGISTRO " & _
                                        "INNER JOIN VENTAS_FACTURAS ON VENTAS_FACTURAS.REGISTRO_CUIT = RECIBOS_FACTURAS.REGISTRO_CUIT AND VENTAS_FACTURAS.NUMERO_LOCAL = RECIBOS_FACTURAS.NUMERO_LOCAL_FACTURA AND VENTAS_FACTURAS.REGISTRO = RECIBOS_FACTURAS.REGISTRO_FACTURA " & _
                                        "WHERE (VENTAS_FACTURAS.TIPO_COMPROBANTE <> " & mTiposGeneral.TiposComprobanteENUM.TipoN1001 & " OR " & If(T1001, 1, 0).ToString & " = 1) AND RECIBOS.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND RECIBOS.ANULADO = 0 AND RECIBOS.TIPO_MONEDA = " & tipo_moneda & " AND RECIBOS.NUMERO_CLIENTE = " & numero & " AND " & WHERE_FECHA
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sum of advances received (IMPORTE_PAGO_A_CUENTA) on the client's non-annulled receipts in
    ''' the currency, filtered by receipt date.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_TOTAL_RECIBOS_IMPORTE_ADELANTOS(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE_PAGO_A_CUENTA), 0) FROM RECIBOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero & " AND ANULADO = 0 AND TIPO_MONEDA = " & tipo_moneda & " AND " & WHERE_FECHA
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sum of receipt amounts applied to purchase vouchers, filtered like the other receipt sums by
    ''' client, currency, annulment and receipt date.
    ''' </summary>
    Public Shared Function SELECT_CTACTE_TOTAL_RECIBOS_IMPORTE_VALES_COMPRA(ByVal numero As Integer, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cn.Open()
            Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE_VALES_COMPRA), 0) FROM RECIBOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero & " AND ANULADO = 0 AND TIPO_MONEDA = " & tipo_moneda & " AND " & WHERE_FECHA
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Discount percentage read from a REAL column; a missing client gives CDec(Nothing) = 0, while
    ''' a NULL value makes CDec throw.
    ''' </summary>
    Public Shared Function SELECT_PORCENTAJE_DESCUENTO(ByVal numero As Integer) As Decimal
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT PORCENTAJE_DESCUENTO FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Current-account surcharge percentage, with the same missing-row and NULL behaviour as the
    ''' discount reader.
    ''' </summary>
    Public Shared Function SELECT_PORCENTAJE_RECARGO_CTACTE(ByVal numero As Integer) As Decimal
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT PORCENTAJE_RECARGO_CTACTE FROM TABLA_CLIENTES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Unpaid remainder of current-account invoices: each row contributes IMPORTE_TOTAL -
    ''' IMPORTE_PAGADO - IMPORTE_OTROS_CREDITOS. Unlike the balance queries, only TIPO_INTERNO
    ''' Normal rows count, and uncollectible invoices are always left out. For example, a total of
    ''' 1000 with 700 paid and 100 in other credits leaves 200.
    ''' </summary>
    Public Shared Function SELECT_SALDO_DEUDA_VENTAS_FACTURAS(ByVal numero_cliente As Integer, ByVal numero_unidad_negocio As Byte, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal T1001 As Boolean, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"
        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND VENTAS_FACTURAS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND VENTAS_FACTURAS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Dim WHERE_NUMERO_UNIDAD_NEGOCIO As String = "1 = 1"
        ' A Byte compared with Nothing is compared with 0, so unit 0 means every unit; unit 3 adds
        ' "NUMERO_UNIDAD_NEGOCIO = 3".
        If numero_unidad_negocio <> Nothing Then WHERE_NUMERO_UNIDAD_NEGOCIO = "NUMERO_UNIDAD_NEGOCIO = " & numero_unidad_negocio.ToString

        Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE_TOTAL - IMPORTE_PAGADO - IMPORTE_OTROS_CREDITOS), 0) " & _
                                    "FROM   VENTAS_FACTURAS " & _
                                    "WHERE (TIPO_COMPROBANTE <> " & mTiposGeneral.TiposComprobanteENUM.TipoN1001 & " OR " & If(T1001, 1, 0).ToString & " = 1) AND TIPO_INTERNO = " & mTiposGeneral.TiposInternoFacturaENUM.Normal & " AND REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND ANULADO = 0 AND INCOBRABLE = 0 AND TIPO_MONEDA = " & tipo_moneda & " AND NUMERO_CLIENTE = " & numero_cliente & " AND CONDICION_VENTA = " & mTiposGeneral.TiposCondicionVentaENUM.CuentaCorriente & " AND " & WHERE_FECHA & " AND " & WHERE_NUMERO_UNIDAD_NEGOCIO

        ' The query text is complete before the connection opens, so the connection is held only
        ' while ExecuteScalar runs.
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Unpaid remainder of purchase vouchers, IMPORTE - IMPORTE_PAGADO, with unit 0 meaning every
    ''' unit. Unlike the invoice and receipt queries, this one does not filter on TIPO_MONEDA.
    ''' </summary>
    Public Shared Function SELECT_SALDO_DEUDA_VALES(ByVal numero_cliente As Integer, ByVal numero_unidad_negocio As Byte, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal

        ' Open date bounds and the neutral seed work as in the current-account sums, here on
        ' VALES_COMPRA.FECHA.
        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND VALES_COMPRA.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND VALES_COMPRA.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Dim WHERE_NUMERO_UNIDAD_NEGOCIO As String = "1 = 1"
        ' Unit 0 leaves the seed "1 = 1" in place, so no unit filter is applied.
        If numero_unidad_negocio <> Nothing Then WHERE_NUMERO_UNIDAD_NEGOCIO = "NUMERO_UNIDAD_NEGOCIO = " & numero_unidad_negocio

        ' REGISTRO_PRIMITIVO IS NULL matches the voucher rows counted by
        ' SELECT_CTACTE_TOTAL_VALES_COMPRA_IMPORTE_CTACTE, so both voucher queries start from the
        ' same set of rows.
        Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE - IMPORTE_PAGADO), 0) FROM VALES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero_cliente & " AND ANULADO = 0 AND REGISTRO_PRIMITIVO IS NULL AND " & WHERE_FECHA & " AND " & WHERE_NUMERO_UNIDAD_NEGOCIO

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Part of the advances not yet applied, in one currency, optionally for a single unit; unit 0
    ''' means every unit.
    ''' </summary>
    Public Shared Function SELECT_SALDO_DEUDA_RECIBOS(ByVal numero_cliente As Integer, ByVal numero_unidad_negocio As Byte, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM) As Decimal

        Dim WHERE_FECHA As String = "1 = 1"

        If fecha_desde <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA >= '" & Format(fecha_desde, "yyyyMMdd") & "'"
        If fecha_hasta <> Nothing Then WHERE_FECHA &= " AND RECIBOS.FECHA <= '" & Format(fecha_hasta, "yyyyMMdd") & "'"

        Dim WHERE_NUMERO_UNIDAD_NEGOCIO As String = "1 = 1"
        If numero_unidad_negocio <> Nothing Then WHERE_NUMERO_UNIDAD_NEGOCIO = "NUMERO_UNIDAD_NEGOCIO = " & numero_unidad_negocio

        ' Each receipt adds IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO; an advance of
        ' 500 with 320 already applied adds 180.
        Dim COMANDO_SQL As String = "SELECT ISNULL(SUM(IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO), 0) FROM RECIBOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero_cliente & " AND ANULADO = 0 AND TIPO_MONEDA = " & tipo_moneda & " AND " & WHERE_FECHA & " AND " & WHERE_NUMERO_UNIDAD_NEGOCIO

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand(COMANDO_SQL, cn)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Records when the summary mail was sent, inside the caller's transaction; every value is
    ''' parameterized. If the client does not exist, no row changes and no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA_MAIL_RESUMEN(ByVal trs As SqlClient.SqlTransaction, ByVal numero_cliente As Integer, ByVal fecha_mail As Date)

        Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CLIENTES SET FECHA_MAIL_RESUMEN = @FECHA_MAIL_RESUMEN WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero_cliente)
            cmd.Parameters.AddWithValue("@FECHA_MAIL_RESUMEN", fecha_mail)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class
