' Keeps the ORDENES_PAGO table of payment orders, filtered by mDB.REGISTRO_CUIT. Each order has
' child rows for invoices, for imputations against earlier payments on account, for other concepts
' and for weighbridge tickets, plus the treasury movement it posts. INSERT, UPDATE, DELETE,
' UPDATE_ANULAR and UPDATE_REVERTIR_ANULAR keep balances in step by running two kinds of step in a
' fixed order: the apply step runs after child rows are written, and the revert step runs before
' those rows are removed or the order is annulled. Writers use the caller's SqlTransaction, except
' DELETE, which opens and commits its own. Getters that take only a registro open their own
' connection and read outside any transaction. The remaining functions sum invoice amounts and
' income-tax retentions per document, month and regime, by joining to invoices and treasury
' movements.
Imports System.Data.SqlClient

''' <summary>
''' Shared-only data-access class with no instance state. Each method relies on mDB.REGISTRO_CUIT to
''' limit reads and writes to the current CUIT, and the writers stamp mDB.USUARIO into the audit
''' columns.
''' </summary>
Public Class oORDENES_PAGO
    ''' <summary>
    ''' Base SELECT for listing orders. Every lookup uses a LEFT JOIN, so an order with no matching
    ''' provider, province, document type, emission form, cash box or account still appears, with
    ''' NULL names. TEXTO_BUSCAR joins the searchable fields into one string and pads NUMERO1 to 5
    ''' digits and NUMERO2 to 8: NUMERO1 = 12 and NUMERO2 = 345 give '00012' and '00000345'. The
    ''' MONTO_* columns repeat the IMPORTE_* amounts but give 0 for annulled orders, so summed
    ''' totals skip them. SALDO_ADELANTO is the unimputed part of the payment on account, e.g. 1000
    ''' - 250 = 750.
    ''' </summary>
    Public Shared SQL As String = "SELECT ORDENES_PAGO.*," & vbCrLf &
                                  "      TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA," & vbCrLf &
                                  "      LTRIM(STR(ISNULL(ORDENES_PAGO.NUMERO_PROVEEDOR, 0))) + ORDENES_PAGO.NOMBRE + TIPOS_DOCUMENTO.DESCRIPCION + ISNULL(ORDENES_PAGO.NUMERO_DOCUMENTO, '') + ORDENES_PAGO.DESCRIPCION + RIGHT('00000' + LTRIM(STR(ORDENES_PAGO.NUMERO1)), 5) + RIGHT('00000000' + LTRIM(STR(ORDENES_PAGO.NUMERO2)), 8) AS TEXTO_BUSCAR, " & vbCrLf &
                                  "      TABLA_PROVEEDORES.NOMBRE AS NOMBRE_PROVEEDOR, " & vbCrLf &
                                  "      IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO AS SALDO_ADELANTO, " & vbCrLf &
                                  "      TIPOS_FORMA_EMISION_ORDEN_PAGO.DESCRIPCION AS DESCRIPCION_TIPO_FORMA_EMISION, " & vbCrLf &
                                  "      TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, " & vbCrLf &
                                  "      CASE WHEN ANULADO = 1 THEN '√' ELSE '' END AS CARACTER_ANULADO, " & vbCrLf &
                                  "      CASE WHEN ANULADO = 0 THEN IMPORTE_FACTURAS ELSE 0 END AS MONTO_FACTURAS, " & vbCrLf &
                                  "      CASE WHEN ANULADO = 0 THEN IMPORTE_PAGO_A_CUENTA ELSE 0 END AS MONTO_PAGO_A_CUENTA, " & vbCrLf &
                                  "      CASE WHEN ANULADO = 0 THEN IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA ELSE 0 END AS MONTO_IMPUTACIONES_PAGOS_A_CUENTA, " & vbCrLf &
                                  "      CASE WHEN ANULADO = 0 THEN IMPORTE_OTROS ELSE 0 END AS MONTO_OTROS, " & vbCrLf &
                                  "      CASE WHEN ANULADO = 0 THEN IMPORTE_TOTAL ELSE 0 END AS MONTO_TOTAL, " & vbCrLf &
                                  "      CASE WHEN ANULADO = 0 THEN IMPORTE_PAGO_A_CUENTA_IMPUTADO ELSE 0 END AS MONTO_PAGO_A_CUENTA_IMPUTADO, " & vbCrLf &
                                  "      LTRIM(STR(TABLA_CAJAS.NUMERO)) + ' - ' + TABLA_CAJAS.DESCRIPCION AS DESCRIPCION_CAJA," & vbCrLf &
                                  "      ISNULL(TABLA_CUENTAS_CONTABLES.CODIGO + ' - ' + TABLA_CUENTAS_CONTABLES.DESCRIPCION, '') AS DESCRIPCION_IMPUTACION_CONTABLE" & vbCrLf &
                                  "      FROM ORDENES_PAGO " & vbCrLf &
                                  "      LEFT JOIN TABLA_PROVEEDORES ON TABLA_PROVEEDORES.REGISTRO_CUIT = ORDENES_PAGO.REGISTRO_CUIT And TABLA_PROVEEDORES.NUMERO = ORDENES_PAGO.NUMERO_PROVEEDOR " & vbCrLf &
                                  "      LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = ORDENES_PAGO.CODIGO_PROVINCIA " & vbCrLf &
                                  "      LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = ORDENES_PAGO.TIPO_DOCUMENTO " & vbCrLf &
                                  "      LEFT JOIN TIPOS_FORMA_EMISION_ORDEN_PAGO ON TIPOS_FORMA_EMISION_ORDEN_PAGO.TIPO = ORDENES_PAGO.TIPO_FORMA_EMISION " & vbCrLf &
                                  "      LEFT JOIN TABLA_CAJAS ON TABLA_CAJAS.REGISTRO_CUIT = ORDENES_PAGO.REGISTRO_CUIT And TABLA_CAJAS.NUMERO = ORDENES_PAGO.NUMERO_CAJA" & vbCrLf &
                                  "      LEFT JOIN TABLA_CUENTAS_CONTABLES ON TABLA_CUENTAS_CONTABLES.REGISTRO_CUIT = ORDENES_PAGO.REGISTRO_CUIT AND TABLA_CUENTAS_CONTABLES.CODIGO = ORDENES_PAGO.CODIGO_IMPUTACION"


    ''' <summary>
    ''' Builds the table inside the caller's transaction. The composite key (REGISTRO_CUIT,
    ''' REGISTRO) makes registro numbers unique only within one CUIT, which is why every statement
    ''' in this class filters on both columns.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' Column sizes here limit what INSERT and UPDATE can store. For example, a NOMBRE longer
        ' than 50 characters or a DESCRIPCION longer than 160 makes those statements fail with a
        ' truncation error instead of being cut short. Amounts are MONEY, while COTIZACION_MONEDA
        ' is REAL.
        Dim sSQL As String = "CREATE TABLE ORDENES_PAGO (REGISTRO_CUIT INTEGER Not NULL, " +
                             "REGISTRO INTEGER Not NULL, " +
                             "TIPO_FORMA_EMISION TINYINT, " +
                             "FECHA DATE, " +
                             "NUMERO1 INT, " +
                             "NUMERO2 INT, " +
                             "CODIGO_IMPUTACION NVARCHAR(14), " +
                             "NUMERO_PROVEEDOR INT, " +
                             "NOMBRE NVARCHAR(50), " +
                             "TIPO_DOCUMENTO SMALLINT, " +
                             "NUMERO_DOCUMENTO NVARCHAR(15), " +
                             "CALLE NVARCHAR(50), " +
                             "NUMERO_CASA NVARCHAR(6), " +
                             "PISO NVARCHAR(5), " +
                             "DPTO NVARCHAR(5), " +
                             "LOCALIDAD NVARCHAR(50), " +
                             "CP NVARCHAR(6), " +
                             "CODIGO_PROVINCIA SMALLINT, " +
                             "DESCRIPCION NVARCHAR(160), " +
                             "IMPORTE_FACTURAS MONEY, " +
                             "IMPORTE_OTROS MONEY, " +
                             "IMPORTE_PAGO_A_CUENTA MONEY, " +
                             "IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA MONEY, " +
                             "IMPORTE_TOTAL MONEY, " +
                             "IMPORTE_PAGO_A_CUENTA_IMPUTADO MONEY, " +
                             "IMPORTE_RETENCIONES MONEY, " +
                             "TIPO_MONEDA TINYINT, " +
                             "COTIZACION_MONEDA REAL, " +
                             "NUMERO_CAJA SMALLINT, " +
                             "NUMERO_CIERRE_CAJA INT, " +
                             "CODIGO_REGIMEN_RETENCION_GANANCIAS INT, " +
                             "ANULADO BIT, " +
                             "BORRADO BIT, " +
                             "FECHA_ANULADO DATETIME, " +
                             "F_ALTA DATETIME, " +
                             "F_MODI DATETIME, " +
                             "F_BORR DATETIME, " +
                             "USUARIO NVARCHAR(30), " +
                             "FLAG_ARCHIVAR BIT, " +
                             "VER NVARCHAR(20), " +
                             "CONSTRAINT PK_ORDENES_PAGO PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

        ' The three statements share the caller's transaction. If an index cannot be created and
        ' the caller rolls back, the table is rolled back with it.
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The secondary indexes cover the FECHA column and the NUMERO_PROVEEDOR lookup that
        ' EXISTE_PROVEEDOR runs. They can only be created once the table above exists.
        Using cmd As New SqlCommand("CREATE INDEX IX_ORDENES_PAGO_FECHA On ORDENES_PAGO (FECHA)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("CREATE INDEX IX_ORDENES_PAGO_NUMERO_PROVEEDOR On ORDENES_PAGO (NUMERO_PROVEEDOR)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Creates a whole order in the caller's transaction and returns its registro; the caller
    ''' commits or rolls back. Integer.MinValue in numero_proveedor or codigo_retencion_ganancias
    ''' stores NULL, and so do Nothing, DBNull or -32768 in codigo_provincia.
    ''' TiposDocumentoENUM.SIN_IDENTIFICAR stores NUMERO_DOCUMENTO as NULL. dsORDENES_PAGO itself
    ''' must not be Nothing, because its tables are read unconditionally. Each child table in it may
    ''' be Nothing and is then skipped.
    ''' </summary>
    Public Overloads Shared Function INSERT(ByVal trs As SqlTransaction, _
                                            ByVal tipo_forma_emision As TiposFormaEmisionOrdenPagoENUM, _
                                            ByVal fecha As Date, _
                                            ByVal numero1 As Integer, _
                                            ByVal numero2 As Integer, _
                                            ByVal codigo_imputacion As String, _
                                            ByVal numero_proveedor As Integer, _
                                            ByVal nombre As String, _
                                            ByVal tipo_documento As Int16, _
                                            ByVal numero_documento As String, _
                                            ByVal calle As String, _
                                            ByVal numero_casa As String, _
                                            ByVal piso As String, _
                                            ByVal dpto As String, _
                                            ByVal localidad As String, _
                                            ByVal cp As String, _
                                            ByVal codigo_provincia As Object, _
                                            ByVal descripcion As String, _
                                            ByVal importe_facturas As Decimal, _
                                            ByVal importe_otros As Decimal, _
                                            ByVal importe_pago_a_cuenta As Decimal, _
                                            ByVal importe_imputaciones_pagos_a_cuenta As Decimal, _
                                            ByVal importe_total As Decimal, _
                                            ByVal importe_retenciones As Decimal, _
                                            ByVal tipo_moneda As TiposMonedaENUM, _
                                            ByVal cotizacion_moneda As Decimal, _
                                            ByVal numero_caja As Int16, _
                                            ByVal numero_cierre_caja As Integer, _
                                            ByVal codigo_retencion_ganancias As Integer, _
                                            ByVal dsORDENES_PAGO As DataSetORDENES_PAGO, _
                                            ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                                            ByVal RetencionPracticadaGanancias As TRetencionPracticadaGanancias, _
                                            ByVal RetencionPracticadaIVA As TRetencionPracticadaIVA, _
                                            ByVal RetencionPracticadaSUSS As TRetencionPracticadaSUSS, _
                                            ByVal VER As String, _
                                            Optional ByVal REGISTRO As Object = Nothing) As Integer

        Dim registro_movimiento_tesoreria As Long = Long.MinValue
        ' Without a registro from the caller, the next number is MAX + 1, read inside the same
        ' transaction. A CUIT with no orders yields 0 + 1 = 1; a highest registro of 41 yields 42.
        ' A supplied value is used as given, and the primary key rejects it if it already exists
        ' for this CUIT.
        If REGISTRO Is Nothing Then REGISTRO = SELECT_MAX_REGISTRO(trs) + 1

        ' Movimientos Tesoreria
        If dsASIENTOS_TESORERIA IsNot Nothing Then
            ' Inserta el Movimiento por la Orden de Pago
            If importe_total <> 0 Then
                ' The treasury movement is written before the header, and only when a treasury
                ' dataset is passed and the total is not zero. The amount is negated, so an order
                ' totalling 1500 posts -1500. The order's registro is stored on the movement;
                ' DELETE, UPDATE and UPDATE_ANULAR later find the movement by that registro and
                ' the OrdenPago movement type. The three retention objects are passed along with
                ' it.
                registro_movimiento_tesoreria = oASIENTOS_TESORERIA.INSERT(trs, _
                                                                           TiposMovimientosTesoreriaENUM.OrdenPago, _
                                                                           mDB.P_NUMERO_LOCAL, _
                                                                           REGISTRO, _
                                                                           -32768, _
                                                                           fecha, _
                                                                           "OP", _
                                                                           "X", _
                                                                           numero1, _
                                                                           numero2, _
                                                                           Integer.MinValue, _
                                                                           numero_proveedor, _
                                                                           tipo_documento, _
                                                                           numero_documento, _
                                                                           nombre, _
                                                                           descripcion, _
                                                                           importe_total * -1, _
                                                                           tipo_moneda, _
                                                                           cotizacion_moneda, _
                                                                           numero_caja, _
                                                                           numero_cierre_caja, _
                                                                           dsASIENTOS_TESORERIA, _
                                                                           Nothing, _
                                                                           RetencionPracticadaGanancias, _
                                                                           RetencionPracticadaIVA, _
                                                                           RetencionPracticadaSUSS, _
                                                                           Nothing)
            End If
        End If

        ' Inserts the header row. SqlClient binds parameters by name, so the AddWithValue calls
        ' below do not have to follow the order of the column list, as the leading
        ' @TIPO_FORMA_EMISION shows.
        Using cmd As New SqlCommand("INSERT INTO ORDENES_PAGO " + _
                                    "(REGISTRO_CUIT, " + _
                                    "REGISTRO, " + _
                                    "TIPO_FORMA_EMISION, " + _
                                    "FECHA, " + _
                                    "NUMERO1, " + _
                                    "NUMERO2, " + _
                                    "CODIGO_IMPUTACION, " + _
                                    "NUMERO_PROVEEDOR, " + _
                                    "NOMBRE, " + _
                                    "TIPO_DOCUMENTO, " + _
                                    "NUMERO_DOCUMENTO, " + _
                                    "CALLE, " + _
                                    "NUMERO_CASA, " + _
                                    "PISO, " + _
                                    "DPTO, " + _
                                    "LOCALIDAD, " + _
                                    "CP, " + _
                                    "CODIGO_PROVINCIA, " + _
                                    "DESCRIPCION, " + _
                                    "IMPORTE_FACTURAS, " + _
                                    "IMPORTE_OTROS, " + _
                                    "IMPORTE_PAGO_A_CUENTA, " + _
                                    "IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA, " + _
                                    "IMPORTE_TOTAL, " + _
                                    "IMPORTE_PAGO_A_CUENTA_IMPUTADO, " + _
                                    "IMPORTE_RETENCIONES, " + _
                                    "TIPO_MONEDA, " + _
                                    "COTIZACION_MONEDA, " + _
                                    "NUMERO_CAJA, " + _
                                    "NUMERO_CIERRE_CAJA, " + _
                                    "CODIGO_REGIMEN_RETENCION_GANANCIAS, " + _
                                    "ANULADO, " + _
                                    "BORRADO, " + _
                                    "FECHA_ANULADO, " + _
                                    "F_ALTA, " + _
                                    "USUARIO, " + _
                                    "FLAG_ARCHIVAR, " + _
                                    "VER) " + _
                                    "VALUES " + _
                                    "(@REGISTRO_CUIT, " + _
                                    "@REGISTRO," + _
                                    "@TIPO_FORMA_EMISION, " + _
                                    "@FECHA, " + _
                                    "@NUMERO1, " + _
                                    "@NUMERO2, " + _
                                    "@CODIGO_IMPUTACION, " + _
                                    "@NUMERO_PROVEEDOR, " + _
                                    "@NOMBRE, " + _
                                    "@TIPO_DOCUMENTO, " + _
                                    "@NUMERO_DOCUMENTO, " + _
                                    "@CALLE, " + _
                                    "@NUMERO_CASA, " + _
                                    "@PISO, " + _
                                    "@DPTO, " + _
                                    "@LOCALIDAD, " + _
                                    "@CP, " + _
                                    "@CODIGO_PROVINCIA, " + _
                                    "@DESCRIPCION, " + _
                                    "@IMPORTE_FACTURAS, " + _
                                    "@IMPORTE_OTROS, " + _
                                    "@IMPORTE_PAGO_A_CUENTA, " + _
                                    "@IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA, " + _
                                    "@IMPORTE_TOTAL, " + _
                                    "@IMPORTE_PAGO_A_CUENTA_IMPUTADO, " + _
                                    "@IMPORTE_RETENCIONES, " + _
                                    "@TIPO_MONEDA, " + _
                                    "@COTIZACION_MONEDA, " + _
                                    "@NUMERO_CAJA, " + _
                                    "@NUMERO_CIERRE_CAJA, " + _
                                    "@CODIGO_REGIMEN_RETENCION_GANANCIAS, " + _
                                    "@ANULADO, " + _
                                    "@BORRADO, " + _
                                    "@FECHA_ANULADO, " + _
                                    "@F_ALTA," + _
                                    "@USUARIO, " + _
                                    "@FLAG_ARCHIVAR, " + _
                                    "@VER)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", REGISTRO)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            ' Integer.MinValue means no provider and is stored as NULL. In the shared SQL, ISNULL
            ' then shows that provider as 0 inside TEXTO_BUSCAR.
            If numero_proveedor <> Integer.MinValue Then cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor) Else cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            ' When the document type is unidentified, the number becomes NULL whatever the caller
            ' passed. Any other type stores numero_documento unchanged.
            If tipo_documento <> TiposDocumentoENUM.SIN_IDENTIFICAR Then cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento) Else cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            ' codigo_provincia arrives as an Object, so three forms of "none" are accepted:
            ' Nothing, DBNull and -32768 all become NULL. Any other value goes through CShort,
            ' which raises an exception for text that is not numeric or for numbers outside the
            ' Int16 range.
            If codigo_provincia IsNot Nothing Then
                If codigo_provincia IsNot DBNull.Value Then
                    If CShort(codigo_provincia) <> -32768 Then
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
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@IMPORTE_FACTURAS", importe_facturas)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS", importe_otros)
            cmd.Parameters.AddWithValue("@IMPORTE_PAGO_A_CUENTA", importe_pago_a_cuenta)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA", importe_imputaciones_pagos_a_cuenta)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            ' A new order starts with none of its own payment on account used up. Later orders
            ' raise this figure through APLICAR_IMPUTACIONES_PAGOS_A_CUENTA and lower it through
            ' REVERTIR_IMPUTACIONES_PAGOS_A_CUENTA.
            cmd.Parameters.AddWithValue("@IMPORTE_PAGO_A_CUENTA_IMPUTADO", 0)
            cmd.Parameters.AddWithValue("@IMPORTE_RETENCIONES", importe_retenciones)
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
            If codigo_retencion_ganancias <> Integer.MinValue Then cmd.Parameters.AddWithValue("@CODIGO_REGIMEN_RETENCION_GANANCIAS", codigo_retencion_ganancias) Else cmd.Parameters.AddWithValue("@CODIGO_REGIMEN_RETENCION_GANANCIAS", DBNull.Value)
            ' A new order is neither annulled nor deleted, has no annulment date and is flagged
            ' for archiving. F_ALTA takes the current clock time and USUARIO the session user from
            ' mDB.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@BORRADO", False)
            cmd.Parameters.AddWithValue("@FECHA_ANULADO", DBNull.Value)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            cmd.Parameters.AddWithValue("@VER", VER)
            cmd.ExecuteNonQuery()
        End Using

        ' Facturas
        If dsORDENES_PAGO.ORDENES_PAGO_FACTURAS IsNot Nothing Then
            ' Stores each invoice line under the new registro. The loop runs only when the typed
            ' table object exists; an empty table inserts nothing.
            For Each oRow As DataSetORDENES_PAGO.ORDENES_PAGO_FACTURASRow In dsORDENES_PAGO.ORDENES_PAGO_FACTURAS
                Using cmd As New SqlCommand("INSERT INTO ORDENES_PAGO_FACTURAS " + _
                                        "(REGISTRO_CUIT, REGISTRO, REGISTRO_FACTURA, IMPORTE, DESCRIPCION) " + _
                                        "VALUES (@REGISTRO_CUIT, @REGISTRO, @REGISTRO_FACTURA, @IMPORTE, @DESCRIPCION)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                    cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", oRow.REGISTRO_FACTURA)
                    cmd.Parameters.AddWithValue("@IMPORTE", oRow.IMPORTE)
                    cmd.Parameters.AddWithValue("@DESCRIPCION", oRow.DESCRIPCION)
                    cmd.ExecuteNonQuery()
                End Using
            Next oRow
        End If
        ' Runs even when no invoice rows were inserted. It works from the rows now stored under
        ' this registro, so it has to come after the inserts above.
        oORDENES_PAGO_FACTURAS.APLICAR_IMPUTACIONES(trs, REGISTRO)

        ' Pagos a cuenta
        If dsORDENES_PAGO.ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA IsNot Nothing Then
            ' Each row records that this order uses IMPORTE of the payment on account held by the
            ' order REGISTRO_ORDEN_PAGO.
            For Each oRow As DataSetORDENES_PAGO.ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow In dsORDENES_PAGO.ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA
                Using cmd As New SqlCommand("INSERT INTO ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA " + _
                                            "(REGISTRO_CUIT, REGISTRO, REGISTRO_ORDEN_PAGO, IMPORTE) " + _
                                            "VALUES (@REGISTRO_CUIT, @REGISTRO, @REGISTRO_ORDEN_PAGO, @IMPORTE)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                    cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_PAGO", oRow.REGISTRO_ORDEN_PAGO)
                    cmd.Parameters.AddWithValue("@IMPORTE", oRow.IMPORTE)
                    cmd.ExecuteNonQuery()
                End Using
            Next oRow
        End If
        ' Comes after the inserts so that it sees them. For each stored imputation it adds the
        ' amount to the referenced order's IMPORTE_PAGO_A_CUENTA_IMPUTADO. Example: this order
        ' imputes 300 against order 17, which has 1000 on account and 200 already imputed; order
        ' 17's balance drops from 800 to 500.
        APLICAR_IMPUTACIONES_PAGOS_A_CUENTA(trs, REGISTRO)

        ' Otros conceptos
        If dsORDENES_PAGO.ORDENES_PAGO_OTROS_CONCEPTOS IsNot Nothing Then
            ' Other concepts are free-text lines with an amount. No other order's balance depends
            ' on them, so unlike invoices and payments on account they have no apply step.
            For Each oRow As DataSetORDENES_PAGO.ORDENES_PAGO_OTROS_CONCEPTOSRow In dsORDENES_PAGO.ORDENES_PAGO_OTROS_CONCEPTOS
                Using cmd As New SqlCommand("INSERT INTO ORDENES_PAGO_OTROS_CONCEPTOS " + _
                                             "(REGISTRO_CUIT, REGISTRO, DETALLE, IMPORTE) " + _
                                             "VALUES (@REGISTRO_CUIT, @REGISTRO, @DETALLE, @IMPORTE)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                    cmd.Parameters.AddWithValue("@DETALLE", oRow.DETALLE)
                    cmd.Parameters.AddWithValue("@IMPORTE", oRow.IMPORTE)
                    cmd.ExecuteNonQuery()
                End Using
            Next oRow
        End If

        ' Tiques Bascula Cuadrillero
        oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.INSERT(trs, REGISTRO, dsORDENES_PAGO)
        ' Ticket rows are inserted from the same dataset and then applied, with the order's
        ' description passed along. Both calls run in this transaction, so a failure there rolls
        ' back the whole order once the caller rolls back.
        oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.APLICAR_IMPUTACIONES(trs, REGISTRO, descripcion)

        ' REGISTRO is an Object here. Returning it converts the computed or supplied value to
        ' Integer.
        Return REGISTRO
    End Function

    ''' <summary>
    ''' Removes an order and everything attached to it, in a transaction this method opens and
    ''' commits itself. The other writers use the caller's transaction instead. On any failure the
    ''' transaction is rolled back and the exception rethrown, so either every row and balance
    ''' change takes effect or none does.
    ''' </summary>
    Public Overloads Shared Sub DELETE(ByVal registro As Integer)
        ' Read before the transaction starts. An annulled order already had its imputations
        ' reverted by UPDATE_ANULAR, so reverting again would subtract the same amounts a second
        ' time from invoices, payments on account and tickets.
        Dim anulado As Boolean = SELECT_ANULADO(registro)

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim registro_asiento_tesoreria As Integer
            ' Looked up before any child rows are deleted. A result of 0 means no linked treasury
            ' movement, and the final treasury deletion is skipped.
            registro_asiento_tesoreria = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.OrdenPago, mDB.P_NUMERO_LOCAL, registro)

            Dim trs As SqlTransaction = cnn.BeginTransaction
            Try
                ' Balances are restored before the rows that describe them are deleted, because
                ' each revert routine reads those rows to know what to undo. Reversing this order
                ' would leave the other orders' imputed totals permanently too high.
                If anulado = False Then
                    ' Facturas
                    oORDENES_PAGO_FACTURAS.REVERTIR_IMPUTACIONES(trs, registro)

                    ' Pagos a cuenta
                    REVERTIR_IMPUTACIONES_PAGOS_A_CUENTA(trs, registro)

                    ' Tiques Bascula Cuadrillero
                    oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REVERTIR_IMPUTACIONES(trs, registro)
                End If

                ' Cabecera
                Using cmd As New SqlCommand("DELETE FROM ORDENES_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO", registro)
                    ' The header is deleted first, but the child deletes that follow are in the
                    ' same transaction, so no other connection sees a half-removed order once the
                    ' commit succeeds.
                    cmd.ExecuteNonQuery()
                End Using

                ' Facturas
                oORDENES_PAGO_FACTURAS.DELETE(trs, registro)

                ' Pagos a cuenta
                Using cmd As New SqlCommand("DELETE FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO", registro)
                    cmd.ExecuteNonQuery()
                End Using

                ' Otros conceptos
                Using cmd As New SqlCommand("DELETE FROM ORDENES_PAGO_OTROS_CONCEPTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO", registro)
                    cmd.ExecuteNonQuery()
                End Using

                ' Tiques Bascula Cuadrilleros
                oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.DELETE(trs, registro)

                ' Asientos Tesorería
                If registro_asiento_tesoreria <> 0 Then oASIENTOS_TESORERIA.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_tesoreria, "BORRA EL REGISTRO")
                ' Commits only after the treasury movement is also gone, so the order and its
                ' movement disappear together.
                trs.Commit()
            Catch ex As Exception
                ' Rolling back undoes the reverts as well as the deletes, leaving every balance as
                ' it was before the call.
                trs.Rollback()
                Throw ex
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Replaces an order in place and returns the same registro. It undoes and deletes everything
    ''' built from the old version, then rebuilds it from the new values. Unlike INSERT, this method
    ''' reads the payment-on-account and other-concept tables of dsORDENES_PAGO without a Nothing
    ''' check, so both must exist. The header UPDATE leaves ANULADO, F_ALTA, NUMERO_CIERRE_CAJA and
    ''' IMPORTE_PAGO_A_CUENTA_IMPUTADO as stored, so amounts that other orders imputed against this
    ''' one survive the edit.
    ''' </summary>
    Public Overloads Shared Function UPDATE(ByVal trs As SqlTransaction, _
                                            ByVal registro As Integer, _
                                            ByVal tipo_forma_emision As TiposFormaEmisionOrdenPagoENUM, _
                                            ByVal fecha As Date, _
                                            ByVal numero1 As Integer, _
                                            ByVal numero2 As Integer, _
                                            ByVal codigo_imputacion As String, _
                                            ByVal numero_proveedor As Integer, _
                                            ByVal mombre_cliente As String, _
                                            ByVal tipo_documento As Int16, _
                                            ByVal numero_documento As String, _
                                            ByVal calle As String, _
                                            ByVal numero_casa As String, _
                                            ByVal piso As String, _
                                            ByVal dpto As String, _
                                            ByVal localidad As String, _
                                            ByVal cp As String, _
                                            ByVal codigo_provincia As Int16, _
                                            ByVal descripcion As String, _
                                            ByVal importe_facturas As Decimal, _
                                            ByVal importe_otros As Decimal, _
                                            ByVal importe_pago_a_cuenta As Decimal, _
                                            ByVal importe_imputacion_pago_a_cuenta As Decimal, _
                                            ByVal importe_total As Decimal, _
                                            ByVal importe_pago_a_cuenta_imputado As Decimal, _
                                            ByVal importe_retenciones As Decimal, _
                                            ByVal tipo_moneda As TiposMonedaENUM, _
                                            ByVal cotizacion_moneda As Decimal, _
                                            ByVal numero_caja As Int16, _
                                            ByVal codigo_regimen_retencion_ganancias As Integer, _
                                            ByVal dsORDENES_PAGO As DataSetORDENES_PAGO, _
                                            ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                                            ByRef RetencionGananciasPagos As TRetencionPracticadaGanancias, _
                                            ByVal RetencionPracticadaIVA As TRetencionPracticadaIVA, _
                                            ByVal RetencionPracticadaSUSS As TRetencionPracticadaSUSS) As Integer

        Dim registro_asiento_tesoreria As Integer
        Dim tring_sql As String

        ' Found before the old movement is deleted; 0 means no movement was linked.
        registro_asiento_tesoreria = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.OrdenPago, mDB.P_NUMERO_LOCAL, registro)

        ' Facturas
        oORDENES_PAGO_FACTURAS.REVERTIR_IMPUTACIONES(trs, registro)
        ' Every child group follows revert-then-delete. The revert step reads the amounts it must
        ' undo from rows that still exist, so deleting first would leave nothing to revert.
        oORDENES_PAGO_FACTURAS.DELETE(trs, registro)

        ' Pagos a cuenta
        REVERTIR_IMPUTACIONES_PAGOS_A_CUENTA(trs, registro)
        ' The old payment-on-account imputations are removed only after REVERTIR has subtracted
        ' them from the referenced orders.
        Using cmd As New SqlCommand("DELETE FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Otros conceptos
        Using cmd As New SqlCommand("DELETE FROM ORDENES_PAGO_OTROS_CONCEPTOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Tiques Bascula Cuadrilleros
        oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REVERTIR_IMPUTACIONES(trs, registro)
        ' Tickets follow the same revert-then-delete order through their own class.
        oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.DELETE(trs, registro)

        ' Asientos Tesorería
        If registro_asiento_tesoreria <> 0 Then oASIENTOS_TESORERIA.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_tesoreria, "MODIFICA EL REGISTRO")

        ' Takes the cash-closure number from the stored header, reading NULL as 0, so the rebuilt
        ' treasury movement stays in the same closure. The header UPDATE below does not change
        ' this column.
        Dim numero_cierre_caja As Integer
        Using cmd As New SqlCommand("SELECT ISNULL(NUMERO_CIERRE_CAJA, 0) FROM ORDENES_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            numero_cierre_caja = CInt(cmd.ExecuteScalar())
            cmd.ExecuteNonQuery()
        End Using

        ' Movimientos Tesoreria
        If importe_total <> 0 Then
            ' The replacement movement is built from the new values, with the amount negated as in
            ' INSERT. If the new total is 0, the old movement stays deleted and nothing replaces
            ' it.
            registro_asiento_tesoreria = oASIENTOS_TESORERIA.INSERT(trs, _
                                                                    TiposMovimientosTesoreriaENUM.OrdenPago, _
                                                                    mDB.P_NUMERO_LOCAL, _
                                                                    registro, _
                                                                    -32768, _
                                                                    fecha, _
                                                                    "OP", _
                                                                    "X", _
                                                                    numero1, _
                                                                    numero2, _
                                                                    Integer.MinValue, _
                                                                    numero_proveedor, _
                                                                    tipo_documento, _
                                                                    numero_documento, _
                                                                    mombre_cliente, _
                                                                    descripcion, _
                                                                    importe_total * -1, _
                                                                    tipo_moneda, _
                                                                    cotizacion_moneda, _
                                                                    numero_caja, _
                                                                    numero_cierre_caja, _
                                                                    dsASIENTOS_TESORERIA, _
                                                                    Nothing, _
                                                                    RetencionGananciasPagos, _
                                                                    RetencionPracticadaIVA, _
                                                                    RetencionPracticadaSUSS, _
                                                                    Nothing)
        End If

        ' Cabecera
        tring_sql = "UPDATE ORDENES_PAGO Set TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION, FECHA = @FECHA, NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2, CODIGO_IMPUTACION = @CODIGO_IMPUTACION, NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, NOMBRE = @NOMBRE, TIPO_DOCUMENTO = @TIPO_DOCUMENTO, NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, CALLE = @CALLE, NUMERO_CASA = @NUMERO_CASA, PISO = @PISO, DPTO = @DPTO, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, DESCRIPCION = @DESCRIPCION, IMPORTE_FACTURAS = @IMPORTE_FACTURAS, IMPORTE_OTROS = @IMPORTE_OTROS, IMPORTE_PAGO_A_CUENTA = @IMPORTE_PAGO_A_CUENTA, IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA = @IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA, IMPORTE_TOTAL = @IMPORTE_TOTAL, IMPORTE_RETENCIONES = @IMPORTE_RETENCIONES, TIPO_MONEDA = @TIPO_MONEDA, COTIZACION_MONEDA = @COTIZACION_MONEDA, NUMERO_CAJA = @NUMERO_CAJA, CODIGO_REGIMEN_RETENCION_GANANCIAS = @CODIGO_REGIMEN_RETENCION_GANANCIAS, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & registro
        ' REGISTRO_CUIT and registro are written into the SQL text, while the other fields go as
        ' parameters. F_MODI records the edit time, and F_ALTA keeps its original value.
        Using cmd As New SqlCommand(tring_sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            If numero_proveedor <> Integer.MinValue Then cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor) Else cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            cmd.Parameters.AddWithValue("@NOMBRE", mombre_cliente)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            If tipo_documento <> TiposDocumentoENUM.SIN_IDENTIFICAR Then cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento) Else cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            ' Here codigo_provincia is a plain Int16, so only -32768 becomes NULL. INSERT's Object
            ' parameter also accepts Nothing and DBNull.
            If codigo_provincia <> -32768 Then cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia) Else cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@IMPORTE_FACTURAS", importe_facturas)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS", importe_otros)
            cmd.Parameters.AddWithValue("@IMPORTE_PAGO_A_CUENTA", importe_pago_a_cuenta)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA", importe_imputacion_pago_a_cuenta)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            cmd.Parameters.AddWithValue("@IMPORTE_RETENCIONES", importe_retenciones)
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            If codigo_regimen_retencion_ganancias <> Integer.MinValue Then cmd.Parameters.AddWithValue("@CODIGO_REGIMEN_RETENCION_GANANCIAS", codigo_regimen_retencion_ganancias) Else cmd.Parameters.AddWithValue("@CODIGO_REGIMEN_RETENCION_GANANCIAS", DBNull.Value)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        ' Facturas
        If dsORDENES_PAGO.ORDENES_PAGO_FACTURAS IsNot Nothing Then
            ' The invoice table gets the same Nothing check as in INSERT, but here the apply call
            ' sits inside it. Without an invoice table, no invoice imputations are reapplied.
            For Each oRow As DataSetORDENES_PAGO.ORDENES_PAGO_FACTURASRow In dsORDENES_PAGO.ORDENES_PAGO_FACTURAS.Rows
                Using cmd As New SqlCommand("INSERT INTO ORDENES_PAGO_FACTURAS " + _
                                            "(REGISTRO_CUIT, REGISTRO, REGISTRO_FACTURA, IMPORTE, DESCRIPCION) " + _
                                            "VALUES (@REGISTRO_CUIT, @REGISTRO, @REGISTRO_FACTURA, @IMPORTE, @DESCRIPCION)", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO", registro)
                    cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", oRow.REGISTRO_FACTURA)
                    cmd.Parameters.AddWithValue("@IMPORTE", oRow.IMPORTE)
                    cmd.Parameters.AddWithValue("@DESCRIPCION", oRow.DESCRIPCION)
                    cmd.ExecuteNonQuery()
                End Using
            Next oRow
            oORDENES_PAGO_FACTURAS.APLICAR_IMPUTACIONES(trs, registro)
        End If

        ' Pagos a cuenta
        For Each oRow As DataSetORDENES_PAGO.ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow In dsORDENES_PAGO.ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.Rows
            ' The rebuilt imputations go back under the same registro, and APLICAR then adds them
            ' to the referenced orders. Example: an edit that changes an imputation from 300 to
            ' 450 first reverts 300 and then applies 450, a net +150 on the referenced order.
            Using cmd As New SqlCommand("INSERT INTO ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA (REGISTRO_CUIT, REGISTRO, REGISTRO_ORDEN_PAGO, IMPORTE) VALUES (@REGISTRO_CUIT, @REGISTRO, @REGISTRO_ORDEN_PAGO, @IMPORTE)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_PAGO", oRow.REGISTRO_ORDEN_PAGO)
                cmd.Parameters.AddWithValue("@IMPORTE", oRow.IMPORTE)
                cmd.ExecuteNonQuery()
            End Using
        Next oRow
        APLICAR_IMPUTACIONES_PAGOS_A_CUENTA(trs, registro)

        ' Otros conceptos
        For Each oRow As DataSetORDENES_PAGO.ORDENES_PAGO_OTROS_CONCEPTOSRow In dsORDENES_PAGO.ORDENES_PAGO_OTROS_CONCEPTOS.Rows
            ' Other concepts are simply reinserted; the delete near the top already removed the
            ' old lines.
            Using cmd As New SqlCommand("INSERT INTO ORDENES_PAGO_OTROS_CONCEPTOS (REGISTRO_CUIT, REGISTRO, DETALLE, IMPORTE) VALUES (@REGISTRO_CUIT, @REGISTRO, @DETALLE, @IMPORTE)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@DETALLE", oRow.DETALLE)
                cmd.Parameters.AddWithValue("@IMPORTE", oRow.IMPORTE)
                cmd.ExecuteNonQuery()
            End Using
        Next oRow

        ' Tiques Bascula Cuadrillero
        oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.INSERT(trs, registro, dsORDENES_PAGO)
        ' Ticket rows and their imputations are rebuilt last, using the new description that the
        ' header now holds.
        oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.APLICAR_IMPUTACIONES(trs, registro, descripcion)

        Return registro
    End Function

    ''' <summary>
    ''' Annuls an order in the caller's transaction without deleting anything. The balances held by
    ''' invoices, payments on account and tickets are reverted, the header gets ANULADO = 1 and the
    ''' annulment date, and the linked treasury movement is annulled as well. The child rows are
    ''' kept, which lets UPDATE_REVERTIR_ANULAR reapply exactly the same amounts later.
    ''' </summary>
    Public Overloads Shared Sub UPDATE_ANULAR(ByVal trs As SqlTransaction, _
                                              ByVal registro As Integer, _
                                              ByVal fecha_anulado As Date)

        Dim registro_asiento_tesoreria As Integer
        ' The treasury movement is matched only on CUIT, movement type and this registro. No row,
        ' or a NULL value, gives 0, which skips the treasury annulment at the end.
        Using cmd As New SqlCommand("Select REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And TIPO_MOVIMIENTO = " & CStr(TiposMovimientosTesoreriaENUM.OrdenPago) & " And REGISTRO_MOVIMIENTO = " & CStr(registro), trs.Connection, trs)
            Using dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If IsDBNull(dr(0)) = False Then
                        registro_asiento_tesoreria = dr(0)
                    Else
                        registro_asiento_tesoreria = 0
                    End If
                Else
                    registro_asiento_tesoreria = 0
                End If
                ' The reader must be closed before the revert routines below run their commands on
                ' the same connection.
                dr.Close()
            End Using
        End Using

        ' Facturas
        oORDENES_PAGO_FACTURAS.REVERTIR_IMPUTACIONES(trs, registro)

        ' Pagos a cuenta
        REVERTIR_IMPUTACIONES_PAGOS_A_CUENTA(trs, registro)

        ' Tiques Bascula Cuadrillero
        oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REVERTIR_IMPUTACIONES(trs, registro)

        ' ANULADO is not checked beforehand. Callers must not annul an order that is already
        ' annulled, or the reverts above would subtract the same amounts twice.
        Using cmd As New SqlCommand("UPDATE ORDENES_PAGO Set ANULADO = 1, FECHA_ANULADO = @FECHA_ANULADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA_ANULADO", fecha_anulado)
            cmd.ExecuteNonQuery()
        End Using

        ' The treasury movement is annulled last, after the header has been flagged.
        If registro_asiento_tesoreria <> 0 Then oASIENTOS_TESORERIA.UPDATE_ANULAR(trs, mDB.P_NUMERO_LOCAL, registro_asiento_tesoreria)
    End Sub

    ''' <summary>
    ''' Undoes an annulment. Imputations are reapplied from the child rows that UPDATE_ANULAR left
    ''' in place, ANULADO goes back to 0 and the treasury movement is restored. FECHA_ANULADO keeps
    ''' its value. The current state is not checked, so this is meant only for an annulled order;
    ''' otherwise the amounts would be applied twice.
    ''' </summary>
    Public Overloads Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Dim registro_asiento_tesoreria As Integer
        registro_asiento_tesoreria = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.OrdenPago, mDB.P_NUMERO_LOCAL, registro)

        ' Read through a separate connection, outside trs, and passed to the ticket apply step.
        Dim descripcion As String = SELECT_DESCRIPCION(registro)

        ' Facturas
        oORDENES_PAGO_FACTURAS.APLICAR_IMPUTACIONES(trs, registro)

        ' Pagos a cuenta
        APLICAR_IMPUTACIONES_PAGOS_A_CUENTA(trs, registro)

        ' Tiques Bascula Cuadrillero
        oORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.APLICAR_IMPUTACIONES(trs, registro, descripcion)

        Using cmd As New SqlCommand("UPDATE ORDENES_PAGO Set ANULADO = 0 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        If registro_asiento_tesoreria <> 0 Then oASIENTOS_TESORERIA.UPDATE_REVERTIR_ANULAR(trs, mDB.P_NUMERO_LOCAL, registro_asiento_tesoreria)
    End Sub

    ' SELECT
    Public Overloads Shared Function SELECT_MAX_REGISTRO(ByVal trs As SqlTransaction) As Integer
        ' Highest registro for this CUIT, read inside the caller's transaction, so INSERT sees
        ' rows written earlier in the same transaction. For a CUIT with no orders MAX returns
        ' NULL, which becomes 0 here.
        Dim max_registro As Integer

        Using cmd As New SqlCommand("Select MAX(REGISTRO) FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, trs.Connection, trs)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
                If IsDBNull(dr(0)) = False Then
                    max_registro = dr(0)
                Else
                    max_registro = 0
                End If
            Else
                max_registro = 0
            End If
            dr.Close()
        End Using

        Return max_registro
    End Function

    ''' <summary>
    ''' Like the other single-column getters, this one opens its own connection and expects the
    ''' order to exist. If no row matches, the reader has no current row and indexing it throws
    ''' InvalidOperationException.
    ''' </summary>
    Public Overloads Shared Function SELECT_FECHA(ByVal registro As Integer) As Date
        Dim fecha As Date
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select FECHA FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                fecha = dr(0)
                dr.Close()
            End Using
        End Using
        Return fecha
    End Function

    ''' <summary>
    ''' NUMERO1 is an INT column but is returned as Int16, so Convert.ToInt16 throws
    ''' OverflowException for values above 32767.
    ''' </summary>
    Public Overloads Shared Function SELECT_NUMERO1(ByVal registro As Integer) As Int16
        Dim numero1 As Int16
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select NUMERO1 FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                numero1 = Convert.ToInt16(dr(0))
                dr.Close()
            End Using
        End Using
        Return numero1
    End Function

    ''' <summary>
    ''' Returned as Integer. A NULL NUMERO2 makes Convert.ToInt32 throw, because DBNull cannot be
    ''' converted.
    ''' </summary>
    Public Overloads Shared Function SELECT_NUMERO2(ByVal registro As Integer) As Integer
        Dim numero2 As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select NUMERO2 FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                numero2 = Convert.ToInt32(dr(0))
                dr.Close()
            End Using
        End Using
        Return numero2
    End Function

    ''' <summary>
    ''' A NULL provider comes back as Integer.MinValue, the same value INSERT and UPDATE turn into
    ''' NULL, so the value survives a read-and-save round trip.
    ''' </summary>
    Public Overloads Shared Function SELECT_NUMERO_PROVEEDOR(ByVal registro As Integer) As Integer
        Dim numero_proveedor As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_PROVEEDOR FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If IsDBNull(dr(0)) = False Then
                    numero_proveedor = dr(0)
                Else
                    numero_proveedor = Integer.MinValue
                End If
            End Using
        End Using
        Return numero_proveedor
    End Function

    ''' <summary>
    ''' ToString turns a NULL name into an empty string instead of throwing.
    ''' </summary>
    Public Overloads Shared Function SELECT_NOMBRE(ByVal registro As Integer) As String
        Dim nombre As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select NOMBRE FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                nombre = dr(0).ToString
            End Using
        End Using
        Return nombre
    End Function

    ''' <summary>
    ''' The implicit conversion to Int16 throws if TIPO_DOCUMENTO is NULL.
    ''' </summary>
    Public Overloads Shared Function SELECT_TIPO_DOCUMENTO(ByVal registro As Integer) As Int16
        Dim tipo_documento As Int16
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select TIPO_DOCUMENTO FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                tipo_documento = dr(0)
                dr.Close()
            End Using
        End Using
        Return tipo_documento
    End Function

    ''' <summary>
    ''' A NULL document number, which INSERT stores for unidentified document types, comes back
    ''' through ToString as an empty string.
    ''' </summary>
    Public Overloads Shared Function SELECT_NUMERO_DOCUMENTO(ByVal registro As Integer) As String
        Dim numero_documento As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select NUMERO_DOCUMENTO FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                numero_documento = dr(0).ToString
            End Using
        End Using
        Return numero_documento
    End Function

    ''' <summary>
    ''' NULL becomes an empty string. UPDATE_REVERTIR_ANULAR calls this before reapplying ticket
    ''' imputations.
    ''' </summary>
    Public Overloads Shared Function SELECT_DESCRIPCION(ByVal registro As Integer) As String
        Dim descripcion As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select DESCRIPCION FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                descripcion = dr(0).ToString
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function


    ''' <summary>
    ''' The object from ExecuteScalar is converted to Decimal on return. No matching row gives
    ''' Nothing, which converts to 0; a NULL amount fails the conversion.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal registro As Integer) As Decimal
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select IMPORTE_TOTAL FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' DELETE reads this before opening its transaction. No matching row gives Nothing, which
    ''' converts to False, so a missing order counts as not annulled.
    ''' </summary>
    Public Overloads Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select ANULADO FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts the lines for this invoice registro in this CUIT's non-annulled orders. Annulled
    ''' orders are excluded, so an invoice whose only order was annulled counts 0.
    ''' </summary>
    Public Overloads Shared Function SELECT_COUNT_REGISTRO_FACTURA(ByVal registro_factura As Long) As Long
        Dim count As Long
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sSQL As String = "Select COUNT(*) FROM ORDENES_PAGO_FACTURAS INNER JOIN ORDENES_PAGO On ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT And ORDENES_PAGO.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO " &
                                 "WHERE ORDENES_PAGO_FACTURAS.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And " &
                                 "ORDENES_PAGO.ANULADO = 0 And " &
                                 "ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA = " & CStr(registro_factura)
            Using cmd As New SqlCommand(sSQL, cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                count = dr(0)
                dr.Close()
            End Using
        End Using
        Return count
    End Function

    ''' <summary>
    ''' Counts every order of the CUIT, annulled ones included.
    ''' </summary>
    Public Overloads Shared Function SELECT_COUNT() As Long
        Dim count As Long
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select COUNT(*) FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnn)
                count = cmd.ExecuteScalar
            End Using
        End Using
        Return count
    End Function

    ''' <summary>
    ''' Finds the registro by the NUMERO1/NUMERO2 pair. No match returns 0. If several orders share
    ''' the pair, ExecuteScalar takes the first row the server returns.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal numero1 As Integer, ByVal numero2 As Integer) As Integer
        Dim registro As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select REGISTRO FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO1 = " & CStr(numero1) & " And NUMERO2 = " & CStr(numero2), cnn)
                registro = cmd.ExecuteScalar
            End Using
        End Using
        Return registro
    End Function

    ' OTROS
    Public Shared Function SELECT_SALDO_PAGO_A_CUENTA(ByVal registro As Integer) As Decimal
        ' Same formula as SALDO_ADELANTO in the shared SQL: the payment on account minus what
        ' later orders have imputed, e.g. 1000 - 250 = 750. A missing order, or a NULL in either
        ' column, gives 0.
        Dim saldo As Decimal
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select IMPORTE_PAGO_A_CUENTA - IMPORTE_PAGO_A_CUENTA_IMPUTADO FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If IsDBNull(dr(0)) = False Then
                        saldo = dr(0)
                    Else
                        saldo = 0
                    End If
                Else
                    saldo = 0
                End If
            End Using
        End Using
        Return saldo
    End Function

    ''' <summary>
    ''' Counts imputation rows that draw on the payment on account of registro_orden_pago, that is,
    ''' how many orders use it. With the flag off, the join on REGISTRO keeps only drawing orders
    ''' that are not annulled. With it on, rows of annulled drawing orders count too; annulment
    ''' keeps their rows.
    ''' </summary>
    Public Overloads Shared Function SELECT_IMPUTACIONES_PAGOS_A_CUENTA_COUNT_REGISTRO_ORDEN_PAGO(ByVal registro_orden_pago As Long, ByVal incluye_registros_orden_pago_anulados As Boolean) As Long
        Dim n As Long
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            If incluye_registros_orden_pago_anulados Then
                Using cmd As New SqlCommand("" + vbCrLf + _
                                            "            SELECT COUNT(*) " + vbCrLf + _
                                            "            FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA " + vbCrLf + _
                                            "            WHERE " + vbCrLf + _
                                            "            REGISTRO_CUIT = @REGISTRO_CUIT AND " + vbCrLf + _
                                            "            REGISTRO_ORDEN_PAGO = @REGISTRO_ORDEN_PAGO", cnn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_PAGO", registro_orden_pago)
                    Dim dr As SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    n = dr(0)
                    dr.Close()
                End Using
            Else
                Using cmd As New SqlCommand("" + vbCrLf + _
                                           "               SELECT COUNT(*) " + vbCrLf + _
                                           "               FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA " + vbCrLf + _
                                           "               INNER JOIN ORDENES_PAGO ON " + vbCrLf + _
                                           "               ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_CUIT AND" + vbCrLf + _
                                           "               ORDENES_PAGO.REGISTRO = ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO" + vbCrLf + _
                                           "               WHERE " + vbCrLf + _
                                           "               ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_CUIT = @REGISTRO_CUIT AND " + vbCrLf + _
                                           "               ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_ORDEN_PAGO = @REGISTRO_ORDEN_PAGO AND " + vbCrLf + _
                                           "               ORDENES_PAGO.ANULADO = 0", cnn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_PAGO", registro_orden_pago)
                    Dim dr As SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    n = dr(0)
                    dr.Close()
                End Using
            End If
        End Using
        Return n
    End Function

    ''' <summary>
    ''' Joins on REGISTRO_ORDEN_PAGO instead. It counts imputations made by this registro whose
    ''' source order, the one holding the payment on account, is annulled.
    ''' </summary>
    Public Shared Function SELECT_IMPUTACIONES_PAGOS_A_CUENTA_COUNT_ANULADOS(ByVal registro As Integer) As Long
        Dim n As Long
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sSQL As String = "Select COUNT(*) " & _
                                 "FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA " & _
                                 "INNER JOIN ORDENES_PAGO On " & _
                                 "ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_CUIT And " & _
                                 "ORDENES_PAGO.REGISTRO = ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_ORDEN_PAGO " & _
                                 "WHERE " & _
                                 "ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And " & _
                                 "ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO = " & CStr(registro) & " And " & _
                                 "ORDENES_PAGO.ANULADO = 1"
            Using cmd As New SqlCommand(sSQL, cnn)
                n = cmd.ExecuteScalar
            End Using
        End Using
        Return n
    End Function

    ''' <summary>
    ''' Adds each stored imputation amount of the drawing order to the
    ''' IMPORTE_PAGO_A_CUENTA_IMPUTADO of the order it draws on. Calling it twice for the same
    ''' registro adds the amounts twice, so each call must be matched by one REVERTIR before the
    ''' rows change or are applied again.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACIONES_PAGOS_A_CUENTA(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlCommand("Select * FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), trs.Connection, trs)
            Using dr As SqlDataReader = cmd.ExecuteReader
            While dr.Read
                ' Str writes the decimal with a period whatever the culture, and with a leading
                ' space for non-negative values: 250.5 becomes " 250.5" and the statement ends in
                ' "+  250.5". The row's REGISTRO_ORDEN_PAGO chooses the order to update.
                Using cmd2 As New SqlCommand("UPDATE ORDENES_PAGO Set IMPORTE_PAGO_A_CUENTA_IMPUTADO = IMPORTE_PAGO_A_CUENTA_IMPUTADO + " & Str(CDec(dr("importe"))) & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & dr("REGISTRO_ORDEN_PAGO").ToString, trs.Connection, trs)
                    cmd2.ExecuteNonQuery()
                End Using
            End While
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Runs the same statements as APLICAR_IMPUTACIONES_PAGOS_A_CUENTA, so the same rule of one
    ''' REVERTIR per apply holds.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACIONES_PAGOS_A_CUENTA_YERBA(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlCommand("Select * FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), trs.Connection, trs)
            Using dr As SqlDataReader = cmd.ExecuteReader
            While dr.Read
                Using cmd2 As New SqlCommand("UPDATE ORDENES_PAGO Set IMPORTE_PAGO_A_CUENTA_IMPUTADO = IMPORTE_PAGO_A_CUENTA_IMPUTADO + " & Str(CDec(dr("importe"))) & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & dr("REGISTRO_ORDEN_PAGO").ToString, trs.Connection, trs)
                    cmd2.ExecuteNonQuery()
                End Using
            End While
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Mirror of APLICAR: subtracts each stored amount from the referenced order. It reads the
    ''' imputation rows, so it must run before they are deleted. Example: reverting an imputation of
    ''' 300 brings the referenced order's imputed total from 500 back to 200.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACIONES_PAGOS_A_CUENTA(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlCommand("Select * FROM ORDENES_PAGO_IMPUTACIONES_PAGOS_A_CUENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), trs.Connection, trs)
            Using dr As SqlDataReader = cmd.ExecuteReader
            While dr.Read
                Using cmd2 As New SqlCommand("UPDATE ORDENES_PAGO Set IMPORTE_PAGO_A_CUENTA_IMPUTADO = IMPORTE_PAGO_A_CUENTA_IMPUTADO - " & Str(CDec(dr("importe"))) & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & dr("REGISTRO_ORDEN_PAGO").ToString, trs.Connection, trs)
                    cmd2.ExecuteNonQuery()
                End Using
            End While
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' No matching row gives 0. A NULL column fails the conversion to Decimal.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_IMPUTACIONES_PAGO_A_CUENTA(ByVal registro As Integer) As Decimal
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sSQL As String = "Select IMPORTE_IMPUTACIONES_PAGOS_A_CUENTA " & _
                                 "FROM ORDENES_PAGO " & _
                                 "WHERE " & _
                                 "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And " & _
                                 "REGISTRO = " & CStr(registro)
            Using cmd As New SqlCommand(sSQL, cnn)
                Dim dr = cmd.ExecuteReader
                If dr.Read Then
                    SELECT_IMPORTE_IMPUTACIONES_PAGO_A_CUENTA = dr(0)
                Else
                    SELECT_IMPORTE_IMPUTACIONES_PAGO_A_CUENTA = 0
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' -32768 comes back both for a missing order and for a NULL cash box, so callers cannot tell
    ''' the two apart.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CAJA(ByVal registro As Integer) As Int16
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("Select NUMERO_CAJA FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If dr(0) IsNot DBNull.Value Then
                        SELECT_NUMERO_CAJA = dr(0)
                    Else
                        SELECT_NUMERO_CAJA = -32768
                    End If
                Else
                    SELECT_NUMERO_CAJA = -32768
                End If
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Sums SELECT_IMPORTE_GRAVADO, SELECT_IMPORTE_EXENTO and SELECT_IMPORTE_NO_GRAVADO for the
    ''' purchase invoices paid to one document holder under one income-tax retention regime, in the
    ''' month of fecha up to that day. Only non-annulled orders with a treasury movement at
    ''' NUMERO_LOCAL 0 count. Credit notes are left out, and a NULL regime on the order matches code
    ''' 0. GROUP BY makes an invoice paid across several orders count once.
    ''' </summary>
    Public Shared Function SELECT_PAGOS_NETO_FACTURAS_MES_POR_REGIMEN_RETENCION_GANANCIAS(ByVal tipo_documento As TiposDocumentoENUM, _
                                                                                          ByVal numero_cuit As String, _
                                                                                          ByVal fecha As Date, _
                                                                                          ByVal codigo_regimen_retencion_ganancias As Integer) As Decimal


        Dim dt As New DataTable
        Dim sSQL As String = ""

        ' The date limits combine an upper bound with a same-month test: for a fecha on the 20th,
        ' orders from the 1st to the 20th of that month and year qualify. SQL Server reads the
        ' yyyyMMdd literal the same way under any language setting.
        sSQL = "" & vbCrLf & _
               "             SELECT " & vbCrLf & _
               "             ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA " & vbCrLf & _
               "             FROM ORDENES_PAGO_FACTURAS " & vbCrLf & _
               "             INNER JOIN COMPRAS_FACTURAS ON" & vbCrLf & _
               "             COMPRAS_FACTURAS.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT AND" & vbCrLf & _
               "             COMPRAS_FACTURAS.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA" & vbCrLf & _
               "             INNER JOIN ORDENES_PAGO ON " & vbCrLf & _
               "             ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT AND " & vbCrLf & _
               "             ORDENES_PAGO.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO " & vbCrLf & _
               "             INNER JOIN ASIENTOS_TESORERIA ON" & vbCrLf & _
               "             ASIENTOS_TESORERIA.REGISTRO_CUIT = ORDENES_PAGO.REGISTRO_CUIT AND" & vbCrLf & _
               "             ASIENTOS_TESORERIA.NUMERO_LOCAL = 0 AND" & vbCrLf & _
               "             ASIENTOS_TESORERIA.REGISTRO_MOVIMIENTO = ORDENES_PAGO.REGISTRO AND" & vbCrLf & _
               "             ASIENTOS_TESORERIA.TIPO_MOVIMIENTO = " & CStr(TiposMovimientosTesoreriaENUM.OrdenPago) & " " & vbCrLf & _
               "             WHERE " & vbCrLf & _
               "             ORDENES_PAGO_FACTURAS.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " & vbCrLf & _
               "             ORDENES_PAGO.ANULADO = 0 AND " & vbCrLf & _
               "             ORDENES_PAGO.TIPO_DOCUMENTO = " & CStr(tipo_documento) & " AND " & vbCrLf & _
               "             ORDENES_PAGO.NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO AND " & vbCrLf & _
               "             ORDENES_PAGO.FECHA <= '" & Format(fecha, "yyyyMMdd") & "' AND " & vbCrLf & _
               "             YEAR(ORDENES_PAGO.FECHA) = " & CStr(fecha.Year) & " AND " & vbCrLf & _
               "             MONTH(ORDENES_PAGO.FECHA) = " & CStr(fecha.Month) & " AND " & vbCrLf & _
               "             ISNULL(ORDENES_PAGO.CODIGO_REGIMEN_RETENCION_GANANCIAS, 0) = " & CStr(codigo_regimen_retencion_ganancias) & " AND" & vbCrLf & _
               "             COMPRAS_FACTURAS.TIPO_COMPROBANTE <> " & CStr(TiposComprobantesCompraENUM.NotaCredito) & vbCrLf & _
               "             GROUP BY ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA" & vbCrLf & _
               "             "

        Using DA As New SqlDataAdapter(sSQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            ' The document number goes as a parameter. Nothing is sent as an empty string, so the
            ' parameter never carries a null reference.
            DA.SelectCommand.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_cuit, ""))
            DA.Fill(dt)
        End Using

        ' Starts at 0, so no qualifying invoices returns 0. Each invoice then adds its three
        ' amounts from oCOMPRAS_FACTURAS; e.g. 1000 + 200 + 50 adds 1250.
        SELECT_PAGOS_NETO_FACTURAS_MES_POR_REGIMEN_RETENCION_GANANCIAS = 0
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            For Each oRow As DataRow In dt.Rows
                SELECT_PAGOS_NETO_FACTURAS_MES_POR_REGIMEN_RETENCION_GANANCIAS += oCOMPRAS_FACTURAS.SELECT_IMPORTE_GRAVADO(oRow("REGISTRO_FACTURA")) + _
                                                                                  oCOMPRAS_FACTURAS.SELECT_IMPORTE_EXENTO(oRow("REGISTRO_FACTURA")) + _
                                                                                  oCOMPRAS_FACTURAS.SELECT_IMPORTE_NO_GRAVADO(oRow("REGISTRO_FACTURA"))
            Next oRow
        End Using
    End Function

    ''' <summary>
    ''' The same net-invoice sum, for a single order: its invoices except credit notes, when the
    ''' order is not annulled and its regime (NULL read as 0) equals the given code. There is no
    ''' treasury join and no month filter here. An annulled order or a regime mismatch returns 0.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_PAGOS_NETO_FACTRUA_ORDEN_PAGO_RETENCION_GANANCIAS(ByVal registro As Integer, ByVal codigo_regimen_retencion_ganancias As Integer) As Decimal

        Dim dt As New DataTable
        Dim sSQL As String
        ' This query has no GROUP BY, so each ORDENES_PAGO_FACTURAS line of the order adds its
        ' invoice amounts.
        sSQL = "SELECT ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA FROM ORDENES_PAGO_FACTURAS INNER JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO_FACTURA INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = ORDENES_PAGO_FACTURAS.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = ORDENES_PAGO_FACTURAS.REGISTRO WHERE ORDENES_PAGO_FACTURAS.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND ORDENES_PAGO.ANULADO = 0 AND ORDENES_PAGO.REGISTRO = " & CStr(registro) & " AND ISNULL(ORDENES_PAGO.CODIGO_REGIMEN_RETENCION_GANANCIAS, 0) = " & CStr(codigo_regimen_retencion_ganancias) & " AND COMPRAS_FACTURAS.TIPO_COMPROBANTE <> " & CStr(TiposComprobantesCompraENUM.NotaCredito)
        Using DA As New SqlDataAdapter(sSQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            DA.Fill(dt)
        End Using

        SELECT_IMPORTE_PAGOS_NETO_FACTRUA_ORDEN_PAGO_RETENCION_GANANCIAS = 0
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            For Each oRow As DataRow In dt.Rows
                SELECT_IMPORTE_PAGOS_NETO_FACTRUA_ORDEN_PAGO_RETENCION_GANANCIAS += oCOMPRAS_FACTURAS.SELECT_IMPORTE_GRAVADO(oRow(0)) + _
                                                                                    oCOMPRAS_FACTURAS.SELECT_IMPORTE_EXENTO(oRow(0)) + _
                                                                                    oCOMPRAS_FACTURAS.SELECT_IMPORTE_NO_GRAVADO(oRow(0))
            Next oRow
        End Using
    End Function

    ''' <summary>
    ''' Total income tax retained from one document holder in one year and month under one regime.
    ''' It comes from retention rows of non-annulled OrdenPago treasury movements, joined back to
    ''' their orders. Annulment is read from the treasury movement, which UPDATE_ANULAR annuls
    ''' together with the order. ISNULL makes a month with no rows return 0 instead of NULL.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_RETENCION_GANANCIAS_MES(ByVal tipo_documento As TiposDocumentoENUM, ByVal numero_cuit As String, ByVal anio As Int16, ByVal mes As Int16, ByVal codigo_regimen_retencion_ganancias As Integer) As Decimal

        Dim sSQL As String
        sSQL = "SELECT ISNULL(SUM(ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.IMPORTE_RETENIDO), 0) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS INNER JOIN ASIENTOS_TESORERIA ON ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.REGISTRO_CUIT AND ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.REGISTRO INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = ASIENTOS_TESORERIA.REGISTRO_MOVIMIENTO WHERE ASIENTOS_TESORERIA.TIPO_MOVIMIENTO = " & CStr(TiposMovimientosTesoreriaENUM.OrdenPago) & " AND ASIENTOS_TESORERIA.ANULADO = 0 AND ORDENES_PAGO.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND ORDENES_PAGO.TIPO_DOCUMENTO = " & CStr(tipo_documento) & " AND ORDENES_PAGO.NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO AND YEAR(ORDENES_PAGO.FECHA) = " & CStr(anio) & " AND MONTH(ORDENES_PAGO.FECHA) = " & CStr(mes) & " AND ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.CODIGO_REGIMEN = " & CStr(codigo_regimen_retencion_ganancias)
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand(sSQL, cnn)
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_cuit, ""))
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Retention total for one order and regime. SUM over no rows gives NULL, which the code below
    ''' turns into 0.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_RETENCION_GANANCIAS_ORDEN_PAGO(ByVal registro As Integer, ByVal codigo_regimen_retencion_ganancias As Integer) As Decimal
        Dim sSQL As String
        sSQL = "SELECT SUM(ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.IMPORTE_RETENIDO) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS INNER JOIN ASIENTOS_TESORERIA ON ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.REGISTRO_CUIT AND ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.REGISTRO INNER JOIN ORDENES_PAGO ON ORDENES_PAGO.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT AND ORDENES_PAGO.REGISTRO = ASIENTOS_TESORERIA.REGISTRO_MOVIMIENTO WHERE ASIENTOS_TESORERIA.TIPO_MOVIMIENTO = " & CStr(TiposMovimientosTesoreriaENUM.OrdenPago) & " AND ASIENTOS_TESORERIA.ANULADO = 0 AND ORDENES_PAGO.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND ORDENES_PAGO.REGISTRO = " & CStr(registro) & " AND ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS.CODIGO_REGIMEN = " & CStr(codigo_regimen_retencion_ganancias)
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand(sSQL, cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If dr(0) IsNot DBNull.Value Then
                        SELECT_IMPORTE_RETENCION_GANANCIAS_ORDEN_PAGO = dr(0)
                    Else
                        SELECT_IMPORTE_RETENCION_GANANCIAS_ORDEN_PAGO = 0
                    End If
                Else
                    SELECT_IMPORTE_RETENCION_GANANCIAS_ORDEN_PAGO = 0
                End If
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The TINYINT converts implicitly to the enum. The order must exist.
    ''' </summary>
    Public Shared Function SELECT_TIPO_FORMA_EMISION(ByVal registro As Integer) As TiposFormaEmisionOrdenPagoENUM
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_FORMA_EMISION FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                SELECT_TIPO_FORMA_EMISION = dr(0)
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' True when any order of this CUIT names the provider, annulled or not.
    ''' </summary>
    Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND  NUMERO_PROVEEDOR = " & CStr(numero_proveedor), cnn)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Like the other address getters, returns the stored text with NULL as an empty string and
    ''' needs an existing order.
    ''' </summary>
    Public Shared Function SELECT_CALLE(ByVal registro As Integer) As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT CALLE FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                Return dr(0).ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same behavior as SELECT_CALLE, for NUMERO_CASA.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CASA(ByVal registro As Integer) As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_CASA FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                Return dr(0).ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same behavior as SELECT_CALLE, for DPTO.
    ''' </summary>
    Public Shared Function SELECT_DPTO(ByVal registro As Integer) As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT DPTO FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                SELECT_DPTO = dr(0).ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same behavior as SELECT_CALLE, for PISO.
    ''' </summary>
    Public Shared Function SELECT_PISO(ByVal registro As Integer) As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT PISO FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & CStr(registro), cnn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                SELECT_PISO = dr(0).ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A NULL closure reads as 0, the same value UPDATE uses when it rebuilds the treasury
    ''' movement. A missing order returns Nothing, which converts to 0.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CIERRE_CAJA(ByVal registro As Integer) As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT ISNULL(NUMERO_CIERRE_CAJA, 0) FROM ORDENES_PAGO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & CStr(registro), cnn)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Sets the closure on the header, then on the linked treasury movement with local number 0, so
    ''' both carry the same closure. Without such a movement only the header changes. Both steps use
    ''' the caller's transaction.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CIERRE_CAJA(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal numero_cierre_caja As Integer)
        Using cmd As New SqlCommand("UPDATE ORDENES_PAGO SET NUMERO_CIERRE_CAJA = @NUMERO_CIERRE_CAJA, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("SELECT REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosTesoreriaENUM.OrdenPago)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", 0)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
                ' The movement's own registro is what oASIENTOS_TESORERIA expects, not the order's
                ' registro.
                Dim registro_movimiento As Integer = dr("REGISTRO")
                oASIENTOS_TESORERIA.UPDATE_NUMERO_CIERRE_CAJA(trs, 0, registro_movimiento, numero_cierre_caja)
            End If
            dr.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The same two-step update for the cash box: header first, then the treasury movement with
    ''' local number 0, if there is one.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CAJA(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal numero_caja As Int16)
        Using cmd As New SqlCommand("UPDATE ORDENES_PAGO SET NUMERO_CAJA = @NUMERO_CAJA, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("SELECT REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosTesoreriaENUM.OrdenPago)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", 0)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
                Dim registro_movimiento As Integer = dr("REGISTRO")
                oASIENTOS_TESORERIA.UPDATE_NUMERO_CAJA(trs, 0, registro_movimiento, numero_caja)
            End If
            dr.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Parameterised read. The TINYINT converts implicitly to the enum, and a missing order throws
    ''' at dr(0).
    ''' </summary>
    Public Shared Function SELECT_TIPO_MONEDA(ByVal registro As Integer) As TiposMonedaENUM
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_MONEDA FROM ORDENES_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                SELECT_TIPO_MONEDA = dr(0)
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The REAL column comes back through ExecuteScalar and is converted to Decimal. A missing
    ''' order gives 0.
    ''' </summary>
    Public Shared Function SELECT_COTIZACION_MONEDA(ByVal registro As Integer) As Decimal
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COTIZACION_MONEDA FROM ORDENES_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Changes only the accounting code and stamps F_MODI and USUARIO. Unlike the cash box and
    ''' closure updaters, it leaves the treasury movement as it is.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_IMPUTACION(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal codigo_imputacion As String)
        Using cmd As New SqlCommand("UPDATE ORDENES_PAGO SET CODIGO_IMPUTACION = @CODIGO_IMPUTACION, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
