' Persists and queries RECIBOS rows, keyed by REGISTRO_CUIT plus REGISTRO, through shared methods
' only. Every write takes a SqlTransaction and runs on its connection, while the standalone
' SELECT_ and EXISTE functions that query RECIBOS open their own connection and stay outside any
' caller transaction. INSERT and UPDATE write the header row, rebuild the dependent rows through
' the oRECIBOS_* classes and call their APLICAR_IMPUTACIONES. DELETE, UPDATE and UPDATE_ANULAR
' undo those calls with the matching REVERTIR methods before removing or annulling, and
' UPDATE_REVERTIR_ANULAR re-applies them. In INSERT and UPDATE, Integer.MinValue, Short.MinValue
' and a zero unit number are stored as NULL.
Imports System.Data.SqlClient
Imports Sylania_Mensajes_Pantalla_GT.mTiposGeneral

Public Class oRECIBOS

    ''' <summary>
    ''' Returns the listing query for RECIBOS. One of the two constant queries below becomes the
    ''' derived table aliased RECIBOS. That inner query already adds the MONTO_ and saldo columns,
    ''' so RECIBOS.* in the outer SELECT carries them alongside the stored columns, and the joins
    ''' then add the lookup descriptions. Every join is LEFT, so a row whose client, cash box, unit,
    ''' vendor or account has no match still appears, with NULL in the matching description.
    ''' </summary>
    Public Shared ReadOnly Property SQL(ByVal tipo_conversion As TiposConversionMonetariaENUM) As String
        Get
            Dim str_sql As String = ""
            Dim origen As String = ""
            ' MonedaEmision is the only value that selects the unconverted amounts; every other
            ' TiposConversionMonetariaENUM value falls to the local-currency query, which
            ' multiplies the amounts by COTIZACION_MONEDA.
            If tipo_conversion = TiposConversionMonetariaENUM.MonedaEmision Then
                origen = SQL_MONEDA_EMISION
            Else
                origen = SQL_MONEDA_LOCAL
            End If
            ' NUMERO_RECIBO pads both numbers with zeros and keeps the rightmost digits. NUMERO1 =
            ' 3 and NUMERO2 = 1234 trim to '3' and '1234'; RIGHT('00000' + '3', 5) = '00003' and
            ' RIGHT('00000000' + '1234', 8) = '00001234', giving '00003-00001234'. A NUMERO1 of
            ' 123456 keeps only '23456'. TEXTO_BUSCAR glues client number, name, document type,
            ' document number, description and the padded numbers with no separators. Only the
            ' client number and document number are wrapped in ISNULL, so a NULL name or
            ' description, or an unmatched document type, makes the whole value NULL under SQL
            ' Server's default null concatenation.
            str_sql = "SELECT RECIBOS.*, " & vbCrLf & _
                    "            LTRIM(STR(ISNULL(RECIBOS.NUMERO_CLIENTE, 0))) + RECIBOS.NOMBRE + TIPOS_DOCUMENTO.DESCRIPCION + ISNULL(RECIBOS.NUMERO_DOCUMENTO, '') + RECIBOS.DESCRIPCION + RIGHT('00000' + LTRIM(STR(RECIBOS.NUMERO1)), 5) + RIGHT('00000000' + LTRIM(STR(RECIBOS.NUMERO2)), 8) AS TEXTO_BUSCAR, " & vbCrLf & _
                    "            RIGHT('00000' + LTRIM(STR(RECIBOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(RECIBOS.NUMERO2)), 8) AS NUMERO_RECIBO," & vbCrLf & _
                    "            TABLA_CLIENTES.NOMBRE AS NOMBRE_CLIENTE, " & vbCrLf & _
                    "            CASE WHEN ANULADO = 1 THEN '√' ELSE '' END AS CARACTER_ANULADO, " & vbCrLf & _
                    "            TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, " & vbCrLf & _
                    "            TABLA_UNIDADES_NEGOCIO.DESCRIPCION AS DESCRIPCION_UNIDAD_NEGOCIO," & vbCrLf & _
                    "            LTRIM(STR(TABLA_CAJAS.NUMERO)) + ' - ' + TABLA_CAJAS.DESCRIPCION AS DESCRIPCION_CAJA, " & vbCrLf & _
                    "            LTRIM(STR(TABLA_PROVEEDORES.NUMERO)) + ' - ' + TABLA_PROVEEDORES.NOMBRE AS VENDEDOR_NOMBRE_PROVEEDOR," & vbCrLf & _
                    "            TIPOS_MONEDA.SIGNO AS SIGNO_MONEDA," & vbCrLf & _
                    "            ISNULL(TABLA_CUENTAS_CONTABLES.CODIGO + ' - ' + TABLA_CUENTAS_CONTABLES.DESCRIPCION, '') AS DESCRIPCION_IMPUTACION_CONTABLE" & vbCrLf & _
                    "            FROM (" & origen & ") AS RECIBOS " & vbCrLf & _
                    "            LEFT JOIN TABLA_CLIENTES ON TABLA_CLIENTES.REGISTRO_CUIT = RECIBOS.REGISTRO_CUIT AND TABLA_CLIENTES.NUMERO = RECIBOS.NUMERO_CLIENTE " & vbCrLf & _
                    "            LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = RECIBOS.TIPO_DOCUMENTO " & vbCrLf & _
                    "            LEFT JOIN TIPOS_MONEDA ON TIPOS_MONEDA.TIPO = RECIBOS.TIPO_MONEDA " & vbCrLf & _
                    "            LEFT JOIN TABLA_CAJAS ON TABLA_CAJAS.REGISTRO_CUIT = RECIBOS.REGISTRO_CUIT AND TABLA_CAJAS.NUMERO = RECIBOS.NUMERO_CAJA " & vbCrLf & _
                    "            LEFT JOIN TABLA_UNIDADES_NEGOCIO ON TABLA_UNIDADES_NEGOCIO.REGISTRO_CUIT = RECIBOS.REGISTRO_CUIT AND TABLA_UNIDADES_NEGOCIO.NUMERO = RECIBOS.NUMERO_UNIDAD_NEGOCIO " & vbCrLf & _
                    "            LEFT JOIN TABLA_PROVEEDORES ON TABLA_PROVEEDORES.REGISTRO_CUIT = RECIBOS.REGISTRO_CUIT AND TABLA_PROVEEDORES.NUMERO = RECIBOS.VENDEDOR_NUMERO_PROVEEDOR " & vbCrLf & _
                    "            LEFT JOIN TABLA_CUENTAS_CONTABLES ON TABLA_CUENTAS_CONTABLES.REGISTRO_CUIT = RECIBOS.REGISTRO_CUIT AND TABLA_CUENTAS_CONTABLES.CODIGO = RECIBOS.CODIGO_IMPUTACION"
            ' CARACTER_ANULADO holds a check mark only when ANULADO is 1, and empty text
            ' otherwise, NULL included. DESCRIPCION_CAJA and VENDEDOR_NOMBRE_PROVEEDOR join number
            ' and text with ' - ', so cash box 2 named Central reads '2 - Central'. When no row
            ' matches, both parts are NULL and so is the result. DESCRIPCION_IMPUTACION_CONTABLE
            ' alone falls back to an empty string through ISNULL. Nothing is executed here; the
            ' property only builds and returns the text.
            Return str_sql
        End Get
    End Property

    ''' <summary>
    ''' Inner query for local-currency listings: every stored column plus amounts multiplied by
    ''' COTIZACION_MONEDA. Each MONTO_ column is forced to 0 unless ANULADO is 0, so a NULL ANULADO
    ''' also yields 0, and sums over the result leave annulled rows out. With IMPORTE_TOTAL 100 and
    ''' COTIZACION_MONEDA 350, MONTO_TOTAL is 35000 for a live row and 0 for an annulled one.
    ''' IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA2 and SALDO_ADELANTO have no ANULADO test. The first is
    ''' the imputed amount times the rate, negated. The second is IMPORTE_PAGO_A_CUENTA minus
    ''' IMPORTE_PAGO_A_CUENTA_IMPUTADO, times the rate.
    ''' </summary>
    Public Const SQL_MONEDA_LOCAL As String = "SELECT RECIBOS.*, " & vbCrLf & _
                    "      IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA * COTIZACION_MONEDA * -1 AS IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA2, " & vbCrLf & _
                    "      (IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO)  * COTIZACION_MONEDA AS SALDO_ADELANTO, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_FACTURAS * COTIZACION_MONEDA ELSE 0 END AS MONTO_FACTURAS, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_VALES_COMPRA * COTIZACION_MONEDA ELSE 0 END AS MONTO_VALES_COMPRA, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_OTROS * COTIZACION_MONEDA ELSE 0 END AS MONTO_OTROS, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_PAGO_A_CUENTA * COTIZACION_MONEDA ELSE 0 END AS MONTO_PAGO_A_CUENTA, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA * COTIZACION_MONEDA ELSE 0 END AS MONTO_IMPUTACIONES_PAGOS_A_CUENTA, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_TOTAL * COTIZACION_MONEDA ELSE 0 END AS MONTO_TOTAL, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_PAGO_A_CUENTA_IMPUTADO * COTIZACION_MONEDA ELSE 0 END AS MONTO_PAGO_A_CUENTA_IMPUTADO, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN (IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO) * COTIZACION_MONEDA ELSE 0 END AS MONTO_SALDO_PAGO_A_CUENTA_IMPUTADO " & vbCrLf & _
                    "      FROM RECIBOS"

    ''' <summary>
    ''' Same column list as SQL_MONEDA_LOCAL with the amounts left in the row's own currency, so
    ''' either can serve as the derived table in SQL under the same outer query. Keep both lists in
    ''' step, or a column the outer query uses would exist in one branch only. Example:
    ''' IMPORTE_PAGO_A_CUENTA 500 and IMPORTE_PAGO_A_CUENTA_IMPUTADO 200 give SALDO_ADELANTO 300.
    ''' MONTO_SALDO_PAGO_A_CUENTA_IMPUTADO instead subtracts IMPORTE_PAGO_A_CUENTA_IMPUTADO from
    ''' IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA.
    ''' </summary>
    Public Const SQL_MONEDA_EMISION As String = "SELECT RECIBOS.*, " & vbCrLf & _
                    "      IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA * -1 AS IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA2, " & vbCrLf & _
                    "      IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO AS SALDO_ADELANTO, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_FACTURAS ELSE 0 END AS MONTO_FACTURAS, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_VALES_COMPRA ELSE 0 END AS MONTO_VALES_COMPRA, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_OTROS ELSE 0 END AS MONTO_OTROS, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_PAGO_A_CUENTA ELSE 0 END AS MONTO_PAGO_A_CUENTA, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA ELSE 0 END AS MONTO_IMPUTACIONES_PAGOS_A_CUENTA, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_TOTAL ELSE 0 END AS MONTO_TOTAL, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_PAGO_A_CUENTA_IMPUTADO ELSE 0 END AS MONTO_PAGO_A_CUENTA_IMPUTADO, " & vbCrLf & _
                    "      CASE WHEN ANULADO = 0 THEN IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO ELSE 0 END AS MONTO_SALDO_PAGO_A_CUENTA_IMPUTADO " & vbCrLf & _
                    "      FROM RECIBOS"

    ''' <summary>
    ''' Creates the RECIBOS table, its composite primary key and two indexes, all inside trs. SQL
    ''' Server DDL is transactional, so none of it remains if the transaction is rolled back. It is
    ''' a one-time step: CREATE TABLE fails if RECIBOS already exists, and the indexes must come
    ''' after the table they name. No column has a DEFAULT, so any column an INSERT leaves out
    ''' starts as NULL, such as F_MODI, F_BORR, FECHA_MAIL or VENDEDOR_NUMERO_PROVEEDOR.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim strsql As String

        '-------------------------------------------------------------------------------------------
        'CREO LA TABLA
        '-------------------------------------------------------------------------------------------
        strsql = "CREATE TABLE RECIBOS (REGISTRO_CUIT INTEGER Not NULL, REGISTRO INTEGER Not NULL, " & _
            "TIPO_FORMA_EMISION TINYINT, FECHA DATE, NUMERO1 INT, NUMERO2 INT, CODIGO_IMPUTACION NVARCHAR(14), " & _
            "NUMERO_CLIENTE INT, NOMBRE NVARCHAR(50), " & _
            "TIPO_DOCUMENTO SMALLINT, NUMERO_DOCUMENTO NVARCHAR(15), " & _
            "CALLE NVARCHAR(50), NUMERO_CASA NVARCHAR(6), PISO NVARCHAR(5), DPTO NVARCHAR(5), LOCALIDAD NVARCHAR(50), CP NVARCHAR(6), " & _
            "CODIGO_PROVINCIA SMALLINT, " & _
            "DESCRIPCION NVARCHAR(160), " & _
            "IMPORTE_FACTURAS MONEY, IMPORTE_VALES_COMPRA MONEY, IMPORTE_OTROS MONEY, IMPORTE_PAGO_A_CUENTA MONEY, " & _
            "IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA MONEY, " & _
            "IMPORTE_TOTAL MONEY, IMPORTE_RETENCIONES MONEY, IMPORTE_ADELANTO_CTACTE MONEY, IMPORTE_ADELANTO_DIFERENCIA_CAMBIO MONEY, " & _
            "IMPORTE_PAGO_A_CUENTA_IMPUTADO MONEY, " & _
            "TIPO_MONEDA TINYINT, COTIZACION_MONEDA REAL, NUMERO_CAJA SMALLINT, NUMERO_CIERRE_CAJA INT, NUMERO_UNIDAD_NEGOCIO TINYINT, " & _
            "VENDEDOR_NUMERO_PROVEEDOR INT, VENDEDOR_COMISION_FACTURAS MONEY, VENDEDOR_COMISION_ADELANTO MONEY, " & _
            "VENDEDOR_COMISION_IMPUTACION_ADELANTOS MONEY, MAIL NVARCHAR(255), FECHA_MAIL DATETIME, " & _
            "ANULADO BIT, BORRADO BIT, " & _
            "F_ALTA DATETIME, F_MODI DATETIME, F_BORR DATETIME, USUARIO NVARCHAR(30), FLAG_ARCHIVAR BIT, " & _
            "VER NVARCHAR(20), " & _
            "CONSTRAINT PK_RECIBOS PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
        ' REGISTRO is unique only together with REGISTRO_CUIT: the same REGISTRO may exist once
        ' per REGISTRO_CUIT, which is why every statement in this class filters on both.
        Using cmd As New SqlClient.SqlCommand(strsql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        '-------------------------------------------------------------------------------------------
        'CREO EL INDICE 1
        '-------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_RECIBOS_FECHA On RECIBOS (FECHA)", trs.Connection, trs)
            ' Index on FECHA alone, not led by REGISTRO_CUIT.
            cmd.ExecuteNonQuery()
        End Using

        '-------------------------------------------------------------------------------------------
        'CREO EL INDICE 2
        '-------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_RECIBOS_NUMERO_CLIENTE On RECIBOS (NUMERO_CLIENTE)", trs.Connection, trs)
            ' Index on NUMERO_CLIENTE alone; EXISTE_CLIENTE filters on this column together with
            ' REGISTRO_CUIT.
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Writes a new RECIBOS row and everything attached to it through trs, and returns the REGISTRO
    ''' used. The order is: pick REGISTRO, optionally add the ASIENTOS_TESORERIA entry, and insert
    ''' the header. Then, for facturas, vales de compra and pagos a cuenta, it inserts the rows from
    ''' dsRECIBOS, each followed by APLICAR_IMPUTACIONES. Otros conceptos come last, with no apply
    ''' step. Every child call is keyed by the same registro, so all pieces share one key within one
    ''' transaction.
    ''' </summary>
    Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, _
                ByVal tipo_forma_emision As TiposFormaEmisionReciboXENUM, ByVal fecha As Date, ByVal numero1 As Integer, ByVal numero2 As Integer, ByVal codigo_imputacion As String, _
                ByVal numero_cliente As Object, ByVal nombre As String, _
                ByVal tipo_documento As Short, ByVal numero_documento As String, _
                ByVal calle As String, ByVal numero_casa As String, ByVal piso As String, ByVal dpto As String, ByVal localidad As String, ByVal cp As String, _
                ByVal codigo_provincia As Object, ByVal descripcion As String, _
                ByVal importe_facturas As Decimal, _
                ByVal importe_tiques As Decimal, _
                ByVal importe_vales_compra As Decimal, ByVal importe_otros As Decimal, _
                ByVal importe_pago_a_cuenta As Decimal, ByVal importe_imputaciones_pagos_a_cuenta As Decimal, _
                ByVal importe_total As Decimal, ByVal importe_retenciones As Decimal, _
                ByVal importe_adelanto_ctacte As Decimal, _
                ByVal importe_adelanto_diferencia_cambio As Decimal, _
                ByVal tipo_moneda As TiposMonedaENUM, ByVal cotizacion_moneda As Decimal, ByVal numero_caja As Short, ByVal numero_cierre_caja As Integer, ByVal numero_unidad_negocio As Byte, _
                ByVal mail As String, _
                ByVal dsRECIBOS As DataSetVENTAS_RECIBOS, _
                ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                ByVal RetencionIVA As TRetencionSufridaIVA, _
                ByVal VER As String, _
                Optional ByVal registro As Object = Nothing) As Integer
        Dim strsql As String

        ' Without an explicit registro, the next number is one past the highest stored for
        ' this REGISTRO_CUIT, read through trs with an update lock held until the transaction
        ' ends. On an empty table that gives 1.
        If registro Is Nothing Then
            Using cmd_max As New SqlClient.SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM RECIBOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
                cmd_max.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                ' Example: if the highest REGISTRO stored for this REGISTRO_CUIT is 41, the new
                ' row gets 42. Because of the ISNULL, the scalar is never NULL before CInt. A
                ' second INSERT for the same REGISTRO_CUIT waits on the lock until this
                ' transaction ends, rather than also reading 41.
                registro = CInt(cmd_max.ExecuteScalar) + 1
            End Using
        End If

        '-------------------------------------------------------------------------------------------
        'INSERTO EN ASIENTOS TESORERIA
        '-------------------------------------------------------------------------------------------
        Dim registro_asientos_tesoreria As Long = Long.MinValue
        ' The ASIENTOS_TESORERIA entry is made only when dsASIENTOS_TESORERIA is given, and before
        ' the RECIBOS row. It receives registro, which is how UPDATE_ANULAR later finds it through
        ' REGISTRO_MOVIMIENTO. Short.MinValue and Integer.MinValue fill two arguments with the
        ' no-value marker, 'REC' and 'X' are fixed literals, and the last four arguments are
        ' Nothing. Without an entry, registro_asientos_tesoreria keeps Long.MinValue.
        If Not dsASIENTOS_TESORERIA Is Nothing Then
            registro_asientos_tesoreria = oASIENTOS_TESORERIA.INSERT(trs, TiposMovimientosTesoreriaENUM.ReciboX, _
                P_NUMERO_LOCAL, registro, Short.MinValue, fecha, _
                "REC", "X", numero1, numero2, numero_cliente, Integer.MinValue, tipo_documento, numero_documento, nombre, descripcion, _
                importe_total, tipo_moneda, cotizacion_moneda, _
                numero_caja, numero_cierre_caja, dsASIENTOS_TESORERIA, RetencionIVA, Nothing, Nothing, Nothing, Nothing)
        End If

        '-------------------------------------------------------------------------------------------
        'INSERTO EN RECIBOS
        '-------------------------------------------------------------------------------------------
        strsql = "INSERT INTO RECIBOS (REGISTRO_CUIT, REGISTRO, TIPO_FORMA_EMISION, FECHA, " & _
            "NUMERO1, NUMERO2, CODIGO_IMPUTACION, NUMERO_CLIENTE, NOMBRE, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, " & _
            "CALLE, NUMERO_CASA, PISO, DPTO, LOCALIDAD, CP, CODIGO_PROVINCIA, " & _
            "DESCRIPCION, " & _
            "IMPORTE_FACTURAS, IMPORTE_VALES_COMPRA, IMPORTE_OTROS, IMPORTE_PAGO_A_CUENTA, " & _
            "IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA, " & _
            "IMPORTE_TOTAL, IMPORTE_PAGO_A_CUENTA_IMPUTADO, " & _
            "IMPORTE_RETENCIONES, IMPORTE_ADELANTO_CTACTE, IMPORTE_ADELANTO_DIFERENCIA_CAMBIO, " & _
            "TIPO_MONEDA, COTIZACION_MONEDA, " & _
            "NUMERO_CAJA, NUMERO_CIERRE_CAJA, NUMERO_UNIDAD_NEGOCIO, " & _
            "VENDEDOR_COMISION_FACTURAS, VENDEDOR_COMISION_ADELANTO, VENDEDOR_COMISION_IMPUTACION_ADELANTOS, " & _
            "MAIL, " & _
            "ANULADO, BORRADO, F_ALTA, USUARIO, FLAG_ARCHIVAR, VER " & _
            ") VALUES (" & _
            "@REGISTRO_CUIT, @REGISTRO, @TIPO_FORMA_EMISION, @FECHA, " & _
            "@NUMERO1, @NUMERO2, @CODIGO_IMPUTACION, @NUMERO_CLIENTE, @NOMBRE, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, " & _
            "@CALLE, @NUMERO_CASA, @PISO, @DPTO, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, " & _
            "@DESCRIPCION, " & _
            "@IMPORTE_FACTURAS, @IMPORTE_VALES_COMPRA, @IMPORTE_OTROS, @IMPORTE_PAGO_A_CUENTA, " & _
            "@IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA, " & _
            "@IMPORTE_TOTAL, @IMPORTE_PAGO_A_CUENTA_IMPUTADO, " & _
            "@IMPORTE_RETENCIONES, @IMPORTE_ADELANTO_CTACTE, @IMPORTE_ADELANTO_DIFERENCIA_CAMBIO, " & _
            "@TIPO_MONEDA, @COTIZACION_MONEDA, " & _
            "@NUMERO_CAJA, @NUMERO_CIERRE_CAJA, @NUMERO_UNIDAD_NEGOCIO, " & _
            "@VENDEDOR_COMISION_FACTURAS, @VENDEDOR_COMISION_ADELANTO, @VENDEDOR_COMISION_IMPUTACION_ADELANTOS, " & _
            "@MAIL, " & _
            "@ANULADO, @BORRADO, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR, @VER " & _
            ")"
        ' Every @name in VALUES has a matching AddWithValue below. AddWithValue infers the SQL
        ' type from the .NET value, so enum arguments go in as their underlying integers and
        ' Decimal amounts as decimals, converted by the server into the MONEY columns.
        Using cmd As New SqlClient.SqlCommand(strsql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            ' numero_cliente is an Object so that Nothing can be passed. Both Nothing and
            ' Integer.MinValue store NULL, and any other value is stored as given. The Nothing
            ' test comes first, so CInt never sees Nothing.
            If numero_cliente Is Nothing Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            Else
                If CInt(numero_cliente) = Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                End If
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            ' When tipo_documento is 99, NUMERO_DOCUMENTO is stored as NULL whatever
            ' numero_documento holds; UPDATE applies the same rule. The ASIENTOS_TESORERIA call
            ' above still received numero_documento unchanged.
            If tipo_documento <> 99 Then
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            ' Three forms mean no province: Nothing, DBNull.Value and Short.MinValue (-32768), all
            ' stored as NULL. OrElse stops at the first true test, so CShort is never applied to
            ' DBNull. A value of 5 is stored as 5.
            If codigo_provincia Is Nothing OrElse codigo_provincia Is DBNull.Value Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            Else
                If CShort(codigo_provincia) = Short.MinValue Then
                    cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
                End If
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@IMPORTE_FACTURAS", importe_facturas)
            cmd.Parameters.AddWithValue("@IMPORTE_VALES_COMPRA", importe_vales_compra)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS", importe_otros)
            cmd.Parameters.AddWithValue("@IMPORTE_PAGO_A_CUENTA", importe_pago_a_cuenta)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA", importe_imputaciones_pagos_a_cuenta)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            ' New rows start with nothing imputed against their pago a cuenta.
            ' SELECT_SALDO_PAGO_A_CUENTA on a fresh row therefore returns the full
            ' IMPORTE_PAGO_A_CUENTA, for example 500 - 0 = 500.
            cmd.Parameters.AddWithValue("@IMPORTE_PAGO_A_CUENTA_IMPUTADO", 0)
            cmd.Parameters.AddWithValue("@IMPORTE_RETENCIONES", importe_retenciones)
            cmd.Parameters.AddWithValue("@IMPORTE_ADELANTO_CTACTE", importe_adelanto_ctacte)
            cmd.Parameters.AddWithValue("@IMPORTE_ADELANTO_DIFERENCIA_CAMBIO", importe_adelanto_diferencia_cambio)
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            ' COTIZACION_MONEDA is a REAL column, so the Decimal rate is kept in single precision,
            ' roughly seven significant digits.
            cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            ' Short.MinValue for numero_caja and Integer.MinValue for numero_cierre_caja store
            ' NULL. UPDATE reads these two columns back with the same markers for NULL and passes
            ' them to the rebuilt ASIENTOS_TESORERIA entry.
            If numero_caja <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)
            End If
            If numero_cierre_caja <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", DBNull.Value)
            End If
            ' A numero_unidad_negocio of 0 stores NULL, so unit 0 cannot be recorded through
            ' INSERT or UPDATE; UPDATE_NUMERO_UNIDAD_NEGOCIO writes 0 as 0.
            If numero_unidad_negocio <> 0 Then
                cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            ' All three vendor commissions start at 0; UPDATE leaves them untouched, so only the
            ' UPDATE_VENDEDOR_COMISION_ setters further down change them.
            cmd.Parameters.AddWithValue("@VENDEDOR_COMISION_FACTURAS", 0)
            cmd.Parameters.AddWithValue("@VENDEDOR_COMISION_ADELANTO", 0)
            cmd.Parameters.AddWithValue("@VENDEDOR_COMISION_IMPUTACION_ADELANTOS", 0)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            ' ANULADO and BORRADO start false and FLAG_ARCHIVAR true. F_ALTA takes the clock of
            ' the machine running this code through DateTime.Now, not the database server's clock.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@BORRADO", False)
            cmd.Parameters.AddWithValue("@F_ALTA", System.DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            cmd.Parameters.AddWithValue("@VER", VER)
            ' If this statement fails, for example on a duplicate primary key when an explicit
            ' registro is already taken, the ASIENTOS_TESORERIA entry made above is still part of
            ' trs. Only the caller's commit or rollback settles it.
            cmd.ExecuteNonQuery()
        End Using

        '-------------------------------------------------------------------------------------------
        'INSERTO LAS FACTURAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_FACTURAS.INSERT(trs, registro, dsRECIBOS)
        oRECIBOS_FACTURAS.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'INSERTO LAS VALES COMPRA
        '-------------------------------------------------------------------------------------------
        oRECIBOS_VALES_COMPRA.INSERT(trs, registro, dsRECIBOS)
        oRECIBOS_VALES_COMPRA.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'INSERTO PAGOS A CUENTA
        '-------------------------------------------------------------------------------------------
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.INSERT(trs, registro, dsRECIBOS)
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'INSERTO LAS OTROS CONCEPTOS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_OTROS_CONCEPTOS.INSERT(trs, registro, dsRECIBOS)

        ' registro is an Object here, either the caller's value or the boxed number computed
        ' above. Return converts it to Integer, so a caller that supplied registro gets the same
        ' number back.
        Return registro

    End Function

    ''' <summary>
    ''' Removes a RECIBOS row, its dependent rows and its ASIENTOS_TESORERIA entry within trs. The
    ''' ANULADO flag and the entry number are read first, while the row still exists. Imputations
    ''' are reverted only for rows that are not annulled, because UPDATE_ANULAR already ran the same
    ''' three REVERTIR calls when it annulled the row. Skipping them here keeps each reversal to one
    ''' run. The header is deleted before the four child DELETE calls, and the entry goes last.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal registro As Integer)

        '------------------------------------------------------------------------------------------
        '---OBTENGO SI ESTA ANULADO O NO
        '------------------------------------------------------------------------------------------
        Dim anulado As Boolean = SELECT_ANULADO(registro)

        '------------------------------------------------------------------------------------------
        '---OBTENGO EL REGISTRO DE ASIENTOS TESORERIA
        '------------------------------------------------------------------------------------------
        Dim registro_asientos_tesoreria As Integer = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.ReciboX, P_NUMERO_LOCAL, registro)

        If Not anulado Then

            '-------------------------------------------------------------------------------------------
            'REVIERTO EL MONTO DE AQUELLAS FACTURAS IMPUTADAS
            '-------------------------------------------------------------------------------------------
            oRECIBOS_FACTURAS.REVERTIR_IMPUTACIONES(trs, registro)

            '-------------------------------------------------------------------------------------------
            'REVIERTO EL MONTO DE AQUELLOS VALES COMPRA IMPUTADOS
            '-------------------------------------------------------------------------------------------
            oRECIBOS_VALES_COMPRA.REVERTIR_IMPUTACIONES(trs, registro)

            '-------------------------------------------------------------------------------------------
            'REVIERTO EL MONTO DE AQUELLOS PAGOS A CUENTA
            '-------------------------------------------------------------------------------------------
            oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REVERTIR(trs, registro)

        End If

        '-------------------------------------------------------------------------------------------
        'BORRO EL REGISTRO
        '-------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("DELETE FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And REGISTRO = " & registro, _
                                              trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The dependent rows are deleted after the header. All five deletes share trs, so they
        ' take effect together when the transaction commits.
        oRECIBOS_FACTURAS.DELETE(trs, registro)
        oRECIBOS_VALES_COMPRA.DELETE(trs, registro)
        oRECIBOS_OTROS_CONCEPTOS.DELETE(trs, registro)
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.DELETE(trs, registro)

        '-------------------------------------------------------------------------------------------
        'BORRO EL REGISTRO DE ASIENTOS TESORERIA
        '-------------------------------------------------------------------------------------------
        If registro_asientos_tesoreria <> 0 Then
            ' The third argument is a fixed text that differs from the one UPDATE passes to the
            ' same method.
            oASIENTOS_TESORERIA.DELETE(trs, P_NUMERO_LOCAL, registro_asientos_tesoreria, "BORRA EL REGISTRO")
        End If

    End Sub

    ''' <summary>
    ''' Rewrites an existing row by tearing down and rebuilding rather than comparing. It keeps the
    ''' stored NUMERO_CAJA and NUMERO_CIERRE_CAJA, then reverts and deletes the three imputed groups
    ''' and deletes otros conceptos. It deletes and recreates the ASIENTOS_TESORERIA entry, updates
    ''' the header, and re-inserts and re-applies the children from dsRECIBOS. Unlike INSERT, the
    ''' entry is always recreated, and dsASIENTOS_TESORERIA is passed on as received. registro is
    ''' returned unchanged.
    ''' </summary>
    Public Shared Function UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, _
                                  ByVal tipo_forma_emision As TiposFormaEmisionReciboXENUM, ByVal fecha As Date, ByVal numero1 As Integer, ByVal numero2 As Integer, ByVal codigo_imputacion As String, _
                                  ByVal numero_cliente As Integer, ByVal mombre_cliente As String, _
                                ByVal tipo_documento As Short, ByVal numero_documento As String, _
                                ByVal calle As String, ByVal numero_casa As String, ByVal piso As String, ByVal dpto As String, ByVal localidad As String, ByVal cp As String, _
                                ByVal codigo_provincia As Short, ByVal descripcion As String, _
                                ByVal importe_facturas As Decimal, _
                                ByVal importe_tiques As Decimal, _
                                ByVal importe_vales_compra As Decimal, ByVal importe_otros As Decimal, _
                                ByVal importe_pago_a_cuenta As Decimal, ByVal importe_imputaciones_pagos_a_cuenta As Decimal, _
                                ByVal importe_total As Decimal, _
                                ByVal importe_pago_a_cuenta_imputado As Decimal, _
                                ByVal importe_retenciones As Decimal, _
                                ByVal importe_adelanto_ctecte As Decimal, _
                                ByVal importe_adelanto_diferencia_cambio As Decimal, _
                                ByVal tipo_moneda As TiposMonedaENUM, ByVal cotizacion_moneda As Decimal, _
                                ByVal numero_unidad_negocio As Byte, _
                                ByVal dsRECIBOS As DataSetVENTAS_RECIBOS, _
                                ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                                ByVal RetencionIVA As TRetencionSufridaIVA _
                                ) As Integer

        '-------------------------------------------------------------------------------------------
        'ME GUARDO EL NUMERO DE CAJA Y DE CIERRE DE CAJA
        '-------------------------------------------------------------------------------------------
        Dim numero_caja As Short
        Dim numero_cierre_caja As Integer
        ' The caja and cierre values come from the stored row, not from the arguments, and the
        ' UPDATE statement below leaves both columns alone. This read goes through trs, so it sees
        ' the transaction's own earlier writes. The row must exist, since reading a column after
        ' Read has found no row throws.
        Using cmd As New SqlClient.SqlCommand("Select NUMERO_CAJA, NUMERO_CIERRE_CAJA FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            dr.Read()
            ' NULL maps to Short.MinValue and Integer.MinValue, the same markers INSERT turns into
            ' NULL. The rebuilt ASIENTOS_TESORERIA entry therefore receives the no-value marker
            ' when the row had no cash box or cierre.
            If dr("NUMERO_CAJA") IsNot DBNull.Value Then
                numero_caja = dr("NUMERO_CAJA")
            Else
                numero_caja = Short.MinValue
            End If
            If dr("NUMERO_CIERRE_CAJA") IsNot DBNull.Value Then
                numero_cierre_caja = dr("NUMERO_CIERRE_CAJA")
            Else
                numero_cierre_caja = Integer.MinValue
            End If
            ' The reader is closed before any other command runs on trs.Connection, because a
            ' SqlClient connection without multiple active result sets allows only one open
            ' reader.
            dr.Close()
        End Using

        '-------------------------------------------------------------------------------------------
        'ME GUARDO EL REGISTRO DE ASIENTOS TESORERIA
        '-------------------------------------------------------------------------------------------
        Dim registro_asientos_tesoreria As Integer = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.ReciboX, P_NUMERO_LOCAL, registro)

        '-------------------------------------------------------------------------------------------
        'REVIERTO EL MONTO DE AQUELLAS FACTURAS IMPUTADAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_FACTURAS.REVERTIR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'REVIERTO EL MONTO DE AQUELLAS VALES COMPRA IMPUTADAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_VALES_COMPRA.REVERTIR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'REVIERTO EL MONTO DE AQUEL PAGO A CUENTA
        '-------------------------------------------------------------------------------------------
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REVERTIR(trs, registro)

        '-------------------------------------------------------------------------------------------
        'BORRO LAS FACTURAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_FACTURAS.DELETE(trs, registro)

        '-------------------------------------------------------------------------------------------
        'BORRO LAS VALES COMPRA
        '-------------------------------------------------------------------------------------------
        oRECIBOS_VALES_COMPRA.DELETE(trs, registro)

        '-------------------------------------------------------------------------------------------
        'BORRO LOS PAGOS A CUENTA
        '-------------------------------------------------------------------------------------------
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.DELETE(trs, registro)

        '-------------------------------------------------------------------------------------------
        'BORRO LA TABLA DE OTROS CONCEPTOS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_OTROS_CONCEPTOS.DELETE(trs, registro)

        '-------------------------------------------------------------------------------------------
        'BORRA LOS ASIENTO EN TESORERIA
        '-------------------------------------------------------------------------------------------
        If registro_asientos_tesoreria <> 0 Then
            ' Same call as in DELETE with a different fixed text. A new entry is inserted right
            ' after, so a row that had no entry before gains one here.
            oASIENTOS_TESORERIA.DELETE(trs, P_NUMERO_LOCAL, registro_asientos_tesoreria, "MODIFICA EL REGISTRO")
        End If

        '-------------------------------------------------------------------------------------------
        'INSERTO EN ASIENTOS TESORERIA
        '-------------------------------------------------------------------------------------------
        registro_asientos_tesoreria = oASIENTOS_TESORERIA.INSERT(trs, TiposMovimientosTesoreriaENUM.ReciboX, _
            P_NUMERO_LOCAL, registro, Short.MinValue, fecha, _
            "REC", "X", numero1, numero2, numero_cliente, Integer.MinValue, tipo_documento, numero_documento, mombre_cliente, descripcion, _
            importe_total, tipo_moneda, cotizacion_moneda, _
            numero_caja, numero_cierre_caja, dsASIENTOS_TESORERIA, RetencionIVA, Nothing, Nothing, Nothing, Nothing)

        '-------------------------------------------------------------------------------------------
        'ACTUALIZO LOS DATOS EN RECIBOS
        '-------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("" & _
            "UPDATE RECIBOS SET " & _
            "TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION, " & _
            "FECHA = @FECHA, " & _
            "NUMERO1 = @NUMERO1, " & _
            "NUMERO2 = @NUMERO2, " & _
            "CODIGO_IMPUTACION = @CODIGO_IMPUTACION, " & _
            "NUMERO_CLIENTE = @NUMERO_CLIENTE, " & _
            "NOMBRE = @NOMBRE, " & _
            "TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " & _
            "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, " & _
            "CALLE = @CALLE, " & _
            "NUMERO_CASA = @NUMERO_CASA, " & _
            "PISO = @PISO, " & _
            "DPTO = @DPTO, " & _
            "LOCALIDAD = @LOCALIDAD, " & _
            "CP = @CP, " & _
            "CODIGO_PROVINCIA = @CODIGO_PROVINCIA, " & _
            "DESCRIPCION = @DESCRIPCION, " & _
            "IMPORTE_FACTURAS = @IMPORTE_FACTURAS, " & _
            "IMPORTE_VALES_COMPRA = @IMPORTE_VALES_COMPRA, " & _
            "IMPORTE_OTROS = @IMPORTE_OTROS, " & _
            "IMPORTE_PAGO_A_CUENTA = @IMPORTE_PAGO_A_CUENTA, " & _
            "IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA = @IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA, " & _
            "IMPORTE_TOTAL = @IMPORTE_TOTAL, " & _
            "IMPORTE_PAGO_A_CUENTA_IMPUTADO = @IMPORTE_PAGO_A_CUENTA_IMPUTADO, " & _
            "IMPORTE_RETENCIONES = @IMPORTE_RETENCIONES, " & _
            "IMPORTE_ADELANTO_CTACTE = @IMPORTE_ADELANTO_CTACTE, " & _
            "IMPORTE_ADELANTO_DIFERENCIA_CAMBIO = @IMPORTE_ADELANTO_DIFERENCIA_CAMBIO, " & _
            "TIPO_MONEDA = @TIPO_MONEDA, " & _
            "COTIZACION_MONEDA = @COTIZACION_MONEDA, " & _
            "NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO, " & _
            "F_MODI = @F_MODI, " & _
            "USUARIO = @USUARIO " & _
            "WHERE " & _
            "REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
            trs.Connection, trs)
            ' Only the listed columns change. REGISTRO_CUIT and REGISTRO keep their stored values,
            ' and so do NUMERO_CAJA, NUMERO_CIERRE_CAJA, MAIL, FECHA_MAIL, ANULADO, BORRADO,
            ' F_ALTA, F_BORR, FLAG_ARCHIVAR, VER, VENDEDOR_NUMERO_PROVEEDOR and the three
            ' commissions. F_MODI and USUARIO record the change. Unlike INSERT,
            ' IMPORTE_PAGO_A_CUENTA_IMPUTADO takes the caller's value instead of 0.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            ' numero_cliente is an Integer here, so Integer.MinValue is the only no-value form;
            ' Nothing passed for it becomes 0 and is stored as 0. codigo_provincia likewise treats
            ' only Short.MinValue as no value.
            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", mombre_cliente)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            If tipo_documento <> 99 Then
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@IMPORTE_FACTURAS", importe_facturas)
            cmd.Parameters.AddWithValue("@IMPORTE_VALES_COMPRA", importe_vales_compra)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS", importe_otros)
            cmd.Parameters.AddWithValue("@IMPORTE_PAGO_A_CUENTA", importe_pago_a_cuenta)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA", importe_imputaciones_pagos_a_cuenta)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            ' Combined with IMPORTE_PAGO_A_CUENTA, this value drives SALDO_ADELANTO in both
            ' listing queries and the result of SELECT_SALDO_PAGO_A_CUENTA.
            cmd.Parameters.AddWithValue("@IMPORTE_PAGO_A_CUENTA_IMPUTADO", importe_pago_a_cuenta_imputado)
            cmd.Parameters.AddWithValue("@IMPORTE_RETENCIONES", importe_retenciones)
            cmd.Parameters.AddWithValue("@IMPORTE_ADELANTO_CTACTE", importe_adelanto_ctecte)
            cmd.Parameters.AddWithValue("@IMPORTE_ADELANTO_DIFERENCIA_CAMBIO", importe_adelanto_diferencia_cambio)
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            If numero_unidad_negocio <> 0 Then
                cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@F_MODI", System.DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        '-------------------------------------------------------------------------------------------
        'INSERTO LAS FACTURAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_FACTURAS.INSERT(trs, registro, dsRECIBOS)
        ' The children are rebuilt from dsRECIBOS after the header update, in the same order and
        ' with the same insert-then-apply pairs as INSERT.
        oRECIBOS_FACTURAS.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'INSERTO LAS VALES COMPRA
        '-------------------------------------------------------------------------------------------
        oRECIBOS_VALES_COMPRA.INSERT(trs, registro, dsRECIBOS)
        oRECIBOS_VALES_COMPRA.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'INSERTO PAGOS A CUENTA
        '-------------------------------------------------------------------------------------------
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.INSERT(trs, registro, dsRECIBOS)
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'INSERTO LAS OTROS CONCEPTOS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_OTROS_CONCEPTOS.INSERT(trs, registro, dsRECIBOS)

        ' The key never changes on update, so the registro passed in is the one returned.
        Return registro

    End Function

    ''' <summary>
    ''' Marks a row as annulled without deleting anything. It reads the entry number, reverts the
    ''' three imputation groups, sets ANULADO to 1 and, if an entry exists, annuls it too. The
    ''' dependent rows stay in place. That lets UPDATE_REVERTIR_ANULAR re-apply them later and lets
    ''' DELETE skip its reversals for annulled rows.
    ''' </summary>
    Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)

        '------------------------------------------------------------------------------------------
        '---OBTENGO EL REGISTRO EN ASIENTOS TESORERIA
        '------------------------------------------------------------------------------------------
        Dim registro_asientos_tesoreria As Integer
        ' Looks the entry up directly by REGISTRO_CUIT, TIPO_MOVIMIENTO and REGISTRO_MOVIMIENTO
        ' through trs, with no NUMERO_LOCAL_MOVIMIENTO filter. When no entry matches,
        ' ExecuteScalar returns Nothing, which VB turns into 0 on assignment to an Integer. The
        ' ISNULL only covers a matched row whose REGISTRO is NULL. Either way, 0 means no entry
        ' and skips the last step.
        Using cmd As New SqlClient.SqlCommand("Select ISNULL(REGISTRO, 0) FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And TIPO_MOVIMIENTO = " & TiposMovimientosTesoreriaENUM.ReciboX & " And REGISTRO_MOVIMIENTO = " & registro, _
                                              trs.Connection, trs)
            registro_asientos_tesoreria = cmd.ExecuteScalar
        End Using

        '-------------------------------------------------------------------------------------------
        'REVIERTO EL MONTO DE AQUELLAS FACTURAS IMPUTADAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_FACTURAS.REVERTIR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'REVIERTO EL MONTO DE AQUELOS VALES COMPRA IMPUTADAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_VALES_COMPRA.REVERTIR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'REVIERTO EL MONTO DE AQUEL PAGO A CUENTA IMPUTADO
        '-------------------------------------------------------------------------------------------
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REVERTIR(trs, registro)

        '-------------------------------------------------------------------------------------------
        'ANULO EL REGISTRO
        '-------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS Set ANULADO = 1 WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And REGISTRO = " & registro, _
                                              trs.Connection, trs)
            ' ANULADO = 1 drops every MONTO_ column of this row to 0 in both listing queries, and
            ' it is the value DELETE reads through SELECT_ANULADO.
            cmd.ExecuteNonQuery()
        End Using

        '-------------------------------------------------------------------------------------------
        'ANULO EL REGISTRO EN ASIENTOS TESORERIA
        '-------------------------------------------------------------------------------------------
        If registro_asientos_tesoreria <> 0 Then
            oASIENTOS_TESORERIA.UPDATE_ANULAR(trs, P_NUMERO_LOCAL, registro_asientos_tesoreria)
        End If

    End Sub

    ''' <summary>
    ''' Undoes UPDATE_ANULAR step for step. The same three groups get APLICAR_IMPUTACIONES in the
    ''' order facturas, vales de compra, pagos a cuenta. ANULADO then returns to 0, and the linked
    ''' entry's annulment is reverted when an entry number other than 0 was found. It works on the
    ''' dependent rows that UPDATE_ANULAR left in place.
    ''' </summary>
    Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)

        '------------------------------------------------------------------------------------------
        '---OBTENGO EL NUMERO DE REGISTRO EN ASIENTOS TESORERIA
        '------------------------------------------------------------------------------------------
        Dim numero_registro_asientos_tesoreria As Integer = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.ReciboX, P_NUMERO_LOCAL, registro)

        '-------------------------------------------------------------------------------------------
        'SUMO EL MONTO DE LAS FACTURAS IMPUTADAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_FACTURAS.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'SUMO EL MONTO DE LAS VALES COMPRA IMPUTADAS
        '-------------------------------------------------------------------------------------------
        oRECIBOS_VALES_COMPRA.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'SUMO EL MONTO DEL PAGO A CUENTA IMPUTADO
        '-------------------------------------------------------------------------------------------
        oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.APLICAR_IMPUTACIONES(trs, registro)

        '-------------------------------------------------------------------------------------------
        'DESANULO EL REGISTRO
        '-------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS Set ANULADO = 0 WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, _
                                              trs.Connection, trs)
            ' From here the row's MONTO_ columns count again in the listing queries, and a later
            ' DELETE will run the reversals for it.
            cmd.ExecuteNonQuery()
        End Using

        '-------------------------------------------------------------------------------------------
        'REVIERTO LA ANULACION DEL REGISTO EN ASIENTOS TESORERIA
        '-------------------------------------------------------------------------------------------
        If numero_registro_asientos_tesoreria <> 0 Then
            oASIENTOS_TESORERIA.UPDATE_REVERTIR_ANULAR(trs, P_NUMERO_LOCAL, numero_registro_asientos_tesoreria)
        End If

    End Sub

    ''' <summary>
    ''' Finds the REGISTRO of the row with this NUMERO1 and NUMERO2 under the current REGISTRO_CUIT,
    ''' or 0 when there is none; INSERT's own numbering starts at 1. If several rows share the pair,
    ''' the first one the reader returns wins. Like the other reads below, it opens a fresh
    ''' connection and takes part in no caller's transaction.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal numero1 As Integer, ByVal numero2 As Integer) As Integer
        Dim registro As Integer
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select REGISTRO FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And NUMERO1 = " & numero1 & " And NUMERO2 = " & numero2, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    registro = Convert.ToInt32(dr.Item(0))
                Else
                    registro = 0
                End If
            End Using
        End Using
        Return registro
    End Function

    ''' <summary>
    ''' Returns whether any row under the current REGISTRO_CUIT has this NUMERO1 and NUMERO2. VB
    ''' names are case-insensitive, so existe is the function EXISTE itself, and assigning to it
    ''' sets the return value that the final Return hands back. COUNT(*) arrives as an Integer and
    ''' widens to Long.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero1 As Integer, ByVal numero2 As Long) As Boolean
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select COUNT(*) FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And  NUMERO1 = " & numero1 & " And NUMERO2 = " & numero2, cn)
                Dim i As Long = cmd.ExecuteScalar
                If i > 0 Then
                    existe = True
                Else
                    existe = False
                End If
            End Using
        End Using
        Return existe
    End Function

    ''' <summary>
    ''' Highest REGISTRO for the current REGISTRO_CUIT, or 0 when there are no rows: MAX over no
    ''' rows still returns one row holding NULL, which the IsDBNull test turns into 0. The result is
    ''' assigned to the function name. It is read without a transaction or lock, so unlike the
    ''' UPDLOCK query in INSERT it cannot reserve the next number.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Integer
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select MAX(REGISTRO) FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        SELECT_MAX_REGISTRO = dr.Item(0)
                    Else
                        SELECT_MAX_REGISTRO = 0
                    End If
                Else
                    SELECT_MAX_REGISTRO = 0
                End If
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns FECHA for one registro. The row must exist and FECHA must be set, because the column
    ''' is read directly after Read, with no check on Read's result or on DBNull.
    ''' </summary>
    Public Shared Function SELECT_FECHA(ByVal registro As Integer) As Date
        Dim fecha As Date
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select FECHA FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                fecha = dr.Item(0)
                dr.Close()
            End Using
        End Using
        Return fecha
    End Function


    ''' <summary>
    ''' NUMERO1 is an INT column but is returned as Short: Convert.ToInt16 accepts values up to
    ''' 32767 and throws OverflowException for 40000, for example. As in SELECT_FECHA, the row must
    ''' exist with a non-NULL value.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(ByVal registro As Integer) As Short
        Dim numero As Short
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select NUMERO1 FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                numero = Convert.ToInt16(dr.Item(0))
                dr.Close()
            End Using
        End Using
        Return numero
    End Function

    ''' <summary>
    ''' Same pattern for NUMERO2, returned with full Integer range.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2(ByVal registro As Integer) As Integer
        Dim numero As Integer
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select NUMERO2 FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                numero = Convert.ToInt32(dr.Item(0))
                dr.Close()
            End Using
        End Using
        Return numero
    End Function

    ''' <summary>
    ''' A NULL NUMERO_CLIENTE comes back as Integer.MinValue, the marker INSERT and UPDATE turn into
    ''' NULL, so the value can be handed back to UPDATE unchanged.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CLIENTE(ByVal registro As Integer) As Integer
        Dim numero As Integer
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select NUMERO_CLIENTE FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If Not IsDBNull(dr.Item(0)) Then
                    numero = dr.Item(0)
                Else
                    numero = Integer.MinValue
                End If
            End Using
        End Using
        Return numero
    End Function

    ''' <summary>
    ''' DBNull.ToString gives an empty string, so a NULL NOMBRE returns ''. The row itself must
    ''' exist.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal registro As Integer) As String
        Dim nombre As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select NOMBRE FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                nombre = dr.Item(0).ToString
            End Using
        End Using
        Return nombre
    End Function

    ''' <summary>
    ''' Returns NOMBRE from any row with this document type and number. TOP 1 with no ORDER BY
    ''' leaves the choice open when several rows match. Nothing for numero_documento is sent as '',
    ''' which never equals the NULL that INSERT stores when tipo_documento is 99, so such rows are
    ''' not found. When nothing matches, reading the column after a failed Read throws.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal tipo_documento As TiposDocumentoENUM, ByVal numero_documento As String) As String
        Dim nombre As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("Select TOP 1 NOMBRE FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " And TIPO_DOCUMENTO = " & tipo_documento & " And NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cn)
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                nombre = dr.Item(0).ToString
                dr.Close()
            End Using
        End Using
        Return nombre
    End Function

    ''' <summary>
    ''' TIPO_DOCUMENTO is SMALLINT and arrives as a Short. The row must exist with the column set.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DOCUMENTO(ByVal registro As Integer) As Short
        Dim tipo_documento As Short
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_DOCUMENTO FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                tipo_documento = dr.Item(0)
                dr.Close()
            End Using
        End Using
        Return tipo_documento
    End Function

    ''' <summary>
    ''' ToString turns a NULL NUMERO_DOCUMENTO, as stored when tipo_documento is 99, into ''.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_DOCUMENTO(ByVal registro As Integer) As String
        Dim numero_documento As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_DOCUMENTO FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                numero_documento = dr.Item(0).ToString
            End Using
        End Using
        Return numero_documento
    End Function

    ''' <summary>
    ''' ExecuteScalar gives Nothing when no row matches, which becomes a Nothing string. A NULL
    ''' CALLE is not mapped to '' the way the reader-and-ToString getters such as SELECT_NOMBRE map
    ''' it. The same holds for NUMERO_CASA, PISO and DPTO below.
    ''' </summary>
    Public Shared Function SELECT_CALLE(ByVal registro As Integer) As String
        Dim calle As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CALLE FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                calle = cmd.ExecuteScalar
            End Using
        End Using
        Return calle
    End Function

    Public Shared Function SELECT_NUMERO_CASA(ByVal registro As Integer) As String
        Dim numero_casa As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_CASA FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                numero_casa = cmd.ExecuteScalar
            End Using
        End Using
        Return numero_casa
    End Function

    Public Shared Function SELECT_PISO(ByVal registro As Integer) As String
        Dim piso As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT PISO FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                piso = cmd.ExecuteScalar
            End Using
        End Using
        Return piso
    End Function

    Public Shared Function SELECT_DPTO(ByVal registro As Integer) As String
        Dim dpto As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DPTO FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                dpto = cmd.ExecuteScalar
            End Using
        End Using
        Return dpto
    End Function

    ''' <summary>
    ''' Read with a reader and ToString, so a NULL DESCRIPCION becomes ''; the row must exist.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer) As String
        Dim concepto As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                concepto = dr.Item(0).ToString
                dr.Close()
            End Using
        End Using
        Return concepto
    End Function

    ''' <summary>
    ''' Return inside the Using blocks still disposes the command and the connection. The MONEY
    ''' value converts to Decimal, and a missing row gives Nothing, which converts to 0.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal registro As Integer) As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE_TOTAL FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Takes the cierre number from the linked ASIENTOS_TESORERIA entry rather than from
    ''' RECIBOS.NUMERO_CIERRE_CAJA. With no entry it returns Integer.MinValue, while
    ''' SELECT_NUMERO_CIERRE_CAJA reads the RECIBOS column and gives 0 for NULL. Callers must test
    ''' for the no-value marker that belongs to the method they use.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_CIERRES_CAJA(ByVal registro As Integer) As Integer

        '----------------------------------------------------------------------------------------------------------
        'OBTENGO EL REGISTRO DE ASIENTOS TESORERIA
        '----------------------------------------------------------------------------------------------------------
        Dim registro_asientos_tesoreria As Integer = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.ReciboX, P_NUMERO_LOCAL, registro)

        '----------------------------------------------------------------------------------------------------------
        'OBTENGO EL NUMERO DE CIERRE DE CAJAS
        '----------------------------------------------------------------------------------------------------------
        If registro_asientos_tesoreria <> 0 Then
            Return oASIENTOS_TESORERIA.SELECT_NUMERO_CIERRE_CAJA(P_NUMERO_LOCAL, registro_asientos_tesoreria)
        Else
            Return Integer.MinValue
        End If

    End Function

    ''' <summary>
    ''' Both a missing row and a NULL column return Short.MinValue, the marker INSERT stores as
    ''' NULL.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CAJA(ByVal registro As Integer) As Short
        Dim numero As Short
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_CAJA FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If Not dr.Item(0) Is DBNull.Value Then
                        numero = dr.Item(0)
                    Else
                        numero = Short.MinValue
                    End If
                Else
                    numero = Short.MinValue
                End If
                dr.Close()
            End Using
        End Using
        Return numero
    End Function

    ''' <summary>
    ''' BIT comes back as Boolean, and a missing row's Nothing converts to False. DELETE uses this
    ''' result to decide whether to revert imputations.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts only the rows of the current REGISTRO_CUIT; annulled rows are included, since nothing
    ''' filters on ANULADO or BORRADO.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Long
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, cn)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Outstanding part of the pago a cuenta, IMPORTE_PAGO_A_CUENTA minus
    ''' IMPORTE_PAGO_A_CUENTA_IMPUTADO, for example 500 - 200 = 300. A NULL in either column makes
    ''' the difference NULL, and 0 is returned, as for a missing row. The amount is in the row's own
    ''' currency, like SALDO_ADELANTO in SQL_MONEDA_EMISION, and ANULADO is not considered.
    ''' </summary>
    Public Shared Function SELECT_SALDO_PAGO_A_CUENTA(ByVal registro As Integer) As Decimal
        Dim importe As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        importe = dr.Item(0)
                    Else
                        importe = 0
                    End If
                Else
                    importe = 0
                End If
            End Using
        End Using
        Return importe
    End Function

    ''' <summary>
    ''' True when at least one row of the current REGISTRO_CUIT refers to this client, annulled rows
    ''' included.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean
        Dim existe As Boolean
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_CLIENTE = " & numero_cliente, cn)
                Dim cant As Long = cmd.ExecuteScalar
                If cant > 0 Then
                    existe = True
                Else
                    existe = False
                End If
            End Using
        End Using
        Return existe
    End Function

    ''' <summary>
    ''' ISNULL turns a NULL NUMERO_CIERRE_CAJA into 0, and a missing row's Nothing also becomes 0.
    ''' So on this path 0, not Integer.MinValue, means no cierre.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CIERRE_CAJA(ByVal registro As Integer) As Integer
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(NUMERO_CIERRE_CAJA, 0) FROM RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Sets NUMERO_CIERRE_CAJA on the row and then on its ASIENTOS_TESORERIA entry, both in trs,
    ''' and stamps F_MODI and USUARIO in the first statement. The value is written as given; there
    ''' is no Integer.MinValue-to-NULL step here like INSERT's.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CIERRE_CAJA(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal numero_cierre_caja As Integer)

        '----------------------------------------------------------------------------------------------------------
        'ACTUALIZO EL DATO
        '-----------------------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET NUMERO_CIERRE_CAJA = @NUMERO_CIERRE_CAJA, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
            cmd.Parameters.AddWithValue("@F_MODI", System.DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        '-------------------------------------------------------------------------------------------
        'ACTUALIZO EL REGISTRO EN EL ASIENTO EN TESORERIA
        '-------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("SELECT REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", _
                                              trs.Connection, trs)
            ' The entry is found with TIPO_MOVIMIENTO ReciboX, this registro and
            ' NUMERO_LOCAL_MOVIMIENTO fixed at 0, and the same 0 is passed on to
            ' oASIENTOS_TESORERIA below.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosTesoreriaENUM.ReciboX)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", 0)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            ' Only the first matching entry is updated; when none matches, the RECIBOS row alone
            ' changes.
            If dr.Read Then
                Dim registro_asientos_tesoreria As Integer = dr("REGISTRO")
                oASIENTOS_TESORERIA.UPDATE_NUMERO_CIERRE_CAJA(trs, 0, registro_asientos_tesoreria, numero_cierre_caja)
            End If
            dr.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Same two-step update as UPDATE_NUMERO_CIERRE_CAJA, for NUMERO_CAJA: the row first, then the
    ''' entry found with NUMERO_LOCAL_MOVIMIENTO 0. Short.MinValue is written as a number, not as
    ''' NULL.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CAJA(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal numero_caja As Short)

        '----------------------------------------------------------------------------------------------------------
        'ACTUALIZO EL DATO
        '-----------------------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET NUMERO_CAJA = @NUMERO_CAJA, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            cmd.Parameters.AddWithValue("@F_MODI", System.DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        '-------------------------------------------------------------------------------------------
        'ACTUALIZO EL REGISTRO EN EL ASIENTO EN TESORERIA
        '-------------------------------------------------------------------------------------------
        Using cmd As New SqlClient.SqlCommand("SELECT REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", _
                                              trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosTesoreriaENUM.ReciboX)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", 0)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
                Dim registro_asientos_tesoreria As Integer = dr("REGISTRO")
                oASIENTOS_TESORERIA.UPDATE_NUMERO_CAJA(trs, 0, registro_asientos_tesoreria, numero_caja)
            End If
            dr.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Parameterised read of NUMERO_UNIDAD_NEGOCIO, whose TINYINT value converts to Byte on return.
    ''' INSERT and UPDATE store unit 0 as NULL, while UPDATE_NUMERO_UNIDAD_NEGOCIO stores 0.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_UNIDAD_NEGOCIO(ByVal registro As Integer) As Byte
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT " & vbCrLf & _
                                                  "      NUMERO_UNIDAD_NEGOCIO" & vbCrLf & _
                                                  "      FROM RECIBOS " & vbCrLf & _
                                                  "      WHERE " & vbCrLf & _
                                                  "      REGISTRO_CUIT = @REGISTRO_CUIT AND " & vbCrLf & _
                                                  "      REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Writes the unit exactly as given, so 0 is stored as 0. F_MODI and USUARIO are stamped
    ''' afterwards through UPDATE_F_MODI in a second statement on the same trs.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_UNIDAD_NEGOCIO(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal numero_unidad_negocio As Byte)

        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, registro, DateTime.Now, USUARIO)

    End Sub

    ''' <summary>
    ''' Shared stamp used by the single-column setters. The caller supplies f_modi and usuario, and
    ''' every caller in this class passes DateTime.Now and USUARIO.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal f_modi As Date, ByVal usuario As String)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@F_MODI", f_modi)
            cmd.Parameters.AddWithValue("@USUARIO", usuario)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' This getter and the next two return the stored MONEY amount as Decimal; a missing row yields
    ''' Nothing, which converts to 0.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_ADELANTO_CTACTE(ByVal registro As Integer) As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE_ADELANTO_CTACTE FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    Public Shared Function SELECT_IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA(ByVal registro As Integer) As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    Public Shared Function SELECT_IMPORTE_ADELANTO_DIFERENCIA_CAMBIO(ByVal registro As Integer) As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT IMPORTE_ADELANTO_DIFERENCIA_CAMBIO FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The TINYINT TIPO_MONEDA converts to TiposMonedaENUM by its numeric value; the row must
    ''' exist.
    ''' </summary>
    Public Shared Function SELECT_TIPO_MONEDA(ByVal registro As Integer) As TiposMonedaENUM
        Dim tipo As TiposMonedaENUM
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_MONEDA FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                tipo = dr.Item(0)
                dr.Close()
            End Using
        End Using
        Return tipo
    End Function

    ''' <summary>
    ''' COTIZACION_MONEDA is REAL, so the Decimal returned is the single-precision stored value, not
    ''' necessarily the exact Decimal given to INSERT or UPDATE.
    ''' </summary>
    Public Shared Function SELECT_COTIZACION_MONEDA(ByVal registro As Integer) As Decimal
        Dim cotizacion As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COTIZACION_MONEDA FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cotizacion = cmd.ExecuteScalar
            End Using
        End Using
        Return cotizacion
    End Function

    ''' <summary>
    ''' Integer.MinValue clears the vendor by storing NULL, which SELECT_VENDEDOR_NUMERO_PROVEEDOR
    ''' reads back as 0. No other method here writes this column, and INSERT leaves it NULL.
    ''' </summary>
    Public Shared Sub UPDATE_VENDEDOR_NUMERO_PROVEEDOR(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal vendedor_numero_proveedor As Integer)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET VENDEDOR_NUMERO_PROVEEDOR = @VENDEDOR_NUMERO_PROVEEDOR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            If vendedor_numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@VENDEDOR_NUMERO_PROVEEDOR", vendedor_numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@VENDEDOR_NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, registro, System.DateTime.Now, USUARIO)
    End Sub

    ''' <summary>
    ''' ISNULL gives 0 for NULL, and a missing row's Nothing also becomes 0, so 0 is the no-vendor
    ''' value on this side. Both branches return the value read.
    ''' </summary>
    Public Shared Function SELECT_VENDEDOR_NUMERO_PROVEEDOR(ByVal registro As Integer) As Integer
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(VENDEDOR_NUMERO_PROVEEDOR, 0) FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim vendedor_numero_proveedor As Integer = cmd.ExecuteScalar
                If vendedor_numero_proveedor <> 0 Then
                    Return vendedor_numero_proveedor
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Each of the three commission setters writes one column and then stamps F_MODI through
    ''' UPDATE_F_MODI. INSERT starts them at 0 and UPDATE leaves them alone, so in this class they
    ''' change only here.
    ''' </summary>
    Public Shared Sub UPDATE_VENDEDOR_COMISION_FACTURAS(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal vendedor_comision_facturas As Decimal)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET VENDEDOR_COMISION_FACTURAS = @VENDEDOR_COMISION_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@VENDEDOR_COMISION_FACTURAS", vendedor_comision_facturas)
            cmd.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, registro, System.DateTime.Now, USUARIO)
    End Sub

    ''' <summary>
    ''' ISNULL maps a NULL commission to 0, so this getter and the two like it below never return
    ''' DBNull for an existing row.
    ''' </summary>
    Public Shared Function SELECT_VENDEDOR_COMISION_FACTURAS(ByVal registro As Integer) As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(VENDEDOR_COMISION_FACTURAS, 0) FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    Public Shared Sub UPDATE_VENDEDOR_COMISION_ADELANTO(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal vendedor_comision_adelanto As Decimal)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET VENDEDOR_COMISION_ADELANTO = @VENDEDOR_COMISION_ADELANTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@VENDEDOR_COMISION_ADELANTO", vendedor_comision_adelanto)
            cmd.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, registro, System.DateTime.Now, USUARIO)
    End Sub

    Public Shared Function SELECT_VENDEDOR_COMISION_ADELANTO(ByVal registro As Integer) As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(VENDEDOR_COMISION_ADELANTO, 0) FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    Public Shared Sub UPDATE_VENDEDOR_COMISION_IMPUTACION_ADELANTOS(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal vendedor_comision_imputacion_adelantos As Decimal)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET VENDEDOR_COMISION_IMPUTACION_ADELANTOS = @VENDEDOR_COMISION_IMPUTACION_ADELANTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@VENDEDOR_COMISION_IMPUTACION_ADELANTOS", vendedor_comision_imputacion_adelantos)
            cmd.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, registro, System.DateTime.Now, USUARIO)
    End Sub

    Public Shared Function SELECT_VENDEDOR_COMISION_IMPUTACION_ADELANTO(ByVal registro As Integer) As Decimal
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(VENDEDOR_COMISION_IMPUTACION_ADELANTOS, 0) FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Client number and name are written together so NOMBRE follows NUMERO_CLIENTE.
    ''' Integer.MinValue is stored as a number here, not turned into NULL.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CLIENTE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal numero_cliente As Integer, ByVal nombre As String)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET NUMERO_CLIENTE = @NUMERO_CLIENTE, NOMBRE = @NOMBRE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, registro, System.DateTime.Now, USUARIO)
    End Sub

    ''' <summary>
    ''' FECHA_MAIL is written only by this method; INSERT leaves it NULL.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA_MAIL(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal fecha_mail As Date)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET FECHA_MAIL = @FECHA_MAIL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA_MAIL", fecha_mail)
            cmd.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, registro, System.DateTime.Now, USUARIO)
    End Sub

    ''' <summary>
    ''' Replaces MAIL in place, then stamps F_MODI and USUARIO through UPDATE_F_MODI.
    ''' </summary>
    Public Shared Sub UPDATE_MAIL(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal mail As String)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET MAIL = @MAIL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            cmd.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, registro, System.DateTime.Now, USUARIO)
    End Sub

    ''' <summary>
    ''' ToString turns a NULL MAIL into ''. The row must exist, because ExecuteScalar returns
    ''' Nothing when no row matches.
    ''' </summary>
    Public Shared Function SELECT_MAIL(ByVal registro As Integer) As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT MAIL FROM RECIBOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Changes CODIGO_IMPUTACION and stamps F_MODI and USUARIO in one statement instead of calling
    ''' UPDATE_F_MODI. SQL joins this code to TABLA_CUENTAS_CONTABLES, so a code with no matching
    ''' account shows there as '' in DESCRIPCION_IMPUTACION_CONTABLE.
    ''' </summary>
    Public Shared Sub UPDATE_IMPUTACION_CONTABLE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal codigo_imputacion As String)
        Using cmd As New SqlClient.SqlCommand("UPDATE RECIBOS SET CODIGO_IMPUTACION = @CODIGO_IMPUTACION, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                  trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            cmd.Parameters.AddWithValue("@F_MODI", System.DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
