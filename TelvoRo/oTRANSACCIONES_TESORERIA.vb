' Stores treasury transactions in the TRANSACCIONES_TESORERIA table and keeps a matching ledger
' movement in oASIENTOS_TESORERIA in step with each one. Each row is keyed by the shared
' REGISTRO_CUIT value plus a REGISTRO number counted separately per CUIT. INSERT and UPDATE run
' inside a transaction the caller supplies and write both the transaction row and its ledger
' entry, while DELETE opens its own connection and transaction. The ledger entry for a transaction
' is found by the Transaccion movement type, P_NUMERO_LOCAL and the transaction's REGISTRO.
' Integer.MinValue and Int16.MinValue stand for "no value": the writers store NULL for them, and
' some lookups return them when nothing is found.
Imports System.Data.SqlClient

''' <summary>
''' All members are Shared and the class holds no instance state. Every query is scoped by the
''' shared REGISTRO_CUIT value, and every write also stamps the shared USUARIO value.
''' </summary>
Public Class oTRANSACCIONES_TESORERIA
    ''' <summary>
    ''' Left joins keep a transaction row even when its document type, account code or cash box has
    ''' no match; the joined columns are then NULL. TEXTO_BUSCAR glues the searchable fields into
    ''' one string, with the voucher numbers zero-padded: COMPROBANTE_NUMERO1 = 12 becomes
    ''' RIGHT('00000' + '12', 5) = '00012', and COMPROBANTE_NUMERO2 = 345 becomes '00000345'. The
    ''' cash box is matched on both CUIT and box number, so for box 3 DESCRIPCION_CAJA reads "3 - "
    ''' followed by that box's description.
    ''' </summary>
    Public Shared SQL As String = "SELECT TRANSACCIONES_TESORERIA.*, LTRIM(STR(ISNULL(TRANSACCIONES_TESORERIA.NUMERO_PROVEEDOR, 0))) + TRANSACCIONES_TESORERIA.NOMBRE + TIPOS_DOCUMENTO.DESCRIPCION + ISNULL(TRANSACCIONES_TESORERIA.NUMERO_DOCUMENTO, '') + TRANSACCIONES_TESORERIA.DESCRIPCION + ISNULL(RIGHT('00000' + LTRIM(STR(TRANSACCIONES_TESORERIA.COMPROBANTE_NUMERO1)), 5), '') + ISNULL(RIGHT('00000000' + LTRIM(STR(TRANSACCIONES_TESORERIA.COMPROBANTE_NUMERO2)), 8), '') AS TEXTO_BUSCAR, TABLA_CUENTAS_CONTABLES.DESCRIPCION AS DESCRIPCION_CONCEPTO, TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, LTRIM(STR(TABLA_CAJAS.NUMERO)) + ' - ' + TABLA_CAJAS.DESCRIPCION AS DESCRIPCION_CAJA FROM ((TRANSACCIONES_TESORERIA LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = TRANSACCIONES_TESORERIA.TIPO_DOCUMENTO) LEFT JOIN TABLA_CUENTAS_CONTABLES ON TABLA_CUENTAS_CONTABLES.CODIGO = TRANSACCIONES_TESORERIA.CODIGO_IMPUTACION) LEFT JOIN TABLA_CAJAS ON TABLA_CAJAS.REGISTRO_CUIT = TRANSACCIONES_TESORERIA.REGISTRO_CUIT AND TABLA_CAJAS.NUMERO = TRANSACCIONES_TESORERIA.NUMERO_CAJA"
    '---------------------------------------------------------------------------------------
    ' create table 
    '---------------------------------------------------------------------------------------
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' Builds the table DDL by concatenation and runs it, followed by the three index
        ' statements, all inside the caller's transaction. The indexes must come after the table
        ' because they reference it, and CREATE TABLE fails if the table already exists.
        Dim SQL As String = ""
        SQL = SQL & "CREATE TABLE TRANSACCIONES_TESORERIA ("
        ' Only the two key columns are NOT NULL. Every other column accepts the DBNull values that
        ' INSERT and UPDATE write for missing numbers.
        SQL = SQL & "REGISTRO_CUIT INTEGER NOT NULL, "
        SQL = SQL & "REGISTRO INTEGER NOT NULL, "
        SQL = SQL & "FECHA DATE, "
        SQL = SQL & "NOMBRE_COMPROBANTE NVARCHAR(80), "
        SQL = SQL & "CODIGO_IMPUTACION NVARCHAR(14), "
        SQL = SQL & "COMPROBANTE_LETRA NVARCHAR(1), "
        SQL = SQL & "COMPROBANTE_NUMERO1 INT, "
        SQL = SQL & "COMPROBANTE_NUMERO2 INT, "
        SQL = SQL & "NUMERO_CLIENTE INT, "
        SQL = SQL & "NUMERO_PROVEEDOR INT, "
        SQL = SQL & "TIPO_DOCUMENTO SMALLINT, "
        SQL = SQL & "NUMERO_DOCUMENTO NVARCHAR(15), "
        SQL = SQL & "NOMBRE NVARCHAR(50), "
        SQL = SQL & "DESCRIPCION NVARCHAR(160), "
        ' Income and expense are stored as separate MONEY columns, while the ledger entry receives
        ' only their difference.
        SQL = SQL & "IMPORTE_INGRESO MONEY, "
        SQL = SQL & "IMPORTE_EGRESO MONEY, "
        SQL = SQL & "TIPO_MONEDA TINYINT, "
        ' COTIZACION_MONEDA is REAL, so the Decimal rate passed in is stored as an approximate
        ' floating value and read back through CDec in SELECT_COTIZACION_MONEDA.
        SQL = SQL & "COTIZACION_MONEDA REAL, "
        ' AGREGADO EL 13/02/2017
        SQL = SQL & "NUMERO_CAJA SMALLINT, "
        '
        SQL = SQL & "F_ALTA DATETIME, "
        SQL = SQL & "F_MODI DATETIME, "
        SQL = SQL & "USUARIO NVARCHAR(30), "
        SQL = SQL & "FLAG_ARCHIVAR BIT, "
        ' Because the key is (REGISTRO_CUIT, REGISTRO), a REGISTRO number only has to be unique
        ' within one CUIT. That is why INSERT computes MAX(REGISTRO) filtered by REGISTRO_CUIT.
        SQL = SQL & "CONSTRAINT PK_TRANSACCIONES_TESORERIA PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        '
        Using cmd As New SqlCommand("CREATE INDEX IX_TRANSACCIONES_TESORERIA_FECHA ON TRANSACCIONES_TESORERIA (FECHA)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As New SqlCommand("CREATE INDEX IX_TRANSACCIONES_TESORERIA_NUMERO_PROVEEDOR ON TRANSACCIONES_TESORERIA (NUMERO_PROVEEDOR)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As New SqlCommand("CREATE INDEX IX_TRANSACCIONES_TESORERIA_NUMERO_CLIENTE ON TRANSACCIONES_TESORERIA (NUMERO_CLIENTE)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ' -----------------------------------------------------------------------
    ' delete 
    ' -----------------------------------------------------------------------
    Public Shared Sub DELETE(ByVal registro As Integer)
        '
        Dim registro_transaccion As Integer

        ' The ledger register is resolved before the transaction opens. Its result identifies the
        ' ledger entry that is removed together with the transaction row further down.
        registro_transaccion = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Transaccion, P_NUMERO_LOCAL, registro)
        '
        Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnx.Open()
            Dim trs As SqlTransaction

            ' The row delete and the ledger delete share this transaction, so they commit
            ' together. If either throws, Commit is never reached, and disposing the connection
            ' discards both changes.
            trs = cnx.BeginTransaction
            '
            '---------------------------------------------------------------------------------
            ' borra el registro
            '---------------------------------------------------------------------------------
            Using cmd As New SqlCommand("DELETE FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnx, trs)
                cmd.ExecuteNonQuery()
            End Using
            ' The ledger entry is removed after the transaction row, on the same transaction,
            ' using the register looked up earlier.
            oASIENTOS_TESORERIA.DELETE(trs, P_NUMERO_LOCAL, registro_transaccion, "BORRA EL REGISTRO")
            '
            trs.Commit()
        End Using
        '
    End Sub
    ' -----------------------------------------------------------------------
    ' insert
    ' -----------------------------------------------------------------------
    Public Shared Function INSERT(ByVal trs As SqlTransaction, _
                                  ByVal fecha As Date, _
                                  ByVal nombre_comprobante As String, _
                                  ByVal codigo_imputacion As String, _
                                  ByVal comprobante_letra As String, _
                                  ByVal comprobante_numero1 As Object, _
                                  ByVal comprobante_numero2 As Object, _
                                  ByVal numero_cliente As Object, _
                                  ByVal numero_proveedor As Object, _
                                  ByVal tipo_documento As Int16, _
                                  ByVal numero_documento As String, _
                                  ByVal nombre As String, _
                                  ByVal descripcion As String, _
                                  ByVal importe_ingreso As Decimal, _
                                  ByVal importe_egreso As Decimal, _
                                  ByVal tipo_moneda As TiposMonedaENUM, _
                                  ByVal cotizacion_moneda As Decimal, _
                                  ByVal numero_caja As Int16, _
                                  ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                                  Optional ByVal registro As Object = Nothing _
                                 ) As Integer
        '
        If registro Is Nothing Then
            ' Numbering is only computed when the caller omits registro. ISNULL turns an empty
            ' CUIT into 0, so the first row gets 1, and a CUIT whose highest number is 41 gets 42.
            ' UPDLOCK and HOLDLOCK hold the lock until trs ends, so a concurrent INSERT for the
            ' same CUIT waits instead of reading the same maximum.
            Using cmd As New SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM TRANSACCIONES_TESORERIA WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, trs.Connection, trs)
                ' ExecuteScalar returns the maximum as an object, so CInt converts it before
                ' adding one. The resulting number is reused both for the ledger link and as the
                ' return value.
                registro = CInt(cmd.ExecuteScalar) + 1
            End Using
        End If
        '
        Using cmd As New SqlCommand("INSERT INTO TRANSACCIONES_TESORERIA " & _
                                    "(REGISTRO_CUIT, " & _
                                    "REGISTRO, " & _
                                    "FECHA, " & _
                                    "NOMBRE_COMPROBANTE, " & _
                                    "CODIGO_IMPUTACION, " & _
                                    "COMPROBANTE_LETRA, " & _
                                    "COMPROBANTE_NUMERO1, " & _
                                    "COMPROBANTE_NUMERO2, " & _
                                    "NUMERO_CLIENTE, " & _
                                    "NUMERO_PROVEEDOR, " & _
                                    "TIPO_DOCUMENTO, " & _
                                    "NUMERO_DOCUMENTO, " & _
                                    "NOMBRE, " & _
                                    "DESCRIPCION, " & _
                                    "IMPORTE_INGRESO, " & _
                                    "IMPORTE_EGRESO, " & _
                                    "TIPO_MONEDA, " & _
                                    "COTIZACION_MONEDA, " & _
                                    "NUMERO_CAJA, " & _
                                    "F_ALTA, " & _
                                    "USUARIO, " & _
                                    "FLAG_ARCHIVAR) VALUES (" & _
                                    "@REGISTRO_CUIT, " & _
                                    "@REGISTRO, " & _
                                    "@FECHA, " & _
                                    "@NOMBRE_COMPROBANTE, " & _
                                    "@CODIGO_IMPUTACION, " & _
                                    "@COMPROBANTE_LETRA, " & _
                                    "@COMPROBANTE_NUMERO1, " & _
                                    "@COMPROBANTE_NUMERO2, " & _
                                    "@NUMERO_CLIENTE, " & _
                                    "@NUMERO_PROVEEDOR, " & _
                                    "@TIPO_DOCUMENTO, " & _
                                    "@NUMERO_DOCUMENTO, " & _
                                    "@NOMBRE, " & _
                                    "@DESCRIPCION, " & _
                                    "@IMPORTE_INGRESO, " & _
                                    "@IMPORTE_EGRESO, " & _
                                    "@TIPO_MONEDA, " & _
                                    "@COTIZACION_MONEDA, " & _
                                    "@NUMERO_CAJA, " & _
                                    "@F_ALTA, " & _
                                    "@USUARIO, " & _
                                    "@FLAG_ARCHIVAR)", trs.Connection, trs)
            ' When the caller supplies registro, it is written as given, with no check against
            ' existing rows. A duplicate therefore fails on the primary key.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NOMBRE_COMPROBANTE", nombre_comprobante)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)
            ' The four optional numbers arrive as Object and are written as NULL when they are
            ' Nothing, DBNull or Integer.MinValue; any other value is stored as passed. For
            ' example, numero_cliente = Integer.MinValue stores NULL, and 250 stores 250.
            If comprobante_numero1 IsNot Nothing Then
                If comprobante_numero1 IsNot DBNull.Value Then
                    If CInt(comprobante_numero1) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
                    Else
                        cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If
            ' Same NULL mapping as the first voucher number, with the value compared through a
            ' Long conversion.
            If comprobante_numero2 IsNot Nothing Then
                If comprobante_numero2 IsNot DBNull.Value Then
                    If CLng(comprobante_numero2) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
                    Else
                        cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If
            ' A client number stored as NULL is never counted by EXISTE_CLIENTE.
            If numero_cliente IsNot Nothing Then
                If numero_cliente IsNot DBNull.Value Then
                    If CInt(numero_cliente) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                    Else
                        cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
            ' A provider number stored as NULL is never counted by EXISTE_PROVEEDOR, and ISNULL in
            ' the SQL field renders it as "0" in TEXTO_BUSCAR.
            If numero_proveedor IsNot Nothing Then
                If numero_proveedor IsNot DBNull.Value Then
                    If CInt(numero_proveedor) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                    Else
                        cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            ' When tipo_documento is 99, NUMERO_DOCUMENTO is stored as NULL whatever was passed;
            ' any other type stores the string given.
            If tipo_documento <> 99 Then
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@IMPORTE_INGRESO", importe_ingreso)
            cmd.Parameters.AddWithValue("@IMPORTE_EGRESO", importe_egreso)
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            ' Int16.MinValue stores NULL, which leaves the TABLA_CAJAS join unmatched and
            ' DESCRIPCION_CAJA NULL in the shared SQL.
            If numero_caja <> Int16.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)
            End If
            ' F_ALTA takes the local clock at insert time. F_MODI stays NULL until UPDATE or
            ' UPDATE_NUMERO_CAJA runs, and FLAG_ARCHIVAR starts as True.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' After this row exists, the ledger entry is written on the same transaction. It uses
            ' CInt(registro) as the link, "OTROS" instead of nombre_comprobante, and the original
            ' optional numbers, so the ledger applies its own NULL rules to them. Its amount is
            ' the net importe_ingreso - importe_egreso: income 1000 and expense 250 give 750, and
            ' an expense-only 0/250 gives -250.
            cmd.ExecuteNonQuery()
        End Using
        '
        '---------------------------------------------------------------------------------
        ' inserta el movimiento
        '---------------------------------------------------------------------------------
        oASIENTOS_TESORERIA.INSERT(trs, _
                                   TiposMovimientosTesoreriaENUM.Transaccion, _
                                   P_NUMERO_LOCAL, _
                                   CInt(registro), _
                                   Int16.MinValue, _
                                   fecha, _
                                   "OTROS", _
                                   comprobante_letra, _
                                   comprobante_numero1, _
                                   comprobante_numero2, _
                                   numero_cliente, _
                                   numero_proveedor, _
                                   tipo_documento, _
                                   numero_documento, _
                                   nombre, _
                                   descripcion, _
                                   importe_ingreso - importe_egreso, _
                                   tipo_moneda, _
                                   cotizacion_moneda, _
                                   numero_caja, _
                                   Integer.MinValue, _
                                   dsASIENTOS_TESORERIA, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing)
        '
        Return CInt(registro)
        '
    End Function
    ' -----------------------------------------------------------------------
    ' update 
    ' -----------------------------------------------------------------------
    Public Shared Function UPDATE(ByVal trs As SqlTransaction,
                                  ByVal registro As Integer,
                        ByVal fecha As Date,
                        ByVal nombre_comprobante As String,
                        ByVal codigo_imputacion As String,
                        ByVal comprobante_letra As String,
                        ByVal comprobante_numero1 As Integer,
                        ByVal comprobante_numero2 As Integer,
                        ByVal numero_cliente As Integer,
                        ByVal numero_proveedor As Integer,
                        ByVal tipo_documento As Int16,
                        ByVal numero_documento As String,
                        ByVal nombre As String,
                        ByVal descripcion As String,
                        ByVal importe_ingreso As Decimal,
                        ByVal importe_egreso As Decimal,
                        ByVal tipo_moneda As TiposMonedaENUM,
                        ByVal cotizacion_moneda As Decimal,
                        ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA) As Long

        '
        Dim registro_transaccion As Integer

        ' UPDATE writes the ledger entry first and the transaction row second, both on trs. The
        ' link lookup is called without the transaction, so the entry must already be reachable by
        ' Transaccion, P_NUMERO_LOCAL and registro. Unlike INSERT, the ledger receives
        ' nombre_comprobante and the same net amount (ingreso minus egreso).
        registro_transaccion = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Transaccion, P_NUMERO_LOCAL, registro)
        '
        '---------------------------------------------------------------------------------
        ' actualiza el movimiento
        '---------------------------------------------------------------------------------
        oASIENTOS_TESORERIA.UPDATE(trs,
                                    P_NUMERO_LOCAL,
                                    registro_transaccion,
                                    TiposMovimientosTesoreriaENUM.Transaccion,
                                    P_NUMERO_LOCAL,
                                    registro,
                                    Int16.MinValue,
                                    fecha,
                                    nombre_comprobante,
                                    comprobante_letra,
                                    comprobante_numero1, comprobante_numero2,
                                    numero_cliente,
                                    numero_proveedor,
                                    tipo_documento,
                                    numero_documento,
                                    nombre,
                                    descripcion,
                                    importe_ingreso - importe_egreso,
                                    tipo_moneda,
                                    cotizacion_moneda,
                                    dsASIENTOS_TESORERIA,
                                    Nothing,
                                    Nothing,
                                    Nothing,
                                    Nothing)
        '
        ' actualiza el comprobante
        '
        Using cmd As New SqlCommand("
            UPDATE 
            TRANSACCIONES_TESORERIA SET 
            FECHA = @FECHA, 
            NOMBRE_COMPROBANTE = @NOMBRE_COMPROBANTE, 
            CODIGO_IMPUTACION = @CODIGO_IMPUTACION, 
            COMPROBANTE_LETRA = @COMPROBANTE_LETRA, 
            COMPROBANTE_NUMERO1 = @COMPROBANTE_NUMERO1, 
            COMPROBANTE_NUMERO2 = @COMPROBANTE_NUMERO2, 
            NUMERO_CLIENTE = @NUMERO_CLIENTE, 
            NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, 
            TIPO_DOCUMENTO = @TIPO_DOCUMENTO, 
            NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, 
            NOMBRE = @NOMBRE, 
            DESCRIPCION = @DESCRIPCION, 
            IMPORTE_INGRESO = @IMPORTE_INGRESO, 
            IMPORTE_EGRESO = @IMPORTE_EGRESO, 
            TIPO_MONEDA = @TIPO_MONEDA, 
            COTIZACION_MONEDA = @COTIZACION_MONEDA, 
            F_MODI = @F_MODI, 
            USUARIO = @USUARIO, 
            FLAG_ARCHIVAR = @FLAG_ARCHIVAR 
            WHERE 
            REGISTRO_CUIT = @REGISTRO_CUIT AND 
            REGISTRO = @REGISTRO", trs.Connection, trs)
            '
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            ' UPDATE has no NUMERO_CAJA parameter; the cash box is changed only through
            ' UPDATE_NUMERO_CAJA.
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NOMBRE_COMPROBANTE", nombre_comprobante)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)
            ' Here the numbers are plain Integers, so Integer.MinValue is the only way to store
            ' NULL; there is no Nothing or DBNull path as in INSERT.
            If comprobante_numero1 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If
            If comprobante_numero2 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If
            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            ' The document number is written as given for every tipo_documento, including 99.
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@IMPORTE_INGRESO", importe_ingreso)
            cmd.Parameters.AddWithValue("@IMPORTE_EGRESO", importe_egreso)
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            ' F_MODI is stamped and F_ALTA is left untouched. USUARIO is overwritten with the
            ' current value, and FLAG_ARCHIVAR is set to True again.
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' A registro that matches no row updates nothing and raises no error; the affected-row
            ' count is not read.
            cmd.ExecuteNonQuery()
        End Using
        ' The input registro comes back widened to Long, since the key never changes here.
        Return registro
        '
    End Function
    ' -----------------------------------------------------------------------
    ' select max registro
    ' -----------------------------------------------------------------------
    Public Shared Function SELECT_MAX_REGISTRO() As Integer
        '
        Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnx.Open()
            ' Reads the highest REGISTRO for the current CUIT on its own connection, without the
            ' locks INSERT uses. The value can therefore differ from what a later INSERT assigns.
            Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, cnx)
                Dim dr As SqlDataReader
                '
                dr = cmd.ExecuteReader
                ' MAX over no rows still returns one row holding NULL, so an empty CUIT is handled
                ' by the IsDBNull branch and yields 0. The outer Else covers the case where no row
                ' is read.
                If dr.Read Then
                    If Not IsDBNull(dr(0)) Then
                        SELECT_MAX_REGISTRO = CInt(dr(0))
                    Else
                        SELECT_MAX_REGISTRO = 0
                    End If
                Else
                    SELECT_MAX_REGISTRO = 0
                End If
            End Using
        End Using
    End Function
    ' -----------------------------------------------------------------------
    ' SELECT TOTAL REGISTROS
    ' -----------------------------------------------------------------------
    Public Shared Function SELECT_COUNT() As Long
        '
        Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnx.Open()
            ' COUNT(*) always returns one value, so an empty CUIT gives 0 rather than Nothing.
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, cnx)
                SELECT_COUNT = CLng(cmd.ExecuteScalar)
            End Using
        End Using
    End Function
    ' -----------------------------------------------------------------------
    ' select registro turno
    ' -----------------------------------------------------------------------
    Public Shared Function SELECT_REGISTRO_TURNO(ByVal registro As Integer) As Integer
        '
        Dim registro_transaccion As Integer
        '
        registro_transaccion = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Transaccion, P_NUMERO_LOCAL, registro)
        '
        If registro_transaccion <> 0 Then
            ' A ledger link of 0 is treated as "no ledger entry" and reported as Integer.MinValue.
            ' Otherwise, the cash-closing number of that ledger entry is returned.
            SELECT_REGISTRO_TURNO = oASIENTOS_TESORERIA.SELECT_NUMERO_CIERRE_CAJA(P_NUMERO_LOCAL, registro_transaccion)
        Else
            SELECT_REGISTRO_TURNO = Integer.MinValue
        End If
        '
    End Function
    ' -----------------------------------------------------------------------
    ' existe cliente
    ' -----------------------------------------------------------------------
    Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean
        '
        Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnx.Open()
            ' True as soon as any transaction row for this CUIT carries the client number. For
            ' example, three matching rows give a count of 3 and True, and none give False.
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero_cliente, cnx)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    EXISTE_CLIENTE = True
                Else
                    EXISTE_CLIENTE = False
                End If
            End Using
        End Using
    End Function
    ' -----------------------------------------------------------------------
    ' existe proveedor
    ' -----------------------------------------------------------------------
    Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean
        '
        Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnx.Open()
            ' Same rule as EXISTE_CLIENTE, applied to NUMERO_PROVEEDOR.
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_PROVEEDOR = " & numero_proveedor, cnx)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    EXISTE_PROVEEDOR = True
                Else
                    EXISTE_PROVEEDOR = False
                End If
            End Using
        End Using
    End Function
    ' -----------------------------------------------------------------------
    ' select numero caja
    ' -----------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_CAJA(ByVal registro As Integer) As Int16
        '
        Using cnx As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnx.Open()
            ' Returns the stored box number, or Int16.MinValue both when the row is missing and
            ' when NUMERO_CAJA is NULL. Callers therefore cannot tell those two cases apart.
            Using cmd As New SqlCommand("SELECT NUMERO_CAJA FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cnx)
                Dim dr As SqlDataReader
                '
                dr = cmd.ExecuteReader
                If dr.Read Then
                    If dr(0) IsNot DBNull.Value Then
                        SELECT_NUMERO_CAJA = CShort(dr(0))
                    Else
                        SELECT_NUMERO_CAJA = Int16.MinValue
                    End If
                Else
                    SELECT_NUMERO_CAJA = Int16.MinValue
                End If
                ' The reader is closed before the command and connection are disposed.
                dr.Close()
            End Using
        End Using
    End Function
    ' -----------------------------------------------------------------------
    ' update numero_caja
    ' -----------------------------------------------------------------------
    Public Shared Sub UPDATE_NUMERO_CAJA(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal numero_caja As Int16)
        '
        Using cmd = New SqlCommand("UPDATE 
                                   TRANSACCIONES_TESORERIA 
                                   SET NUMERO_CAJA = @NUMERO_CAJA, 
                                   F_MODI = @F_MODI, 
                                   USUARIO = @USUARIO 
                                   WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   REGISTRO = @REGISTRO", trs.Connection, trs)
            ' The new box is written as given, with no Int16.MinValue-to-NULL mapping as in
            ' INSERT. F_MODI and USUARIO are stamped, and F_ALTA is left alone.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using
        '
        Using cmd As New SqlCommand("SELECT 
                                   REGISTRO 
                                   FROM ASIENTOS_TESORERIA 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND 
                                   NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND 
                                   REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
            ' Here the ledger register is read by a direct query on the same transaction, instead
            ' of oASIENTOS_TESORERIA.SELECT_REGISTRO. The query matches the Transaccion movement
            ' type and this transaction's registro.
            Dim registro_asiento As Integer
            Dim dr As SqlDataReader
            '
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosTesoreriaENUM.Transaccion)
            ' The ledger lookup matches NUMERO_LOCAL_MOVIMIENTO P_NUMERO_LOCAL. When no ledger row matches,
            ' only the transaction row gets the new register.
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", P_NUMERO_LOCAL)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
            dr = cmd.ExecuteReader
            ' Only the first matching ledger row is read and updated; that update runs on the same
            ' transaction as the row update above.
            If dr.Read Then
                '
                registro_asiento = CInt(dr("REGISTRO"))
                '
                oASIENTOS_TESORERIA.UPDATE_NUMERO_CAJA(trs, P_NUMERO_LOCAL, registro_asiento, numero_caja)
                '
            End If
            ' The reader is closed whether or not a ledger row was found.
            dr.Close()
        End Using
    End Sub
    ' -----------------------------------------------------------------------
    ' select tipo_moneda
    ' -----------------------------------------------------------------------
    Public Shared Function SELECT_TIPO_MONEDA(ByVal registro As Integer) As TiposMonedaENUM
        '
        Using cnx As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnx.Open()
            ' The stored TINYINT is read as a Byte and cast to TiposMonedaENUM. The Read result is
            ' not tested, so the caller must pass an existing registro with a non-NULL
            ' TIPO_MONEDA; otherwise reading dr(0) throws.
            Using cmd As New SqlCommand("SELECT TIPO_MONEDA FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
                Dim dr As SqlDataReader
                '
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                dr = cmd.ExecuteReader
                dr.Read()
                SELECT_TIPO_MONEDA = CType(CByte(dr(0)), TiposMonedaENUM)
                dr.Close()
            End Using
        End Using
    End Function
    ' -----------------------------------------------------------------------
    ' select cotizacion_moneda
    ' -----------------------------------------------------------------------
    Public Shared Function SELECT_COTIZACION_MONEDA(ByVal registro As Integer) As Decimal
        '
        Using cnx As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnx.Open()
            ' ExecuteScalar returns the REAL value, and CDec converts it, so a stored 350.5 comes
            ' back as 350.5. A missing row gives Nothing, which CDec turns into 0, while a NULL
            ' column gives DBNull, which CDec rejects with an exception.
            Using cmd As New SqlCommand("SELECT COTIZACION_MONEDA FROM TRANSACCIONES_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnx)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                SELECT_COTIZACION_MONEDA = CDec(cmd.ExecuteScalar)
            End Using
        End Using
    End Function
End Class
