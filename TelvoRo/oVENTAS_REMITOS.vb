Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

''' <summary>
''' Data access for sales delivery notes (VENTAS_REMITOS). Every row is scoped by mDB.REGISTRO_CUIT
''' and keyed by NUMERO_LOCAL and REGISTRO. Writes take the caller's transaction. Single-field reads
''' open their own connection.
''' </summary>
Public Class oVENTAS_REMITOS

    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly Property SQL As String
        Get
            ' Lowest formatted number among the positive-sign invoices linked to the outer note.
            ' It is correlated with VENTAS_REMITOS, so it only works embedded in a query over that
            ' table. Example: letter A, NUMERO1 3, NUMERO2 1542 gives "A 00003-00001542".
            Dim SqlMin As String = "SELECT TOP 1 VENTAS_FACTURAS.LETRA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO2)), 8) " &
                                   "FROM VENTAS_FACTURAS_REMITOS " &
                                   "INNER JOIN VENTAS_FACTURAS ON " &
                                   "VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT AND " &
                                   "VENTAS_FACTURAS.NUMERO_LOCAL = VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL AND " &
                                   "VENTAS_FACTURAS.REGISTRO = VENTAS_FACTURAS_REMITOS.REGISTRO " &
                                   "LEFT JOIN TIPOS_COMPROBANTE ON " &
                                   "TIPOS_COMPROBANTE.TIPO = VENTAS_FACTURAS.TIPO_COMPROBANTE " &
                                   "WHERE " &
                                   "VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND " &
                                   "TIPOS_COMPROBANTE.SIGNO > 0 AND " &
                                   "VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITO = VENTAS_REMITOS.NUMERO_LOCAL AND " &
                                   "VENTAS_FACTURAS_REMITOS.REGISTRO_REMITO = VENTAS_REMITOS.REGISTRO " &
                                   "ORDER BY VENTAS_FACTURAS.LETRA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO2)), 8)"

            ' Same as SqlMin but descending, giving the highest linked invoice number.
            Dim SqlMax As String = "SELECT TOP 1 VENTAS_FACTURAS.LETRA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO2)), 8) " &
                                   "FROM VENTAS_FACTURAS_REMITOS " &
                                   "INNER JOIN VENTAS_FACTURAS ON " &
                                   "VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT AND " &
                                   "VENTAS_FACTURAS.NUMERO_LOCAL = VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL AND " &
                                   "VENTAS_FACTURAS.REGISTRO = VENTAS_FACTURAS_REMITOS.REGISTRO " &
                                   "LEFT JOIN TIPOS_COMPROBANTE ON " &
                                   "TIPOS_COMPROBANTE.TIPO = VENTAS_FACTURAS.TIPO_COMPROBANTE " &
                                   "WHERE " &
                                   "VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND " &
                                   "TIPOS_COMPROBANTE.SIGNO > 0 AND " &
                                   "VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITO = VENTAS_REMITOS.NUMERO_LOCAL AND " &
                                   "VENTAS_FACTURAS_REMITOS.REGISTRO_REMITO = VENTAS_REMITOS.REGISTRO " &
                                   "ORDER BY VENTAS_FACTURAS.LETRA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO2)), 8) DESC "

            ' Base listing query with display descriptions from every lookup table. It ends after
            ' the last join, so callers add their own WHERE and ORDER BY.
            Dim sSQL As String = "SELECT *, " &
                                 "RIGHT('000' + LTRIM(STR(VENTAS_REMITOS.NUMERO_LOCAL)), 3) + LTRIM(STR(VENTAS_REMITOS.REGISTRO)) AS CLAVE_UNICA, " &
                                 "TABLA_ALMACENES.DESCRIPCION AS DESCRIPCION_ALMACEN, " &
                                 "TABLA_ESTABLECIMIENTOS.DESCRIPCION AS DESCRIPCION_ESTABLECIMIENTO, " &
                                 "VENTAS_REMITOS.LETRA AS LETRA, " &
                                 "CASE WHEN VENTAS_REMITOS.ANULADO = 1 THEN '√' ELSE '' END AS CARACTER_ANULADO, " &
                                 "VENTAS_REMITOS.DESCRIPCION AS DESCRIPCION, " &
                                 "LTRIM(STR(TABLA_TRANSPORTISTAS.NUMERO)) + ' - ' + TABLA_TRANSPORTISTAS.NOMBRE AS NOMBRE_TRANSPORTISTA, " &
                                 "TIPOS_DESTINATARIO_REMITO.DESCRIPCION AS DESCRIPCION_TIPO_DESTINATARIO, " &
                                 "TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, " &
                                 "TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, " &
                                 "TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, " &
                                 "TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, " &
                                 "TIPOS_FORMA_EMISION_REMITOS.DESCRIPCION AS DESCRIPCION_TIPO_FORMA_EMISION, " &
                                 "TIPOS_CONTROL_FACTURACION_REMITO.DESCRIPCION AS DESCRIPCION_TIPO_CONTROL_FACTURACION, " &
                                 "TABLA_VENDEDORES.NOMBRE AS NOMBRE_VENDEDOR, " &
                                 "TABLA_UNIDADES_NEGOCIO.DESCRIPCION AS DESCRIPCION_UNIDAD_NEGOCIO, " &
                                 "(" & SqlMin & ") + '-' + (" & SqlMax & ") AS NUMEROS_FACTURAS " &
                                 "FROM VENTAS_REMITOS " &
                                 "LEFT JOIN TABLA_TRANSPORTISTAS ON " &
                                 "TABLA_TRANSPORTISTAS.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND " &
                                 "TABLA_TRANSPORTISTAS.NUMERO = VENTAS_REMITOS.NUMERO_TRANSPORTISTA " &
                                 "LEFT JOIN TIPOS_DESTINATARIO_REMITO ON " &
                                 "TIPOS_DESTINATARIO_REMITO.TIPO = VENTAS_REMITOS.TIPO_DESTINATARIO " &
                                 "LEFT JOIN TIPOS_DOCUMENTO ON " &
                                 "TIPOS_DOCUMENTO.TIPO = VENTAS_REMITOS.TIPO_DOCUMENTO " &
                                 "LEFT JOIN TIPOS_CONDICION_IVA_CLIENTES ON " &
                                 "TIPOS_CONDICION_IVA_CLIENTES.TIPO = VENTAS_REMITOS.CONDICION_IVA " &
                                 "LEFT JOIN TIPOS_CONDICION_VENTA ON " &
                                 "TIPOS_CONDICION_VENTA.TIPO = VENTAS_REMITOS.CONDICION_VENTA " &
                                 "LEFT JOIN TIPOS_FORMA_EMISION_REMITOS ON " &
                                 "TIPOS_FORMA_EMISION_REMITOS.TIPO = VENTAS_REMITOS.TIPO_FORMA_EMISION " &
                                 "LEFT JOIN TIPOS_PROVINCIA ON " &
                                 "TIPOS_PROVINCIA.CODIGO = VENTAS_REMITOS.CODIGO_PROVINCIA " &
                                 "LEFT JOIN TIPOS_CONTROL_FACTURACION_REMITO ON " &
                                 "TIPOS_CONTROL_FACTURACION_REMITO.TIPO = VENTAS_REMITOS.TIPO_CONTROL_FACTURACION " &
                                 "LEFT JOIN TABLA_VENDEDORES ON " &
                                 "TABLA_VENDEDORES.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND " &
                                 "TABLA_VENDEDORES.NUMERO = VENTAS_REMITOS.NUMERO_VENDEDOR " &
                                 "LEFT JOIN TABLA_ALMACENES ON " &
                                 "TABLA_ALMACENES.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND " &
                                 "TABLA_ALMACENES.NUMERO = VENTAS_REMITOS.NUMERO_ALMACEN " &
                                 "LEFT JOIN TABLA_ESTABLECIMIENTOS ON " &
                                 "TABLA_ESTABLECIMIENTOS.NUMERO = VENTAS_REMITOS.NUMERO_ESTABLECIMIENTO " &
                                 "LEFT JOIN TABLA_UNIDADES_NEGOCIO ON " &
                                 "TABLA_UNIDADES_NEGOCIO.REGISTRO_CUIT = VENTAS_REMITOS.REGISTRO_CUIT AND " &
                                 "TABLA_UNIDADES_NEGOCIO.NUMERO = VENTAS_REMITOS.NUMERO_UNIDAD_NEGOCIO"
            ' The string is rebuilt on every read, with both invoice subqueries inlined into the
            ' column list. CLAVE_UNICA pads NUMERO_LOCAL to three digits and appends REGISTRO
            ' unpadded, so local 7 with registro 42 gives "00742"; the fixed-width prefix keeps
            ' the split between local and registro unambiguous. NUMEROS_FACTURAS joins the lowest
            ' and highest linked number, such as "A 00003-00001542-A 00003-00001550". A note with
            ' no linked positive invoice gets NULL from both subqueries, and concatenating NULL
            ' yields NULL under SQL Server's default settings. Because of the zero padding, text
            ' order equals numeric order within one letter.
            Return sSQL
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub CREATE(ByVal trs As System.Data.SqlClient.SqlTransaction)
        ' Creates the table and its indexes inside trs, so a failure on any index rolls back the
        ' table too. NUMERO_LOCAL is declared nullable, but as part of the primary key SQL Server
        ' makes it NOT NULL.
        Dim SqlString As String = "CREATE TABLE VENTAS_REMITOS " &
                                  "(" &
                                  "REGISTRO_CUIT INTEGER NOT NULL, " &
                                  "NUMERO_LOCAL TINYINT, " &
                                  "REGISTRO INTEGER NOT NULL, " &
                                  "REGISTRO_PRIMER_EJEMPLAR INT, " &
                                  "TIPO_FORMA_EMISION TINYINT, " &
                                  "TIPO_REMITO SMALLINT, " &
                                  "FECHA DATETIME, " &
                                  "LETRA NVARCHAR(1), " &
                                  "NUMERO1 INT, " &
                                  "NUMERO2 INT, " &
                                  "TIPO_DESTINATARIO TINYINT, " &
                                  "NUMERO_CLIENTE INT, " &
                                  "NOMBRE NVARCHAR(50), " &
                                  "TIPO_DOCUMENTO SMALLINT, " &
                                  "NUMERO_DOCUMENTO NVARCHAR(15), " &
                                  "CONDICION_IVA TINYINT, " &
                                  "CALLE NVARCHAR(50), " &
                                  "NUMERO_CASA NVARCHAR(6), " &
                                  "PISO NVARCHAR(5), " &
                                  "DPTO NVARCHAR(5), " &
                                  "LOCALIDAD NVARCHAR(50), " &
                                  "CP NVARCHAR(6), " &
                                  "CODIGO_PROVINCIA SMALLINT, " &
                                  "CONDICION_VENTA TINYINT, " &
                                  "NUMERO_TRANSPORTISTA INTEGER, " &
                                  "NOMBRE_CONDUCTOR NVARCHAR(50), " &
                                  "TIPO_DOCUMENTO_CONDUCTOR TINYINT, " &
                                  "NUMERO_DOCUMENTO_CONDUCTOR NVARCHAR(8), " &
                                  "PATENTE_CAMION NVARCHAR(12), " &
                                  "PATENTE_ACOPLADO NVARCHAR(12), " &
                                  "PROVINCIA_CAMION SMALLINT, " &
                                  "PROVINCIA_ACOPLADO SMALLINT, " &
                                  "PESO_BRUTO REAL, " &
                                  "PESO_TARA REAL, " &
                                  "TIPO_PRODUCTO_INYM CHAR(1), " &
                                  "DESCRIPCION NVARCHAR(160), " &
                                  "BULTOS REAL, " &
                                  "OBSERVACIONES1 NVARCHAR(80), " &
                                  "OBSERVACIONES2 NVARCHAR(80), " &
                                  "OBSERVACIONES3 NVARCHAR(80), " &
                                  "NUMERO_VENDEDOR SMALLINT, " &
                                  "TIPO_CONTROL_FACTURACION TINYINT, " &
                                  "NUMERO_ALMACEN SMALLINT, " &
                                  "HOJAS TINYINT, " &
                                  "NUMERO_UNIDAD_NEGOCIO TINYINT, " &
                                  "NUMERO_ESTABLECIMIENTO SMALLINT, " &
                                  "ANULADO BIT, " &
                                  "BORRADO BIT, " &
                                  "FECHA_ANULADO DATE, " &
                                  "F_ALTA DATETIME, " &
                                  "F_MODI DATETIME, " &
                                  "F_BORR DATETIME, " &
                                  "USUARIO NVARCHAR(30), " &
                                  "FLAG_ARCHIVAR BIT, " &
                                  "NUMERO_TRANSMISION INT, " &
                                  "CONSTRAINT PK_VENTAS_REMITOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"

        ' CREATE TABLE has to run before the index statements that follow, because each index
        ' names this table. Every command here is given trs together with trs.Connection. ADO.NET
        ' refuses to execute a command whose Transaction is not set while its connection has a
        ' pending local transaction, so dropping the trs argument from any of these constructors
        ' would make ExecuteNonQuery throw instead of creating the object.
        Using cmd As New System.Data.SqlClient.SqlCommand(SqlString, trs.Connection, trs)
            ' If VENTAS_REMITOS already exists, SQL Server raises an error here and none of the
            ' index statements is reached. The method does not roll anything back itself; the
            ' caller that owns trs decides what happens to the transaction after the exception.
            cmd.ExecuteNonQuery()
        End Using

        ' Serves lookups of notes by recipient document within a CUIT.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_REMITOS_TIPO_DOCUMENTO_NUMERO_DOCUMENTO ON VENTAS_REMITOS (REGISTRO_CUIT, TIPO_DOCUMENTO, NUMERO_DOCUMENTO)", trs.Connection, trs)
            ' The leading REGISTRO_CUIT column followed by TIPO_DOCUMENTO and NUMERO_DOCUMENTO
            ' matches exactly the three equality filters of the document-based SELECT_NOMBRE
            ' overload, which then orders by FECHA and REGISTRO.
            cmd.ExecuteNonQuery()
        End Using

        ' This index has FECHA as its only key column, with no REGISTRO_CUIT in front of it,
        ' unlike the document and archiving indexes created in this same method.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_REMITOS_FECHA ON VENTAS_REMITOS (FECHA)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' NUMERO_CLIENTE alone is the key here. EXISTE_CLIENTE filters on this column together
        ' with REGISTRO_CUIT, and for warehouse-recipient notes the same column holds a warehouse
        ' number, so both kinds of values share this index.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_REMITOS_NUMERO_CLIENTE ON VENTAS_REMITOS (NUMERO_CLIENTE)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Serves the search for notes still pending archiving per CUIT. New notes are inserted
        ' with FLAG_ARCHIVAR set.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_REMITOS_FLAG_ARCHIVAR ON VENTAS_REMITOS (REGISTRO_CUIT, FLAG_ARCHIVAR)", trs.Connection, trs)
            ' This is the last statement of the method and nothing here commits, so the table and
            ' its four indexes only become permanent when the caller commits trs.
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function INSERT(ByRef trs As SqlTransaction,
                                  ByVal tipo_remito As mTiposGeneral.TiposRemitoVentaENUM,
                                  ByVal tipo_forma_emision As mTiposGeneral.TiposFormaEmisionRemitosENUM,
                                  ByVal fecha As Date,
                                  ByVal letra As String,
                                  ByVal numero1 As Integer,
                                  ByVal numero2 As Integer,
                                  ByVal tipo_destinatario As mTiposGeneral.TiposDestinatarioRemitosVentaENUM,
                                  ByVal numero_cliente As Integer,
                                  ByVal condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM,
                                  ByVal tipo_documento As Short,
                                  ByVal numero_documento As String,
                                  ByVal nombre As String,
                                  ByVal calle As String,
                                  ByVal numero_casa As String,
                                  ByVal piso As String,
                                  ByVal dpto As String,
                                  ByVal localidad As String,
                                  ByVal cp As String,
                                  ByVal codigo_provincia As Short,
                                  ByVal numero_transportista As Integer,
                                  ByVal nombre_conductor As String,
                                  ByVal tipo_documento_conductor As mTiposGeneral.TiposDocumentoENUM,
                                  ByVal numero_documento_conductor As String,
                                  ByVal patente_camion As String,
                                  ByVal patente_acoplado As String,
                                  ByVal provincia_camion As Short,
                                  ByVal provincia_acoplado As Short,
                                  ByVal peso_bruto As Decimal,
                                  ByVal peso_tara As Decimal,
                                  ByVal bultos As Decimal,
                                  ByVal tipo_producto_inym As String,
                                  ByVal condicion_venta As mTiposGeneral.TiposCondicionVentaENUM,
                                  ByVal descripcion As String,
                                  ByVal observaciones1 As String,
                                  ByVal observaciones2 As String,
                                  ByVal observaciones3 As String,
                                  ByVal numero_vendedor As Integer,
                                  ByVal tipo_control_facturacion As mTiposGeneral.TiposControlFacturacionRemitoENUM,
                                  ByVal numero_almacen As Short,
                                  ByVal hojas As Byte,
                                  ByVal registro_primer_ejemplar As Integer,
                                  ByVal numero_unidad_negocio As Byte,
                                  ByVal numero_establecimiento As Short,
                                  ByVal anulado As Boolean,
                                  ByVal contabilizar_costo As Boolean,
                                  ByVal dsVENTAS_REMITOS As DataSetVENTAS_REMITOS) As Integer

        ' The new registro is one more than the highest for this CUIT and local. Example: a
        ' highest registro of 41 gives 42. With no notes yet, the highest reads as 0 and
        ' the first note gets 1.
        Dim sRegistro As Integer = SELECT_MAX_REGISTRO_TRS(trs) + 1
        ' The column list and the VALUES list must stay in the same order and count. Parameters
        ' are bound by name, so the order of the AddWithValue calls below does not matter, but
        ' every placeholder needs exactly one parameter or SqlClient reports it as not supplied.
        ' F_MODI, F_BORR and FECHA_ANULADO are not listed, so a new note starts with all three
        ' NULL until an edit, deletion or voiding writes them.
        Using cmd As New SqlClient.SqlCommand("INSERT INTO VENTAS_REMITOS " &
                                              "(REGISTRO_CUIT, " &
                                              "NUMERO_LOCAL, " &
                                              "REGISTRO, " &
                                              "TIPO_REMITO, " &
                                              "TIPO_FORMA_EMISION, " &
                                              "FECHA, " &
                                              "LETRA, " &
                                              "NUMERO1, " &
                                              "NUMERO2, " &
                                              "TIPO_DESTINATARIO, " &
                                              "NUMERO_CLIENTE, " &
                                              "CONDICION_IVA, " &
                                              "TIPO_DOCUMENTO, " &
                                              "NUMERO_DOCUMENTO, " &
                                              "NOMBRE, " &
                                              "CALLE, " &
                                              "NUMERO_CASA, " &
                                              "PISO, " &
                                              "DPTO, " &
                                              "LOCALIDAD, " &
                                              "CP, " &
                                              "CODIGO_PROVINCIA, " &
                                              "NUMERO_TRANSPORTISTA, " &
                                              "NOMBRE_CONDUCTOR, " &
                                              "TIPO_DOCUMENTO_CONDUCTOR, " &
                                              "NUMERO_DOCUMENTO_CONDUCTOR, " &
                                              "PATENTE_CAMION, " &
                                              "PATENTE_ACOPLADO, " &
                                              "PROVINCIA_CAMION, " &
                                              "PROVINCIA_ACOPLADO, " &
                                              "PESO_BRUTO, " &
                                              "PESO_TARA, " &
                                              "BULTOS, " &
                                              "TIPO_PRODUCTO_INYM, " &
                                              "CONDICION_VENTA, " &
                                              "DESCRIPCION, " &
                                              "OBSERVACIONES1, " &
                                              "OBSERVACIONES2, " &
                                              "OBSERVACIONES3, " &
                                              "NUMERO_VENDEDOR, " &
                                              "TIPO_CONTROL_FACTURACION, " &
                                              "NUMERO_ALMACEN, " &
                                              "HOJAS, " &
                                              "REGISTRO_PRIMER_EJEMPLAR, " &
                                              "NUMERO_UNIDAD_NEGOCIO, " &
                                              "NUMERO_ESTABLECIMIENTO, " &
                                              "ANULADO, " &
                                              "BORRADO, " &
                                              "F_ALTA, " &
                                              "USUARIO, " &
                                              "FLAG_ARCHIVAR, " &
                                              "NUMERO_TRANSMISION) " &
                                              "VALUES " &
                                              "(@REGISTRO_CUIT, " &
                                              "@NUMERO_LOCAL, " &
                                              "@REGISTRO, " &
                                              "@TIPO_REMITO, " &
                                              "@TIPO_FORMA_EMISION, " &
                                              "@FECHA, " &
                                              "@LETRA, " &
                                              "@NUMERO1, " &
                                              "@NUMERO2, " &
                                              "@TIPO_DESTINATARIO, " &
                                              "@NUMERO_CLIENTE, " &
                                              "@CONDICION_IVA, " &
                                              "@TIPO_DOCUMENTO, " &
                                              "@NUMERO_DOCUMENTO, " &
                                              "@NOMBRE, " &
                                              "@CALLE, " &
                                              "@NUMERO_CASA, " &
                                              "@PISO, " &
                                              "@DPTO, " &
                                              "@LOCALIDAD, " &
                                              "@CP, " &
                                              "@CODIGO_PROVINCIA, " &
                                              "@NUMERO_TRANSPORTISTA, " &
                                              "@NOMBRE_CONDUCTOR, " &
                                              "@TIPO_DOCUMENTO_CONDUCTOR, " &
                                              "@NUMERO_DOCUMENTO_CONDUCTOR, " &
                                              "@PATENTE_CAMION, " &
                                              "@PATENTE_ACOPLADO, " &
                                              "@PROVINCIA_CAMION, " &
                                              "@PROVINCIA_ACOPLADO, " &
                                              "@PESO_BRUTO, " &
                                              "@PESO_TARA, " &
                                              "@BULTOS, " &
                                              "@TIPO_PRODUCTO_INYM, " &
                                              "@CONDICION_VENTA, " &
                                              "@DESCRIPCION, " &
                                              "@OBSERVACIONES1, " &
                                              "@OBSERVACIONES2, " &
                                              "@OBSERVACIONES3, " &
                                              "@NUMERO_VENDEDOR, " &
                                              "@TIPO_CONTROL_FACTURACION, " &
                                              "@NUMERO_ALMACEN, " &
                                              "@HOJAS, " &
                                              "@REGISTRO_PRIMER_EJEMPLAR, " &
                                              "@NUMERO_UNIDAD_NEGOCIO, " &
                                              "@NUMERO_ESTABLECIMIENTO, " &
                                              "@ANULADO, " &
                                              "@BORRADO, " &
                                              "@F_ALTA, " &
                                              "@USUARIO, " &
                                              "@FLAG_ARCHIVAR, " &
                                              "@NUMERO_TRANSMISION)", trs.Connection, trs)

            ' REGISTRO_CUIT and NUMERO_LOCAL come from the session values in mDB, not from
            ' arguments, so a new note is always created under the current CUIT and local. The
            ' same mDB.P_NUMERO_LOCAL is what SELECT_MAX_REGISTRO_TRS filtered on when it computed
            ' sRegistro, and it is the local that the items, the invoice links and the stock entry
            ' receive further down in this method.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            ' sRegistro was read under UPDLOCK and HOLDLOCK inside trs, so another transaction
            ' numbering a note for the same CUIT and local waits on that key range until trs ends
            ' instead of computing the same value and colliding on the primary key.
            cmd.Parameters.AddWithValue("@REGISTRO", sRegistro)
            ' Enum arguments are handed to AddWithValue as enum values; SqlClient sends them as
            ' their underlying integer type, which is what the TINYINT and SMALLINT type columns
            ' receive. The same happens for every enum parameter in this class.
            cmd.Parameters.AddWithValue("@TIPO_REMITO", tipo_remito)
            ' Integer.MinValue means this record is its own first copy, so
            ' REGISTRO_PRIMER_EJEMPLAR points at its own registro.
            If registro_primer_ejemplar = Integer.MinValue Then
                ' Example: with the Integer.MinValue marker and a new registro of 42, the column
                ' stores 42; passing 40 instead stores 40 and ties this row to the note whose
                ' registro is 40.
                cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", sRegistro)
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro_primer_ejemplar)
            End If

            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            ' FECHA is a DATETIME column, so any time part carried by fecha is stored as given;
            ' only FECHA_ANULADO is declared as DATE.
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            ' LETRA is NVARCHAR(1), so only a single character fits. INSERT_ASIENTOS_STOCK later
            ' reads this value back and builds the movement label "REM " plus the letter from it.
            cmd.Parameters.AddWithValue("@LETRA", letra)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            cmd.Parameters.AddWithValue("@TIPO_DESTINATARIO", tipo_destinatario)
            ' For a note whose recipient type is Almacen, INSERT_ASIENTOS_STOCK later reads
            ' NUMERO_CLIENTE back as the destination warehouse and narrows it to Short. Such notes
            ' therefore need a real warehouse number here, not the Integer.MinValue marker that
            ' this branch turns into NULL, or the stock posting that runs at the end of this
            ' method throws.
            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            ' TIPO_DOCUMENTO itself is always written, including 99; only the document number
            ' beside it depends on the type.
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)

            ' Document type 99 is stored without a document number.
            If tipo_documento <> 99 Then
                ' A string argument that is Nothing leaves the parameter value unset, and
                ' SqlClient then reports the parameter as not supplied when the command runs.
                ' Callers pass an empty string when there is no number, which is stored as an
                ' empty string rather than NULL.
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If

            ' The name and address strings, NOMBRE through CP, are written as given with no marker
            ' mapping, so an empty string is stored as an empty string and not as NULL. Their
            ' lengths must respect the column sizes declared in CREATE, for example NVARCHAR(6)
            ' for NUMERO_CASA and CP.
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)

            ' -32768 (Short.MinValue) marks "no province" and is stored as NULL. The same value
            ' plays that role for the other Short columns below.
            If codigo_provincia <> -32768 Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If

            ' NUMERO_TRANSPORTISTA is written with no marker check. The listing SQL joins
            ' TABLA_TRANSPORTISTAS on this value together with the CUIT, so a number without a
            ' matching carrier leaves NOMBRE_TRANSPORTISTA NULL in that listing.
            cmd.Parameters.AddWithValue("@NUMERO_TRANSPORTISTA", numero_transportista)
            cmd.Parameters.AddWithValue("@NOMBRE_CONDUCTOR", nombre_conductor)

            ' TiposDocumentoENUM.NULO plays for the driver's document type the same role that
            ' -32768 plays for the Short columns: it is the caller's way to say "no value", and it
            ' reaches the table as NULL.
            If tipo_documento_conductor <> mTiposGeneral.TiposDocumentoENUM.NULO Then
                cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO_CONDUCTOR", tipo_documento_conductor)
            Else
                cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO_CONDUCTOR", DBNull.Value)
            End If

            ' The driver's document number and both plates are stored as given.
            ' NUMERO_DOCUMENTO_CONDUCTOR is NVARCHAR(8) and each plate NVARCHAR(12), so longer
            ' strings do not fit.
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO_CONDUCTOR", numero_documento_conductor)
            cmd.Parameters.AddWithValue("@PATENTE_CAMION", patente_camion)
            cmd.Parameters.AddWithValue("@PATENTE_ACOPLADO", patente_acoplado)

            ' The truck and trailer provinces are checked separately, so either one can be stored
            ' as NULL while the other holds a province code.
            If provincia_camion <> -32768 Then
                cmd.Parameters.AddWithValue("@PROVINCIA_CAMION", provincia_camion)
            Else
                cmd.Parameters.AddWithValue("@PROVINCIA_CAMION", DBNull.Value)
            End If

            If provincia_acoplado <> -32768 Then
                cmd.Parameters.AddWithValue("@PROVINCIA_ACOPLADO", provincia_acoplado)
            Else
                cmd.Parameters.AddWithValue("@PROVINCIA_ACOPLADO", DBNull.Value)
            End If

            ' Decimal.MinValue marks "no weight/packages" and is stored as NULL.
            If peso_bruto <> Decimal.MinValue Then
                ' PESO_BRUTO, PESO_TARA and BULTOS are REAL columns, a single-precision float with
                ' about seven significant digits, so a Decimal with more digits is rounded when
                ' stored. Example: a gross weight of 12345.678 reads back as roughly 12345.68.
                cmd.Parameters.AddWithValue("@PESO_BRUTO", peso_bruto)
            Else
                cmd.Parameters.AddWithValue("@PESO_BRUTO", DBNull.Value)
            End If

            If peso_tara <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_TARA", peso_tara)
            Else
                cmd.Parameters.AddWithValue("@PESO_TARA", DBNull.Value)
            End If

            If bultos <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@BULTOS", bultos)
            Else
                cmd.Parameters.AddWithValue("@BULTOS", DBNull.Value)
            End If

            ' TIPO_PRODUCTO_INYM is CHAR(1) and is written as given, with no empty-to-NULL
            ' mapping.
            cmd.Parameters.AddWithValue("@TIPO_PRODUCTO_INYM", tipo_producto_inym)

            ' 0 is not a stored sale condition. It is written as NULL.
            If condicion_venta <> 0 Then
                cmd.Parameters.AddWithValue("@CONDICION_VENTA", condicion_venta)
            Else
                cmd.Parameters.AddWithValue("@CONDICION_VENTA", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@OBSERVACIONES1", observaciones1)
            cmd.Parameters.AddWithValue("@OBSERVACIONES2", observaciones2)
            cmd.Parameters.AddWithValue("@OBSERVACIONES3", observaciones3)
            ' NUMERO_VENDEDOR arrives as Integer but the column is SMALLINT, so the value must lie
            ' between -32768 and 32767. No marker is turned into NULL for this field, which keeps
            ' the column filled for INSERT_ASIENTOS_STOCK, where a NULL seller would stop the
            ' posting.
            cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            ' The billing-control type set here can later be replaced on its own through
            ' UPDATE_TIPO_CONTROL_FACTURACION without rewriting the rest of the note.
            cmd.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION", tipo_control_facturacion)

            ' Callers must pass a real warehouse here. INSERT_ASIENTOS_STOCK, called later in this
            ' same method, requires NUMERO_ALMACEN to be non-null, so the -32768 marker would be
            ' stored as NULL and then make the whole INSERT throw inside trs.
            If numero_almacen <> -32768 Then
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
            End If

            ' HOJAS is TINYINT and the argument is Byte, so any value from 0 to 255 fits without
            ' conversion or marker handling.
            cmd.Parameters.AddWithValue("@HOJAS", hojas)

            ' Byte has no negative range, so 0 marks "no business unit" and is stored as NULL.
            If numero_unidad_negocio = 0 Then cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value) Else cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            ' NUMERO_ESTABLECIMIENTO follows the -32768 convention of the other Short columns. The
            ' listing SQL joins TABLA_ESTABLECIMIENTOS on this number alone, without the CUIT.
            If numero_establecimiento <> -32768 Then cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", numero_establecimiento) Else cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", DBNull.Value)
            ' ANULADO is stored as passed. The rest of this method writes items and links and
            ' posts stock the same way whatever its value.
            cmd.Parameters.AddWithValue("@ANULADO", anulado)
            ' New notes always start not deleted and flagged for archiving.
            cmd.Parameters.AddWithValue("@BORRADO", False)
            ' F_ALTA takes the clock of the machine running this code at the moment of the insert.
            ' INSERT_ASIENTOS_STOCK compares each item's FECHA_INICIO in the warehouse against
            ' this stored value, and UPDATE never rewrites it, so it stays the reference for every
            ' later rebuild of the stock entry.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            ' USUARIO is NVARCHAR(30). UPDATE and the single-field updates overwrite it, so after
            ' any edit it holds the last user who changed the note rather than its creator.
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' The transmission number is drawn from the shared counter inside trs, so rolling back
            ' the insert also rolls back its use.
            cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            ' If the insert fails, for example on a duplicate primary key, the exception leaves
            ' the items, links, stock and costs below unwritten, and the caller decides whether to
            ' roll trs back.
            cmd.ExecuteNonQuery()

        End Using

        'INSERTA LOS ITEMS DEL REMITO
        oVENTAS_REMITOS_ITEMS.INSERT(trs, mDB.P_NUMERO_LOCAL, sRegistro, dsVENTAS_REMITOS)

        'Inserta Las facturas asociadas a la Nota de Remito
        If dsVENTAS_REMITOS.VENTAS_REMITOS_FACTURAS IsNot Nothing Then
            ' Only the per-link fields of each dataset row are used. The note's local and registro
            ' always come from this call, so the rows need no key values of their own for the new
            ' note.
            For Each row As DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASRow In dsVENTAS_REMITOS.VENTAS_REMITOS_FACTURAS
                oVENTAS_REMITOS_FACTURAS.INSERT(trs, mDB.P_NUMERO_LOCAL, sRegistro, row.RENGLON, row.NUMERO_LOCAL_FACTURA, row.REGISTRO_FACTURA, row.RENGLON_FACTURA, row.CANTIDAD)
            Next
        End If

        ' Stock is posted after the header and items are saved, because INSERT_ASIENTOS_STOCK
        ' reads them back from the database.
        INSERT_ASIENTOS_STOCK(trs, mDB.P_NUMERO_LOCAL, sRegistro)

        ' Cost concepts use the dataset rows, which are still flagged as having no concept
        ' reference for a new note, so every costed item gets a new concept.
        If tipo_destinatario = mTiposGeneral.TiposDestinatarioRemitosVentaENUM.Consumo And contabilizar_costo Then
            ' Both sides of And are plain Boolean values, so evaluating both has no side effects.
            ' A note for any other recipient type, or saved with contabilizar_costo False, gets no
            ' cost concepts at all and nothing is written to the shared log.
            INSERT_ASIENTOS_COSTOS(trs, mDB.P_NUMERO_LOCAL, sRegistro, fecha, letra, numero1, numero2, descripcion, dsVENTAS_REMITOS)
        End If

        ' Assigning to the function name sets the return value. The caller uses this registro,
        ' together with mDB.P_NUMERO_LOCAL, to address the new note in every other method of this
        ' class.
        INSERT = sRegistro
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE(ByVal trs As System.Data.SqlClient.SqlTransaction,
                             ByVal numero_local As Byte,
                             ByVal registro As Integer,
                             ByVal tipo_remito As mTiposGeneral.TiposRemitoVentaENUM,
                             ByVal tipo_forma_emision As mTiposGeneral.TiposFormaEmisionRemitosENUM,
                             ByVal fecha As Date,
                             ByVal letra As String,
                             ByVal Numero1 As Integer,
                             ByVal numero2 As Integer,
                             ByVal tipo_destinatario As mTiposGeneral.TiposDestinatarioRemitosVentaENUM,
                             ByVal numero_cliente As Integer,
                             ByVal condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM,
                             ByVal tipo_documento As Short,
                             ByVal numero_documento As String,
                             ByVal nombre As String,
                             ByVal calle As String,
                             ByVal numero_casa As String,
                             ByVal piso As String,
                             ByVal dpto As String,
                             ByVal localidad As String,
                             ByVal cp As String,
                             ByVal codigo_provincia As Short,
                             ByVal numero_transportista As Integer,
                             ByVal nombre_conductor As String,
                             ByVal tipo_documento_conductor As mTiposGeneral.TiposDocumentoENUM,
                             ByVal numero_documento_conductor As String,
                             ByVal patente_transporte As String,
                             ByVal patente_acoplado As String,
                             ByVal provincia_camion As Short,
                             ByVal provincia_acoplado As Short,
                             ByVal peso_bruto As Decimal,
                             ByVal peso_tara As Decimal,
                             ByVal bultos As Decimal,
                             ByVal tipo_producto_inym As String,
                             ByVal tipo_condicion_venta As mTiposGeneral.TiposCondicionVentaENUM,
                             ByVal descripcion As String,
                             ByVal observaciones1 As String,
                             ByVal observaciones2 As String,
                             ByVal observaciones3 As String,
                             ByVal numero_vendedor As Integer,
                             ByVal tipo_control_facturacion As mTiposGeneral.TiposControlFacturacionRemitoENUM,
                             ByVal numero_almacen As Short,
                             ByVal hojas As Byte,
                             ByVal registro_primer_ejemplar As Integer,
                             ByVal numero_unidad_negocio As Byte,
                             ByVal numero_establecimiento As Short,
                             ByVal anulado As Boolean,
                             ByVal contabilizar_costo As Boolean,
                             ByVal dsVENTAS_REMITOS As DataSetVENTAS_REMITOS)

        ' Registro of the stock entry posted for this note. 0 means none was posted.
        Dim sRegistro_Asientos_Stock As Integer

        ' The lookup pairs the RemitoVenta movement type with this note's local and registro, the
        ' same pairing INSERT_ASIENTOS_STOCK uses when it posts, so it finds the entry made by the
        ' last save of this note.
        sRegistro_Asientos_Stock = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.RemitoVenta, numero_local, registro)
        If sRegistro_Asientos_Stock <> 0 Then
            ' The old entry must go before INSERT_ASIENTOS_STOCK runs below, or the note would
            ' carry two stock entries.
            oASIENTOS_STOCK.DELETE(trs, numero_local, sRegistro_Asientos_Stock)
        End If

        ' This runs while the old items still exist, since the concepts are found through them.
        DELETE_ASIENTOS_COSTOS(trs, numero_local, registro)

        ' Existing links are deleted one by one through oVENTAS_REMITOS_FACTURAS.DELETE, and the
        ' dataset's links are inserted again after the header update.
        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection)
            ' The adapter's select command is bound to trs by hand, because a command on a
            ' connection with a pending transaction must carry that transaction before it can run.
            da.SelectCommand.Transaction = trs
            Dim dt As New DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASDataTable
            ' Fill copies the current links into memory. The deletes below change only the
            ' database, so the loop over dt is not disturbed by the rows it removes.
            da.Fill(dt)
            For Each oRow As DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASRow In dt.Rows
                oVENTAS_REMITOS_FACTURAS.DELETE(trs, numero_local, registro, oRow.RENGLON, oRow.NUMERO_LOCAL_FACTURA, oRow.REGISTRO_FACTURA, oRow.RENGLON_FACTURA)
            Next
            ' The command is detached from trs before the adapter is disposed. The connection
            ' belongs to the caller and stays open for the statements that follow.
            da.SelectCommand.Transaction = Nothing
        End Using

        ' The key columns are not updated. REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO identify the
        ' row and stay fixed across edits, as do F_ALTA and REGISTRO_PRIMER_EJEMPLAR.
        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                              "TIPO_REMITO = @TIPO_REMITO, " &
                                              "TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION, " &
                                              "FECHA = @FECHA, " &
                                              "LETRA = @LETRA, " &
                                              "NUMERO1 = @NUMERO1, " &
                                              "NUMERO2 = @NUMERO2, " &
                                              "TIPO_DESTINATARIO = @TIPO_DESTINATARIO, " &
                                              "NUMERO_CLIENTE = @NUMERO_CLIENTE, " &
                                              "CONDICION_IVA = @CONDICION_IVA, " &
                                              "TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " &
                                              "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, " &
                                              "NOMBRE = @NOMBRE, " &
                                              "CALLE = @CALLE, " &
                                              "NUMERO_CASA = @NUMERO_CASA, " &
                                              "PISO = @PISO, " &
                                              "DPTO = @DPTO, " &
                                              "LOCALIDAD = @LOCALIDAD, " &
                                              "CP = @CP, " &
                                              "CODIGO_PROVINCIA = @CODIGO_PROVINCIA, " &
                                              "NUMERO_TRANSPORTISTA = @NUMERO_TRANSPORTISTA, " &
                                              "NOMBRE_CONDUCTOR = @NOMBRE_CONDUCTOR, " &
                                              "TIPO_DOCUMENTO_CONDUCTOR = @TIPO_DOCUMENTO_CONDUCTOR, " &
                                              "NUMERO_DOCUMENTO_CONDUCTOR = @NUMERO_DOCUMENTO_CONDUCTOR, " &
                                              "PATENTE_CAMION = @PATENTE_CAMION, " &
                                              "PATENTE_ACOPLADO = @PATENTE_ACOPLADO, " &
                                              "PROVINCIA_CAMION = @PROVINCIA_CAMION, " &
                                              "PROVINCIA_ACOPLADO = @PROVINCIA_ACOPLADO, " &
                                              "PESO_BRUTO = @PESO_BRUTO, " &
                                              "PESO_TARA = @PESO_TARA, " &
                                              "BULTOS = @BULTOS, " &
                                              "TIPO_PRODUCTO_INYM = @TIPO_PRODUCTO_INYM, " &
                                              "CONDICION_VENTA = @CONDICION_VENTA, " &
                                              "DESCRIPCION = @DESCRIPCION, " &
                                              "OBSERVACIONES1 = @OBSERVACIONES1, " &
                                              "OBSERVACIONES2 = @OBSERVACIONES2, " &
                                              "OBSERVACIONES3 = @OBSERVACIONES3, " &
                                              "NUMERO_VENDEDOR = @NUMERO_VENDEDOR, " &
                                              "TIPO_CONTROL_FACTURACION = @TIPO_CONTROL_FACTURACION, " &
                                              "NUMERO_ALMACEN = @NUMERO_ALMACEN, " &
                                              "HOJAS = @HOJAS, " &
                                              "NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO, " &
                                              "NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO, " &
                                              "ANULADO = @ANULADO, " &
                                              "F_MODI = @F_MODI, " &
                                              "USUARIO = @USUARIO " &
                                              "WHERE " &
                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                              "REGISTRO = " & registro, trs.Connection, trs)

            ' Each SET placeholder gets its value mapped through the same marker rules INSERT
            ' uses, so a field stored as NULL reads the same whichever of the two methods last
            ' wrote the row.
            cmd.Parameters.AddWithValue("@TIPO_REMITO", tipo_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro_primer_ejemplar)
            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            ' FECHA may change on an edit, but INSERT_ASIENTOS_STOCK judges which items are
            ' stocked by F_ALTA, which this statement never touches, so moving the note's date
            ' does not change which items post stock.
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@LETRA", letra)
            cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            ' TIPO_DESTINATARIO may change here. Because stock and costs are rebuilt after this
            ' statement, switching a note to or from Almacen adds or drops the
            ' destination-warehouse lines in its stock entry, and switching away from Consumo
            ' leaves it without cost concepts.
            cmd.Parameters.AddWithValue("@TIPO_DESTINATARIO", tipo_destinatario)

            ' The same "no value" markers as INSERT apply: Integer.MinValue, -32768,
            ' Decimal.MinValue and 0 are stored as NULL.
            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)

            ' Changing the document type to 99 on an edit clears the stored number to NULL,
            ' whatever numero_documento holds.
            If tipo_documento <> 99 Then
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)

            If codigo_provincia <> -32768 Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@NUMERO_TRANSPORTISTA", numero_transportista)
            cmd.Parameters.AddWithValue("@NOMBRE_CONDUCTOR", nombre_conductor)

            If tipo_documento_conductor <> mTiposGeneral.TiposDocumentoENUM.NULO Then
                cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO_CONDUCTOR", tipo_documento_conductor)
            Else
                cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO_CONDUCTOR", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO_CONDUCTOR", numero_documento_conductor)
            ' The truck plate argument is named patente_transporte here but fills PATENTE_CAMION,
            ' the same column INSERT fills from patente_camion.
            cmd.Parameters.AddWithValue("@PATENTE_CAMION", patente_transporte)
            cmd.Parameters.AddWithValue("@PATENTE_ACOPLADO", patente_acoplado)

            If provincia_camion <> -32768 Then
                cmd.Parameters.AddWithValue("@PROVINCIA_CAMION", provincia_camion)
            Else
                cmd.Parameters.AddWithValue("@PROVINCIA_CAMION", DBNull.Value)
            End If

            If provincia_acoplado <> -32768 Then
                cmd.Parameters.AddWithValue("@PROVINCIA_ACOPLADO", provincia_acoplado)
            Else
                cmd.Parameters.AddWithValue("@PROVINCIA_ACOPLADO", DBNull.Value)
            End If

            If peso_bruto <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_BRUTO", peso_bruto)
            Else
                cmd.Parameters.AddWithValue("@PESO_BRUTO", DBNull.Value)
            End If

            If peso_tara <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_TARA", peso_tara)
            Else
                cmd.Parameters.AddWithValue("@PESO_TARA", DBNull.Value)
            End If

            If bultos <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@BULTOS", bultos)
            Else
                cmd.Parameters.AddWithValue("@BULTOS", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@TIPO_PRODUCTO_INYM", tipo_producto_inym)

            If tipo_condicion_venta <> 0 Then
                cmd.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)
            Else
                cmd.Parameters.AddWithValue("@CONDICION_VENTA", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@OBSERVACIONES1", observaciones1)
            cmd.Parameters.AddWithValue("@OBSERVACIONES2", observaciones2)
            cmd.Parameters.AddWithValue("@OBSERVACIONES3", observaciones3)
            cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            cmd.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION", tipo_control_facturacion)

            If numero_almacen <> -32768 Then
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@HOJAS", hojas)

            If numero_unidad_negocio = 0 Then cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value) Else cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            If numero_establecimiento <> -32768 Then cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", numero_establecimiento) Else cmd.Parameters.AddWithValue("NUMERO_ESTABLECIMIENTO", DBNull.Value)

            cmd.Parameters.AddWithValue("@ANULADO", anulado)
            ' F_MODI records the edit time while F_ALTA keeps the creation time; USUARIO is
            ' overwritten with the editing user.
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

            ' A key that matches no row updates nothing and raises no error. The item and link
            ' steps below still run, and INSERT_ASIENTOS_STOCK then finds no header row to read
            ' and fails on its first column access.
            cmd.ExecuteNonQuery()
        End Using

        ' Items are replaced wholesale, so line numbers and quantities come entirely from the
        ' dataset passed in.
        oVENTAS_REMITOS_ITEMS.DELETE(trs, numero_local, registro)

        'ACTUALIZACION DE ITEMS DE VENTA
        oVENTAS_REMITOS_ITEMS.INSERT(trs, numero_local, registro, dsVENTAS_REMITOS)
        'Inserta Las facturas asociadas a la Nota de Remito
        If dsVENTAS_REMITOS.VENTAS_REMITOS_FACTURAS IsNot Nothing Then
            ' Links are reinserted under the numero_local passed in, whereas INSERT uses
            ' mDB.P_NUMERO_LOCAL, so a note edited from another session keeps its links on the
            ' note's own local.
            For Each row As DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASRow In dsVENTAS_REMITOS.VENTAS_REMITOS_FACTURAS
                oVENTAS_REMITOS_FACTURAS.INSERT(trs, numero_local, registro, row.RENGLON, row.NUMERO_LOCAL_FACTURA, row.REGISTRO_FACTURA, row.RENGLON_FACTURA, row.CANTIDAD)
            Next
        End If

        ' Stock is rebuilt from the rows just written, so CANTIDAD_RECHAZADO values in the new
        ' items are reflected.
        INSERT_ASIENTOS_STOCK(trs, numero_local, registro)

        ' Costs are posted again only for Consumo notes when contabilizar_costo is set. Otherwise
        ' the note ends without cost concepts, since they were deleted above.
        If tipo_destinatario = mTiposGeneral.TiposDestinatarioRemitosVentaENUM.Consumo And contabilizar_costo Then
            ' INSERT_ASIENTOS_COSTOS decides per row of the dataset passed in: a row whose concept
            ' reference is null gets a new concept, and a row that still carries a reference
            ' updates that concept. The cost amount is computed from the item's current
            ' PRECIO_COSTO.
            INSERT_ASIENTOS_COSTOS(trs, numero_local, registro, fecha, letra, Numero1, numero2, descripcion, dsVENTAS_REMITOS)
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_TIPO_DOCUMENTO(ByVal numero_local As Byte, ByVal registro As Integer) As Short
        ' Like the other single-field reads, this opens a fresh connection instead of taking a
        ' transaction. Under SQL Server's default locking read committed it sees only committed
        ' data, and it waits on rows that another open transaction has changed, including a
        ' transaction held by the same caller on a different connection.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT TIPO_DOCUMENTO FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                ' The note must exist. Read's result is not checked, so a missing row fails on the
                ' column access.
                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' dbRow(0) is an Object narrowed to Short. A NULL TIPO_DOCUMENTO raises
                ' InvalidCastException here rather than returning a default.
                SELECT_TIPO_DOCUMENTO = dbRow(0)
                ' The reader is closed before the Using blocks dispose the command and the
                ' connection; disposing the connection would also close it.
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_TIPO_DESTINATARIO(ByVal numero_local As Byte, ByVal registro As Integer) As mTiposGeneral.TiposDestinatarioRemitosVentaENUM
        ' Same pattern as SELECT_TIPO_DOCUMENTO, for the recipient type. The key values are
        ' concatenated into the SQL text as plain numbers, which works because numero_local is
        ' Byte and registro is Integer.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT TIPO_DESTINATARIO FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' The stored TINYINT becomes the enum; a number with no matching enum member still
                ' converts and simply has no name. A NULL raises InvalidCastException.
                SELECT_TIPO_DESTINATARIO = dbRow(0)
                dbRow.Close()
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_TIPO_CONTROL_FACTURACION(ByVal numero_local As Byte, ByVal registro As Integer) As mTiposGeneral.TiposControlFacturacionRemitoENUM
        ' Reads the billing-control type that INSERT, UPDATE or UPDATE_TIPO_CONTROL_FACTURACION
        ' last wrote for this note.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT TIPO_CONTROL_FACTURACION FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' As with the other enum reads, a NULL value raises InvalidCastException instead
                ' of returning a default member.
                SELECT_TIPO_CONTROL_FACTURACION = dbRow(0)
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retorna el numero de la nota segun su Registro y Numero Local
    ''' </summary>
    Public Shared Function SELECT_NUMERO(ByVal registro As Integer, ByVal numero_local As Byte) As String
        ' The parameters come in the order registro then numero_local, reversed from the other
        ' single-note reads in this class, so callers must pass them in this order.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO1, NUMERO2 FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' Example: NUMERO1 3 and NUMERO2 1542 give "0003-00001542".
                SELECT_NUMERO = Format(dbRow.Item("numero1"), "0000") & "-" & Format(dbRow.Item("numero2"), "00000000")
                dbRow.Close()
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_TIPO_FORMA_EMISION(ByVal numero_local As Byte, ByVal registro As Integer) As mTiposGeneral.TiposFormaEmisionRemitosENUM
        ' Reads the emission type as an enum; a NULL raises InvalidCastException when it is
        ' assigned.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT TIPO_FORMA_EMISION FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                SELECT_TIPO_FORMA_EMISION = dbRow(0)
                dbRow.Close()
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_TIPO_REMITO(ByVal numero_local As Byte, ByVal registro As Integer) As mTiposGeneral.TiposRemitoVentaENUM
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' TIPO_REMITO is the same field SELECT_MAX_NUMERO2 filters on through its
            ' tipo_comprobante argument.
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT TIPO_REMITO FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                SELECT_TIPO_REMITO = dbRow(0)
                dbRow.Close()
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_ANULADO(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' Unlike most reads here, this one binds the key values as parameters instead of
            ' concatenating them into the text; the row it reaches is the same.
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                              "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                                              "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' ANULADO is a BIT converted to Boolean. INSERT and UPDATE always write it and the
                ' two voiding methods set it to 1 and 0, so it is non-null for notes written
                ' through this class.
                SELECT_ANULADO = dbRow(0)
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_FLAG_ARCHIVAR(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT FLAG_ARCHIVAR FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' FLAG_ARCHIVAR is set True by INSERT, and no method in this class clears it.
                SELECT_FLAG_ARCHIVAR = dbRow(0)
                dbRow.Close()
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_DESCRIPCION(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT DESCRIPCION FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' A NULL description comes back as an empty string, because DBNull.ToString
                ' returns one.
                SELECT_DESCRIPCION = dbRow(0).ToString
                dbRow.Close()
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal numero_local As Byte, ByVal registro As Integer) As Decimal
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT IMPORTE_TOTAL FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                SELECT_IMPORTE_TOTAL = dbRow(0)
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_LETRA(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT LETRA FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' LETRA is read through ToString, so a NULL letter comes back as an empty string
                ' instead of throwing.
                SELECT_LETRA = dbRow(0).ToString
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO1(ByVal numero_local As Byte, ByVal registro As Integer) As Short
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO1 FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' NUMERO1 is stored as INT but returned as Short. Values above 32767 raise
                ' OverflowException.
                SELECT_NUMERO1 = Convert.ToInt16(dbRow(0))
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO2(ByVal numero_local As Byte, ByVal registro As Integer) As Integer
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO2 FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' NUMERO2 is INT, so Convert.ToInt32 never overflows; only a NULL value, arriving
                ' as DBNull, makes it throw InvalidCastException.
                SELECT_NUMERO2 = Convert.ToInt32(dbRow(0))
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_FECHA(ByVal numero_local As Byte, ByVal registro As Integer) As Date
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT FECHA FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' FECHA is returned with whatever time part was stored, since the column is
                ' DATETIME.
                SELECT_FECHA = dbRow(0)
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_CONDICION_VENTA(ByVal numero_local As Byte, ByVal registro As Integer) As mTiposGeneral.TiposCondicionVentaENUM
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT CONDICION_VENTA FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' INSERT and UPDATE store a sale condition of 0 as NULL, so for such a note this
                ' assignment raises InvalidCastException rather than returning 0.
                SELECT_CONDICION_VENTA = dbRow(0)
                dbRow.Close()
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_MAX_REGISTRO() As Integer
        ' Reads the highest registro for the session's CUIT and local from mDB, not for a local
        ' passed in. It takes no locks, so the value can be outdated by the time it is used;
        ' INSERT numbers new notes through SELECT_MAX_REGISTRO_TRS instead.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                              "NUMERO_LOCAL = @NUMERO_LOCAL", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dbRow.Read Then
                    If Not IsDBNull(dbRow(0)) Then
                        SELECT_MAX_REGISTRO = dbRow(0)
                    Else
                        ' MAX over no matching rows returns a single NULL, which maps to 0 here,
                        ' so a local with no notes yet reads as 0.
                        SELECT_MAX_REGISTRO = 0
                    End If

                Else
                    SELECT_MAX_REGISTRO = 0
                End If

                dbRow.Close()
            End Using
        End Using

    End Function

    Private Shared Function SELECT_MAX_REGISTRO_TRS(ByVal trs As SqlTransaction) As Integer
        ' UPDLOCK takes update locks on what is read, and HOLDLOCK keeps range locks until the
        ' transaction ends, so no other transaction can add a row for this CUIT and local until
        ' trs commits or rolls back. The range is served by the primary key, whose first two
        ' columns are exactly these filters. ISNULL turns the empty-range NULL into 0.
        Using cmd As New System.Data.SqlClient.SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM VENTAS_REMITOS WITH (UPDLOCK, HOLDLOCK) WHERE " &
                                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                          "NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            ' ExecuteScalar always returns a number here thanks to ISNULL, so CInt never sees
            ' DBNull. Example: registros 1 to 41 already stored for this CUIT and local give 41.
            Return CInt(cmd.ExecuteScalar)
        End Using
    End Function

    ''' <summary>
    ''' Searches all locals of the current CUIT, since NUMERO_LOCAL is not in the filter, for the
    ''' highest NUMERO2 among notes with this point of sale, letter and note type. Only LETRA is
    ''' bound as a parameter; the numbers are concatenated into the text.
    ''' </summary>
    Public Shared Function SELECT_MAX_NUMERO2(ByVal punto_venta As Integer, ByVal letra As String, ByVal tipo_comprobante As Short) As Long
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT MAX(NUMERO2) FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO1 = " & punto_venta & " AND " &
                                                              "LETRA = @LETRA AND " &
                                                              "TIPO_REMITO = " & tipo_comprobante, cnn)

                cmd.Parameters.AddWithValue("@LETRA", letra)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dbRow.Read Then
                    If Not IsDBNull(dbRow(0)) Then
                        ' NUMERO2 is INT and widens to Long on return. Example: notes 1 to 1542
                        ' for that point, letter and type return 1542; when none exist MAX is NULL
                        ' and the result is 0.
                        Return dbRow(0)
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_CLIENTE(ByVal numero_local As Byte, ByVal registro As Integer) As Integer
        ' For a note whose recipient is a warehouse, this column holds the destination warehouse
        ' number, as INSERT_ASIENTOS_STOCK reads it, so the result is not always a client number.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO_CLIENTE FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' A NULL client comes back as Integer.MinValue, the same marker INSERT stores as
                ' NULL.
                If Not IsDBNull(dbRow(0)) Then
                    Return dbRow(0)
                Else
                    Return Integer.MinValue
                End If
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NOMBRE(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NOMBRE FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' A NULL name comes back as an empty string through ToString.
                SELECT_NOMBRE = dbRow(0).ToString
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NOMBRE(ByVal tipo_documento As Short, ByVal numero_documento As String) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The newest note for this document wins: FECHA descending, then REGISTRO descending
            ' to break ties on the same date. Example: two notes dated the same day with registros
            ' 8 and 9 return the name stored on registro 9.
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT TOP 1 NOMBRE FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "TIPO_DOCUMENTO = @TIPO_DOCUMENTO AND " &
                                                              "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO" &
                                                              " ORDER BY FECHA DESC , REGISTRO DESC", cnn)

                cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dbRow.Read Then
                    SELECT_NOMBRE = dbRow(0).ToString
                Else
                    ' No note with that document gives an empty string. Notes saved with document
                    ' type 99 hold a NULL number and never match, since NULL never equals the
                    ' parameter.
                    SELECT_NOMBRE = ""
                End If
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_CALLE(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT CALLE FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' A NULL street comes back as an empty string.
                SELECT_CALLE = dbRow(0).ToString
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_CASA(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO_CASA FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' NUMERO_CASA is text, NVARCHAR(6), so the house number is returned exactly as
                ' stored, letters included; NULL becomes an empty string.
                SELECT_NUMERO_CASA = dbRow(0).ToString
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_PISO(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT PISO FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' PISO and DPTO are NVARCHAR(5); a NULL in either comes back as an empty string
                ' from its read.
                SELECT_PISO = dbRow(0).ToString
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_DPTO(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT DPTO FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                SELECT_DPTO = dbRow(0).ToString
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_DOCUMENTO(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO_DOCUMENTO FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' For a note saved with document type 99 the number is NULL, so this returns an
                ' empty string.
                SELECT_NUMERO_DOCUMENTO = dbRow(0).ToString
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_COUNT() As Long
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnn)

                ' Counts every note of the current CUIT across all locals, voided or not. COUNT
                ' returns an INT, which widens to Long on assignment.
                SELECT_COUNT = cmd.ExecuteScalar
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_HOJAS(ByVal numero_local As Byte, ByVal registro As Integer) As Byte
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT HOJAS FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                ' ExecuteScalar returns Nothing for a missing note, which converts to 0 here. A
                ' NULL HOJAS raises InvalidCastException.
                SELECT_HOJAS = cmd.ExecuteScalar

            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_LOCAL(ByVal letra As String, ByVal numero1 As Integer, ByVal numero2 As Integer) As Byte
        ' Returns 0 when no note has that letter and numbers. Registros start at 1, so 0 never
        ' names an existing note.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO_LOCAL FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                              "LETRA = @LETRA AND " &
                                                              "NUMERO1 = @NUMERO1 AND " &
                                                              "NUMERO2 = @NUMERO2", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@LETRA", letra)
                cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                cmd.Parameters.AddWithValue("@NUMERO2", numero2)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' Letter and numbers are not part of the primary key, so if more than one local
                ' holds a note with them, the first row the server returns decides the result.
                If dbRow.Read Then
                    If dbRow(0) IsNot DBNull.Value Then
                        SELECT_NUMERO_LOCAL = dbRow(0)
                    Else
                        SELECT_NUMERO_LOCAL = 0
                    End If
                Else
                    SELECT_NUMERO_LOCAL = 0
                End If
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_REGISTRO(ByVal letra As String, ByVal numero1 As Integer, ByVal numero2 As Integer) As Integer
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT REGISTRO FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                              "LETRA = @LETRA AND " &
                                                              "NUMERO1 = @NUMERO1 AND " &
                                                              "NUMERO2 = @NUMERO2", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@LETRA", letra)
                cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                cmd.Parameters.AddWithValue("@NUMERO2", numero2)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dbRow.Read Then
                    ' When several locals share the letter and numbers, this registro can come
                    ' from a different row than the local SELECT_NUMERO_LOCAL returns, since each
                    ' query takes its own first row. Registros start at 1 because INSERT adds one
                    ' to the highest, so 0 marks no match.
                    If dbRow(0) IsNot DBNull.Value Then
                        SELECT_REGISTRO = dbRow(0)
                    Else
                        SELECT_REGISTRO = 0
                    End If
                Else
                    SELECT_REGISTRO = 0
                End If
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function EXISTE_VENTAS_REMITOS(ByVal letra As String, ByVal numero1 As Integer, ByVal numero2 As Integer) As Boolean
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND  " &
                                                              "LETRA = @LETRA AND " &
                                                              "NUMERO1 = " & numero1 & " AND " &
                                                              "NUMERO2 = " & numero2, cnn)

                cmd.Parameters.AddWithValue("@LETRA", letra)

                ' COUNT includes voided notes, so a voided note still counts as existing for its
                ' letter and numbers. Example: one match gives 1, which is above 0, so the result
                ' is True.
                If CLng(cmd.ExecuteScalar) > 0 Then
                    EXISTE_VENTAS_REMITOS = True
                Else
                    EXISTE_VENTAS_REMITOS = False
                End If
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND  " &
                                                              "NUMERO_CLIENTE = " & numero_cliente, cnn)

                ' Any note with this number in NUMERO_CLIENTE counts, across locals and whether
                ' voided or not, including warehouse-recipient notes where the column holds a
                ' warehouse number.
                If CLng(cmd.ExecuteScalar) > 0 Then
                    EXISTE_CLIENTE = True
                Else
                    EXISTE_CLIENTE = False
                End If
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction,
                             ByVal numero_local As Byte,
                             ByVal registro As Integer)


        ' The stock entry is located before anything is removed, through the same RemitoVenta
        ' pairing INSERT_ASIENTOS_STOCK uses when posting.
        Dim registro_asientos_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.RemitoVenta, numero_local, registro)
        Dim anulado As Boolean = oVENTAS_REMITOS.SELECT_ANULADO(numero_local, registro)

        ' Cost concepts are removed first, while the note's items still exist, because
        ' DELETE_ASIENTOS_COSTOS finds the concepts through the items and the items are deleted at
        ' the end of this method.
        DELETE_ASIENTOS_COSTOS(trs, numero_local, registro)

        If registro_asientos_stock <> 0 Then
            ' Without a posted entry the lookup gave 0, and there is no stock movement to remove.
            oASIENTOS_STOCK.DELETE(trs, numero_local, registro_asientos_stock)
        End If

        ' Links are removed one at a time through oVENTAS_REMITOS_FACTURAS.DELETE, which receives
        ' each row's invoice keys.
        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection)
            da.SelectCommand.Transaction = trs
            Dim dt As New DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASDataTable
            da.Fill(dt)
            For Each oRow As DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASRow In dt.Rows
                oVENTAS_REMITOS_FACTURAS.DELETE(trs, numero_local, registro, oRow.RENGLON, oRow.NUMERO_LOCAL_FACTURA, oRow.REGISTRO_FACTURA, oRow.RENGLON_FACTURA)
            Next
        End Using

        'DELETE FROM VENTAS_REMITOS
        Using cmd As SqlCommand = New SqlCommand("DELETE FROM VENTAS_REMITOS WHERE " &
                                            "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                            "NUMERO_LOCAL = " & numero_local & " AND " &
                                            "REGISTRO = " & registro, trs.Connection, trs)
            ' The header row is removed outright; BORRADO and F_BORR are not used by this method.
            ' Header, items, links, stock and costs all change inside trs, so other sessions see
            ' either all of it or none once trs ends.
            cmd.ExecuteNonQuery()
        End Using

        'DELETE FROM VENTAS_REMITOS_ITEMS
        Using cmd As SqlCommand = New SqlCommand("DELETE FROM VENTAS_REMITOS_ITEMS WHERE " &
                                            "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                            "NUMERO_LOCAL = " & numero_local & " AND " &
                                            "REGISTRO = " & registro, trs.Connection, trs)
            ' Items are deleted with a direct statement here, while UPDATE removes them through
            ' oVENTAS_REMITOS_ITEMS.DELETE.
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_ANULAR(ByVal trs As System.Data.SqlClient.SqlTransaction,
                                    ByVal numero_local As Byte,
                                    ByVal registro As Integer)

        ' Looked up before any change, so the voiding below acts on the entry this note posted.
        Dim registro_asientos_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.RemitoVenta, numero_local, registro)

        ' Cost concepts are removed unconditionally and their references cleared. Restoring
        ' recreates them only under the cost conditions checked there.
        DELETE_ASIENTOS_COSTOS(trs, numero_local, registro)

        ' The links stay in the table and only their imputations are reverted, so the note keeps
        ' its invoice associations while voided and the listing's NUMEROS_FACTURAS still shows
        ' them.
        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection)
            da.SelectCommand.Transaction = trs
            Dim dt As New DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASDataTable
            da.Fill(dt)
            For Each ROW As DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASRow In dt.Rows
                ' Links are reverted, not deleted. UPDATE_REVERTIR_ANULAR reads these same rows to
                ' apply the imputations again.
                oVENTAS_REMITOS_FACTURAS.REVERTIR_IMPUTACION(trs, numero_local, registro, ROW.RENGLON, ROW.NUMERO_LOCAL_FACTURA, ROW.REGISTRO_FACTURA, ROW.RENGLON_FACTURA)
            Next
        End Using

        If registro_asientos_stock <> 0 Then
            ' The stock entry keeps its registro so the restore can find it by the same lookup and
            ' reverse the voiding.
            oASIENTOS_STOCK.UPDATE_ANULAR(trs, numero_local, registro_asientos_stock)
        End If

        ' The header row stays, with ANULADO set and the voiding day stored; items and links
        ' remain in place for a later UPDATE_REVERTIR_ANULAR.
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                                          "ANULADO = 1, " &
                                                          "FECHA_ANULADO = @FECHA_ANULADO " &
                                                          "WHERE " &
                                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                          "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                                          "REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' FECHA_ANULADO is a DATE column, so only the day is kept.
            cmd.Parameters.AddWithValue("@FECHA_ANULADO", Date.Today)
            ' This statement writes no F_MODI or USUARIO stamp, so voiding leaves the last-edit
            ' fields as they were.
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    ''-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As System.Data.SqlClient.SqlTransaction,
                                             ByVal numero_local As Byte,
                                             ByVal registro As Integer)

        ' Found by the same lookup UPDATE_ANULAR used; the entry kept its registro while the note
        ' was voided.
        Dim registro_asientos_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.RemitoVenta, numero_local, registro)
        ' The recipient type comes from oVENTAS_REMITOS_ITEMS.SELECT_TIPO_DESTINATARIO rather than
        ' from this class's SELECT_TIPO_DESTINATARIO.
        Dim TipoDestinatario As mTiposGeneral.TiposDestinatarioRemitosVentaENUM = oVENTAS_REMITOS_ITEMS.SELECT_TIPO_DESTINATARIO(numero_local, registro)

        Dim sFecha As Date
        Dim sLetra As String
        Dim sNumero1 As Integer
        Dim sNumero2 As Integer
        Dim sDescripcion As String

        ' Starts empty and is filled only with items, and only when costs are posted below.
        Dim dsVENTAS_REMITOS As New DataSetVENTAS_REMITOS

        ' The note must exist. Read is not checked, and FECHA, NUMERO1 and NUMERO2 must be
        ' non-null for these assignments.
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            Dim oRow As SqlClient.SqlDataReader = cmd.ExecuteReader
            oRow.Read()
            ' LETRA and DESCRIPCION go through ToString, so NULLs become empty strings before
            ' reaching INSERT_ASIENTOS_COSTOS.
            sFecha = oRow("FECHA")
            sLetra = oRow("LETRA").ToString
            sNumero1 = oRow("NUMERO1")
            sNumero2 = oRow("NUMERO2")
            sDescripcion = oRow("DESCRIPCION").ToString
            oRow.Close()
        End Using

        ' Cost concepts come back only for Consumo notes whose CUIT has cost registration enabled.
        ' Otherwise the note stays without cost entries after restoring.
        If TipoDestinatario = mTiposGeneral.TiposDestinatarioRemitosVentaENUM.Consumo And oTABLA_CUITS.SELECT_HABILITAR_REGISTRO_COSTOS(mDB.REGISTRO_CUIT) Then

            ' The cost decision uses the CUIT's setting from oTABLA_CUITS instead of a
            ' contabilizar_costo flag, because this method receives none; a note saved without
            ' costs can therefore gain them on restore if the CUIT has cost registration enabled.
            Using cmd As New SqlClient.SqlCommand("SELECT * FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
                Dim oRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                oRow.Read()
                sFecha = oRow("FECHA")
                sLetra = oRow("LETRA").ToString
                sNumero1 = oRow("NUMERO1")
                sNumero2 = oRow("NUMERO2")
                sDescripcion = oRow("DESCRIPCION").ToString
                oRow.Close()
            End Using

            ' Items are loaded from the table. Their concept references were cleared when the note
            ' was voided, so INSERT_ASIENTOS_COSTOS creates new concepts for them.
            Using da As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection)
                da.SelectCommand.Transaction = trs
                da.Fill(dsVENTAS_REMITOS.VENTAS_REMITOS_ITEMS)
            End Using

            ' The concepts are written with the header's current date and numbers, the items'
            ' current quantities and the item cost read now, not the values from before the
            ' voiding.
            INSERT_ASIENTOS_COSTOS(trs, numero_local, registro, sFecha, sLetra, sNumero1, sNumero2, sDescripcion, dsVENTAS_REMITOS)

        End If

        ' The flag is cleared before the imputations are reapplied, and stock is restored last.
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                          "ANULADO = 0, " &
                                          "FECHA_ANULADO = NULL " &
                                          "WHERE " &
                                          "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                          "NUMERO_LOCAL = " & numero_local & " AND " &
                                          "REGISTRO = " & registro, trs.Connection, trs)
            ' Restoring clears FECHA_ANULADO back to NULL, the same state as a note that was never
            ' voided.
            cmd.ExecuteNonQuery()
        End Using

        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection)
            da.SelectCommand.Transaction = trs
            Dim dt As New DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASDataTable
            da.Fill(dt)
            For Each ROW As DataSetVENTAS_REMITOS.VENTAS_REMITOS_FACTURASRow In dt.Rows
                ' Each link's CANTIDAD is applied on both sides, to the invoice line and to the
                ' matching note item, so the two stay in step.
                oVENTAS_REMITOS_FACTURAS.APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, ROW.NUMERO_LOCAL_FACTURA, ROW.REGISTRO_FACTURA, ROW.RENGLON_FACTURA, ROW.CANTIDAD)
                oVENTAS_REMITOS_FACTURAS.APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS(trs, numero_local, registro, ROW.RENGLON, ROW.CANTIDAD)
            Next
        End Using

        ' A note that never had a stock entry gets 0 from the lookup and no stock change.
        If registro_asientos_stock <> 0 Then
            ' The entry's voiding is reversed in place, under the registro it kept.
            oASIENTOS_STOCK.UPDATE_REVERTIR_ANULAR(trs, numero_local, registro_asientos_stock)
        End If

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_ITEMS_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT CANTIDAD FROM VENTAS_REMITOS_ITEMS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro & " AND " &
                                                              "RENGLON = " & renglon, cnn)

                ' A missing item line converts to 0, because ExecuteScalar returns Nothing.
                SELECT_ITEMS_CANTIDAD = cmd.ExecuteScalar

            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_ITEMS_CANTIDAD_FACTURADO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT CANTIDAD_FACTURADO FROM VENTAS_REMITOS_ITEMS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro & " AND " &
                                                              "RENGLON = " & renglon, cnn)

                ' A missing line converts Nothing to 0; a NULL CANTIDAD_FACTURADO arrives as
                ' DBNull and raises InvalidCastException.
                SELECT_ITEMS_CANTIDAD_FACTURADO = cmd.ExecuteScalar

            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_ITEMS_CANTIDAD_RECHAZADO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT CANTIDAD_RECHAZADO FROM VENTAS_REMITOS_ITEMS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro & " AND " &
                                                              "RENGLON = " & renglon, cnn)

                ' CANTIDAD_RECHAZADO is the amount INSERT_ASIENTOS_STOCK subtracts from CANTIDAD
                ' when posting stock. A missing line reads as 0.
                SELECT_ITEMS_CANTIDAD_RECHAZADO = cmd.ExecuteScalar

            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_CANTIDAD_RECHAZADO(ByVal trs As System.Data.SqlClient.SqlTransaction,
                                                ByVal numero_local As Byte,
                                                ByVal registro As Integer,
                                                ByVal renglon As Short,
                                                ByVal cantidad_rechazado As Decimal,
                                                ByVal observaciones As String)

        Dim registro_asientos_stock As Integer

        ' Looked up first so the existing entry can be removed and then rebuilt around the change.
        registro_asientos_stock = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.RemitoVenta, numero_local, registro)
        If registro_asientos_stock <> 0 Then
            ' The old entry goes before the item is changed, and INSERT_ASIENTOS_STOCK below
            ' rebuilds it from the new rejected quantity, so the note never carries two entries.
            oASIENTOS_STOCK.DELETE(trs, numero_local, registro_asientos_stock)
        End If

        ' Str formats the decimal with a period regardless of culture, with a leading space for
        ' positives. Example: 2.5 becomes " 2.5".
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE VENTAS_REMITOS_ITEMS SET " &
                                                          "CANTIDAD_RECHAZADO = " & Str(cantidad_rechazado) & ", " &
                                                          "OBSERVACIONES = @OBSERVACIONES " &
                                                          "WHERE " &
                                                          "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                          "NUMERO_LOCAL = " & numero_local & " AND " &
                                                          "REGISTRO = " & registro & " AND " &
                                                          "RENGLON = " & renglon, trs.Connection, trs)
            ' Only OBSERVACIONES is bound as a parameter; the quantity is embedded in the SQL text
            ' through Str.
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.ExecuteNonQuery()
        End Using

        ' The entry is rebuilt only when one existed, since this call replaces it rather than
        ' creating a first one.
        If registro_asientos_stock <> 0 Then
            INSERT_ASIENTOS_STOCK(trs, numero_local, registro)
        End If

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub INSERT_ASIENTOS_STOCK(ByVal trs As System.Data.SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

        Dim sFecha As Date
        Dim sLetra As String
        Dim sNumero1 As Integer
        Dim sNumero2 As Integer
        Dim sNumero_cliente As Integer
        Dim sTipo_destinatario As mTiposGeneral.TiposDestinatarioRemitosVentaENUM
        Dim sTipo_documento As Short
        Dim sNumero_documento As String
        Dim sNombre As String
        Dim sDescripcion As String
        Dim sNumero_vendedor As Integer
        Dim sNumero_almacen As Short
        Dim s_F_ALTA As Date

        ' Header fields are read back inside trs, so this must run after the header row is written
        ' or updated in the same transaction. Otherwise the reader sees no row and Read leaves
        ' nothing to take.
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            ' The reader runs inside trs, so it sees rows written earlier in this transaction even
            ' though they are not yet committed.
            Dim orow As SqlClient.SqlDataReader = cmd.ExecuteReader
            orow.Read()
            ' The reader matches column names without regard to case, so "fecha" finds FECHA.
            sFecha = orow("fecha")
            sLetra = orow("letra").ToString
            sNumero1 = orow("NUMERO1")
            sNumero2 = orow("numero2")
            ' TIPO_DESTINATARIO decides below whether the second pass for the destination
            ' warehouse runs.
            sTipo_destinatario = orow("TIPO_DESTINATARIO")
            ' A missing client is carried as Integer.MinValue, the same value INSERT maps to NULL,
            ' so the stock entry receives the same "no client" marker.
            If orow("NUMERO_CLIENTE") IsNot DBNull.Value Then
                sNumero_cliente = orow("NUMERO_CLIENTE")
            Else
                sNumero_cliente = Integer.MinValue
            End If
            ' A NULL TIPO_DOCUMENTO raises InvalidCastException here. NUMERO_DOCUMENTO, NOMBRE and
            ' DESCRIPCION go through ToString and turn NULL into empty strings.
            sTipo_documento = orow("tipo_documento")
            sNumero_documento = orow("numero_documento").ToString
            sNombre = orow("nombre").ToString
            sDescripcion = orow("descripcion").ToString
            ' NUMERO_VENDEDOR and NUMERO_ALMACEN must be non-null here. A NULL in either raises
            ' InvalidCastException on assignment and aborts the posting.
            sNumero_vendedor = orow("NUMERO_VENDEDOR")
            sNumero_almacen = orow("NUMERO_ALMACEN")
            ' F_ALTA is kept as the reference date for the warehouse registration checks below.
            s_F_ALTA = Convert.ToDateTime(orow("F_ALTA"))
            orow.Close()
        End Using

        ' A fresh dataset used only to hold the joined item rows for this posting; the caller's
        ' dataset is not touched.
        Dim dsVENTAS_REMITOS As New DataSetVENTAS_REMITOS

        ' The inner join drops any note item whose code has no row in TABLA_ITEMS_VENTA for this
        ' CUIT. Such items never produce stock movements.
        Dim sSQL As String = "SELECT * FROM VENTAS_REMITOS_ITEMS " &
                             "INNER JOIN TABLA_ITEMS_VENTA ON " &
                             "TABLA_ITEMS_VENTA.REGISTRO_CUIT = VENTAS_REMITOS_ITEMS.REGISTRO_CUIT AND " &
                             "TABLA_ITEMS_VENTA.CODIGO = VENTAS_REMITOS_ITEMS.CODIGO " &
                             "WHERE " &
                             "VENTAS_REMITOS_ITEMS.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                             "VENTAS_REMITOS_ITEMS.NUMERO_LOCAL = " & numero_local & " AND " &
                             "VENTAS_REMITOS_ITEMS.REGISTRO = " & registro

        '----------------------------------------------------------------------------------------------------------------------------------
        'STOCKS POR ITEMS POR ITEMS
        Using da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sSQL, trs.Connection)
            da.SelectCommand.Transaction = trs
            ' The join returns the columns of both tables, and several names repeat, such as
            ' CODIGO and DESCRIPCION. When filling, ADO.NET renames later duplicates with a
            ' numeric suffix, so the typed columns take the values of VENTAS_REMITOS_ITEMS, which
            ' comes first in SELECT *.
            da.Fill(dsVENTAS_REMITOS.VENTAS_REMITOS_ITEMS)
        End Using

        ' Every line of the stock entry, from both warehouses, collects in this one dataset and is
        ' posted together at the end.
        Dim dsASIENTOS_STOCK As New DataSetASIENTOS_STOCK


        ' Each item is judged on its own: stocked as a whole when registered in the origin
        ' warehouse, broken into elements when it is a bundle that is not registered, or skipped
        ' when it is neither.
        For Each oVentasRow As DataSetVENTAS_REMITOS.VENTAS_REMITOS_ITEMSRow In dsVENTAS_REMITOS.VENTAS_REMITOS_ITEMS

            Dim item_en_almacen As Boolean

            ' An item counts as stocked only if it is registered in this warehouse with
            ' FECHA_INICIO on or before the note's F_ALTA. F_ALTA is the creation time, not FECHA,
            ' so rebuilding the entry on a later edit still judges the item by when the note was
            ' first recorded.
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", oVentasRow.CODIGO)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", sNumero_almacen)
                cmd.Parameters.AddWithValue("@F_ALTA", s_F_ALTA)
                ' COUNT(*) always yields a number; any count above zero counts as registered.
                If CInt(cmd.ExecuteScalar) > 0 Then item_en_almacen = True Else item_en_almacen = False
            End Using

            ' A bundle is broken into its elements only when the bundle code itself is not stocked
            ' in the warehouse. A stocked bundle moves as one line and its elements are not
            ' posted.
            If item_en_almacen Then

                Dim oRowASIENTOS_STOCK_ITEMS As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow

                ' NewASIENTOS_STOCK_ITEMSRow only creates a detached row with the table's schema.
                ' It joins the table, and the count used for RENGLON, only when it is added at the
                ' end of this block.
                oRowASIENTOS_STOCK_ITEMS = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow

                ' RENGLON is the current row count plus one, so line numbers stay consecutive
                ' across plain items, bundle elements and the destination warehouse pass. Example:
                ' three rows already added makes the next one 4.
                oRowASIENTOS_STOCK_ITEMS.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Rows.Count + 1
                ' Code, description, unit, lot and stock item type are copied from the note's item
                ' line, so DESCRIPCION here is the note's own item text.
                oRowASIENTOS_STOCK_ITEMS.CODIGO = oVentasRow.CODIGO
                oRowASIENTOS_STOCK_ITEMS.DESCRIPCION = oVentasRow.DESCRIPCION
                oRowASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDA = oVentasRow.UNIDAD_MEDIDA
                oRowASIENTOS_STOCK_ITEMS.NUMERO_LOTE = oVentasRow.NUMERO_LOTE
                oRowASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCK = oVentasRow.TIPO_ITEM_STOCK
                ' NUMERO_PROVEEDOR carries Integer.MinValue because a sales delivery has no
                ' supplier.
                oRowASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR = Integer.MinValue

                ' The quantity that actually leaves the warehouse is CANTIDAD minus
                ' CANTIDAD_RECHAZADO. When the rejected amount is larger, the difference is booked
                ' in the opposite direction instead of as a negative outflow. Example: 10
                ' delivered with 2 rejected posts CANTIDAD_EGRESO 8. 10 delivered with 12 rejected
                ' posts CANTIDAD_INGRESO 2.
                If (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO) >= 0 Then
                    oRowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = 0
                    ' Example: CANTIDAD 10 and CANTIDAD_RECHAZADO 10 give 0, which takes this
                    ' branch and posts a zero outflow line.
                    oRowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO)
                Else
                    oRowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = (-1 * (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO))
                    oRowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = 0
                End If

                ' The origin warehouse is the note's NUMERO_ALMACEN for every line of this first
                ' pass.
                oRowASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = sNumero_almacen
                ' Purchase price and cost date are read at posting time. Re-posting after an edit
                ' therefore uses the item's current price, not the price at the time of the
                ' original posting.
                oRowASIENTOS_STOCK_ITEMS.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(oVentasRow.CODIGO, trs)
                oRowASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(oVentasRow.CODIGO, trs)
                oRowASIENTOS_STOCK_ITEMS.OBSERVACIONES = ""

                ' Adding the row raises the table's row count, so the next line computes the next
                ' RENGLON.
                dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(oRowASIENTOS_STOCK_ITEMS)

            ElseIf oVentasRow.BULTO Then

                ' Runs only for a bundle that is not itself stocked in the origin warehouse.
                Dim dtBultoItems As New DataTable

                ' Bundle composition comes from TABLA_ITEMS_VENTA_BULTOS. Each row gives an
                ' element code and how many units of it one bundle contains.
                Using da As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection)
                    da.SelectCommand.Transaction = trs
                    da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    da.SelectCommand.Parameters.AddWithValue("@CODIGO", oVentasRow.CODIGO)
                    ' A bundle with no rows in TABLA_ITEMS_VENTA_BULTOS produces no lines at all.
                    da.Fill(dtBultoItems)
                End Using

                For Each BultoItemsRow As DataRow In dtBultoItems.Rows

                    Dim sItem As String = BultoItemsRow("CODIGO_ELEMENTO").ToString
                    ' CANTIDAD here is the element's units per bundle, read from the bundle table,
                    ' not the note's quantity.
                    Dim nCantidad As Decimal = BultoItemsRow("CANTIDAD")
                    Dim itemenalmacen As Boolean

                    Using cmd As New System.Data.SqlClient.SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        cmd.Parameters.AddWithValue("@CODIGO", sItem)
                        cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", sNumero_almacen)
                        cmd.Parameters.AddWithValue("@F_ALTA", s_F_ALTA)

                        If CInt(cmd.ExecuteScalar) > 0 Then itemenalmacen = True Else itemenalmacen = False
                    End Using

                    ' Elements not registered in the warehouse by F_ALTA are skipped one by one;
                    ' the remaining elements of the same bundle are still posted.
                    If itemenalmacen Then

                        Dim oRowASIENTOS_STOCK_ITEMS As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow

                        oRowASIENTOS_STOCK_ITEMS = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow

                        ' Count on the typed table is the same row count as Rows.Count used for
                        ' plain items, so numbering continues across both kinds of line.
                        oRowASIENTOS_STOCK_ITEMS.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count + 1
                        oRowASIENTOS_STOCK_ITEMS.CODIGO = sItem
                        ' Element description and unit come from TABLA_ITEMS_VENTA inside trs,
                        ' because the note's item line describes the bundle, not its elements.
                        oRowASIENTOS_STOCK_ITEMS.DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(sItem, trs)
                        oRowASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDA = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(sItem, trs)
                        ' Bundle elements carry no lot or stock item type of their own, so both
                        ' are left empty.
                        oRowASIENTOS_STOCK_ITEMS.NUMERO_LOTE = ""
                        oRowASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCK = ""
                        oRowASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR = Integer.MinValue


                        If (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO) >= 0 Then
                            oRowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = 0
                            ' Each element moves the bundle's net quantity times the element's
                            ' quantity per bundle. Example: 10 bundles with 2 rejected and 3 units
                            ' per bundle gives CANTIDAD_EGRESO (10 - 2) * 3 = 24.
                            oRowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = ((oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO) * nCantidad)
                        Else
                            ' Example: 10 bundles with 12 rejected and 3 units per bundle give
                            ' CANTIDAD_INGRESO -1 * (10 - 12) * 3 = 6.
                            oRowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = (-1 * (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO) * nCantidad)
                            oRowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = 0
                        End If

                        oRowASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = sNumero_almacen
                        ' Each element is priced at its own current purchase price, not the
                        ' bundle's.
                        oRowASIENTOS_STOCK_ITEMS.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(sItem, trs)
                        ' FECHA_PRECIO_COMPRA is set only when the item has a cost date. Otherwise
                        ' the column is left unset in the stock row.
                        If oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(sItem, trs) <> Nothing Then oRowASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(sItem, trs)
                        oRowASIENTOS_STOCK_ITEMS.OBSERVACIONES = ""

                        dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(oRowASIENTOS_STOCK_ITEMS)

                    End If
                Next

            End If

        Next


        '----------------------------------------------------------------------------------------------------------------------------------

        'STOCKS POR TIPO DESTINATARIO ALMACENES
        If sTipo_destinatario = mTiposGeneral.TiposDestinatarioRemitosVentaENUM.Almacen Then

            ' For a warehouse recipient NUMERO_CLIENTE holds the destination warehouse number. The
            ' narrowing to Short needs a value in Short range. The Integer.MinValue value used for
            ' "no client" raises OverflowException here.
            Dim sNumero_almacen_destinatario As Short = sNumero_cliente

            ' The loop runs over the same item rows as the first pass, so a change to how items
            ' are filtered above affects both warehouses.
            For Each oVentasRow As DataSetVENTAS_REMITOS.VENTAS_REMITOS_ITEMSRow In dsVENTAS_REMITOS.VENTAS_REMITOS_ITEMS

                ' Registration is checked again against the destination warehouse, so an item can
                ' post an outflow in the origin and nothing in the destination, or the reverse.
                Dim item_en_almacen As Boolean

                Using cmd As New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@CODIGO", oVentasRow.CODIGO)
                    cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", sNumero_almacen_destinatario)
                    cmd.Parameters.AddWithValue("@F_ALTA", s_F_ALTA)
                    If CInt(cmd.ExecuteScalar) > 0 Then item_en_almacen = True Else item_en_almacen = False
                End Using

                If item_en_almacen Then

                    Dim oRowASIENTOS_STOCK_ITEMS As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow

                    oRowASIENTOS_STOCK_ITEMS = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow

                    ' RENGLON keeps counting from the first pass. Example: three origin lines
                    ' followed by two destination lines are numbered 1 to 5.
                    oRowASIENTOS_STOCK_ITEMS.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Rows.Count + 1
                    oRowASIENTOS_STOCK_ITEMS.CODIGO = oVentasRow.CODIGO
                    oRowASIENTOS_STOCK_ITEMS.DESCRIPCION = oVentasRow.DESCRIPCION
                    oRowASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDA = oVentasRow.UNIDAD_MEDIDA
                    oRowASIENTOS_STOCK_ITEMS.NUMERO_LOTE = oVentasRow.NUMERO_LOTE

                    ' This is the mirror of the outflow rule, because the destination warehouse
                    ' receives what the origin gives. Example: 10 delivered with 2 rejected posts
                    ' CANTIDAD_INGRESO 8 here. 10 delivered with 12 rejected posts CANTIDAD_EGRESO
                    ' 2.
                    If (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO) >= 0 Then
                        oRowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO)
                        oRowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = 0
                    Else
                        oRowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = 0
                        oRowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = (-1 * (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO))
                    End If

                    ' Every line in this pass points at the destination warehouse, not at the
                    ' note's own NUMERO_ALMACEN.
                    oRowASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = sNumero_almacen_destinatario
                    oRowASIENTOS_STOCK_ITEMS.NUMERO_LOTE = oVentasRow.NUMERO_LOTE
                    oRowASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCK = oVentasRow.TIPO_ITEM_STOCK
                    oRowASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR = Integer.MinValue

                    ' The destination line uses the same purchase price and cost date as the
                    ' origin line, read for the same code inside trs.
                    oRowASIENTOS_STOCK_ITEMS.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(oVentasRow.CODIGO, trs)
                    oRowASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(oVentasRow.CODIGO, trs)
                    oRowASIENTOS_STOCK_ITEMS.OBSERVACIONES = ""

                    dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(oRowASIENTOS_STOCK_ITEMS)

                ElseIf oVentasRow.BULTO Then

                    Dim dtBultoItems As New DataTable

                    Using da As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection)
                        da.SelectCommand.Transaction = trs
                        da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        da.SelectCommand.Parameters.AddWithValue("@CODIGO", oVentasRow.CODIGO)
                        ' The bundle composition is read again for this pass, from the same
                        ' TABLA_ITEMS_VENTA_BULTOS rows used for the origin.
                        da.Fill(dtBultoItems)
                    End Using

                    For Each BultoItemsRow As DataRow In dtBultoItems.Rows

                        Dim sItem As String = BultoItemsRow("CODIGO_ELEMENTO").ToString
                        Dim nCantidad As Decimal = BultoItemsRow("CANTIDAD")
                        Dim itemenalmacen As Boolean

                        Using cmd As New System.Data.SqlClient.SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                            cmd.Parameters.AddWithValue("@CODIGO", sItem)
                            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", sNumero_almacen_destinatario)
                            cmd.Parameters.AddWithValue("@F_ALTA", s_F_ALTA)

                            If CInt(cmd.ExecuteScalar) > 0 Then itemenalmacen = True Else itemenalmacen = False
                        End Using

                        If itemenalmacen Then

                            Dim oRowASIENTOS_STOCK_ITEMS As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow

                            oRowASIENTOS_STOCK_ITEMS = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow

                            oRowASIENTOS_STOCK_ITEMS.RENGLON = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count + 1
                            oRowASIENTOS_STOCK_ITEMS.CODIGO = sItem
                            oRowASIENTOS_STOCK_ITEMS.DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(sItem, trs)
                            oRowASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDA = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(sItem, trs)
                            oRowASIENTOS_STOCK_ITEMS.NUMERO_LOTE = ""
                            oRowASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCK = ""
                            oRowASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR = Integer.MinValue

                            If (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO) >= 0 Then
                                ' Example: 10 bundles with 2 rejected and 3 units per bundle gives
                                ' CANTIDAD_INGRESO 24 in the destination warehouse.
                                oRowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = ((oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO) * nCantidad)
                                oRowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = 0
                            Else
                                oRowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = 0
                                ' Example: 10 bundles with 12 rejected and 3 units per bundle give
                                ' CANTIDAD_EGRESO 6 in the destination, mirroring the origin's
                                ' inflow of 6.
                                oRowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = ((-1 * (oVentasRow.CANTIDAD - oVentasRow.CANTIDAD_RECHAZADO)) * nCantidad)
                            End If

                            oRowASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = sNumero_almacen_destinatario
                            oRowASIENTOS_STOCK_ITEMS.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(sItem, trs)
                            If oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(sItem, trs) <> Nothing Then oRowASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(sItem, trs)
                            oRowASIENTOS_STOCK_ITEMS.OBSERVACIONES = ""

                            dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(oRowASIENTOS_STOCK_ITEMS)

                        End If
                    Next

                End If

            Next

        End If

        ' A stock entry is written only when at least one line qualified. A note with no stocked
        ' items has no entry, and the callers that look one up get 0 and skip it.
        If dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Rows.Count > 0 Then

            ' The movement is labelled "REM " plus the letter (e.g. "REM A") and keyed to this
            ' note's registro under the RemitoVenta movement type. That pairing is what
            ' oASIENTOS_STOCK.SELECT_REGISTRO searches for when the note is edited, voided or
            ' deleted.
            oASIENTOS_STOCK.INSERT(trs,
                                   mTiposGeneral.TiposMovimientosStockENUM.RemitoVenta,
                                   registro,
                                   sFecha,
                                   "REM " & sLetra,
                                   sLetra,
                                   sNumero1,
                                   sNumero2,
                                   sNumero_cliente,
                                   Integer.MinValue,
                                   sTipo_documento,
                                   sNumero_documento,
                                   sNombre,
                                   sNumero_vendedor,
                                   sDescripcion,
                                   -32768,
                                   Integer.MinValue,
                                   dsASIENTOS_STOCK)

        End If

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_TIPO_CONTROL_FACTURACION(ByVal trs As System.Data.SqlClient.SqlTransaction,
                                                      ByVal numero_local As Byte,
                                                      ByVal registro As Integer,
                                                      ByVal tipo_control_facturacion As mTiposGeneral.TiposControlFacturacionRemitoENUM)
        ' Changes only the billing-control type. Unlike the warehouse, unit, establishment and
        ' seller updates, it does not call UPDATE_F_MODI, so F_MODI and USUARIO keep their
        ' previous values.
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                          "TIPO_CONTROL_FACTURACION = @TIPO_CONTROL_FACTURACION " &
                                          "WHERE " &
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                          "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                          "REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION", tipo_control_facturacion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Shared Sub INSERT_ASIENTOS_COSTOS(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal fecha As Date, ByVal letra As String, ByVal numero1 As Integer, ByVal numero2 As Integer, ByVal descripcion As String, ByVal dsVENTAS_REMITO As DataSetVENTAS_REMITOS)

        ' Items are taken from the dataset argument, not from the table, so the quantities and
        ' concept references are those the caller holds in memory.
        For Each row As DataSetVENTAS_REMITOS.VENTAS_REMITOS_ITEMSRow In dsVENTAS_REMITO.VENTAS_REMITOS_ITEMS

            ' The item's own cost account takes priority. The family is only looked up when the
            ' item has none, which is why codigo_familia is cleared whenever an account is found.
            Dim sSQL As String = "SELECT REGISTRO_CUENTA_COSTO, CODIGO_FAMILIA FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Dim cuenta_costo As Integer
            Dim codigo_familia As Integer

            Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", row.CODIGO)

                Dim dbROW As SqlDataReader = cmd.ExecuteReader

                ' An item code missing from TABLA_ITEMS_VENTA leaves both values at
                ' Integer.MinValue, so the item is logged as omitted below.
                If dbROW.Read Then
                    If dbROW("REGISTRO_CUENTA_COSTO") IsNot DBNull.Value Then
                        ' Column 0 is REGISTRO_CUENTA_COSTO, the first column in the SELECT list.
                        cuenta_costo = dbROW(0)
                        codigo_familia = Integer.MinValue
                    Else
                        cuenta_costo = Integer.MinValue
                        If dbROW("CODIGO_FAMILIA") IsNot DBNull.Value Then
                            ' CODIGO_FAMILIA is only consulted when the item has no cost account
                            ' of its own.
                            codigo_familia = dbROW("CODIGO_FAMILIA")
                        Else
                            codigo_familia = Integer.MinValue
                        End If
                    End If
                Else
                    cuenta_costo = Integer.MinValue
                    codigo_familia = Integer.MinValue
                End If

                ' The reader is closed before the next command runs on trs.Connection, because a
                ' connection without multiple active result sets allows only one open reader at a
                ' time.
                dbROW.Close()
            End Using

            ' This is the fallback to the family's cost account. It applies only when the item has
            ' no account and belongs to a family.
            If cuenta_costo = Integer.MinValue Then
                If codigo_familia <> Integer.MinValue Then
                    ' The family's account is looked up by family code within the current CUIT.
                    Using cmd As New SqlClient.SqlCommand("SELECT REGISTRO_CUENTA_COSTO FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        cmd.Parameters.AddWithValue("@CODIGO", codigo_familia)
                        Dim dbROW As SqlDataReader = cmd.ExecuteReader
                        If dbROW.Read Then
                            If dbROW(0) IsNot DBNull.Value Then
                                cuenta_costo = dbROW(0)
                            Else
                                cuenta_costo = Integer.MinValue
                            End If
                        Else
                            cuenta_costo = Integer.MinValue
                        End If
                        dbROW.Close()
                    End Using
                End If
            End If

            ' Integer.MinValue here means no account was found on either the item or the family.
            If cuenta_costo <> Integer.MinValue Then

                Dim costo As Decimal

                ' Cost is the item's current PRECIO_COSTO, read inside trs. Posting the same note
                ' again later can yield a different amount.
                Using cmd As New System.Data.SqlClient.SqlCommand("SELECT PRECIO_COSTO FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = @CODIGO", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@CODIGO", row.CODIGO)
                    Dim dbROW As SqlClient.SqlDataReader = cmd.ExecuteReader
                    dbROW.Read()
                    ' The item row was found above, since an account was only set from it, so Read
                    ' returns a row; PRECIO_COSTO must be non-null or the Decimal assignment
                    ' throws.
                    costo = dbROW(0)
                    dbROW.Close()
                End Using


                ' A row without a concept reference gets a new concept. The returned registro is
                ' written both into the dataset row and into the stored item, so a later edit or
                ' deletion can find it.
                If row.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
                    ' The amount is unit cost times quantity. Example: PRECIO_COSTO 12.50 and
                    ' CANTIDAD 4 records 50.00.
                    row.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = oASIENTOS_COSTOS_CONCEPTOS.INSERT(trs,
                                                                                               TiposMovimientosAsientosCostosConceptosENUM.RemitoDeConsumo,
                                                                                               fecha,
                                                                                               letra,
                                                                                               numero1,
                                                                                               numero2,
                                                                                               descripcion,
                                                                                               Integer.MinValue,
                                                                                               "AUTOSUMINISTRO",
                                                                                               cuenta_costo,
                                                                                               TiposConceptoCostoENUM.ItemVenta,
                                                                                               row.CODIGO,
                                                                                               row.DESCRIPCION,
                                                                                               row.UNIDAD_MEDIDA,
                                                                                               row.CANTIDAD,
                                                                                               costo * row.CANTIDAD)

                    ' The new concept is referenced with the current local number,
                    ' mDB.P_NUMERO_LOCAL, not the note's numero_local.
                    row.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = mDB.P_NUMERO_LOCAL
                    ' The reference is stored on the note's item line, so DELETE_ASIENTOS_COSTOS
                    ' and INSERT_ASIENTOS_COSTOS_DESTINOS can reach the concept later.
                    oVENTAS_REMITOS_ITEMS.UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(trs,
                                                                                    numero_local,
                                                                                    registro,
                                                                                    row.RENGLON,
                                                                                    mDB.P_NUMERO_LOCAL,
                                                                                    row.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
                Else
                    ' A row that already references a concept updates that concept in place
                    ' instead of creating a second one.
                    oASIENTOS_COSTOS_CONCEPTOS.UPDATE(trs,
                                                      numero_local,
                                                      row.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS,
                                                      TiposMovimientosAsientosCostosConceptosENUM.RemitoDeConsumo,
                                                      fecha,
                                                      letra,
                                                      numero1,
                                                      numero2,
                                                      descripcion,
                                                      Integer.MinValue,
                                                      "AUTOSUMINISTRO",
                                                      cuenta_costo,
                                                      mTiposGeneral.TiposConceptoCostoENUM.ItemVenta,
                                                      row.CODIGO,
                                                      row.DESCRIPCION,
                                                      row.UNIDAD_MEDIDA,
                                                      row.CANTIDAD,
                                                      costo * row.CANTIDAD)

                    ' The stored reference is written again with the local the row already
                    ' carries.
                    oVENTAS_REMITOS_ITEMS.UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(trs,
                                                                                    numero_local,
                                                                                    registro,
                                                                                    row.RENGLON,
                                                                                    row.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS,
                                                                                    row.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
                End If

                ' UPDATE_CANTIDAD_DESTINADOS runs after the concept is written, on both the new
                ' and the existing path, so the destined quantity is recalculated from the final
                ' values.
                oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, row.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS, row.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)

                ' Each item adds one line to the shared log builder, whether it was recorded or
                ' skipped. The caller can then show the user which items were omitted.
                mVariablesGlobales.LOG_STRING_BUILDER_GT.AppendLine("Se registro el costo del Item de venta " & row.CODIGO & " " & row.DESCRIPCION)

            Else
                ' A skipped item gets no concept, so INSERT_ASIENTOS_COSTOS_DESTINOS later finds
                ' its reference NULL and passes it by.
                mVariablesGlobales.LOG_STRING_BUILDER_GT.AppendLine("Se omite el Item de venta " & row.CODIGO & " " & row.DESCRIPCION & " -> Está sin código de concepto de costo.")
            End If

        Next

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub INSERT_ASIENTOS_COSTOS_DESTINOS(trs As SqlTransaction, numero_local As Byte, registro As Integer, registro_centro_costo As Integer)

        ' Assigns the full cost of every costed item of one note to a single cost centre,
        ' registro_centro_costo.
        Dim dt As New DataTable
        Dim sFecha As Date
        Dim sNumero1 As Integer
        Dim sNumero2 As Integer

        ' The note must exist. Read is not checked, so a missing row fails on the first column
        ' access.
        Using cmd As New SqlClient.SqlCommand("SELECT FECHA, NUMERO1, NUMERO2 FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("REGISTRO", registro)
            Dim dbROW As SqlDataReader = cmd.ExecuteReader
            dbROW.Read()
            sFecha = dbROW("FECHA")
            sNumero1 = dbROW("NUMERO1")
            sNumero2 = dbROW("NUMERO2")
            dbROW.Close()
        End Using

        ' Items are read from the table inside trs, so this works on what is stored, including the
        ' concept references set by INSERT_ASIENTOS_COSTOS.
        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            da.SelectCommand.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("NUMERO_LOCAL", numero_local)
            da.SelectCommand.Parameters.AddWithValue("REGISTRO", registro)
            da.SelectCommand.Transaction = trs
            ' The untyped DataTable is read by column name, and the DBNull checks are done by
            ' hand.
            da.Fill(dt)

            For Each ROW As DataRow In dt.Rows
                ' Only items already linked to a cost concept can receive a destination. Those
                ' left out by INSERT_ASIENTOS_COSTOS are skipped here too.
                If ROW("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS") IsNot DBNull.Value Then


                    ' NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS must be non-null whenever
                    ' REGISTRO_ASIENTOS_COSTOS_CONCEPTOS is set, or this Byte conversion throws.
                    Dim sNumeroLocal As Byte = ROW("NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS")
                    Dim sRegistro As Integer = ROW("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS")


                    'Reemplaza el asiento en ASIENTOS_COSTOS_DESTINOS
                    Using cmd As New SqlClient.SqlCommand("DELETE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", trs.Connection, trs)
                        ' Deleting all existing destinations of the concept first makes this a
                        ' replacement: calling the method twice for the same note leaves one
                        ' destination per concept, pointing at the latest cost centre.
                        cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", sNumeroLocal)
                        cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", sRegistro)
                        cmd.ExecuteNonQuery()

                        Dim s_precio_costo As Decimal

                        ' The destination is priced at the item's current PRECIO_COSTO. It may
                        ' differ from the amount stored on the concept if the cost changed since
                        ' posting.
                        Using cmdItemCosto As New System.Data.SqlClient.SqlCommand("SELECT PRECIO_COSTO FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = @CODIGO", trs.Connection, trs)
                            cmdItemCosto.Parameters.AddWithValue("@CODIGO", ROW("CODIGO").ToString)
                            Dim dbRowItemCosto As System.Data.SqlClient.SqlDataReader = cmdItemCosto.ExecuteReader
                            dbRowItemCosto.Read()
                            ' The item must still exist in TABLA_ITEMS_VENTA with a non-null
                            ' PRECIO_COSTO, or the unchecked Read and the Decimal assignment fail.
                            s_precio_costo = dbRowItemCosto(0)
                            dbRowItemCosto.Close()
                        End Using

                        ' Example: CANTIDAD 4 with PRECIO_COSTO 12.50 assigns 50.00 to
                        ' registro_centro_costo.
                        oASIENTOS_COSTOS_DESTINOS.INSERT(trs,
                                                         sNumeroLocal,
                                                         sRegistro,
                                                         TiposMovimientosAsientosCostosDestinosENUM.Manual,
                                                         sFecha,
                                                         sNumero1,
                                                         sNumero2,
                                                         ROW("DESCRIPCION").ToString,
                                                         registro_centro_costo,
                                                         ROW("CANTIDAD"),
                                                         CDec(ROW("CANTIDAD")) * s_precio_costo)

                        ' The concept's destined quantity is refreshed after each insert so it
                        ' includes the new destination.
                        oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, sNumeroLocal, sRegistro)

                        ' Each destination adds one line to the shared log builder, alongside the
                        ' lines INSERT_ASIENTOS_COSTOS writes.
                        mVariablesGlobales.LOG_STRING_BUILDER_GT.AppendLine("Se registro el destino para el Item de venta " & ROW("CODIGO").ToString & " " & ROW("DESCRIPCION").ToString)
                    End Using
                End If
            Next
        End Using

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Shared Sub DELETE_ASIENTOS_COSTOS(ByVal trs As SqlTransaction,
                                              ByVal numero_local As Byte,
                                              ByVal registro As Integer)

        ' Reads the stored items, not a dataset, so it finds every concept reference saved for the
        ' note.
        Dim dtVENTAS_REMITOS_ITEMS As New DataSetVENTAS_REMITOS.VENTAS_REMITOS_ITEMSDataTable
        Dim SqlString As String = "SELECT * FROM VENTAS_REMITOS_ITEMS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
        Using da As New SqlClient.SqlDataAdapter(SqlString, trs.Connection)
            da.SelectCommand.Transaction = trs
            da.Fill(dtVENTAS_REMITOS_ITEMS)

            For Each oROW As DataSetVENTAS_REMITOS.VENTAS_REMITOS_ITEMSRow In dtVENTAS_REMITOS_ITEMS
                If Not oROW.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
                    ' The concept's local is read from the typed row; if
                    ' NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS were NULL while the registro is set,
                    ' the typed property would raise StrongTypingException.
                    oASIENTOS_COSTOS_CONCEPTOS.DELETE(trs,
                                                      oROW.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS,
                                                      oROW.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
                End If
            Next oROW
        End Using

        ' References are cleared on all items of the note. A later INSERT_ASIENTOS_COSTOS then
        ' sees them as null and creates fresh concepts instead of updating deleted ones.
        ' NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS is left untouched.
        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_REMITOS_ITEMS SET REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = NULL WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_NUMERO_ALMACEN(ByVal trs As System.Data.SqlClient.SqlTransaction,
                                            ByVal numero_local As Byte,
                                            ByVal registro As Integer,
                                            ByVal numero_almacen As Short)

        ' Changes only the header's warehouse.
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE 
      VENTAS_REMITOS 
      SET 
      NUMERO_ALMACEN = @NUMERO_ALMACEN 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      NUMERO_LOCAL = @NUMERO_LOCAL AND 
      REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            cmd.ExecuteNonQuery()
        End Using

        ' Changing the warehouse also stamps F_MODI and USUARIO, then points the existing stock
        ' entry at the new warehouse.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)

        ' The existing entry is handed the new warehouse rather than rebuilt, so
        ' INSERT_ASIENTOS_STOCK's per-item registration check is not run again for the new
        ' warehouse.
        Dim registro_asientos_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.RemitoVenta, numero_local, registro)
        ' A note without a stock entry has nothing to repoint.
        If registro_asientos_stock <> 0 Then
            oASIENTOS_STOCK.UPDATE_NUMERO_ALMACEN(trs, numero_local, registro_asientos_stock, numero_almacen)
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_ALMACEN(ByVal numero_local As Byte, ByVal registro As Integer) As Short
        ' Returns the header's warehouse, the origin that INSERT_ASIENTOS_STOCK posts outflows
        ' from.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO_ALMACEN FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dbRow.Read Then
                    If dbRow(0) IsNot DBNull.Value Then
                        SELECT_NUMERO_ALMACEN = dbRow(0)
                    Else
                        ' -32768 is returned both for a NULL warehouse and for a missing note,
                        ' matching the value INSERT stores as NULL.
                        SELECT_NUMERO_ALMACEN = -32768
                    End If
                Else
                    SELECT_NUMERO_ALMACEN = -32768
                End If
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_F_MODI(ByVal trs As System.Data.SqlClient.SqlTransaction,
                                    ByVal numero_local As Byte,
                                    ByVal registro As Integer,
                                    ByVal f_modi As Date,
                                    ByVal usuario As String)
        ' Stamps the modification time and user. The warehouse, business unit, establishment and
        ' seller updates call it after their own statement, within the same trs.
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                                          "F_MODI = @F_MODI, " &
                                                          "USUARIO = @USUARIO " &
                                                          "WHERE " &
                                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                          "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                                          "REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@F_MODI", f_modi)
            cmd.Parameters.AddWithValue("@USUARIO", usuario)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_VENDEDOR(ByVal numero_local As Byte, ByVal registro As Integer) As Integer
        ' Reads the seller number; the column is SMALLINT and widens to Integer.
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT NUMERO_VENDEDOR FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                If dbRow("NUMERO_VENDEDOR") IsNot DBNull.Value Then
                    SELECT_NUMERO_VENDEDOR = dbRow("NUMERO_VENDEDOR")
                Else
                    ' A NULL seller comes back as Integer.MinValue.
                    SELECT_NUMERO_VENDEDOR = Integer.MinValue
                End If
                dbRow.Close()
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_LOCALIDAD(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT LOCALIDAD FROM VENTAS_REMITOS WHERE " &
                                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                                              "NUMERO_LOCAL = " & numero_local & " AND " &
                                                              "REGISTRO = " & registro, cnn)

                Dim dbRow As SqlClient.SqlDataReader = cmd.ExecuteReader
                dbRow.Read()
                ' A NULL locality comes back as an empty string.
                SELECT_LOCALIDAD = dbRow(0).ToString
            End Using
        End Using

    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_TRANSPORTE(ByVal trs As SqlTransaction,
                                        ByVal numero_local As Byte,
                                        ByVal registro As Integer,
                                        ByVal nombre_conductor As String,
                                        ByVal tipo_documento_conductor As mTiposGeneral.TiposDocumentoENUM,
                                        ByVal numero_documento_conductor As String,
                                        ByVal patente_transporte As String,
                                        ByVal patente_acoplado As String,
                                        ByVal provincia_camion As Short,
                                        ByVal provincia_acoplado As Short,
                                        ByVal peso_bruto As Decimal,
                                        ByVal peso_tara As Decimal,
                                        ByVal bultos As Decimal,
                                        ByVal tipo_producto_inym As String)

        ' Rewrites only the transport fields and stamps F_MODI and USUARIO in the same statement;
        ' items, stock and costs are left as they were.
        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                              "NOMBRE_CONDUCTOR = @NOMBRE_CONDUCTOR, " &
                                              "TIPO_DOCUMENTO_CONDUCTOR = @TIPO_DOCUMENTO_CONDUCTOR, " &
                                              "NUMERO_DOCUMENTO_CONDUCTOR = @NUMERO_DOCUMENTO_CONDUCTOR, " &
                                              "PATENTE_CAMION = @PATENTE_CAMION, " &
                                              "PATENTE_ACOPLADO = @PATENTE_ACOPLADO, " &
                                              "PROVINCIA_CAMION = @PROVINCIA_CAMION, " &
                                              "PROVINCIA_ACOPLADO = @PROVINCIA_ACOPLADO, " &
                                              "PESO_BRUTO = @PESO_BRUTO, " &
                                              "PESO_TARA = @PESO_TARA, " &
                                              "BULTOS = @BULTOS, " &
                                              "TIPO_PRODUCTO_INYM = @TIPO_PRODUCTO_INYM, " &
                                              "F_MODI = @F_MODI, " &
                                              "USUARIO = @USUARIO " &
                                              "WHERE " &
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                              "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                              "REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NOMBRE_CONDUCTOR", nombre_conductor)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO_CONDUCTOR", tipo_documento_conductor)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO_CONDUCTOR", numero_documento_conductor)
            cmd.Parameters.AddWithValue("@PATENTE_CAMION", patente_transporte)
            cmd.Parameters.AddWithValue("@PATENTE_ACOPLADO", patente_acoplado)

            ' The provinces, weights and packages use the same markers as INSERT: -32768 and
            ' Decimal.MinValue are stored as NULL.
            If provincia_camion <> -32768 Then
                cmd.Parameters.AddWithValue("@PROVINCIA_CAMION", provincia_camion)
            Else
                cmd.Parameters.AddWithValue("@PROVINCIA_CAMION", DBNull.Value)
            End If

            If provincia_acoplado <> -32768 Then
                cmd.Parameters.AddWithValue("@PROVINCIA_ACOPLADO", provincia_acoplado)
            Else
                cmd.Parameters.AddWithValue("@PROVINCIA_ACOPLADO", DBNull.Value)
            End If

            If peso_bruto <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_BRUTO", peso_bruto)
            Else
                cmd.Parameters.AddWithValue("@PESO_BRUTO", DBNull.Value)
            End If

            If peso_tara <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PESO_TARA", peso_tara)
            Else
                cmd.Parameters.AddWithValue("@PESO_TARA", DBNull.Value)
            End If

            If bultos <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@BULTOS", bultos)
            Else
                cmd.Parameters.AddWithValue("@BULTOS", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@TIPO_PRODUCTO_INYM", tipo_producto_inym)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_UNIDAD_NEGOCIO(ByVal numero_local As Byte, ByVal registro As Integer) As Byte
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT 
                                      NUMERO_UNIDAD_NEGOCIO
                                      FROM VENTAS_REMITOS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' A missing note gives 0. A NULL unit returns DBNull, which cannot convert to Byte
                ' and throws.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_NUMERO_UNIDAD_NEGOCIO(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal numero_unidad_negocio As Byte)
        ' Changes only NUMERO_UNIDAD_NEGOCIO; items, stock and costs are not touched.
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                                          "NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO " &
                                                          "WHERE " &
                                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                          "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                                          "REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            cmd.ExecuteNonQuery()
        End Using

        ' Each single-field update also stamps F_MODI and USUARIO through UPDATE_F_MODI.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Function SELECT_NUMERO_ESTABLECIMIENTO(ByVal numero_local As Byte, ByVal registro As Integer) As Short
        Using cnn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT 
                                      NUMERO_ESTABLECIMIENTO 
                                      FROM VENTAS_REMITOS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' ExecuteScalar gives Nothing for a missing note, which converts to 0. A NULL
                ' establishment returns DBNull, which cannot convert to Short and throws.
                SELECT_NUMERO_ESTABLECIMIENTO = cmd.ExecuteScalar
            End Using
        End Using
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_NUMERO_ESTABLECIMIENTO(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal numero_establecimiento As Short)
        ' Changes only the establishment number, which the listing SQL joins on without the CUIT.
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                                          "NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO " &
                                                          "WHERE " &
                                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                          "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                                          "REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)

    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared Sub UPDATE_NUMERO_VENDEDOR(ByVal trs As System.Data.SqlClient.SqlTransaction,
                                             ByVal numero_local As Byte,
                                             ByVal registro As Integer,
                                             ByVal numero_vendedor As Integer)

        ' The seller is written to SMALLINT, so the Integer argument must fit that range. No stock
        ' entry is touched here, so the seller passed to oASIENTOS_STOCK.INSERT at posting time
        ' stays until the entry is rebuilt.
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE VENTAS_REMITOS SET " &
                                                          "NUMERO_VENDEDOR = @NUMERO_VENDEDOR " &
                                                          "WHERE " &
                                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                                          "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                                          "REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)

    End Sub

End Class
