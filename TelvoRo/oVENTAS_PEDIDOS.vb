Imports System.Data.SqlClient

''' <summary>
''' Data access for sales order headers, scoped to the company in mDB.REGISTRO_CUIT. Writes take
''' the caller's SqlTransaction; most reads open their own connection. Int32.MinValue,
''' Int16.MinValue and Date.MinValue stand for NULL in arguments and results.
''' </summary>
Public Class oVENTAS_PEDIDOS

    ''' <summary>
    ''' Builds the listing query text each time it is read, with mDB.REGISTRO_CUIT embedded at
    ''' that moment.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            ' STR gives a right-justified 10-character string and LTRIM removes the spaces.
            ' RIGHT('00000' + ..., 5) then left-pads with zeros. For example, NUMERO1 3 and
            ' NUMERO2 1234 give '00003-00001234'. A value wider than the pad keeps only its
            ' last digits; for example, 123456 becomes '23456'.
            Dim _str_local_reparto As String = "
            SELECT TOP 1 
            RIGHT('00000' + LTRIM(STR(DM_REPARTOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(DM_REPARTOS.NUMERO2)), 8) 
            FROM DM_REPARTOS_PEDIDOS 
            INNER JOIN DM_REPARTOS ON 
            DM_REPARTOS.REGISTRO_CUIT = DM_REPARTOS_PEDIDOS.REGISTRO_CUIT AND 
            DM_REPARTOS.REGISTRO = DM_REPARTOS_PEDIDOS.REGISTRO 
            WHERE 
            DM_REPARTOS_PEDIDOS.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND 
            DM_REPARTOS_PEDIDOS.REGISTRO_PEDIDO = VENTAS_PEDIDOS.REGISTRO
            "
            ' TOP 1 without ORDER BY returns any one matching delivery date when an order
            ' belongs to several deliveries. The result is NULL when the order has no
            ' delivery.
            Dim _fecha_reparto As String = "
            SELECT TOP 1 
            FECHA 
            FROM DM_REPARTOS_PEDIDOS 
            INNER JOIN DM_REPARTOS ON 
            DM_REPARTOS.REGISTRO_CUIT = DM_REPARTOS_PEDIDOS.REGISTRO_CUIT AND 
            DM_REPARTOS.REGISTRO = DM_REPARTOS_PEDIDOS.REGISTRO 
            WHERE 
            DM_REPARTOS_PEDIDOS.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND 
            DM_REPARTOS_PEDIDOS.REGISTRO_PEDIDO = VENTAS_PEDIDOS.REGISTRO
            "
            ' The company and BORRADO = 0 filters are applied before the joins. The derived
            ' table keeps the name VENTAS_PEDIDOS so that the correlated subqueries bind to
            ' it. Rows whose BORRADO is NULL are also excluded, because NULL = 0 is not true.
            Dim _str_ventas_pedidos As String = "
            SELECT * 
            FROM VENTAS_PEDIDOS 
            WHERE 
            REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND 
            BORRADO = 0
            "
            ' The invoice is linked through VENTAS_FACTURAS.REGISTRO_PRESUPUESTO, matched
            ' against the order's REGISTRO. If the voucher type has no TIPOS_COMPROBANTE row,
            ' DESCRIPCION_CORTA is NULL and so is the whole NUMERO_FACTURA.
            Dim _str_facturas As String = "
            SELECT TOP 1 
            TIPOS_COMPROBANTE.DESCRIPCION_CORTA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO1)), 5) + ' - ' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO2)), 8) 
            FROM VENTAS_FACTURAS 
            LEFT JOIN TIPOS_COMPROBANTE ON TIPOS_COMPROBANTE.TIPO = VENTAS_FACTURAS.TIPO_COMPROBANTE 
            WHERE 
            VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND 
            VENTAS_FACTURAS.REGISTRO_PRESUPUESTO = VENTAS_PEDIDOS.REGISTRO
            "
            ' Listing query for the current company. CLAVE_UNICA is the three-digit local
            ' followed by the registro; for example, NUMERO_LOCAL 7 and REGISTRO 152 give
            ' '007152'. NUMERO_DISPOSITIVO_PREVENTA pads the device to four digits; for
            ' example, device 12 and preventa 345 give '0012-345'. Each part of TEXTO_BUSCAR
            ' is wrapped in ISNULL, so a NULL part counts as empty text.
            Dim _sql As String = "
            SELECT 
            VENTAS_PEDIDOS.*, 
            RIGHT('000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO_LOCAL)), 3) + LTRIM(STR(VENTAS_PEDIDOS.REGISTRO)) AS CLAVE_UNICA, 
            ISNULL(LTRIM(STR(VENTAS_PEDIDOS.NUMERO_CLIENTE)), '') + ISNULL(VENTAS_PEDIDOS.NOMBRE, '') + ISNULL(VENTAS_PEDIDOS.DESCRIPCION, '') + ISNULL(VENTAS_PEDIDOS.NUMERO_DOCUMENTO, '') + ISNULL(VENTAS_PEDIDOS.DESCRIPCION, '') + ISNULL(TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION, '') + ISNULL(TIPOS_CONDICION_VENTA.DESCRIPCION, '') + ISNULL(RIGHT('00000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO1)), 5), '') + ISNULL(RIGHT('00000000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO2)), 8), '') AS TEXTO_BUSCAR, 
            RIGHT('0000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO_DISPOSITIVO)), 4) + '-' + CONVERT(NVARCHAR, VENTAS_PEDIDOS.NUMERO_PREVENTA) AS NUMERO_DISPOSITIVO_PREVENTA,
            TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, 
            TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, 
            TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, 
            TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, 
            TABLA_VENDEDORES.NOMBRE AS NOMBRE_VENDEDOR, 
            DM_TABLA_LOCALES_REPARTO.DESCRIPCION AS DESCRIPCION_LOCAL_REPARTO, 
            DM_TABLA_LOCALES_REPARTO.NUMERO_RUTA,
            DM_TABLA_RUTAS.DESCRIPCION AS DESCRIPCION_RUTA,
            (" & _str_local_reparto & ") AS NUMERO_REPARTO, 
            (" & _fecha_reparto & ") AS FECHA_REPARTO,
            (" & _str_facturas & ") AS NUMERO_FACTURA 
            FROM (" & _str_ventas_pedidos & ") AS VENTAS_PEDIDOS
            LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = VENTAS_PEDIDOS.TIPO_DOCUMENTO 
            LEFT JOIN TIPOS_CONDICION_IVA_CLIENTES ON TIPOS_CONDICION_IVA_CLIENTES.TIPO = VENTAS_PEDIDOS.CONDICION_IVA 
            LEFT JOIN TIPOS_CONDICION_VENTA ON TIPOS_CONDICION_VENTA.TIPO = VENTAS_PEDIDOS.CONDICION_VENTA 
            LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = VENTAS_PEDIDOS.CODIGO_PROVINCIA 
            LEFT JOIN TABLA_VENDEDORES ON TABLA_VENDEDORES.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND TABLA_VENDEDORES.NUMERO = VENTAS_PEDIDOS.NUMERO_VENDEDOR
            LEFT JOIN DM_TABLA_LOCALES_REPARTO ON DM_TABLA_LOCALES_REPARTO.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND DM_TABLA_LOCALES_REPARTO.NUMERO = VENTAS_PEDIDOS.NUMERO_LOCAL_REPARTO
            LEFT JOIN DM_TABLA_RUTAS ON DM_TABLA_RUTAS.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND DM_TABLA_RUTAS.NUMERO = DM_TABLA_LOCALES_REPARTO.NUMERO_RUTA
            LEFT JOIN APP_PREVENTAS ON APP_PREVENTAS.REGISTRO_CUIT = VENTAS_PEDIDOS.REGISTRO_CUIT AND APP_PREVENTAS.NUMERO_DISPOSITIVO = VENTAS_PEDIDOS.NUMERO_DISPOSITIVO AND APP_PREVENTAS.NUMERO_PREVENTA = VENTAS_PEDIDOS.NUMERO_PREVENTA
            "

            ' The text is rebuilt on every Get, so a change to mDB.REGISTRO_CUIT is picked up on
            ' the next read, and the company id travels as a literal inside the string, so the
            ' result runs with no parameters to add. Every lookup is a LEFT JOIN, so an order with
            ' a missing vendor, province or route still appears with NULL in those columns, while
            ' a lookup that matches several rows repeats the order row. The text ends after the
            ' last join and has no ORDER BY, so the row order is not defined by this query.
            Return _sql
        End Get
    End Property


#Region "Create"

    ''' <summary>
    ''' Creates the VENTAS_PEDIDOS table and its secondary indexes through the caller's transaction.
    ''' It is meant to run once per database: CREATE TABLE raises a SqlException when the table
    ''' already exists, and the caller's transaction is then left for the caller to roll back. No
    ''' data is written here, and no other method in the class checks that the table exists before
    ''' using it.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' The primary key makes NUMERO_LOCAL effectively NOT NULL even though the column list
        ' does not say so. Money amounts are MONEY, while PORCENTAJE_DESCUENTO and
        ' COTIZACION_MONEDA are REAL, so those two hold approximate values.
        Dim _Sql As String = "CREATE TABLE VENTAS_PEDIDOS (
                           REGISTRO_CUIT INT Not NULL, 
                           NUMERO_LOCAL TINYINT, 
                           REGISTRO INTEGER NOT NULL, 
                           CONDICION_IVA_EMPRESA TINYINT, 
                           FECHA DATE, 
                           NUMERO1 INT, 
                           NUMERO2 INT, 
                           NUMERO_CLIENTE INT,
                           NOMBRE NVARCHAR(50), 
                           TIPO_DOCUMENTO SMALLINT,
                           NUMERO_DOCUMENTO NVARCHAR(15), 
                           CONDICION_IVA TINYINT,
                           CALLE NVARCHAR(50), 
                           NUMERO_CASA NVARCHAR(6),
                           PISO NVARCHAR(5), 
                           DPTO NVARCHAR(5),
                           LOCALIDAD NVARCHAR(50), 
                           CP NVARCHAR(5),
                           CODIGO_PROVINCIA SMALLINT, 
                           MAIL NVARCHAR(255),
                           CONDICION_VENTA TINYINT, 
                           CODIGO_LISTA_PRECIOS Int,
                           FECHA_VIGENCIA Date, 
                           PORCENTAJE_DESCUENTO REAL,
                           IMPORTE_DESCUENTO MONEY, 
                           IMPORTE_GRAVADO MONEY,
                           IMPORTE_EXENTO MONEY, 
                           IMPORTE_NO_GRAVADO MONEY,
                           IMPORTE_IVA MONEY, 
                           IMPORTE_PERCEPCION_IVA MONEY,
                           IMPORTE_PERCEPCION_IIBB MONEY, 
                           IMPORTE_PERCEPCION_MUNICIPAL MONEY,
                           IMPORTE_IMPUESTOS_INTERNOS MONEY, 
                           IMPORTE_IMPUESTO_ICLYGN MONEY,
                           IMPORTE_IMPUESTO_TH MONEY, 
                           IMPORTE_TOTAL MONEY,
                           TIPO_MONEDA TINYINT, 
                           COTIZACION_MONEDA REAL, 
                           CODIGO_PERCEPCION_IVA SMALLINT, 
                           CODIGO_PERCEPCION_IIBB SMALLINT,
                           CODIGO_PERCEPCION_MUNICIPAL SMALLINT, 
                           DESCRIPCION NVARCHAR(512),
                           NUMERO_VENDEDOR SMALLINT,
                           FECHA_VENCIMIENTO DATETIME,
                           NUMERO_LOCAL_REPARTO INTEGER, 
                           RENGLON_EVENTO SMALLINT, 
                           ESTADO_REPARTO TINYINT, 
                           NUMERO_DISPOSITIVO INT,
                           NUMERO_PREVENTA BIGINT,
                           FECHA_MAIL DATETIME,
                           ANULADO BIT, 
                           FECHA_ANULADO DATETIME,
                           F_ALTA DATETIME, 
                           F_MODI DateTime,
                           USUARIO NVARCHAR(30), 
                           BORRADO BIT,
                           F_BORR DATETIME,
                           FLAG_ARCHIVAR BIT, 
                           NUMERO_TRANSMISION INT, 
                           CONSTRAINT PK_VENTAS_PEDIDOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"

        ' The table and every index are created inside the caller's transaction, so a failure
        ' on any index rolls back the table as well.
        Using _Cmd As New SqlCommand(_Sql, trs.Connection, trs)
            ' The table must exist before the CREATE INDEX statements below can refer to it, so
            ' this statement runs first, and a failure here stops the method before any index is
            ' attempted.
            _Cmd.ExecuteNonQuery()
        End Using

        ' Every index leads with REGISTRO_CUIT because all queries in this class filter by the
        ' current company first.
        Using _Cmd As New SqlCommand("CREATE INDEX IX_VENTAS_PEDIDOS_TIPO_DOCUMENTO_NUMERO_DOCUMENTO ON VENTAS_PEDIDOS (REGISTRO_CUIT, TIPO_DOCUMENTO, NUMERO_DOCUMENTO)", trs.Connection, trs)
            ' The column order (company, document type, document number) matches the filter used
            ' by SELECT_NOMBRE(tipo_documento, numero_documento), which looks up the latest name
            ' given for a document.
            _Cmd.ExecuteNonQuery()
        End Using

        Using _Cmd As New SqlCommand("CREATE INDEX IX_VENTAS_PEDIDOS_FECHA ON VENTAS_PEDIDOS (REGISTRO_CUIT, FECHA)", trs.Connection, trs)
            ' Orders rows by company and then by order date. EXISTE and SELECT_REGISTRO filter on
            ' the company and on the year of FECHA.
            _Cmd.ExecuteNonQuery()
        End Using

        Using _Cmd As New SqlCommand("CREATE INDEX IX_VENTAS_PEDIDOS_NUMERO_CLIENTE ON VENTAS_PEDIDOS (REGISTRO_CUIT, NUMERO_CLIENTE)", trs.Connection, trs)
            ' Matches the company plus client filter in EXISTE_CLIENTE, which counts the orders
            ' that reference a client number.
            _Cmd.ExecuteNonQuery()
        End Using

        Using _Cmd As New SqlCommand("CREATE INDEX IX_VENTAS_PEDIDOS_FLAG_ARCHIVAR ON VENTAS_PEDIDOS (REGISTRO_CUIT, FLAG_ARCHIVAR)", trs.Connection, trs)
            ' Indexes the flag that INSERT and UPDATE set to 1 on each write. If this last
            ' statement fails, the caller's rollback also removes the table and the earlier
            ' indexes.
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region "Insert/Update"

    ''' <summary>
    ''' Inserts an order header, then its items and taxes, and returns the registro used. The
    ''' caller owns the transaction and must commit or roll it back.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlTransaction, ByVal fecha As Date, ByVal Numero1 As Integer, ByVal numero2 As Integer, ByVal numero_cliente As Object,
                                  ByVal condicion_iva As TiposCondicionIVAClientesENUM, ByVal tipo_documento As Int16, ByVal numero_documento As String, ByVal nombre As String, ByVal calle As String, ByVal numero_casa As String, ByVal piso As String, ByVal dpto As String,
                                  ByVal localidad As String, ByVal cp As String, ByVal codigo_provincia As Object, ByVal mail As String, ByVal condicion_venta As TiposCondicionVentaENUM, ByVal codigo_lista_precios As Int32, ByVal fecha_vigencia As Date,
                                  ByVal porcentaje_descuento As Decimal, ByVal importe_descuento As Decimal, ByVal importe_gravado As Decimal, ByVal importe_exento As Decimal,
                                  ByVal importe_no_gravado As Decimal, ByVal importe_iva As Decimal, ByVal importe_impuestos_internos As Decimal, ByVal importe_impuesto_iclygn As Decimal, ByVal importe_impuesto_th As Decimal, ByVal importe_percepcion_iva As Decimal,
                                  ByVal importe_percepcion_iibb As Decimal, ByVal importe_percepcion_municipal As Decimal, ByVal importe_total As Decimal, ByVal tipo_moneda As TiposMonedaENUM, ByVal cotizacion_moneda As Decimal, ByVal descripcion As String, ByVal numero_vendedor As Integer,
                                  ByVal fecha_vencimiento As Date, ByVal numero_dispositivo As Int32, ByVal numero_preventa As Int64, ByVal numero_local_reparto As Int32, ByVal anulado As Boolean, ByVal dsVENTAS_PEDIDOS As DataSetVENTAS_PEDIDOS, Optional ByVal registro As Object = Nothing) As Integer

        ' When no registro is passed, the next one is MAX(REGISTRO) + 1 within this company
        ' and NUMERO_LOCAL, read inside the caller's transaction. For example, a highest
        ' existing value of 41 gives 42. MAX over no rows still returns one row holding NULL,
        ' so a local with no orders starts at 1. The read locks the range until trs ends, so two
        ' transactions cannot obtain the same value.
        If registro Is Nothing Then
            ' The count is taken per company and per mDB.P_NUMERO_LOCAL, the same local that the
            ' insert below writes, so each local keeps its own sequence. BORRADO is not filtered,
            ' so a soft-deleted order still holds its number and that registro is not handed out
            ' again.
            Using _Cmd As New SqlCommand("SELECT MAX(REGISTRO) FROM VENTAS_PEDIDOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)

                ' On a connection without multiple active result sets only one reader may be open
                ' at a time, so this reader must be closed before the TABLA_CUITS query runs on
                ' the same trs.Connection.
                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader

                ' An aggregate with no GROUP BY returns one row, so Read succeeds here. The Else
                ' branch is reached only if no row comes back.
                If _Dr.Read Then
                    ' The IsDBNull test tells a local that already has orders apart from one that
                    ' has none. For example, a local with orders up to 9 gets 10, and a new local
                    ' gets 1.
                    If Not IsDBNull(_Dr(0)) Then
                        ' CInt is needed because the reader yields the value as Object, and
                        ' registro must carry an integer into the @REGISTRO parameter and the
                        ' child inserts.
                        registro = CInt(_Dr(0)) + 1
                    Else
                        ' MAX gave NULL because this company and local have no orders yet, so
                        ' numbering starts at 1.
                        registro = 1
                    End If
                Else
                    ' Gives the same starting value as the NULL case, so both paths start the
                    ' local at 1.
                    registro = 1
                End If

                ' Closing the reader frees trs.Connection for the next command. The UPDLOCK and
                ' HOLDLOCK taken by the read stay in place until trs ends.
                _Dr.Close()
            End Using
        End If

        ' Holds the company's VAT condition at the moment of the insert. It is stored in
        ' CONDICION_IVA_EMPRESA, so the order keeps that value until UPDATE reads it again.
        Dim _CondicionIva As TiposCondicionIvaEmpresasENUM
        ' TABLA_CUITS is matched on its REGISTRO column against the company id. The query runs
        ' inside trs, so it sees changes that this transaction has made but not yet committed.
        Using _Cmd As New SqlCommand("SELECT CONDICION_IVA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO_CUIT", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)

            ' ExecuteScalar returns Nothing when TABLA_CUITS has no row for the company, and
            ' that converts to the enum's zero value. A row whose CONDICION_IVA is NULL
            ' returns DBNull instead, and the conversion throws InvalidCastException.
            _CondicionIva = _Cmd.ExecuteScalar()
        End Using

        ' The column list and the VALUES list must stay in the same order and length.
        ' CODIGO_PERCEPCION_IVA, CODIGO_PERCEPCION_IIBB, CODIGO_PERCEPCION_MUNICIPAL, F_MODI,
        ' FECHA_MAIL, FECHA_ANULADO, RENGLON_EVENTO and NUMERO_TRANSMISION are left out, so with
        ' the table as CREATE defines it they start as NULL.
        Dim _Sql As String = "INSERT INTO VENTAS_PEDIDOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, CONDICION_IVA_EMPRESA, FECHA, NUMERO1, NUMERO2, NUMERO_CLIENTE, CONDICION_IVA, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, CALLE, NUMERO_CASA, PISO, DPTO, LOCALIDAD, CP, CODIGO_PROVINCIA, MAIL, CONDICION_VENTA, CODIGO_LISTA_PRECIOS, FECHA_VIGENCIA, PORCENTAJE_DESCUENTO, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_PERCEPCION_IVA, IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_TOTAL, TIPO_MONEDA, COTIZACION_MONEDA, DESCRIPCION, NUMERO_VENDEDOR, FECHA_VENCIMIENTO, NUMERO_DISPOSITIVO, NUMERO_PREVENTA, NUMERO_LOCAL_REPARTO, ESTADO_REPARTO, ANULADO, F_ALTA, USUARIO, BORRADO, F_BORR, FLAG_ARCHIVAR) " &
                                 "VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @CONDICION_IVA_EMPRESA, @FECHA, @NUMERO1, @NUMERO2, @NUMERO_CLIENTE, @CONDICION_IVA, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NOMBRE, @CALLE, @NUMERO_CASA, @PISO, @DPTO, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @MAIL, @CONDICION_VENTA, @CODIGO_LISTA_PRECIOS, @FECHA_VIGENCIA, @PORCENTAJE_DESCUENTO, @IMPORTE_DESCUENTO, @IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_PERCEPCION_IVA, @IMPORTE_PERCEPCION_IIBB, @IMPORTE_PERCEPCION_MUNICIPAL, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, @IMPORTE_TOTAL, @TIPO_MONEDA, @COTIZACION_MONEDA, @DESCRIPCION, @NUMERO_VENDEDOR, @FECHA_VENCIMIENTO, @NUMERO_DISPOSITIVO, @NUMERO_PREVENTA, @NUMERO_LOCAL_REPARTO, @ESTADO_REPARTO, @ANULADO, @F_ALTA, @USUARIO, @BORRADO, @F_BORR, @FLAG_ARCHIVAR)"

        ' Runs on the caller's connection and transaction. When the insert fails, the number
        ' reserved above is not used, and the caller's rollback releases it.
        Using _Cmd As New SqlCommand(_Sql, trs.Connection, trs)

            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            ' NUMERO_LOCAL comes from mDB.P_NUMERO_LOCAL and not from an argument, so INSERT
            ' writes to the current local only. The item and tax inserts below receive the same
            ' value, so the header and its child rows share one key.
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            ' registro is an Object: either the Integer computed above or the caller's value.
            ' AddWithValue infers the parameter type from the runtime type of that value.
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            _Cmd.Parameters.AddWithValue("@CONDICION_IVA_EMPRESA", _CondicionIva)
            ' FECHA is a DATE column, so the server drops any time of day. Unlike fecha_vigencia,
            ' this value is not checked for Date.MinValue, and AddWithValue sends a Date as SQL
            ' datetime, whose range starts in 1753, so Date.MinValue here makes the command fail.
            _Cmd.Parameters.AddWithValue("@FECHA", fecha)
            ' NUMERO1 and NUMERO2 are written as given. INSERT does not call EXISTE, so a pair
            ' already used in the same year is stored again without complaint.
            _Cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
            _Cmd.Parameters.AddWithValue("@NUMERO2", numero2)

            ' Nothing, DBNull and Int32.MinValue all mean "no client" and are stored as NULL.
            ' Any other value must be convertible by CInt, or this line throws before the
            ' insert runs.
            If numero_cliente IsNot Nothing AndAlso numero_cliente IsNot DBNull.Value AndAlso CInt(numero_cliente) <> Int32.MinValue Then
                ' The original object is passed on, not the CInt result, so the parameter type
                ' follows whatever the caller supplied, such as an Integer or a boxed Long.
                _Cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If

            ' The client's VAT condition is stored as passed. It is kept apart from
            ' CONDICION_IVA_EMPRESA, which comes from TABLA_CUITS.
            _Cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)

            ' tipo_documento is written in every case, including 99, where only the number below
            ' is replaced by NULL.
            _Cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)

            ' For tipo_documento 99 the document number is always stored as NULL, whatever
            ' numero_documento holds. UPDATE applies the same rule, so both paths stay
            ' consistent.
            If tipo_documento <> 99 Then
                ' The string is passed unchanged. A Nothing string leaves the parameter with no
                ' value, and SqlClient then rejects the command as missing a parameter. An empty
                ' string is stored as an empty string, not as NULL.
                _Cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If

            ' NOMBRE is NVARCHAR(50), so a longer name makes the server reject the whole insert
            ' with a truncation error rather than shortening it. The same holds for each address
            ' field below at its own column width.
            _Cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            _Cmd.Parameters.AddWithValue("@CALLE", calle)
            _Cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            _Cmd.Parameters.AddWithValue("@PISO", piso)
            _Cmd.Parameters.AddWithValue("@DPTO", dpto)
            _Cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            ' CP is NVARCHAR(5), so a postal code longer than five characters fails the insert.
            _Cmd.Parameters.AddWithValue("@CP", cp)

            ' Same rule as numero_cliente, using the Int16.MinValue sentinel, because
            ' CODIGO_PROVINCIA is SMALLINT.
            If codigo_provincia IsNot Nothing AndAlso codigo_provincia IsNot DBNull.Value AndAlso CShort(codigo_provincia) <> Int16.MinValue Then
                ' As with the client number, the caller's object is stored and not the converted
                ' Short. A value outside the Int16 range makes CShort throw before this line is
                ' reached.
                _Cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                _Cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If

            ' MAIL is written as given. FECHA_MAIL is not part of this insert and stays NULL until
            ' UPDATE_FECHA_MAIL sets it.
            _Cmd.Parameters.AddWithValue("@MAIL", mail)

            ' The sale condition is stored as passed, with no sentinel check, so each order
            ' carries a condition.
            _Cmd.Parameters.AddWithValue("@CONDICION_VENTA", condicion_venta)


            ' Unlike most numeric arguments, codigo_lista_precios has no sentinel check, so
            ' Int32.MinValue is stored as that number and not as NULL.
            _Cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)

            ' Comparing a Date with Nothing tests for Date.MinValue (0001-01-01), which is
            ' stored as NULL rather than as a real date.
            If fecha_vigencia <> Nothing Then
                ' The NULL mapping also avoids a failure, because AddWithValue sends a Date as SQL
                ' datetime, and Date.MinValue lies outside that type's range.
                _Cmd.Parameters.AddWithValue("@FECHA_VIGENCIA", fecha_vigencia)
            Else
                _Cmd.Parameters.AddWithValue("@FECHA_VIGENCIA", DBNull.Value)
            End If

            ' The Decimal goes into a REAL column, so reading it back may not return exactly the
            ' same Decimal. For example, a discount of 10.1 can come back as a nearby binary
            ' fraction.
            _Cmd.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            ' The amounts go into MONEY columns, which keep four decimal places, so a Decimal with
            ' more places is rounded by the server.
            _Cmd.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento)
            _Cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado)
            _Cmd.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento)
            _Cmd.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado)
            _Cmd.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva)
            _Cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA", importe_percepcion_iva)
            _Cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IIBB", importe_percepcion_iibb)
            _Cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_MUNICIPAL", importe_percepcion_municipal)
            _Cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos)
            _Cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn)
            _Cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th)
            ' IMPORTE_TOTAL is stored as passed. Nothing here checks it against the sum of the
            ' other amounts.
            _Cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            _Cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            ' The exchange rate goes into a REAL column like the discount percentage, so it is
            ' stored as an approximate value.
            _Cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            ' DESCRIPCION is NVARCHAR(512). A longer text fails the insert, and a Nothing string
            ' leaves the parameter without a value.
            _Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)

            ' NUMERO_VENDEDOR is SMALLINT, so any value other than the sentinel must fit in
            ' -32768..32767, or the server rejects the insert with a conversion overflow.
            If numero_vendedor <> Integer.MinValue Then
                _Cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If

            ' FECHA_VENCIMIENTO is DATETIME, so unlike FECHA it keeps the time of day.
            ' Date.MinValue becomes NULL for the same range reason as fecha_vigencia.
            If fecha_vencimiento <> Nothing Then
                _Cmd.Parameters.AddWithValue("@FECHA_VENCIMIENTO", fecha_vencimiento)
            Else
                _Cmd.Parameters.AddWithValue("@FECHA_VENCIMIENTO", DBNull.Value)
            End If

            ' NUMERO_DISPOSITIVO and NUMERO_PREVENTA are written or cleared together. When the
            ' device is the Int32.MinValue sentinel, any numero_preventa passed is discarded.
            If numero_dispositivo <> Int32.MinValue Then
                ' numero_preventa is Int64 and goes into a BIGINT column. EXISTE_APP_PREVENTAS
                ' checks this pair per company, but INSERT does not call it.
                _Cmd.Parameters.AddWithValue("@NUMERO_DISPOSITIVO", numero_dispositivo)
                _Cmd.Parameters.AddWithValue("@NUMERO_PREVENTA", numero_preventa)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_DISPOSITIVO", DBNull.Value)
                _Cmd.Parameters.AddWithValue("@NUMERO_PREVENTA", DBNull.Value)
            End If

            ' NUMERO_LOCAL_REPARTO feeds the listing's joins to the delivery point and its route.
            ' NULL leaves those lookup columns NULL.
            If numero_local_reparto <> Int32.MinValue Then
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REPARTO", numero_local_reparto)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REPARTO", DBNull.Value)
            End If

            ' Every new order starts in the Pendiente delivery state regardless of the
            ' arguments.
            _Cmd.Parameters.AddWithValue("@ESTADO_REPARTO", TiposEstadoRepartoPedidosENUM.Pendiente)
            ' anulado is stored as given, but FECHA_ANULADO is not written, so an order inserted
            ' with anulado True has ANULADO 1 and no FECHA_ANULADO. Only UPDATE_ANULAR sets that
            ' date.
            _Cmd.Parameters.AddWithValue("@ANULADO", anulado)
            ' F_ALTA takes the clock of the machine running this code, not the server time.
            _Cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            _Cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            ' BORRADO starts at 0, which the listing query requires for the row to show. Only
            ' UPDATE_BORRADO sets it to 1.
            _Cmd.Parameters.AddWithValue("@BORRADO", False)
            _Cmd.Parameters.AddWithValue("@F_BORR", DBNull.Value)
            ' Every insert and full update sets FLAG_ARCHIVAR to 1.
            ' IX_VENTAS_PEDIDOS_FLAG_ARCHIVAR indexes this flag per company.
            _Cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)

            ' A passed-in registro that is already used in this company and local violates the
            ' primary key, and the insert throws before any item or tax row is written.
            _Cmd.ExecuteNonQuery()

        End Using

        ' Items and taxes are written after the header, using the same NUMERO_LOCAL and
        ' registro, so the header row must be inserted first.
        If dsVENTAS_PEDIDOS.VENTAS_PEDIDOS_ITEMS IsNot Nothing Then
            ' The dataset argument itself must not be Nothing, since its tables are read here.
            ' Items are written under mDB.P_NUMERO_LOCAL and the same registro, which keeps them
            ' on the same key as the header above.
            Call oVENTAS_PEDIDOS_ITEMS.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsVENTAS_PEDIDOS)
        End If

        If dsVENTAS_PEDIDOS.VENTAS_PEDIDOS_IMPUESTOS IsNot Nothing Then
            ' Taxes follow the items on the same transaction, so if this insert fails, the
            ' caller's rollback also removes the header and the items.
            Call oVENTAS_PEDIDOS_IMPUESTOS.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsVENTAS_PEDIDOS)
        End If

        ' registro is an Object, either computed above or passed in, and is converted to
        ' Integer on return. Callers use this value to address the new order, so a passed-in
        ' registro must be a valid Int32.
        Return registro

    End Function

    ''' <summary>
    ''' Rewrites an existing order identified by company, numero_local and registro, then
    ''' replaces its items and, if given, its taxes.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal fecha As Date, ByVal Numero1 As Integer, ByVal numero2 As Integer, ByVal numero_cliente As Integer, ByVal condicion_iva As TiposCondicionIVAClientesENUM, ByVal tipo_documento As Int16, ByVal numero_documento As String, ByVal nombre As String, ByVal calle As String, ByVal numero_casa As String, ByVal piso As String, ByVal dpto As String,
                             ByVal localidad As String, ByVal cp As String, ByVal codigo_provincia As Int16, ByVal mail As String, ByVal tipo_condicion_venta As TiposCondicionVentaENUM, ByVal codigo_lista_precios As Int32, ByVal fecha_vigencia As Date, ByVal porcentaje_descuento As Decimal, ByVal importe_descuento As Decimal, ByVal importe_gravado As Decimal, ByVal importe_exento As Decimal, ByVal importe_no_gravado As Decimal,
                             ByVal importe_iva As Decimal, ByVal importe_impuestos_internos As Decimal, ByVal importe_impuesto_iclygn As Decimal, ByVal importe_impuesto_th As Decimal, ByVal importe_percepcion_iva As Decimal, ByVal importe_percepcion_iibb As Decimal, ByVal importe_percepcion_municipal As Decimal, ByVal importe_total As Decimal, ByVal tipo_moneda As TiposMonedaENUM, ByVal cotizacion_moneda As Decimal, ByVal descripcion As String, ByVal numero_vendedor As Integer,
                             ByVal fecha_vencimiento As Date, ByVal numero_dispositivo As Int32, ByVal numero_preventa As Int64, ByVal numero_local_reparto As Int32, ByVal anulado As Boolean, ByVal dsVENTAS_PEDIDOS As DataSetVENTAS_PEDIDOS)

        ' Full rewrite of the header row. F_ALTA is left as it was, while F_MODI and USUARIO
        ' take the current time and user. ESTADO_REPARTO goes back to Pendiente on every call.
        Dim _Sql As String = "UPDATE VENTAS_PEDIDOS SET FECHA = @FECHA, CONDICION_IVA_EMPRESA = @CONDICION_IVA_EMPRESA, NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2, " &
                             "NUMERO_CLIENTE = @NUMERO_CLIENTE, CONDICION_IVA = @CONDICION_IVA, TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " &
                             "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, NOMBRE = @NOMBRE, CALLE = @CALLE, NUMERO_CASA = @NUMERO_CASA, " &
                             "PISO = @PISO, DPTO = @DPTO, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, " &
                             "CONDICION_VENTA = @CONDICION_VENTA, CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS, FECHA_VIGENCIA = @FECHA_VIGENCIA, " &
                             "MAIL = @MAIL, PORCENTAJE_DESCUENTO = @PORCENTAJE_DESCUENTO, IMPORTE_DESCUENTO = @IMPORTE_DESCUENTO, " &
                             "IMPORTE_GRAVADO = @IMPORTE_GRAVADO, IMPORTE_EXENTO = @IMPORTE_EXENTO, IMPORTE_NO_GRAVADO = @IMPORTE_NO_GRAVADO, " &
                             "IMPORTE_IVA = @IMPORTE_IVA, IMPORTE_PERCEPCION_IVA = @IMPORTE_PERCEPCION_IVA, IMPORTE_PERCEPCION_IIBB = @IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL = @IMPORTE_PERCEPCION_MUNICIPAL, " &
                             "IMPORTE_IMPUESTOS_INTERNOS = @IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN = @IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH = @IMPORTE_IMPUESTO_TH, IMPORTE_TOTAL = @IMPORTE_TOTAL, " &
                             "TIPO_MONEDA = @TIPO_MONEDA, COTIZACION_MONEDA = @COTIZACION_MONEDA, DESCRIPCION = @DESCRIPCION, " &
                             "NUMERO_VENDEDOR = @NUMERO_VENDEDOR, FECHA_VENCIMIENTO = @FECHA_VENCIMIENTO, NUMERO_DISPOSITIVO = @NUMERO_DISPOSITIVO, " &
                             "NUMERO_PREVENTA = @NUMERO_PREVENTA, NUMERO_LOCAL_REPARTO = @NUMERO_LOCAL_REPARTO, ESTADO_REPARTO = @ESTADO_REPARTO, " &
                             "ANULADO = @ANULADO, F_MODI = @F_MODI, USUARIO = @USUARIO, FLAG_ARCHIVAR = @FLAG_ARCHIVAR " &
                             "WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro

        ' The key goes into the WHERE text by concatenation, not through parameters, while every
        ' SET value is a parameter. numero_local and registro are numeric types, so the text holds
        ' only their digits.
        Using _Cmd As New SqlCommand(_Sql, trs.Connection, trs)

            ' FECHA goes into the DATE column like in INSERT. There is no Date.MinValue guard, so
            ' that value fails the datetime range of the parameter.
            _Cmd.Parameters.AddWithValue("@FECHA", fecha)
            ' The company's VAT condition is read again on every update instead of keeping the
            ' value stored at insert.
            _Cmd.Parameters.AddWithValue("@CONDICION_IVA_EMPRESA", oTABLA_CUITS.SELECT_CONDICION_IVA(mDB.REGISTRO_CUIT))
            ' NUMERO1 and NUMERO2 are rewritten with no check against EXISTE, as in INSERT.
            _Cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
            _Cmd.Parameters.AddWithValue("@NUMERO2", numero2)

            ' Here numero_client is a plain Integer, not an Object as in INSERT, so Int32.MinValue
            ' is the only way to store NULL. A value read back with SELECT_NUMERO_CLIENTE can be
            ' passed in unchanged.
            If numero_cliente <> Int32.MinValue Then
                _Cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If


            ' The client's VAT condition is rewritten from the argument. SELECT_CONDICION_IVA
            ' reads this column back.
            _Cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)

            _Cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)

            ' Same rule as INSERT: document type 99 clears the stored document number, even if one
            ' was saved earlier.
            If tipo_documento <> 99 Then
                _Cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If

            ' Name and address fields are overwritten with the arguments, so an empty string
            ' clears a field and a Nothing string makes the command fail for a missing parameter
            ' value.
            _Cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            _Cmd.Parameters.AddWithValue("@CALLE", calle)
            _Cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            _Cmd.Parameters.AddWithValue("@PISO", piso)
            _Cmd.Parameters.AddWithValue("@DPTO", dpto)
            _Cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            _Cmd.Parameters.AddWithValue("@CP", cp)

            ' codigo_provincia is an Int16 here rather than an Object, so only Int16.MinValue maps
            ' to NULL.
            If codigo_provincia <> Int16.MinValue Then
                _Cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                _Cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If

            ' The argument is named tipo_condicion_venta here but fills the same CONDICION_VENTA
            ' column as INSERT's condicion_venta.
            _Cmd.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)
            ' As in INSERT, the price list code has no sentinel, so whatever number is passed is
            ' stored.
            _Cmd.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
            ' Date.MinValue is stored as NULL, as in INSERT.
            If fecha_vigencia <> Nothing Then
                _Cmd.Parameters.AddWithValue("@FECHA_VIGENCIA", fecha_vigencia)
            Else
                _Cmd.Parameters.AddWithValue("@FECHA_VIGENCIA", DBNull.Value)
            End If


            ' MAIL is rewritten here as well, while FECHA_MAIL keeps whatever UPDATE_FECHA_MAIL
            ' stored earlier.
            _Cmd.Parameters.AddWithValue("@MAIL", mail)
            ' The percentage again lands in a REAL column, and the amounts that follow go into
            ' MONEY columns, rounded to four decimal places.
            _Cmd.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            _Cmd.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento)
            _Cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado)
            _Cmd.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento)
            _Cmd.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado)
            _Cmd.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva)
            _Cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA", importe_percepcion_iva)
            _Cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IIBB", importe_percepcion_iibb)
            _Cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_MUNICIPAL", importe_percepcion_municipal)
            _Cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos)
            _Cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn)
            _Cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th)
            ' The total is stored as given. UPDATE_IMPORTE_TOTAL can later change it alone,
            ' without touching these component amounts.
            _Cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            _Cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            ' The exchange rate lands in the REAL column, as in INSERT.
            _Cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            _Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)

            ' SMALLINT column: a vendor number outside the Int16 range, other than the sentinel,
            ' makes the server reject the update.
            If numero_vendedor <> Integer.MinValue Then
                _Cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If

            ' A Date.MinValue due date becomes NULL, while any other value keeps its time of day
            ' in the DATETIME column.
            If fecha_vencimiento <> Nothing Then
                _Cmd.Parameters.AddWithValue("@FECHA_VENCIMIENTO", fecha_vencimiento)
            Else
                _Cmd.Parameters.AddWithValue("@FECHA_VENCIMIENTO", DBNull.Value)
            End If

            ' The device and pre-sale numbers are rewritten or cleared as a pair, so passing the
            ' sentinel device erases a pre-sale link stored earlier.
            If numero_dispositivo <> Int32.MinValue Then
                _Cmd.Parameters.AddWithValue("@NUMERO_DISPOSITIVO", numero_dispositivo)
                _Cmd.Parameters.AddWithValue("@NUMERO_PREVENTA", numero_preventa)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_DISPOSITIVO", DBNull.Value)
                _Cmd.Parameters.AddWithValue("@NUMERO_PREVENTA", DBNull.Value)
            End If

            ' The delivery point can also be changed alone with UPDATE_NUMERO_LOCAL_REPARTO, which
            ' matches by registro only.
            If numero_local_reparto <> Int32.MinValue Then
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REPARTO", numero_local_reparto)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REPARTO", DBNull.Value)
            End If

            ' Any delivery state reached since the insert is overwritten. The narrower UPDATE_*
            ' methods in this class leave ESTADO_REPARTO alone.
            _Cmd.Parameters.AddWithValue("@ESTADO_REPARTO", TiposEstadoRepartoPedidosENUM.Pendiente)
            ' FECHA_ANULADO is not part of this statement. Passing False clears the flag but keeps
            ' any date set by UPDATE_ANULAR, while UPDATE_REVERTIR_ANULAR clears both.
            _Cmd.Parameters.AddWithValue("@ANULADO", anulado)
            ' F_MODI takes the local clock, the same source as F_ALTA in INSERT.
            _Cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            ' USUARIO is overwritten with the current user, so after an update the column holds
            ' the last writer and not the creator.
            _Cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            _Cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)

            ' When no row matches the key, zero rows are affected and no error is raised, and the
            ' item and tax steps below still run for that key.
            _Cmd.ExecuteNonQuery()

        End Using

        ' Items are always deleted and then reinserted only if the items table is present. An
        ' update with no items table therefore leaves the order with no items.
        Call oVENTAS_PEDIDOS_ITEMS.DELETE(trs, numero_local, registro)

        ' Items are reinserted under the numero_local argument, whereas INSERT uses
        ' mDB.P_NUMERO_LOCAL, so an update can address an order of another local.
        If dsVENTAS_PEDIDOS.VENTAS_PEDIDOS_ITEMS IsNot Nothing Then
            Call oVENTAS_PEDIDOS_ITEMS.INSERT(trs, numero_local, registro, dsVENTAS_PEDIDOS)
        End If

        ' Taxes are replaced only when a tax table is supplied. Otherwise the existing
        ' VENTAS_PEDIDOS_IMPUESTOS rows stay untouched.
        If dsVENTAS_PEDIDOS.VENTAS_PEDIDOS_IMPUESTOS IsNot Nothing Then

            ' The delete and the reinsert run in the same transaction, so a failure in either
            ' leaves the previous taxes after rollback.
            Using _Cmd As New SqlCommand("DELETE FROM VENTAS_PEDIDOS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
                ' This delete is scoped by company, local and registro, the same key as the header
                ' update, so taxes of other orders are not touched.
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The old taxes must be gone before the insert below, so that rows for the same
                ' order are replaced and not added alongside.
                _Cmd.ExecuteNonQuery()
            End Using

            ' Reinserts the taxes from the dataset under the same key, inside trs.
            Call oVENTAS_PEDIDOS_IMPUESTOS.INSERT(trs, numero_local, registro, dsVENTAS_PEDIDOS)
        End If

    End Sub

    ''' <summary>
    ''' Stores the mail date for one order.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA_MAIL(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal fecha As Date)

        ' Only FECHA_MAIL changes. F_MODI, USUARIO and FLAG_ARCHIVAR are left as they were. The
        ' parameter name @FE_FECHA_MAIL differs from the column name, and this is the name the
        ' statement and the AddWithValue call below both use.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET FECHA_MAIL = @FE_FECHA_MAIL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' The column is DATETIME, so the time of day is kept. Date.MinValue falls outside the
            ' range of the parameter's datetime type, so the command fails.
            _Cmd.Parameters.AddWithValue("@FE_FECHA_MAIL", fecha)

            ' A key with no row updates nothing and raises no error, so callers get no signal that
            ' the order is missing.
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Changes only the order's NUMERO1 and NUMERO2. No audit columns are touched.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal numero1 As Int32, ByVal numero2 As Int32)

        ' The new pair is written with no check against EXISTE, so the same NUMERO1 and NUMERO2
        ' can end up on two orders of the same year.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2 WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            _Cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            _Cmd.Parameters.AddWithValue("@NUMERO2", numero2)

            ' Like the other narrow updates, this affects zero or one row and does not report
            ' which.
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Changes only the order's MAIL. No audit columns are touched.
    ''' </summary>
    Public Shared Sub UPDATE_MAIL(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal mail As String)

        ' Writes MAIL alone. FECHA_MAIL is not reset, so an order whose address changes keeps the
        ' mail date of the earlier address.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET MAIL = @MAIL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            _Cmd.Parameters.AddWithValue("@MAIL", mail)

            ' A MAIL longer than 255 characters fails here, because the column is NVARCHAR(255).
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region "Select"

    ''' <summary>
    ''' Reads the document type of one order. TIPO_DOCUMENTO is SMALLINT, so the value fits the
    ''' Int16 return. The order is matched whether or not it is deleted or cancelled.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DOCUMENTO(ByVal numero_local As Byte, ByVal registro As Int32) As Int16

        ' These readers open their own connection outside any caller transaction. They do not
        ' see uncommitted changes of an open transaction, and under default locking they can
        ' wait on rows that transaction holds.
        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            ' The connection is closed when the Using block ends, including when an exception
            ' leaves it.
            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT TIPO_DOCUMENTO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)

                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' With no ORDER BY, the key identifies at most one row, because the primary key
                ' covers these three columns.
                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                ' The result of Read is not checked, so the order must exist. With no row,
                ' _Dr(0) throws InvalidOperationException.
                _Dr.Read()

                ' _Dr(0) is an Object and is converted to Int16 on assignment. A NULL
                ' TIPO_DOCUMENTO throws InvalidCastException.
                SELECT_TIPO_DOCUMENTO = _Dr(0)

                ' The reader is closed before the command and connection are disposed. Disposing
                ' the connection would release it anyway.
                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the client's VAT condition stored on the order (CONDICION_IVA), not the company's
    ''' condition kept in CONDICION_IVA_EMPRESA.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_IVA(ByVal numero_local As Byte, ByVal registro As Int32) As TiposCondicionIVAClientesENUM

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT CONDICION_IVA FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                ' Read is not checked here either, so a missing order makes _Dr(0) throw
                ' InvalidOperationException.
                _Dr.Read()

                ' A NULL CONDICION_IVA cannot convert to the enum and throws
                ' InvalidCastException.
                SELECT_CONDICION_IVA = _Dr(0)

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads the cancellation flag. INSERT always writes ANULADO, so for rows inserted by this
    ''' class the conversion to Boolean has a value to work with. A NULL would throw
    ''' InvalidCastException.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(ByVal numero_local As Byte, ByVal registro As Int32) As Boolean

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT ANULADO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                ' The BIT column arrives as a Boolean, and a missing row throws on _Dr(0) because
                ' Read was not checked.
                SELECT_ANULADO = _Dr(0)

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the free-text description of one order. UPDATE_DESCRIPCION and UPDATE both write
    ''' this column.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal numero_local As Byte, ByVal registro As Int32) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT DESCRIPCION FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                ' ToString turns a NULL column into an empty string.
                SELECT_DESCRIPCION = _Dr(0).ToString

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads the total outside any transaction. Inside one, the overload that takes trs sees totals
    ''' changed earlier in that transaction, such as by UPDATE_IMPORTE_TOTAL.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal numero_local As Byte, ByVal registro As Int32) As Decimal

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT IMPORTE_TOTAL FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                ' MONEY arrives as a Decimal. A NULL or a missing row throws on this line.
                SELECT_IMPORTE_TOTAL = _Dr(0)

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Same query as the overload above, run through the caller's connection and transaction, so it
    ''' can follow UPDATE_IMPORTE_TOTAL within one unit of work.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32) As Decimal

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()
            ' This overload reads through the caller's transaction, so it sees totals changed
            ' earlier in that same transaction.
            Using _Cmd As New SqlCommand("SELECT IMPORTE_TOTAL FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                ' Read is not checked, so the order must exist within the transaction's view.
                _Dr.Read()
                SELECT_IMPORTE_TOTAL = _Dr(0)
                ' Closing the reader frees trs.Connection for the caller's next command. Leaving
                ' it open would block further commands on that connection.
                _Dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Changes only the total. The other amounts and the audit columns stay as they were.
    ''' </summary>
    Public Shared Sub UPDATE_IMPORTE_TOTAL(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal importe_total As Decimal)

        ' Only IMPORTE_TOTAL changes. After this call the stored total need not match the
        ' component amounts written by INSERT or UPDATE.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET IMPORTE_TOTAL = @IMPORTE_TOTAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            _Cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)

            ' No row is affected when the key is missing, and no error is raised.
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Reads NUMERO1 of one order. The writers accept NUMERO1 as Int32 while this reader returns
    ''' Int16.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(ByVal numero_local As Byte, ByVal registro As Int32) As Int16

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT NUMERO1 FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                ' NUMERO1 is narrowed to Int16, so values above 32767 throw OverflowException.
                ' A NULL throws InvalidCastException.
                SELECT_NUMERO1 = Convert.ToInt16(_Dr(0))

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' NUMERO2 is INT, so the Int32 return holds every stored value. The formatted number in the
    ''' listing pads it to eight digits.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2(ByVal numero_local As Byte, ByVal registro As Int32) As Int32

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT NUMERO2 FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                ' Convert.ToInt32 on a DBNull throws InvalidCastException, so a NULL NUMERO2 fails
                ' here.
                SELECT_NUMERO2 = Convert.ToInt32(_Dr(0))

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' FECHA is a DATE column, so the returned Date has a midnight time of day.
    ''' </summary>
    Public Shared Function SELECT_FECHA(ByVal numero_local As Byte, ByVal registro As Int32) As Date

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT FECHA FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                ' CDate of a NULL FECHA throws InvalidCastException.
                SELECT_FECHA = CDate(_Dr(0))

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' CONDICION_VENTA is TINYINT and is converted to the enum on assignment. No check is made that
    ''' the stored number is a defined member.
    ''' </summary>
    Public Shared Function SELECT_CONDICION_VENTA(ByVal numero_local As Byte, ByVal registro As Int32) As TiposCondicionVentaENUM

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()
            Using _Cmd As New SqlCommand("SELECT CONDICION_VENTA FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                ' A NULL sale condition throws on this conversion, and a missing row throws on
                ' _Dr(0).
                SELECT_CONDICION_VENTA = _Dr(0)

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads the highest registro of the company with its own connection. The value can change
    ''' before a caller uses it, unlike the locked read inside INSERT.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Int32

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            ' Unlike the numbering in INSERT, this maximum spans every NUMERO_LOCAL of the
            ' company and includes deleted rows. It returns 0 when there are none.
            Using _Cmd As New SqlCommand("SELECT MAX(REGISTRO) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", _ConnSQLS)

                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader

                If _Dr.Read Then
                    If Not IsDBNull(_Dr(0)) Then
                        ' MAX returns the INT registro, which is converted to Int32 on assignment.
                        SELECT_MAX_REGISTRO = _Dr(0)
                    Else
                        SELECT_MAX_REGISTRO = 0
                    End If
                Else
                    SELECT_MAX_REGISTRO = 0
                End If

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads the lowest registro of the company over every local, deleted rows included.
    ''' </summary>
    Public Shared Function SELECT_MIN_REGISTRO() As Int32

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            ' Same as SELECT_MAX_REGISTRO but for the minimum. It returns 0 on an empty table,
            ' which cannot be told apart from a stored 0.
            Using _Cmd As New SqlCommand("SELECT MIN(REGISTRO) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", _ConnSQLS)

                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader

                If _Dr.Read Then
                    If Not IsDBNull(_Dr(0)) Then
                        ' MIN returns the INT registro, which is converted to Int32 on assignment.
                        SELECT_MIN_REGISTRO = _Dr(0)
                    Else
                        SELECT_MIN_REGISTRO = 0
                    End If
                Else
                    SELECT_MIN_REGISTRO = 0
                End If

                _Dr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the client number of one order, or Int32.MinValue for an order stored with no
    ''' client.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CLIENTE(ByVal numero_local As Byte, ByVal registro As Int32) As Int32

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT NUMERO_CLIENTE FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                ' Read is not checked, so a missing order throws on _Dr(0) below. The reader is
                ' not closed explicitly and is released when the connection is disposed.
                _Dr.Read()

                ' A NULL client is returned as Int32.MinValue, the same sentinel INSERT and
                ' UPDATE turn into NULL, so the value can be written back unchanged.
                If Not IsDBNull(_Dr(0)) Then
                    SELECT_NUMERO_CLIENTE = CInt(_Dr(0))
                Else
                    SELECT_NUMERO_CLIENTE = Int32.MinValue
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the vendor of one order in the form that INSERT and UPDATE accept as
    ''' numero_vendedor, where Int32.MinValue becomes NULL.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_VENDEDOR(ByVal numero_local As Byte, ByVal registro As Int32) As Int32

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()
            Using _Cmd As New SqlCommand("SELECT ISNULL(NUMERO_VENDEDOR, 0) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' ISNULL maps a missing vendor to 0, and a missing row gives Nothing, which
                ' also converts to 0. Both end up as Int32.MinValue, as does a stored vendor
                ' number 0.
                Dim _Tabla_Pedido As Int32 = _Cmd.ExecuteScalar
                ' Any nonzero vendor number is returned as stored. Negative values other than the
                ' sentinel pass through unchanged.
                If _Tabla_Pedido <> 0 Then
                    Return _Tabla_Pedido
                Else
                    Return Int32.MinValue
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the name stored on one order. A NULL NOMBRE becomes an empty string through
    ''' ToString.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal numero_local As Byte, ByVal registro As Int32) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT NOMBRE FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                ' Read is not checked, so a missing order throws InvalidOperationException on
                ' _Dr(0).
                _Dr.Read()

                SELECT_NOMBRE = _Dr(0).ToString

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Looks up a name by document instead of by order key. Rows written by this class with
    ''' tipo_documento 99 hold a NULL number, and equality never matches NULL, so type 99 yields an
    ''' empty string. A Nothing numero_documento leaves the parameter without a value, and SqlClient
    ''' rejects the command.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal tipo_documento As Int16, ByVal numero_documento As String) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            ' Returns the name from the most recent order (by FECHA, then REGISTRO) with this
            ' document, including deleted and cancelled orders. It returns an empty string
            ' when there is no match.
            Using _Cmd As New SqlCommand("SELECT TOP 1 NOMBRE FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_DOCUMENTO = @TIPO_DOCUMENTO AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO ORDER BY FECHA DESC, REGISTRO DESC", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
                _Cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader

                ' Read returns False when no order carries this document, which is the only case
                ' that reaches the empty-string branch.
                If _Dr.Read Then
                    SELECT_NOMBRE = _Dr(0).ToString
                Else
                    SELECT_NOMBRE = ""
                End If
                ' The reader is closed before the Using blocks dispose the command and the
                ' connection.
                _Dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the street stored on one order. A NULL street becomes an empty string, and a missing
    ''' order throws because Read is not checked.
    ''' </summary>
    Public Shared Function SELECT_CALLE(ByVal numero_local As Byte, ByVal registro As Int32) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT CALLE FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)

                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                SELECT_CALLE = _Dr(0).ToString

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the house number as text. The column is NVARCHAR(6), so it is not parsed as a
    ''' number, and a NULL comes back as an empty string.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CASA(ByVal numero_local As Byte, ByVal registro As Int32) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT NUMERO_CASA FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                SELECT_NUMERO_CASA = _Dr(0).ToString

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the floor as text. As with the other address readers, NULL becomes an empty string
    ''' and a missing order throws.
    ''' </summary>
    Public Shared Function SELECT_PISO(ByVal numero_local As Byte, ByVal registro As Int32) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT PISO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                SELECT_PISO = _Dr(0).ToString

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the apartment text, with the same NULL and missing-row behavior as the other address
    ''' readers.
    ''' </summary>
    Public Shared Function SELECT_DPTO(ByVal numero_local As Byte, ByVal registro As Int32) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT DPTO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                SELECT_DPTO = _Dr(0).ToString

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the stored document number as text. For orders saved with tipo_documento 99 the
    ''' column is NULL, so this returns an empty string.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_DOCUMENTO(ByVal numero_local As Byte, ByVal registro As Int32) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                SELECT_NUMERO_DOCUMENTO = _Dr(0).ToString

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the order's MAIL column as text. An order that does not exist makes _Dr(0) throw,
    ''' because Read is not checked.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL(ByVal numero_local As Byte, ByVal registro As Int32) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()


            Using _Cmd As New SqlCommand("SELECT MAIL FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader
                _Dr.Read()

                ' A NULL MAIL is returned as an empty string.
                If Not IsDBNull(_Dr(0)) Then
                    ' ToString alone would already give an empty string for DBNull, so both
                    ' branches agree on that case.
                    SELECT_FE_MAIL = _Dr(0).ToString
                Else
                    SELECT_FE_MAIL = ""
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' COUNT(*) returns an INT, which widens to the Int64 return with no loss.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Int64

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            ' Counts every order of the company, including deleted and cancelled ones.
            Using _Cmd As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)

                SELECT_COUNT = _Cmd.ExecuteScalar

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Tests whether a NUMERO1 and NUMERO2 pair is already used in a given year of FECHA. For
    ''' example, an order dated on the last day of one year does not match año of the next year.
    ''' Deleted and cancelled orders count as existing.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero1 As Int32, ByVal numero2 As Int32, ByVal año As Int32) As Boolean

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            ' NUMERO1 and NUMERO2 are checked within the calendar year of FECHA. The same
            ' numbers in another year do not count, and NUMERO_LOCAL is not considered.
            Using _Cmd As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2 AND YEAR(FECHA) = @AÑO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                _Cmd.Parameters.AddWithValue("@NUMERO2", numero2)
                _Cmd.Parameters.AddWithValue("@AÑO", año)

                ' COUNT(*) never returns NULL, so CLng always has a number to convert, and any
                ' count of one or more gives True.
                If CLng(_Cmd.ExecuteScalar) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Tests whether any order of the company, deleted or cancelled included, references a client
    ''' number. Passing Int32.MinValue finds nothing, because INSERT and UPDATE store that sentinel
    ''' as NULL.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Int32) As Boolean

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_CLIENTE = @NUMERO_CLIENTE", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)

                ' COUNT(*) gives 0 when no order matches, so the result is False and not an error.
                If CLng(_Cmd.ExecuteScalar) > 0 Then
                    EXISTE_CLIENTE = True
                Else
                    EXISTE_CLIENTE = False
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Finds an order's registro from its printed numbers and year. A result of 0 means not found.
    ''' The NUMERO_LOCAL of the match is not returned, so the caller must know which local it
    ''' belongs to.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal numero1 As Int32, ByVal numero2 As Int32, ByVal año As Int32) As Int32

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            ' Returns only REGISTRO, taken from the first matching row, or 0 when none
            ' matches. If several locals share the numbers in that year, which row comes first
            ' is not defined.
            Using _Cmd As New SqlCommand("SELECT REGISTRO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2 AND YEAR(FECHA) = @AÑO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                _Cmd.Parameters.AddWithValue("@NUMERO2", numero2)
                _Cmd.Parameters.AddWithValue("@AÑO", año)

                Dim _Dr As SqlDataReader = _Cmd.ExecuteReader

                If _Dr.Read Then
                    If _Dr(0) IsNot DBNull.Value Then
                        ' REGISTRO is NOT NULL in the table, so the DBNull branch is not reached
                        ' for rows of this table.
                        SELECT_REGISTRO = _Dr(0)
                    Else
                        SELECT_REGISTRO = 0
                    End If
                Else
                    SELECT_REGISTRO = 0
                End If

            End Using

        End Using

    End Function

#End Region

#Region "Update"

    ''' <summary>
    ''' Sets the cancellation flag and date on one order. Calling it again on a cancelled order
    ''' moves FECHA_ANULADO to the current day, because nothing checks the previous state.
    ''' </summary>
    Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32)

        ' FECHA_ANULADO takes Date.Today, the date with no time, while the other audit columns
        ' take Date.Now. F_MODI and FLAG_ARCHIVAR are not changed here.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET ANULADO = 1, FECHA_ANULADO = @FECHA_ANULADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            _Cmd.Parameters.AddWithValue("@FECHA_ANULADO", Date.Today)
            ' A missing order updates no row and raises no error.
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Undoes UPDATE_ANULAR for one order. Like it, this leaves F_MODI, USUARIO and FLAG_ARCHIVAR
    ''' unchanged.
    ''' </summary>
    Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32)

        ' Reverting clears FECHA_ANULADO to NULL along with the flag.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET ANULADO = 0, FECHA_ANULADO = @FECHA_ANULADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            _Cmd.Parameters.AddWithValue("@FECHA_ANULADO", DBNull.Value)
            ' Reverting an order that was never cancelled still runs and leaves ANULADO 0 with
            ' FECHA_ANULADO NULL.
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Reads the product code of one item line, identified by the order key plus renglon, from
    ''' VENTAS_PEDIDOS_ITEMS.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_CODIGO(ByVal numero_local As Byte, ByVal registro As Int32, ByVal renglon As Int16) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT CODIGO FROM VENTAS_PEDIDOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
                _Cmd.Parameters.AddWithValue("@RENGLON", renglon)

                ' ExecuteScalar returns Nothing when the line does not exist, and ToString on
                ' it throws NullReferenceException. A NULL CODIGO becomes an empty string.
                SELECT_ITEMS_CODIGO = _Cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the description of one item line, keyed by order and renglon like the other item
    ''' readers.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_DESCRIPCION(ByVal numero_local As Byte, ByVal registro As Int32, ByVal renglon As Int16) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT DESCRIPCION FROM VENTAS_PEDIDOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
                _Cmd.Parameters.AddWithValue("@RENGLON", renglon)

                ' A missing line makes ExecuteScalar return Nothing, and calling ToString on it
                ' throws NullReferenceException. A NULL DESCRIPCION becomes an empty string.
                SELECT_ITEMS_DESCRIPCION = _Cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the unit-of-measure type of one item line and converts it to Int16 on assignment.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_TIPO_UNIDAD_MEDIDA(ByVal numero_local As Byte, ByVal registro As Int32, ByVal renglon As Int16) As Int16

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT TIPO_UNIDAD_MEDIDA FROM VENTAS_PEDIDOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
                _Cmd.Parameters.AddWithValue("@RENGLON", renglon)

                ' A missing line converts Nothing to 0. A NULL TIPO_UNIDAD_MEDIDA throws
                ' InvalidCastException.
                SELECT_ITEMS_TIPO_UNIDAD_MEDIDA = _Cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the unit-of-measure text of one item line. Unlike its neighbors it uses a reader
    ''' instead of ExecuteScalar, so a missing line throws InvalidOperationException on _Dr(0) and
    ''' not NullReferenceException.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_DESCRIPCION_UNIDAD_MEDIDA(ByVal numero_local As Byte, ByVal registro As Int32, ByVal renglon As Int16) As String

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT UNIDAD_MEDIDA FROM VENTAS_PEDIDOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", _ConnSQLS)
                Dim _Dr As SqlDataReader

                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
                _Cmd.Parameters.AddWithValue("@RENGLON", renglon)

                _Dr = _Cmd.ExecuteReader
                _Dr.Read()
                ' ToString turns a NULL UNIDAD_MEDIDA into an empty string.
                SELECT_ITEMS_DESCRIPCION_UNIDAD_MEDIDA = _Dr(0).ToString
                _Dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reads the quantity of one item line as a Decimal.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Int32, ByVal renglon As Int16) As Decimal

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()

            Using _Cmd As New SqlCommand("SELECT CANTIDAD FROM VENTAS_PEDIDOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
                _Cmd.Parameters.AddWithValue("@RENGLON", renglon)

                ' Same conversions as the unit type: a missing line gives 0, and a NULL
                ' CANTIDAD throws.
                SELECT_ITEMS_CANTIDAD = _Cmd.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Tests whether any order references a vendor. Deleted and cancelled orders count as well.
    ''' </summary>
    Public Shared Function SELECT_EXISTE_VENDEDOR(ByVal numero_vendedor As Int16) As Boolean

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()
            ' Counts orders of any state, including deleted ones, that reference the vendor.
            Using _Cmd As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_VENDEDOR = @NUMERO_VENDEDOR", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)

                ' Any count above zero gives True.
                If CLng(_Cmd.ExecuteScalar) > 0 Then
                    SELECT_EXISTE_VENDEDOR = True
                Else
                    SELECT_EXISTE_VENDEDOR = False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Updates the order's free-text description and then stamps the modification time and
    ''' user.
    ''' </summary>
    Public Shared Sub UPDATE_DESCRIPCION(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal descripcion As String)

        ' Only DESCRIPCION is set here. The modification stamp is written by a second statement in
        ' the same transaction.
        Dim _Sql As String = "UPDATE 
                           VENTAS_PEDIDOS 
                           SET 
                           DESCRIPCION = @DESCRIPCION
                           WHERE 
                           REGISTRO_CUIT = @REGISTRO_CUIT AND 
                           NUMERO_LOCAL = @NUMERO_LOCAL AND 
                           REGISTRO = @REGISTRO"

        Using _Cmd As New SqlCommand(_Sql, trs.Connection, trs)

            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

            _Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)

            ' If the key matches no row, this updates nothing, and the stamp call below also finds
            ' nothing to update.
            _Cmd.ExecuteNonQuery()

        End Using

        ' The modification stamp is written in the same transaction, so both changes commit or
        ' roll back together.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)

    End Sub

    ''' <summary>
    ''' Audit stamp for narrow updates that do not write F_MODI and USUARIO themselves.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal f_modi As DateTime, ByVal usuario As String)
        ' Writes the modification time and user for one order. Both values come from the caller,
        ' so a caller can stamp a time other than the current one.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            _Cmd.Parameters.AddWithValue("@F_MODI", f_modi)
            _Cmd.Parameters.AddWithValue("@USUARIO", usuario)
            ' Like the other narrow updates, a missing key affects zero rows without raising an
            ' error.
            _Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Writes RENGLON_EVENTO alone. No audit columns and no delivery state are touched.
    ''' </summary>
    Public Shared Sub UPDATE_RENGLON_EVENTO(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal renglon_evento As Int16)

        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET RENGLON_EVENTO = @RENGLON_EVENTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' Int16.MinValue is stored as NULL. SELECT_RENGLON_EVENTO maps NULL and a missing
            ' row back to Int16.MinValue.
            If renglon_evento <> Int16.MinValue Then
                _Cmd.Parameters.AddWithValue("@RENGLON_EVENTO", renglon_evento)
            Else
                _Cmd.Parameters.AddWithValue("@RENGLON_EVENTO", DBNull.Value)
            End If
            ' The change is applied inside trs and becomes visible to SELECT_RENGLON_EVENTO, which
            ' uses its own connection, only after commit.
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Returns RENGLON_EVENTO as Int16, with Int16.MinValue standing for both a NULL column and a
    ''' missing order, so the two cases cannot be told apart.
    ''' </summary>
    Public Shared Function SELECT_RENGLON_EVENTO(ByVal numero_local As Byte, ByVal registro As Int32) As Int16

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()
            Using _Cmd As New SqlCommand("SELECT RENGLON_EVENTO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Using _Dr As SqlDataReader = _Cmd.ExecuteReader
                    If _Dr.Read Then
                        If _Dr(0) IsNot DBNull.Value Then
                            ' The SMALLINT value arrives as an Int16 and is returned through the
                            ' function's Int16 type.
                            Return _Dr(0)
                        Else
                            Return Int16.MinValue
                        End If
                    Else
                        Return Int16.MinValue
                    End If
                End Using
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Tests whether an order of the company already carries a device and pre-sale pair. Orders
    ''' written by INSERT or UPDATE with the sentinel device hold NULL in both columns, so they
    ''' never match.
    ''' </summary>
    Public Shared Function EXISTE_APP_PREVENTAS(ByVal numero_dispositivo As Int32, ByVal numero_preventa As Int64) As Boolean

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))

            _ConnSQLS.Open()

            ' True when an order of this company, deleted or not, already carries this device
            ' and pre-sale pair.
            Using _Cmd As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_DISPOSITIVO = @NUMERO_DISPOSITIVO AND NUMERO_PREVENTA = @NUMERO_PREVENTA", _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_DISPOSITIVO", numero_dispositivo)
                _Cmd.Parameters.AddWithValue("@NUMERO_PREVENTA", numero_preventa)

                ' Any count above zero gives True.
                If CLng(_Cmd.ExecuteScalar) > 0 Then
                    EXISTE_APP_PREVENTAS = True
                Else
                    EXISTE_APP_PREVENTAS = False
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads the delivery point through the caller's transaction, so it sees changes that
    ''' transaction made earlier, such as by UPDATE or UPDATE_NUMERO_LOCAL_REPARTO.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL_REPARTO(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32, ByVal numero_local_reparto As Int32) As Int32

        ' The lookup matches company, NUMERO_LOCAL and REGISTRO. A NULL or 0 delivery point and a missing
        ' row all come back as Int32.MinValue.
        Using _Cmd As New SqlCommand("SELECT ISNULL(NUMERO_LOCAL_REPARTO, 0) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)

            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

            ' ExecuteScalar returns the INT value, or Nothing for a missing order, and Nothing
            ' converts to 0 on assignment.
            Dim _Tabla_Local_Reparto As Int32 = _Cmd.ExecuteScalar

            ' After the ISNULL in the query, zero covers NULL, a stored 0 and a missing row, and
            ' all three are returned as the sentinel.
            If _Tabla_Local_Reparto <> 0 Then
                SELECT_NUMERO_LOCAL_REPARTO = _Tabla_Local_Reparto
            Else
                SELECT_NUMERO_LOCAL_REPARTO = Int32.MinValue
            End If

            _Cmd.ExecuteNonQuery()
        End Using

    End Function

    ''' <summary>
    ''' Reads the delivery point outside any transaction, on its own connection.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL_REPARTO(ByVal numero_local As Byte, ByVal registro As Int32) As Int32

        Using _ConnSQLS As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            _ConnSQLS.Open()

            ' Unlike the transactional overload, this one returns 0, not Int32.MinValue, when
            ' no delivery point is set or the row is missing.
            Dim _Sql As String = "SELECT ISNULL(NUMERO_LOCAL_REPARTO, 0) FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
            Using _Cmd As New SqlCommand(_Sql, _ConnSQLS)
                _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _Cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' ExecuteScalar returns Nothing for a missing order, and the Int32 return type
                ' turns that into 0, the same result as a NULL delivery point.
                Return _Cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Marks one order as deleted. F_MODI and FLAG_ARCHIVAR are not changed, and the items and
    ''' taxes stay in their tables.
    ''' </summary>
    Public Shared Sub UPDATE_BORRADO(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Int32)

        ' Soft delete: the row stays, and USUARIO records who deleted it. The listing hides it
        ' through BORRADO = 0, but the single-field readers still return it.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET BORRADO = 1, F_BORR = @F_BORR, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            _Cmd.Parameters.AddWithValue("@F_BORR", Date.Now)
            _Cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            ' A missing key affects no row. Deleting an already deleted order overwrites F_BORR
            ' and USUARIO with the new time and user.
            _Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Sets the delivery point from outside a full UPDATE, inside the caller's transaction.
    ''' ESTADO_REPARTO and the audit columns are not changed.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_LOCAL_REPARTO(ByVal trs As SqlTransaction, ByVal registro As Int32, ByVal numero_local_reparto As Int32)

        ' Matches by company and REGISTRO only, so every NUMERO_LOCAL sharing that REGISTRO
        ' gets the new delivery point. Int32.MinValue clears it to NULL.
        Using _Cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS SET NUMERO_LOCAL_REPARTO = @NUMERO_LOCAL_REPARTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            _Cmd.Parameters.AddWithValue("@REGISTRO", registro)
            If numero_local_reparto <> Int32.MinValue Then
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REPARTO", numero_local_reparto)
            Else
                _Cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REPARTO", DBNull.Value)
            End If
            ' The number of affected rows is not returned, so callers cannot tell how many locals
            ' matched the registro.
            _Cmd.ExecuteNonQuery()
        End Using

    End Sub

#End Region

End Class
