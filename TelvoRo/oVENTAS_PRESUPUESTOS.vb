' Stores sales quotes in the VENTAS_PRESUPUESTOS table. The code creates the table and its
' indexes, inserts or rewrites a quote header together with its item and tax rows, and reads or
' patches single columns of one quote. Apart from the table creation and the shared SQL text,
' every statement filters on the shared mDB.REGISTRO_CUIT value, and a row is addressed by that
' value plus a local number and REGISTRO, which together form the table's primary key. Writes run
' on a SqlTransaction passed in by the caller, so header, item and tax changes commit or roll back
' together. Most reads open their own connection from CADENA_CONEXION_SQLSERVER() and so do not
' see uncommitted changes of an open transaction. A missing client, province or seller is passed
' around as Integer.MinValue or Short.MinValue and stored as NULL.
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

''' <summary>
''' Has only Shared members and no instance state. The only context shared between calls is what mDB
''' supplies: REGISTRO_CUIT, P_NUMERO_LOCAL and USUARIO.
''' </summary>
Public Class oVENTAS_PRESUPUESTOS

    ''' <summary>
    ''' Correlated subquery that refers to VENTAS_PRESUPUESTOS.REGISTRO_CUIT and
    ''' VENTAS_PRESUPUESTOS.REGISTRO of the outer query, so it is valid only when embedded in a
    ''' query over VENTAS_PRESUPUESTOS, as SQL does below. It builds the short type description, a
    ''' space, NUMERO1 padded to 5 digits, " - ", and NUMERO2 padded to 8. For NUMERO1 = 3 and
    ''' NUMERO2 = 1234, LTRIM(STR(3)) gives '3', '00000' + '3' is '000003', and RIGHT(..., 5) gives
    ''' '00003', so the result is "&lt;short description&gt; 00003 - 00001234". With no linked
    ''' invoice the subquery yields NULL.
    ''' </summary>
    Private Shared SQL_NUMERO_FACTURAS As String = "SELECT TOP 1 
                                           TIPOS_COMPROBANTE.DESCRIPCION_CORTA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO1)), 5) + ' - ' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO2)), 8) 
                                           FROM VENTAS_FACTURAS 
                                           LEFT JOIN TIPOS_COMPROBANTE ON TIPOS_COMPROBANTE.TIPO = VENTAS_FACTURAS.TIPO_COMPROBANTE 
                                           WHERE 
                                           VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_PRESUPUESTOS.REGISTRO_CUIT AND 
                                           VENTAS_FACTURAS.REGISTRO_PRESUPUESTO = VENTAS_PRESUPUESTOS.REGISTRO"

    ''' <summary>
    ''' Listing query. It returns every column plus derived text. TEXTO_BUSCAR joins several fields
    ''' with no separator, and ISNULL keeps one NULL field from blanking the whole string; client 17
    ''' and NUMERO1 12 contribute '17' and '00012'. CLAVE_UNICA pads the local number to 3 digits
    ''' and appends REGISTRO, so local 2, registro 45 gives '00245'; the fixed-width prefix keeps
    ''' pairs distinct within a CUIT. LEFT JOINs keep quotes whose lookup rows are missing, with
    ''' NULL descriptions. As written it has no WHERE or ORDER BY and spans every REGISTRO_CUIT.
    ''' </summary>
    Public Shared SQL As String = "SELECT 
                                  VENTAS_PRESUPUESTOS.*, 
                                  ISNULL(LTRIM(STR(VENTAS_PRESUPUESTOS.NUMERO_CLIENTE)), '') + ISNULL(VENTAS_PRESUPUESTOS.NOMBRE, '') + ISNULL(VENTAS_PRESUPUESTOS.DESCRIPCION, '') + ISNULL(VENTAS_PRESUPUESTOS.NUMERO_DOCUMENTO, '') + ISNULL(VENTAS_PRESUPUESTOS.DESCRIPCION, '') + ISNULL(TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION, '') + ISNULL(TIPOS_CONDICION_VENTA.DESCRIPCION, '') + ISNULL(RIGHT('00000' + LTRIM(STR(VENTAS_PRESUPUESTOS.NUMERO1)), 5), '') + ISNULL(RIGHT('00000000' + LTRIM(STR(VENTAS_PRESUPUESTOS.NUMERO2)), 8), '') AS TEXTO_BUSCAR, 
                                  RIGHT('000' + LTRIM(STR(VENTAS_PRESUPUESTOS.NUMERO_LOCAL)), 3) + LTRIM(STR(VENTAS_PRESUPUESTOS.REGISTRO)) AS CLAVE_UNICA, 
                                  TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, 
                                  TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, 
                                  TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, 
                                  TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, 
                                  TABLA_VENDEDORES.NOMBRE AS NOMBRE_VENDEDOR, 
                                  (" & SQL_NUMERO_FACTURAS & ") AS NUMERO_FACTURA 
                                  FROM VENTAS_PRESUPUESTOS 
                                  LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = VENTAS_PRESUPUESTOS.TIPO_DOCUMENTO 
                                  LEFT JOIN TIPOS_CONDICION_IVA_CLIENTES ON TIPOS_CONDICION_IVA_CLIENTES.TIPO = VENTAS_PRESUPUESTOS.CONDICION_IVA 
                                  LEFT JOIN TIPOS_CONDICION_VENTA ON TIPOS_CONDICION_VENTA.TIPO = VENTAS_PRESUPUESTOS.CONDICION_VENTA 
                                  LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = VENTAS_PRESUPUESTOS.CODIGO_PROVINCIA 
                                  LEFT JOIN TABLA_VENDEDORES ON TABLA_VENDEDORES.REGISTRO_CUIT = VENTAS_PRESUPUESTOS.REGISTRO_CUIT AND TABLA_VENDEDORES.NUMERO = VENTAS_PRESUPUESTOS.NUMERO_VENDEDOR"

    ''' <summary>
    ''' Runs the table creation and then four index creations on the caller's transaction, in that
    ''' order, because each index needs the table to exist. Any SqlException, for example when the
    ''' table already exists, propagates to the caller, who decides whether to roll back.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)
        Dim S As String
        ' REGISTRO is unique only within a (REGISTRO_CUIT, NUMERO_LOCAL) pair, which matches how
        ' INSERT numbers new rows. SQL Server makes primary-key columns NOT NULL, so NUMERO_LOCAL
        ' cannot hold NULL even though it is declared without it. Amounts are MONEY with four
        ' decimals, while PORCENTAJE_DESCUENTO and COTIZACION_MONEDA are approximate REAL values.
        S = "CREATE TABLE VENTAS_PRESUPUESTOS (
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
                           NUMERO_VENDEDOR INT, 
                           FECHA_MAIL DATETIME,
                           ANULADO BIT, 
                           BORRADO BIT, 
                           FECHA_ANULADO DATETIME,
                           F_ALTA DATETIME, 
                           F_MODI DATETIME,
                           F_BORR DATETIME,
                           USUARIO NVARCHAR(30), 
                           FLAG_ARCHIVAR BIT, 
                           NUMERO_TRANSMISION INT, 
                           CONSTRAINT PK_VENTAS_PRESUPUESTOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"



        Using CMD As New SqlCommand(S, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

        ' Each index leads with REGISTRO_CUIT because every query in this class filters on it
        ' first. This index serves the lookup by document type and number in SELECT_NOMBRE.
        Using CMD As New SqlCommand("CREATE INDEX IX_VENTAS_PRESUPUESTOS_TIPO_DOCUMENTO_NUMERO_DOCUMENTO ON VENTAS_PRESUPUESTOS (REGISTRO_CUIT, TIPO_DOCUMENTO, NUMERO_DOCUMENTO)", trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

        ' Supports per-CUIT filtering and ordering by FECHA.
        Using CMD As New SqlCommand("CREATE INDEX IX_VENTAS_PRESUPUESTOS_FECHA ON VENTAS_PRESUPUESTOS (REGISTRO_CUIT, FECHA)", trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

        ' Supports the per-CUIT client check in EXISTE_CLIENTE.
        Using CMD As New SqlCommand("CREATE INDEX IX_VENTAS_PRESUPUESTOS_NUMERO_CLIENTE ON VENTAS_PRESUPUESTOS (REGISTRO_CUIT, NUMERO_CLIENTE)", trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

        ' Indexes FLAG_ARCHIVAR, which INSERT and UPDATE both set to True on every write.
        Using CMD As New SqlCommand("CREATE INDEX IX_VENTAS_PRESUPUESTOS_FLAG_ARCHIVAR ON VENTAS_PRESUPUESTOS (REGISTRO_CUIT, FLAG_ARCHIVAR)", trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Writes one quote header and then its item and tax rows, all on trs, and returns the REGISTRO
    ''' it used. When registro is omitted, the next number is computed under a lock. The company's
    ''' VAT condition is read from TABLA_CUITS rather than taken from a parameter. The local number
    ''' always comes from mDB.P_NUMERO_LOCAL, so new quotes belong to the current local. An explicit
    ''' registro that already exists for this CUIT and local makes the INSERT fail with a
    ''' primary-key SqlException.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlTransaction, fecha As Date, Numero1 As Integer, numero2 As Integer,
                                  numero_cliente As Object, condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM,
                                  tipo_documento As Short, numero_documento As String, nombre As String,
                                  calle As String, numero_casa As String, piso As String, dpto As String,
                                  localidad As String, cp As String, codigo_provincia As Object, mail As String,
                                  condicion_venta As mTiposGeneral.TiposCondicionVentaENUM,
                                  codigo_lista_precios As Integer, fecha_vigencia As Date,
                                  porcentaje_descuento As Decimal, importe_descuento As Decimal,
                                  importe_gravado As Decimal, importe_exento As Decimal,
                                  importe_no_gravado As Decimal, importe_iva As Decimal,
                                  importe_impuestos_internos As Decimal, importe_impuesto_iclygn As Decimal,
                                  importe_impuesto_th As Decimal, importe_percepcion_iva As Decimal,
                                  importe_percepcion_iibb As Decimal, importe_percepcion_municipal As Decimal,
                                  importe_total As Decimal, tipo_moneda As mTiposGeneral.TiposMonedaENUM,
                                  cotizacion_moneda As Decimal, descripcion As String, numero_vendedor As Integer,
                                  anulado As Boolean,
                                  dsVENTAS_PRESUPUESTOS As DataSetVENTAS_PRESUPUESTOS,
                                  Optional registro As Object = Nothing) As Integer

        Dim S As String
        'Buscamos el Máximo registro
        If registro Is Nothing Then
            ' UPDLOCK with HOLDLOCK keeps the range locked until trs ends. A second inserter for
            ' the same CUIT and local therefore waits instead of reading the same maximum, which
            ' keeps the numbers unique. The lock lasts only as long as the caller keeps the whole
            ' insert inside one transaction.
            Using CMD As New SqlCommand("SELECT MAX(REGISTRO) FROM VENTAS_PRESUPUESTOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                If DR.Read Then
                    If Not IsDBNull(DR(0)) Then
                        ' Numbering is per CUIT and local. If the highest REGISTRO for local 1 is
                        ' 41, this row gets 42, regardless of the numbers used by other locals.
                        registro = CInt(DR(0)) + 1
                    Else
                        ' MAX over no rows returns a single NULL, so the first quote for a CUIT
                        ' and local gets 1.
                        registro = 1
                    End If
                Else
                    registro = 1
                End If
                ' The reader must be closed before the next command runs on the same connection,
                ' because only one open reader per connection is allowed without MARS.
                DR.Close()
            End Using
        End If

        Dim condicion_iva_empresa As TiposCondicionIvaEmpresasENUM
        ' Company VAT condition, copied onto the quote so that later changes in TABLA_CUITS do not
        ' alter stored quotes. If no row matches, ExecuteScalar returns Nothing, and VB converts
        ' that to the enum's zero value. A NULL column value would throw InvalidCastException.
        Using CMD As New SqlCommand("SELECT CONDICION_IVA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO_CUIT", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            condicion_iva_empresa = CMD.ExecuteScalar
        End Using


        ' The column list and VALUES list are matched by position, while the parameters are bound
        ' by name. When adding a column, add it to both lists and add a matching parameter.
        S = "INSERT INTO VENTAS_PRESUPUESTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, CONDICION_IVA_EMPRESA, FECHA, NUMERO1, NUMERO2, NUMERO_CLIENTE, CONDICION_IVA, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, CALLE, NUMERO_CASA, PISO, DPTO, LOCALIDAD, CP, CODIGO_PROVINCIA, MAIL, CONDICION_VENTA, CODIGO_LISTA_PRECIOS, FECHA_VIGENCIA, PORCENTAJE_DESCUENTO, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_PERCEPCION_IVA, IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_TOTAL, TIPO_MONEDA, COTIZACION_MONEDA, DESCRIPCION, NUMERO_VENDEDOR, ANULADO, BORRADO, F_ALTA, USUARIO, FLAG_ARCHIVAR) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @CONDICION_IVA_EMPRESA, @FECHA, @NUMERO1, @NUMERO2, @NUMERO_CLIENTE, @CONDICION_IVA, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NOMBRE, @CALLE, @NUMERO_CASA, @PISO, @DPTO, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @MAIL, @CONDICION_VENTA, @CODIGO_LISTA_PRECIOS, @FECHA_VIGENCIA, @PORCENTAJE_DESCUENTO, @IMPORTE_DESCUENTO, @IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_PERCEPCION_IVA, @IMPORTE_PERCEPCION_IIBB, @IMPORTE_PERCEPCION_MUNICIPAL, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, @IMPORTE_TOTAL, @TIPO_MONEDA, @COTIZACION_MONEDA, @DESCRIPCION, @NUMERO_VENDEDOR, @ANULADO, @BORRADO, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR)"
        Using CMD As New SqlCommand(S, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            ' registro is an Object here, so AddWithValue infers the SQL type from the boxed
            ' value. That value is an Integer when computed above, or whatever the caller passed.
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.Parameters.AddWithValue("@CONDICION_IVA_EMPRESA", condicion_iva_empresa)
            CMD.Parameters.AddWithValue("@FECHA", fecha)
            CMD.Parameters.AddWithValue("@NUMERO1", Numero1)
            CMD.Parameters.AddWithValue("@NUMERO2", numero2)
            ' Three inputs mean "no client" and are all stored as NULL: Nothing, DBNull.Value, and
            ' Integer.MinValue, which is the sentinel SELECT_NUMERO_CLIENTE returns for NULL. Any
            ' other value goes through CInt, which throws if the object is not numeric.
            If Not numero_cliente Is Nothing Then
                If Not numero_cliente Is DBNull.Value Then
                    If CInt(numero_cliente) <> Integer.MinValue Then
                        CMD.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                    Else
                        CMD.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                    End If
                Else
                    CMD.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                End If
            Else
                CMD.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            CMD.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            ' When tipo_documento is 99, the document number is stored as NULL whatever string was
            ' passed. Other types store numero_documento as given.
            If tipo_documento <> 99 Then
                CMD.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@NOMBRE", nombre)
            CMD.Parameters.AddWithValue("@CALLE", calle)
            CMD.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            CMD.Parameters.AddWithValue("@PISO", piso)
            CMD.Parameters.AddWithValue("@DPTO", dpto)
            CMD.Parameters.AddWithValue("@LOCALIDAD", localidad)
            CMD.Parameters.AddWithValue("@CP", cp)
            ' Same rules as the client number, but with CShort and Short.MinValue as the sentinel.
            ' A value outside the Short range throws OverflowException in CShort before any write.
            If Not codigo_provincia Is Nothing Then
                If Not codigo_provincia Is DBNull.Value Then
                    If CShort(codigo_provincia) <> Short.MinValue Then
                        CMD.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
                    Else
                        CMD.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
                    End If
                Else
                    CMD.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
                End If
            Else
                CMD.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@MAIL", mail)
            CMD.Parameters.AddWithValue("@CONDICION_VENTA", condicion_venta)
            CMD.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
            CMD.Parameters.AddWithValue("@FECHA_VIGENCIA", fecha_vigencia)
            CMD.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            CMD.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento)
            CMD.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado)
            CMD.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento)
            CMD.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado)
            CMD.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva)
            CMD.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA", importe_percepcion_iva)
            CMD.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IIBB", importe_percepcion_iibb)
            CMD.Parameters.AddWithValue("@IMPORTE_PERCEPCION_MUNICIPAL", importe_percepcion_municipal)
            CMD.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos)
            CMD.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn)
            CMD.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th)
            CMD.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            CMD.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            CMD.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' Integer.MinValue means "no seller". In that case NUMERO_VENDEDOR is NULL, and the
            ' seller join in SQL yields a NULL NOMBRE_VENDEDOR.
            If numero_vendedor <> Integer.MinValue Then
                CMD.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@ANULADO", anulado)
            ' New rows always start not deleted. F_ALTA records the local date and time, and
            ' USUARIO records the current user from mDB.
            CMD.Parameters.AddWithValue("@BORRADO", False)
            CMD.Parameters.AddWithValue("@F_ALTA", Date.Now)
            CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            CMD.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' Runs before the child inserts, so the header exists within trs when the item and tax
            ' rows are added.
            CMD.ExecuteNonQuery()
        End Using
        ' Child rows are written only for tables present in the dataset. They use the same local
        ' number and REGISTRO as the header so they link to it.
        If dsVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_ITEMS IsNot Nothing Then
            oVENTAS_PRESUPUESTOS_ITEMS.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsVENTAS_PRESUPUESTOS)
        End If
        If dsVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_IMPUESTOS IsNot Nothing Then
            oVENTAS_PRESUPUESTOS_IMPUESTOS.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsVENTAS_PRESUPUESTOS)
        End If

        ' Returns the number actually used, whether computed or supplied; the Object is converted
        ' to Integer on return.
        Return registro
    End Function
    ''' <summary>
    ''' Rewrites every editable header column of an existing quote and then replaces its child rows.
    ''' Unlike INSERT, the local number comes from the caller, so quotes of other locals can be
    ''' edited. F_ALTA, BORRADO, FECHA_MAIL and FECHA_ANULADO are left as they were. If no row
    ''' matches the key, ExecuteNonQuery affects zero rows and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlTransaction, numero_local As Byte, registro As Integer, fecha As Date, Numero1 As Integer, numero2 As Integer, numero_cliente As Integer, condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM, tipo_documento As Short, numero_documento As String, nombre As String, calle As String, numero_casa As String, piso As String, dpto As String, localidad As String, cp As String, codigo_provincia As Short, mail As String, tipo_condicion_venta As mTiposGeneral.TiposCondicionVentaENUM, codigo_lista_precios As Integer, fecha_vigencia As Date, porcentaje_descuento As Decimal, importe_descuento As Decimal, importe_gravado As Decimal, importe_exento As Decimal, importe_no_gravado As Decimal, importe_iva As Decimal, importe_impuestos_internos As Decimal, importe_impuesto_iclygn As Decimal, importe_impuesto_th As Decimal, importe_percepcion_iva As Decimal, importe_percepcion_iibb As Decimal, importe_percepcion_municipal As Decimal, importe_total As Decimal, tipo_moneda As mTiposGeneral.TiposMonedaENUM, cotizacion_moneda As Decimal, descripcion As String, numero_vendedor As Integer, anulado As Boolean, dsVENTAS_PRESUPUESTOS As DataSetVENTAS_PRESUPUESTOS)

        Dim S As String

        S = "UPDATE VENTAS_PRESUPUESTOS SET FECHA = @FECHA, CONDICION_IVA_EMPRESA = @CONDICION_IVA_EMPRESA, NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2, NUMERO_CLIENTE = @NUMERO_CLIENTE, CONDICION_IVA = @CONDICION_IVA, TIPO_DOCUMENTO = @TIPO_DOCUMENTO, NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, NOMBRE = @NOMBRE, CALLE = @CALLE, NUMERO_CASA = @NUMERO_CASA, PISO = @PISO, DPTO = @DPTO, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, CONDICION_VENTA = @CONDICION_VENTA, CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS, FECHA_VIGENCIA = @FECHA_VIGENCIA, MAIL = @MAIL, PORCENTAJE_DESCUENTO = @PORCENTAJE_DESCUENTO, IMPORTE_DESCUENTO = @IMPORTE_DESCUENTO, IMPORTE_GRAVADO = @IMPORTE_GRAVADO, IMPORTE_EXENTO = @IMPORTE_EXENTO, IMPORTE_NO_GRAVADO = @IMPORTE_NO_GRAVADO, IMPORTE_IVA = @IMPORTE_IVA, IMPORTE_PERCEPCION_IVA = @IMPORTE_PERCEPCION_IVA, IMPORTE_PERCEPCION_IIBB = @IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL = @IMPORTE_PERCEPCION_MUNICIPAL, IMPORTE_IMPUESTOS_INTERNOS = @IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN = @IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH = @IMPORTE_IMPUESTO_TH, IMPORTE_TOTAL = @IMPORTE_TOTAL, TIPO_MONEDA = @TIPO_MONEDA, COTIZACION_MONEDA = @COTIZACION_MONEDA, DESCRIPCION = @DESCRIPCION, NUMERO_VENDEDOR = @NUMERO_VENDEDOR, ANULADO = @ANULADO, F_MODI = @F_MODI, USUARIO = @USUARIO, FLAG_ARCHIVAR = @FLAG_ARCHIVAR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"

        Using CMD As New SqlCommand(S, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            ' Uses the caller's local number in the key, not mDB.P_NUMERO_LOCAL.
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.Parameters.AddWithValue("@FECHA", fecha)
            ' The company VAT condition is read again on every update, so an edited quote takes
            ' the current TABLA_CUITS value.
            CMD.Parameters.AddWithValue("@CONDICION_IVA_EMPRESA", oTABLA_CUITS.SELECT_CONDICION_IVA(mDB.REGISTRO_CUIT))
            CMD.Parameters.AddWithValue("@NUMERO1", Numero1)
            CMD.Parameters.AddWithValue("@NUMERO2", numero2)
            ' numero_client is a plain Integer here, so only the Integer.MinValue sentinel maps to
            ' NULL. INSERT also accepts Nothing and DBNull.Value.
            If numero_cliente <> Integer.MinValue Then
                CMD.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If

            CMD.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            CMD.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            ' Same rule as INSERT: document type 99 stores a NULL document number.
            If tipo_documento <> 99 Then
                CMD.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If

            CMD.Parameters.AddWithValue("@NOMBRE", nombre)
            CMD.Parameters.AddWithValue("@CALLE", calle)
            CMD.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            CMD.Parameters.AddWithValue("@PISO", piso)
            CMD.Parameters.AddWithValue("@DPTO", dpto)
            CMD.Parameters.AddWithValue("@LOCALIDAD", localidad)
            CMD.Parameters.AddWithValue("@CP", cp)
            ' Short.MinValue means "no province" and becomes NULL.
            If codigo_provincia <> Short.MinValue Then
                CMD.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                CMD.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)
            CMD.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
            CMD.Parameters.AddWithValue("@FECHA_VIGENCIA", fecha_vigencia)
            CMD.Parameters.AddWithValue("@MAIL", mail)
            CMD.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            CMD.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento)
            CMD.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado)
            CMD.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento)
            CMD.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado)
            CMD.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva)
            CMD.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA", importe_percepcion_iva)
            CMD.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IIBB", importe_percepcion_iibb)
            CMD.Parameters.AddWithValue("@IMPORTE_PERCEPCION_MUNICIPAL", importe_percepcion_municipal)
            CMD.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos)
            CMD.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn)
            CMD.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th)
            CMD.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            CMD.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            CMD.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            If numero_vendedor <> Integer.MinValue Then
                CMD.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@ANULADO", anulado)
            ' Only F_MODI is stamped; F_ALTA keeps its creation time. USUARIO is overwritten, so
            ' it ends up holding the last user who saved the quote.
            CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
            CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            CMD.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            CMD.ExecuteNonQuery()
        End Using
        ' Items are deleted whether or not the dataset carries an items table. Passing Nothing for
        ' VENTAS_PRESUPUESTOS_ITEMS therefore leaves the quote with no items.
        Call oVENTAS_PRESUPUESTOS_ITEMS.DELETE(trs, numero_local, registro)


        ' Reinserts the full item list after the delete above, so item rows are replaced as a
        ' whole rather than merged.
        If dsVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_ITEMS IsNot Nothing Then
            oVENTAS_PRESUPUESTOS_ITEMS.INSERT(trs, numero_local, registro, dsVENTAS_PRESUPUESTOS)
        End If
        ' Taxes differ from items: they are deleted and reinserted only when the dataset carries a
        ' taxes table. With Nothing, the existing tax rows stay untouched.
        If dsVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_IMPUESTOS IsNot Nothing Then
            ' Deletes in place on trs instead of calling oVENTAS_PRESUPUESTOS_IMPUESTOS.DELETE.
            ' The filter is the same full quote key.
            S = "DELETE FROM VENTAS_PRESUPUESTOS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
            Using CMD As New SqlCommand(S, trs.Connection, trs)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                CMD.ExecuteNonQuery()
            End Using
            oVENTAS_PRESUPUESTOS_IMPUESTOS.INSERT(trs, numero_local, registro, dsVENTAS_PRESUPUESTOS)
        End If
    End Sub
    ''' <summary>
    ''' Stores the given date in FECHA_MAIL. It does not stamp F_MODI or USUARIO.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA_MAIL(trs As SqlTransaction, numero_local As Byte, registro As Integer, fecha As Date)
        Dim S As String

        S = "UPDATE VENTAS_PRESUPUESTOS SET FECHA_MAIL = @FE_FECHA_MAIL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
        Using CMD As New SqlCommand(S, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.Parameters.AddWithValue("@FE_FECHA_MAIL", fecha)
            CMD.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Changes only the visible quote numbers; the key (local, REGISTRO) stays the same. EXISTE and
    ''' SELECT_REGISTRO search by these numbers plus the year of FECHA, so after this call they find
    ''' the quote under the new numbers. F_MODI is not stamped.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO(trs As SqlTransaction, numero_local As Byte, registro As Integer, numero1 As Integer, numero2 As Integer)
        Dim S As String
        S = "UPDATE VENTAS_PRESUPUESTOS SET NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2 WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
        Using CMD As New SqlCommand(S, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.Parameters.AddWithValue("@NUMERO1", numero1)
            CMD.Parameters.AddWithValue("@NUMERO2", numero2)
            CMD.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Overwrites MAIL only. F_MODI and USUARIO stay unchanged.
    ''' </summary>
    Public Shared Sub UPDATE_MAIL(trs As SqlTransaction, numero_local As Byte, registro As Integer, mail As String)
        Dim S As String

        S = "UPDATE VENTAS_PRESUPUESTOS SET MAIL = @MAIL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
        Using CMD As New SqlCommand(S, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.Parameters.AddWithValue("@MAIL", mail)
            CMD.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' With no such quote, DR(0) throws InvalidOperationException because Read found no row.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DOCUMENTO(numero_local As Byte, registro As Integer) As Short
        ' Each of these single-value readers opens a fresh connection outside any transaction,
        ' reads one column of one quote by its full key, and disposes the connection on return.
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT TIPO_DOCUMENTO FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' The Object read is converted to Short. A NULL TIPO_DOCUMENTO throws
                ' InvalidCastException.
                SELECT_TIPO_DOCUMENTO = DR(0)
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_CONDICION_IVA(numero_local As Byte, registro As Integer) As mTiposGeneral.TiposCondicionIVAClientesENUM
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT CONDICION_IVA FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' The stored TINYINT is converted to the enum. NULL throws InvalidCastException.
                SELECT_CONDICION_IVA = DR(0)
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_ANULADO(numero_local As Byte, registro As Integer) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT ANULADO FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' ANULADO is a BIT and maps to Boolean. A NULL value throws InvalidCastException
                ' rather than reading as False.
                SELECT_ANULADO = DR(0)
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_DESCRIPCION(numero_local As Byte, registro As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT DESCRIPCION FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' ToString on DBNull gives an empty string, so a NULL DESCRIPCION returns ""
                ' instead of throwing.
                SELECT_DESCRIPCION = DR(0).ToString
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_IMPORTE_TOTAL(numero_local As Byte, registro As Integer) As Decimal
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT IMPORTE_TOTAL FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' MONEY is read as Decimal with its four decimal places kept. NULL throws
                ' InvalidCastException.
                SELECT_IMPORTE_TOTAL = DR(0)
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal trs As SqlTransaction, numero_local As Byte, registro As Integer) As Decimal
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            ' This overload runs the query on trs.Connection within trs. It therefore sees an
            ' IMPORTE_TOTAL written earlier in the same uncommitted transaction, for example by
            ' UPDATE_IMPORTE_TOTAL.
            Using CMD As New SqlCommand("SELECT IMPORTE_TOTAL FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                SELECT_IMPORTE_TOTAL = DR(0)
                DR.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Patches the total alone, inside trs. The other amount columns and F_MODI are not touched, so
    ''' no cross-check between the total and its parts happens here.
    ''' </summary>
    Public Shared Sub UPDATE_IMPORTE_TOTAL(trs As SqlTransaction, numero_local As Byte, registro As Integer, importe_total As Decimal)
        Using CMD As New SqlCommand("UPDATE VENTAS_PRESUPUESTOS SET IMPORTE_TOTAL = @IMPORTE_TOTAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            CMD.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_NUMERO1(numero_local As Byte, registro As Integer) As Short
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT NUMERO1 FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' Convert.ToInt16 narrows the INT column. A stored value above 32767 throws
                ' OverflowException, and NULL throws InvalidCastException.
                SELECT_NUMERO1 = Convert.ToInt16(DR(0))
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_NUMERO2(numero_local As Byte, registro As Integer) As Integer
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT NUMERO2 FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' NULL NUMERO2 throws InvalidCastException, because Convert.ToInt32 does not
                ' accept DBNull.
                SELECT_NUMERO2 = Convert.ToInt32(DR(0))
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_FECHA(numero_local As Byte, registro As Integer) As Date
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT FECHA FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' FECHA is a DATE column, so the returned Date has a midnight time part.
                SELECT_FECHA = DR(0)
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_CONDICION_VENTA(numero_local As Byte, registro As Integer) As mTiposGeneral.TiposCondicionVentaENUM
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT CONDICION_VENTA FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' Conversion of the stored TINYINT to the enum. NULL throws InvalidCastException.
                SELECT_CONDICION_VENTA = DR(0)
                DR.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Highest REGISTRO for the CUIT across all locals, unlike INSERT, which numbers per local.
    ''' With local 1 at 10 and local 2 at 7, this returns 10. It takes no lock, so it cannot safely
    ''' reserve the next number.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Integer
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT MAX(REGISTRO) FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                ' MAX over an empty set returns one NULL row, so a CUIT with no quotes gives 0.
                If DR.Read Then
                    If Not IsDBNull(DR(0)) Then
                        SELECT_MAX_REGISTRO = DR(0)
                    Else
                        SELECT_MAX_REGISTRO = 0
                    End If
                Else
                    SELECT_MAX_REGISTRO = 0
                End If
                DR.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Lowest REGISTRO across all locals of the CUIT, or 0 when there are none, by the same NULL
    ''' handling as SELECT_MAX_REGISTRO.
    ''' </summary>
    Public Shared Function SELECT_MIN_REGISTRO() As Integer
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT MIN(REGISTRO) FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                If DR.Read Then
                    If Not IsDBNull(DR(0)) Then
                        SELECT_MIN_REGISTRO = DR(0)
                    Else
                        SELECT_MIN_REGISTRO = 0
                    End If
                Else
                    SELECT_MIN_REGISTRO = 0
                End If
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_NUMERO_CLIENTE(numero_local As Byte, registro As Integer) As Integer
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT NUMERO_CLIENTE FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' A NULL client becomes Integer.MinValue. That is the same sentinel INSERT and
                ' UPDATE turn back into NULL, so the value round-trips unchanged.
                If Not IsDBNull(DR(0)) Then
                    SELECT_NUMERO_CLIENTE = DR(0)
                Else
                    SELECT_NUMERO_CLIENTE = Integer.MinValue
                End If
            End Using
        End Using
    End Function
    Public Shared Function SELECT_NOMBRE(numero_local As Byte, registro As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT NOMBRE FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                ' A NULL NOMBRE returns "" through DBNull.ToString.
                SELECT_NOMBRE = DR(0).ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Looks up a name by document rather than by quote key, across all locals of the CUIT. The
    ''' index on (REGISTRO_CUIT, TIPO_DOCUMENTO, NUMERO_DOCUMENTO) serves this lookup.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(tipo_documento As Short, numero_documento As String) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            ' Takes the newest quote first: latest FECHA, and for equal dates the higher REGISTRO.
            ' Quotes from 5 March beat 1 March; two from 5 March with REGISTRO 8 and 12 give the
            ' name stored on 12.
            Using CMD As New SqlCommand("SELECT TOP 1 NOMBRE FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_DOCUMENTO = @TIPO_DOCUMENTO AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO ORDER BY FECHA DESC, REGISTRO DESC", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
                CMD.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                If DR.Read Then
                    SELECT_NOMBRE = DR(0).ToString
                Else
                    ' No quote with that document returns an empty string instead of throwing.
                    SELECT_NOMBRE = ""
                End If
                DR.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Like the readers below, this returns "" for a NULL column through DBNull.ToString.
    ''' </summary>
    Public Shared Function SELECT_CALLE(numero_local As Byte, registro As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT CALLE FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                SELECT_CALLE = DR(0).ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' NUMERO_CASA is text (NVARCHAR(6)), so non-numeric values such as a letter suffix come back
    ''' unchanged.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CASA(numero_local As Byte, registro As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT NUMERO_CASA FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                SELECT_NUMERO_CASA = DR(0).ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the floor text as stored, or "" when NULL.
    ''' </summary>
    Public Shared Function SELECT_PISO(numero_local As Byte, registro As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT PISO FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                SELECT_PISO = DR(0).ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the apartment text as stored, or "" when NULL.
    ''' </summary>
    Public Shared Function SELECT_DPTO(numero_local As Byte, registro As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT DPTO FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                SELECT_DPTO = DR(0).ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' When the quote was saved with document type 99, this column is NULL and the result is "".
    ''' </summary>
    Public Shared Function SELECT_NUMERO_DOCUMENTO(numero_local As Byte, registro As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                SELECT_NUMERO_DOCUMENTO = DR(0).ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reads the MAIL column, not FECHA_MAIL, and returns "" for NULL.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL(numero_local As Byte, registro As Integer) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT MAIL FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                If Not IsDBNull(DR(0)) Then
                    Return DR(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' COUNT(*) covers all locals of the CUIT, and includes cancelled rows and rows with BORRADO
    ''' set. The INT result widens to Long.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Long
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                SELECT_COUNT = CMD.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Quote numbers are matched together with the calendar year of FECHA, so the same NUMERO1 and
    ''' NUMERO2 in different years count as different quotes. The check spans all locals.
    ''' </summary>
    Public Shared Function EXISTE(numero1 As Integer, numero2 As Integer, año As Integer) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2 AND YEAR(FECHA) = @AÑO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO1", numero1)
                CMD.Parameters.AddWithValue("@NUMERO2", numero2)
                CMD.Parameters.AddWithValue("@AÑO", año)
                ' ExecuteScalar returns the COUNT as an Object; CLng makes the comparison numeric.
                If CLng(CMD.ExecuteScalar) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' True when any quote of the CUIT, in any local and including cancelled ones, refers to this
    ''' client number.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(numero_cliente As Integer) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            ' A quote with a NULL NUMERO_CLIENTE never matches, because NULL = value is not true
            ' in SQL.
            Using CMD As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_CLIENTE = @NUMERO_CLIENTE", CN)
                CMD.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                If CLng(CMD.ExecuteScalar) > 0 Then
                    EXISTE_CLIENTE = True
                Else
                    EXISTE_CLIENTE = False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Finds the key number of a quote by its visible numbers and the year of FECHA. It returns 0
    ''' when none matches. NUMERO_LOCAL is not returned, so the caller must already know which local
    ''' the quote belongs to.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(numero1 As Integer, numero2 As Integer, año As Integer) As Integer
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT REGISTRO FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2 AND YEAR(FECHA) = @AÑO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO1", numero1)
                CMD.Parameters.AddWithValue("@NUMERO2", numero2)
                CMD.Parameters.AddWithValue("@AÑO", año)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                ' Only the first row read is used. If several locals hold the same numbers in that
                ' year, the order the server returns decides which REGISTRO comes back.
                If DR.Read Then
                    If DR(0) IsNot DBNull.Value Then
                        SELECT_REGISTRO = CInt(DR(0))
                    Else
                        SELECT_REGISTRO = 0
                    End If
                Else
                    SELECT_REGISTRO = 0
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Removes the header row and then its item and tax rows, all on trs, so the caller can roll
    ''' the whole removal back. This is a physical delete; the BORRADO column is not used.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, numero_local As Byte, registro As Integer)
        Using CMD As New SqlCommand("DELETE FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.ExecuteNonQuery()
        End Using
        ' Children are matched by the same local and REGISTRO. Deleting them after the header is
        ' possible because the shown schema declares no foreign key from them to the header.
        oVENTAS_PRESUPUESTOS_ITEMS.DELETE(trs, numero_local, registro)
        oVENTAS_PRESUPUESTOS_IMPUESTOS.DELETE(trs, numero_local, registro)
    End Sub
    ''' <summary>
    ''' Marks the quote cancelled and stamps FECHA_ANULADO. Neither F_MODI nor USUARIO is updated.
    ''' </summary>
    Public Shared Sub UPDATE_ANULAR(trs As SqlTransaction, numero_local As Byte, registro As Integer)
        Using CMD As New SqlCommand("UPDATE VENTAS_PRESUPUESTOS SET ANULADO = 1, FECHA_ANULADO = @FECHA_ANULADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            ' Date.Today has no time part, so the cancellation date is stored at midnight, while
            ' F_ALTA and F_MODI keep full times.
            CMD.Parameters.AddWithValue("@FECHA_ANULADO", Date.Today)
            CMD.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Reverses UPDATE_ANULAR: ANULADO goes back to 0.
    ''' </summary>
    Public Shared Sub UPDATE_REVERTIR_ANULAR(trs As SqlTransaction, numero_local As Byte, registro As Integer)
        Using CMD As New SqlCommand("UPDATE VENTAS_PRESUPUESTOS SET ANULADO = 0, FECHA_ANULADO = @FECHA_ANULADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            ' FECHA_ANULADO is cleared to NULL rather than left with the earlier date.
            CMD.Parameters.AddWithValue("@FECHA_ANULADO", DBNull.Value)
            CMD.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Reads one item line of a quote from VENTAS_PRESUPUESTOS_ITEMS by the quote key plus RENGLON.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_CODIGO(numero_local As Byte, registro As Integer, renglon As Short) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT CODIGO FROM VENTAS_PRESUPUESTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                CMD.Parameters.AddWithValue("@RENGLON", renglon)
                ' If no line matches, ExecuteScalar returns Nothing and ToString throws
                ' NullReferenceException. A NULL CODIGO comes back as DBNull and gives "".
                SELECT_ITEMS_CODIGO = CMD.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    Public Shared Function SELECT_ITEMS_DESCRIPCION(numero_local As Byte, registro As Integer, renglon As Short) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT DESCRIPCION FROM VENTAS_PRESUPUESTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                CMD.Parameters.AddWithValue("@RENGLON", renglon)
                ' Same behaviour as SELECT_ITEMS_CODIGO: a missing line throws
                ' NullReferenceException, and a NULL description gives "".
                SELECT_ITEMS_DESCRIPCION = CMD.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    Public Shared Function SELECT_ITEMS_TIPO_UNIDAD_MEDIDA(numero_local As Byte, registro As Integer, renglon As Short) As Short
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT TIPO_UNIDAD_MEDIDA FROM VENTAS_PRESUPUESTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                CMD.Parameters.AddWithValue("@RENGLON", renglon)
                ' A missing line gives Nothing, which VB converts to 0. A NULL column gives DBNull
                ' and throws InvalidCastException.
                SELECT_ITEMS_TIPO_UNIDAD_MEDIDA = CMD.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reads the UNIDAD_MEDIDA text column of the line. NULL gives "", and a missing line makes
    ''' DR(0) throw because Read found no row.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_DESCRIPCION_UNIDAD_MEDIDA(numero_local As Byte, registro As Integer, renglon As Short) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT UNIDAD_MEDIDA FROM VENTAS_PRESUPUESTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                CMD.Parameters.AddWithValue("@RENGLON", renglon)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                DR.Read()
                SELECT_ITEMS_DESCRIPCION_UNIDAD_MEDIDA = DR(0).ToString
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_ITEMS_CANTIDAD(numero_local As Byte, registro As Integer, renglon As Short) As Decimal
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT CANTIDAD FROM VENTAS_PRESUPUESTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                CMD.Parameters.AddWithValue("@REGISTRO", registro)
                CMD.Parameters.AddWithValue("@RENGLON", renglon)
                ' A missing line converts Nothing to 0. A NULL CANTIDAD throws
                ' InvalidCastException.
                SELECT_ITEMS_CANTIDAD = CMD.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' True when any quote of the CUIT, in any local, refers to this seller number. The Short
    ''' argument is compared with the INT column after widening.
    ''' </summary>
    Public Shared Function SELECT_EXISTE_VENDEDOR(numero_vendedor As Short) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER())
            CN.Open()
            Using CMD As New SqlCommand("SELECT COUNT(*) FROM VENTAS_PRESUPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_VENDEDOR = @NUMERO_VENDEDOR", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
                If CLng(CMD.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Replaces the description and then stamps F_MODI and USUARIO through UPDATE_F_MODI. Both
    ''' statements run on the same trs, so they commit or roll back together.
    ''' </summary>
    Public Shared Sub UPDATE_DESCRIPCION(trs As SqlTransaction, numero_local As Byte, registro As Integer, descripcion As String)
        Dim S As String = "UPDATE 
                           VENTAS_PRESUPUESTOS 
                           SET 
                           DESCRIPCION = @DESCRIPCION
                           WHERE 
                           REGISTRO_CUIT = @REGISTRO_CUIT AND 
                           NUMERO_LOCAL = @NUMERO_LOCAL AND 
                           REGISTRO = @REGISTRO"

        Using CMD As New SqlCommand(S, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            CMD.ExecuteNonQuery()
        End Using
        ' Date.Now and mDB.USUARIO are taken at call time, so the stamp marks when and by whom the
        ' description was changed.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)
    End Sub
    ''' <summary>
    ''' Stamps modification time and user on one quote. USUARIO is overwritten, so after this call
    ''' it names the last user to modify the quote, not its creator.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(trs As SqlTransaction, numero_local As Byte, registro As Integer, f_modi As Date, usuario As String)
        Using CMD As New SqlCommand("UPDATE VENTAS_PRESUPUESTOS SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            CMD.Parameters.AddWithValue("@REGISTRO", registro)
            CMD.Parameters.AddWithValue("@F_MODI", f_modi)
            CMD.Parameters.AddWithValue("@USUARIO", usuario)
            CMD.ExecuteNonQuery()
        End Using
    End Sub
End Class
