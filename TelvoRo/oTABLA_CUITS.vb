' Creates, fills and edits the TABLA_CUITS table, where each row holds one taxpayer's identity,
' address, invoice legends and many configuration settings, keyed by the integer REGISTRO. CREATE,
' INSERT and UPDATE run on the caller's SqlTransaction and its connection, so the caller decides
' whether their work commits or rolls back. The single-column UPDATE_ methods instead open a
' connection of their own, so each statement commits by itself. INSERT picks the key when none is
' given and seeds the configuration columns with fixed starting values, while UPDATE rewrites only
' the identity, address and legend columns. CREATE must have run on the database before any of the
' other methods can succeed.
Imports System.Data.SqlClient

Partial Public Class oTABLA_CUITS
    ''' <summary>
    ''' Builds the table inside the caller's transaction, so a rollback also undoes the creation.
    ''' Running it when TABLA_CUITS already exists makes ExecuteNonQuery throw a SqlException.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' REGISTRO is the primary key but has no IDENTITY, so new keys are chosen by INSERT. No
        ' column has a DEFAULT, so any column an INSERT does not list stays NULL. Column lengths
        ' are hard limits: for example, a CUIT longer than 11 characters fails the statement
        ' instead of being cut short.
        Dim sql As String = "CREATE TABLE TABLA_CUITS (REGISTRO INTEGER NOT NULL, NOMBRE NVARCHAR(80), CONDICION_IVA TINYINT, CUIT NVARCHAR(11), NUMERO_INSCRIPCION_RPC NVARCHAR(13), NUMERO_INGRESOS_BRUTOS NVARCHAR(15), TIPO_INGRESOS_BRUTOS TINYINT, FECHA_INICIO_ACTIVIDAD DATETIME, ACTIVIDAD NVARCHAR(128), DOMICILIO NVARCHAR(50), DOMICILIO2 NVARCHAR(50), CALLE NVARCHAR(50), NUMERO_CASA NVARCHAR(6), PISO NVARCHAR(5), DPTO NVARCHAR(5), SECTOR NVARCHAR(6), TORRE NVARCHAR(5), MANZANA NVARCHAR(5), LOCALIDAD NVARCHAR(50), CP NVARCHAR(6), CODIGO_PROVINCIA SMALLINT, TIPO_PERSONA TINYINT, LEYENDA_FACTURA1 NVARCHAR(80), LEYENDA_FACTURA2 NVARCHAR(80), LEYENDA_CONTACTO1 NVARCHAR(255), LEYENDA_CONTACTO2 NVARCHAR(255), LEYENDA_OTROS1 NVARCHAR(80), DECIMALES_CANTIDAD TINYINT, DECIMALES_PRECIO TINYINT, FE_TIPO_WEBSERVICE TINYINT, FE_MAIL_SMTP_MAIL NVARCHAR(255), FE_MAIL_SMTP_USER_NAME NVARCHAR(255), FE_MAIL_SMTP_PASSWORD NVARCHAR(30), FE_MAIL_SMTP_HOST NVARCHAR(255), FE_MAIL_SMTP_PORT SMALLINT, FE_MAIL_SMTP_ENABLE_SSL BIT, FE_MAIL_SMTP_MENSAJE_SUBJECT NVARCHAR(255), FE_MAIL_SMTP_MENSAJE_BODY NVARCHAR(255), FE_PASSWORD_CERTIFICADO_X509 NVARCHAR(30), FE_CERTIFICADO_X509 IMAGE, FE_TRIPLICADO BIT, FE_FECHA_COMPROBANTES DATE, FE_FECHA_FECHA_COMPROBANTES DATE, LONGITUD_DESCRIPCION_ITEM SMALLINT, FORMATO_COMPROBANTES_A XML, FORMATO_COMPROBANTES_B XML, FORMATO_COMPROBANTES_C XML, FORMATO_REMITOS_R XML, FORMATO_REMITOS_X XML, TIPO_CONTROL_FACTURACION_REMITOS TINYINT, TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA TINYINT, MAIL_ESTUDIO_CONTABLE NVARCHAR(255), PEDIR_DATOS_TRANSPORTE_REMITOS_VENTA BIT, LICENCIA_SERIAL NVARCHAR(20), PREFIJO_CODIGO_PESABLES NVARCHAR(2), LONGITUD_CODIGO_PESABLES TINYINT, TIPO_DATO_CODIGO_PESABLES TINYINT, DIAS_VIGENCIA_PRESUPUESTO SMALLINT,  NUMERO_OPERADOR_INYM NVARCHAR(10), CODIGO_ITEM_HOJA_VERDE NVARCHAR(12), CODIGO_LISTA_PRECIOS_TIQUES INT, CODIGO_LISTA_PRECIOS_FACTURAS_A INT, CODIGO_LISTA_PRECIOS_FACTURAS_B INT, CODIGO_LISTA_PRECIOS_DISTRIBUIDORA INT, LEYENDA_VENTA_CUENTA_CORRIENTE NVARCHAR(50), AJUSTAR_TOTAL_FACTURAS_A BIT, IMPRIMIR_CONSTANCIA_VENTA_CTACTE BIT, HABILITA_REGISTRO_COSTOS BIT, REGISTRO_CUENTA_COSTO_MERCADERIA_VENDIDA INT, SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA BIT, VENTA_CUENTA_CORRIENTE_LIMITADA BIT, DECIMALES_PRECIO_VENTA_DESATENDIDO TINYINT, CODIGO_ITEM_NUMERICO BIT, LONGITUD_CODIGO_ITEM_NUMERICO TINYINT, CODIGO_ITEM_AUTOMATICO BIT, IVA_DECRETO_567_2019 BIT, TIPO_FORMATO_LIBRO_IVA TINYINT, LOGOTIPO IMAGE, NUMERO_CBU NVARCHAR(22), ALIAS_CBU NVARCHAR(255), NUMERO_RETENCION_AFIP INT, FIRMA_DIGITAL_RECIBOS IMAGE, FIRMA_DIGITAL_ORDENES_PAGO IMAGE, SEGURIDAD_PASSWORD_OBLIGATORIO BIT, FECHA_CONTABLE NVARCHAR(7), COPIAS_TIQUES_BASCULA TINYINT, REDONDEO_DESPERDICIOS_TIQUES_BASCULA TINYINT, CONTRASENA_CAJAS NVARCHAR(50), TIPO_BORRADO TINYINT, ACTIVO BIT, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_CUITS PRIMARY KEY (REGISTRO))"

        ' Both the connection and the transaction are taken from trs. SqlClient requires a command
        ' on a connection with a pending transaction to be enlisted in that transaction.
        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts one row and returns its key. Caller data fills the identity, address, legend, INYM
    ''' operator and CBU columns, and the rest of the listed configuration columns get fixed
    ''' starting values. If REGISTRO is supplied it is used as given, and an existing key makes
    ''' ExecuteNonQuery throw a primary-key violation. The returned Object is converted to Integer
    ''' on return.
    ''' </summary>
    Public Shared Function INSERT(ByVal trs As SqlTransaction, ByVal nombre As String, _
                                  ByVal condicion_iva As mTiposGeneral.TiposCondicionIvaEmpresasENUM, _
                                 ByVal tipo_ingresos_brutos As TiposRegimenIngresosBrutosENUM, _
                                 ByVal cuit As String, _
                                 ByVal numero_inscripcion_rpc As String, _
                                 ByVal numero_ingresos_brutos As String, _
                                 ByVal fecha_inicio_actividad As Date, _
                                 ByVal actividad As String, _
                                 ByVal domicilio As String, _
                                 ByVal domicilio2 As String, _
                                 ByVal calle As String, _
                                 ByVal numero_casa As String, _
                                 ByVal piso As String, _
                                 ByVal dpto As String, _
                                 ByVal sector As String, _
                                 ByVal torre As String, _
                                 ByVal manzana As String, _
                                 ByVal localidad As String, _
                                 ByVal cp As String, _
                                 ByVal codigo_provincia As Short, _
                                 ByVal tipo_persona As TiposPersonaEnum, _
                                 ByVal leyenda_factura1 As String, _
                                 ByVal leyenda_factura2 As String, _
                                 ByVal leyenda_contacto1 As String, _
                                 ByVal leyenda_contacto2 As String, _
                                 ByVal leyenda_otros1 As String, _
                                  ByVal numero_operador_inym As String, _
                                ByVal numero_cbu As String, _
                                ByVal alias_cbu As String, _
                                Optional ByVal REGISTRO As Object = Nothing) As Integer

        ' The next key is computed only when the caller gave none, as one more than the current
        ' maximum.
        If REGISTRO Is Nothing Then
            ' UPDLOCK with HOLDLOCK keeps a range lock on the table until trs ends. Another
            ' transaction running this same query blocks until then, so two concurrent inserts
            ' cannot both read the same MAX and collide on the key.
            Using cmd1 As New SqlCommand("SELECT MAX(REGISTRO) FROM TABLA_CUITS WITH (UPDLOCK, HOLDLOCK)", trs.Connection, trs)
                Dim reader1 As SqlDataReader = cmd1.ExecuteReader()
                ' MAX over an empty table still returns one row holding NULL, so the DBNull branch
                ' is the usual way the first key is chosen. For example, existing keys 3 and 7
                ' give 8, and no rows give 1.
                If reader1.Read Then
                    If Not reader1.Item(0) Is System.DBNull.Value Then
                        REGISTRO = Convert.ToInt32(reader1.Item(0)) + 1
                    Else
                        REGISTRO = 1
                    End If
                Else
                    ' This fallback is used only if the reader returns no row at all, and it picks
                    ' the same starting key, 1.
                    REGISTRO = 1
                End If
                ' The reader must be closed before cmd1 below executes, because a connection
                ' without MARS allows only one open reader while other commands run.
                reader1.Close()
            End Using
        End If

        ' The column list leaves out the FORMATO_ XML columns, the images, the
        ' CODIGO_LISTA_PRECIOS_ columns, FECHA_CONTABLE, F_MODI and several other columns. Under
        ' the CREATE above these start as NULL, and other code must fill them later.
        Using cmd1 As New SqlCommand("INSERT INTO TABLA_CUITS (REGISTRO, NOMBRE, CONDICION_IVA, TIPO_INGRESOS_BRUTOS, CUIT, NUMERO_INSCRIPCION_RPC, NUMERO_INGRESOS_BRUTOS, FECHA_INICIO_ACTIVIDAD, ACTIVIDAD, DOMICILIO, DOMICILIO2, CALLE, NUMERO_CASA, PISO, DPTO, SECTOR, TORRE, MANZANA, LOCALIDAD, CP, CODIGO_PROVINCIA, TIPO_PERSONA, LEYENDA_FACTURA1, LEYENDA_FACTURA2, LEYENDA_CONTACTO1, LEYENDA_CONTACTO2, LEYENDA_OTROS1, DECIMALES_CANTIDAD, DECIMALES_PRECIO, FE_TIPO_WEBSERVICE, FE_MAIL_SMTP_MAIL, FE_MAIL_SMTP_USER_NAME, FE_MAIL_SMTP_PASSWORD, FE_MAIL_SMTP_HOST, FE_MAIL_SMTP_PORT, FE_MAIL_SMTP_ENABLE_SSL, FE_MAIL_SMTP_MENSAJE_SUBJECT, FE_MAIL_SMTP_MENSAJE_BODY, FE_TRIPLICADO, LONGITUD_DESCRIPCION_ITEM, TIPO_CONTROL_FACTURACION_REMITOS, TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA, HABILITA_REGISTRO_COSTOS, SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA, PREFIJO_CODIGO_PESABLES, LONGITUD_CODIGO_PESABLES, TIPO_DATO_CODIGO_PESABLES, DIAS_VIGENCIA_PRESUPUESTO, PEDIR_DATOS_TRANSPORTE_REMITOS_VENTA, LEYENDA_VENTA_CUENTA_CORRIENTE, NUMERO_OPERADOR_INYM, AJUSTAR_TOTAL_FACTURAS_A, IMPRIMIR_CONSTANCIA_VENTA_CTACTE, VENTA_CUENTA_CORRIENTE_LIMITADA, DECIMALES_PRECIO_VENTA_DESATENDIDO, CODIGO_ITEM_NUMERICO, LONGITUD_CODIGO_ITEM_NUMERICO, CODIGO_ITEM_AUTOMATICO, LICENCIA_SERIAL, IVA_DECRETO_567_2019, TIPO_FORMATO_LIBRO_IVA, NUMERO_CBU, ALIAS_CBU, NUMERO_RETENCION_AFIP, SEGURIDAD_PASSWORD_OBLIGATORIO, COPIAS_TIQUES_BASCULA, CONTRASENA_CAJAS, TIPO_BORRADO, ACTIVO, F_ALTA, USUARIO) VALUES (@REGISTRO, @NOMBRE,  @CONDICION_IVA, @TIPO_INGRESOS_BRUTOS, @CUIT, @NUMERO_INSCRIPCION_RPC, @NUMERO_INGRESOS_BRUTOS, @FECHA_INICIO_ACTIVIDAD, @ACTIVIDAD, @DOMICILIO, @DOMICILIO2, @CALLE, @NUMERO_CASA, @PISO, @DPTO, @SECTOR, @TORRE, @MANZANA, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @TIPO_PERSONA, @LEYENDA_FACTURA1, @LEYENDA_FACTURA2, @LEYENDA_CONTACTO1, @LEYENDA_CONTACTO2, @LEYENDA_OTROS1, @DECIMALES_CANTIDAD, @DECIMALES_PRECIO, @FE_TIPO_WEBSERVICE, @FE_MAIL_SMTP_MAIL, @FE_MAIL_SMTP_USER_NAME, @FE_MAIL_SMTP_PASSWORD, @FE_MAIL_SMTP_HOST, @FE_MAIL_SMTP_PORT, @FE_MAIL_SMTP_ENABLE_SSL, @FE_MAIL_SMTP_MENSAJE_SUBJECT, @FE_MAIL_SMTP_MENSAJE_BODY, @FE_TRIPLICADO, @LONGITUD_DESCRIPCION_ITEM, @TIPO_CONTROL_FACTURACION_REMITOS, @TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA, @HABILITA_REGISTRO_COSTOS, @SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA, @PREFIJO_CODIGO_PESABLES, @LONGITUD_CODIGO_PESABLES, @TIPO_DATO_CODIGO_PESABLES, @DIAS_VIGENCIA_PRESUPUESTO, @PEDIR_DATOS_TRANSPORTE_REMITOS_VENTA, @LEYENDA_VENTA_CUENTA_CORRIENTE, @NUMERO_OPERADOR_INYM, @AJUSTAR_TOTAL_FACTURAS_A, @IMPRIMIR_CONSTANCIA_VENTA_CTACTE, @VENTA_CUENTA_CORRIENTE_LIMITADA, @DECIMALES_PRECIO_VENTA_DESATENDIDO, @CODIGO_ITEM_NUMERICO, @LONGITUD_CODIGO_ITEM_NUMERICO, @CODIGO_ITEM_AUTOMATICO, @LICENCIA_SERIAL, @IVA_DECRETO_567_2019, @TIPO_FORMATO_LIBRO_IVA, @NUMERO_CBU, @ALIAS_CBU, @NUMERO_RETENCION_AFIP, @SEGURIDAD_PASSWORD_OBLIGATORIO, @COPIAS_TIQUES_BASCULA, @CONTRASENA_CAJAS, @TIPO_BORRADO, @ACTIVO, @F_ALTA, @USUARIO)", trs.Connection, trs)
            ' AddWithValue infers the SQL type from the runtime value, so the boxed Integer
            ' produced above is sent as int.
            cmd1.Parameters.AddWithValue("@REGISTRO", REGISTRO)
            ' Passing a string longer than its NVARCHAR column makes the whole insert fail with a
            ' truncation error, and the computed key is then not used.
            cmd1.Parameters.AddWithValue("@NOMBRE", nombre)
            ' Enum arguments are sent as their underlying integer. The target columns are TINYINT,
            ' so a member value outside 0 to 255 makes the server raise a conversion error.
            cmd1.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd1.Parameters.AddWithValue("@TIPO_INGRESOS_BRUTOS", tipo_ingresos_brutos)
            cmd1.Parameters.AddWithValue("@CUIT", cuit)
            cmd1.Parameters.AddWithValue("@NUMERO_INSCRIPCION_RPC", numero_inscripcion_rpc)
            cmd1.Parameters.AddWithValue("@NUMERO_INGRESOS_BRUTOS", numero_ingresos_brutos)
            ' A DateTime parameter maps to SQL datetime, which begins in 1753. A default Date such
            ' as Date.MinValue cannot be sent and makes the command throw.
            cmd1.Parameters.AddWithValue("@FECHA_INICIO_ACTIVIDAD", fecha_inicio_actividad)
            cmd1.Parameters.AddWithValue("@ACTIVIDAD", actividad)
            cmd1.Parameters.AddWithValue("@DOMICILIO", domicilio)
            cmd1.Parameters.AddWithValue("@DOMICILIO2", domicilio2)
            cmd1.Parameters.AddWithValue("@CALLE", calle)
            cmd1.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd1.Parameters.AddWithValue("@PISO", piso)
            cmd1.Parameters.AddWithValue("@DPTO", dpto)
            cmd1.Parameters.AddWithValue("@SECTOR", sector)
            cmd1.Parameters.AddWithValue("@TORRE", torre)
            cmd1.Parameters.AddWithValue("@MANZANA", manzana)
            cmd1.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd1.Parameters.AddWithValue("@CP", cp)
            cmd1.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            cmd1.Parameters.AddWithValue("@TIPO_PERSONA", tipo_persona)
            cmd1.Parameters.AddWithValue("@LEYENDA_FACTURA1", leyenda_factura1)
            cmd1.Parameters.AddWithValue("@LEYENDA_FACTURA2", leyenda_factura2)
            cmd1.Parameters.AddWithValue("@LEYENDA_CONTACTO1", leyenda_contacto1)
            cmd1.Parameters.AddWithValue("@LEYENDA_CONTACTO2", leyenda_contacto2)
            cmd1.Parameters.AddWithValue("@LEYENDA_OTROS1", leyenda_otros1)
            ' Starting precision is 3 decimals for quantities and 2 for prices.
            ' UPDATE_DECIMALES_CANTIDAD can change both values later.
            cmd1.Parameters.AddWithValue("@DECIMALES_CANTIDAD", 3)
            cmd1.Parameters.AddWithValue("@DECIMALES_PRECIO", 2)
            ' Every FE_ mail setting starts as DBNull.Value, which stores SQL NULL. Reading code
            ' must handle NULL in these columns until they are configured.
            cmd1.Parameters.AddWithValue("@FE_TIPO_WEBSERVICE", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_MAIL_SMTP_MAIL", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_MAIL_SMTP_USER_NAME", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_MAIL_SMTP_PASSWORD", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_MAIL_SMTP_HOST", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_MAIL_SMTP_PORT", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_MAIL_SMTP_ENABLE_SSL", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_MAIL_SMTP_MENSAJE_SUBJECT", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_MAIL_SMTP_MENSAJE_BODY", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_PASSWORD_CERTIFICADO_X509", DBNull.Value)
            cmd1.Parameters.AddWithValue("@FE_TRIPLICADO", False)
            ' CShort matches the SMALLINT column. 255 equals the widest NVARCHAR text column in
            ' the table.
            cmd1.Parameters.AddWithValue("@LONGITUD_DESCRIPCION_ITEM", CShort(255))
            ' Both the remito and the purchase-reception billing controls start at the same
            ' Preguntar member of TiposControlFacturacionRemitoENUM.
            cmd1.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION_REMITOS", TiposControlFacturacionRemitoENUM.Preguntar)
            cmd1.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION_RECEPCION_COMPRA", TiposControlFacturacionRemitoENUM.Preguntar)
            cmd1.Parameters.AddWithValue("@HABILITA_REGISTRO_COSTOS", False)
            cmd1.Parameters.AddWithValue("@SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA", False)
            ' The prefix is sent as the text "20", which fits NVARCHAR(2), together with a length
            ' of 5 and the IndicaTotal data type on the next lines.
            cmd1.Parameters.AddWithValue("@PREFIJO_CODIGO_PESABLES", "20")
            cmd1.Parameters.AddWithValue("@LONGITUD_CODIGO_PESABLES", 5)
            cmd1.Parameters.AddWithValue("@TIPO_DATO_CODIGO_PESABLES", TiposDatoCodigoBarraPesablesENUM.IndicaTotal)
            cmd1.Parameters.AddWithValue("@DIAS_VIGENCIA_PRESUPUESTO", 0)
            cmd1.Parameters.AddWithValue("@PREFIJO_CODIGO_GT", "21")
            cmd1.Parameters.AddWithValue("@PEDIR_DATOS_TRANSPORTE_REMITOS_VENTA", False)
            ' This fixed legend is stored in NVARCHAR(50), so any replacement text must also fit
            ' in 50 characters.
            cmd1.Parameters.AddWithValue("@LEYENDA_VENTA_CUENTA_CORRIENTE", "CUENTA CORRIENTE")
            cmd1.Parameters.AddWithValue("@NUMERO_OPERADOR_INYM", numero_operador_inym)
            cmd1.Parameters.AddWithValue("@AJUSTAR_TOTAL_FACTURAS_A", False)
            cmd1.Parameters.AddWithValue("@IMPRIMIR_CONSTANCIA_VENTA_CTACTE", False)

            cmd1.Parameters.AddWithValue("@VENTA_CUENTA_CORRIENTE_LIMITADA", False)
            ' Unattended sales start with 4 price decimals, which is separate from the
            ' DECIMALES_PRECIO value of 2 above.
            cmd1.Parameters.AddWithValue("@DECIMALES_PRECIO_VENTA_DESATENDIDO", 4)
            ' Item codes start as numeric, 5 digits long and generated automatically, according to
            ' the three values sent here.
            cmd1.Parameters.AddWithValue("@CODIGO_ITEM_NUMERICO", True)
            cmd1.Parameters.AddWithValue("@LONGITUD_CODIGO_ITEM_NUMERICO", 5)
            cmd1.Parameters.AddWithValue("@CODIGO_ITEM_AUTOMATICO", True)

            ' The license serial starts as NULL. UPDATE_LICENCIA_SERIAL fills it later on its own
            ' connection.
            cmd1.Parameters.AddWithValue("@LICENCIA_SERIAL", DBNull.Value)

            cmd1.Parameters.AddWithValue("@IVA_DECRETO_567_2019", True)

            ' The IVA book format starts at Formato1_compacto, stored as its integer value in
            ' TINYINT.
            cmd1.Parameters.AddWithValue("@TIPO_FORMATO_LIBRO_IVA", mTiposGeneral.TiposFormatoLibroIVAEnum.Formato1_compacto)

            cmd1.Parameters.AddWithValue("@NUMERO_CBU", numero_cbu)
            cmd1.Parameters.AddWithValue("@ALIAS_CBU", alias_cbu)
            cmd1.Parameters.AddWithValue("@NUMERO_RETENCION_AFIP", 0)

            cmd1.Parameters.AddWithValue("@SEGURIDAD_PASSWORD_OBLIGATORIO", False)

            ' Scale ticket copies start at 2. REDONDEO_DESPERDICIOS_TIQUES_BASCULA is not in the
            ' column list and so stays NULL.
            cmd1.Parameters.AddWithValue("@COPIAS_TIQUES_BASCULA", 2)
            cmd1.Parameters.AddWithValue("@CONTRASENA_CAJAS", DBNull.Value)

            ' TIPO_BORRADO starts as Hard and ACTIVO starts as True. UPDATE_DESACTIVAR is the only
            ' method shown that clears ACTIVO.
            cmd1.Parameters.AddWithValue("@TIPO_BORRADO", TiposBorradoENUM.Hard)
            cmd1.Parameters.AddWithValue("@ACTIVO", True)
            ' F_ALTA records the local clock time of the client machine, not the server's time.
            ' F_MODI is left NULL until UPDATE runs.
            cmd1.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
            ' USUARIO is not a parameter of this method, so the value sent is whatever that name
            ' resolves to in the enclosing scope when the call runs.
            cmd1.Parameters.AddWithValue("@USUARIO", USUARIO)

            ' The row stays uncommitted until the caller commits trs, and the range lock taken
            ' above is held until then as well.
            cmd1.ExecuteNonQuery()
        End Using

        ' The key that was actually inserted is returned, whether the caller supplied it or it was
        ' computed here.
        Return REGISTRO

    End Function

    ''' <summary>
    ''' Rewrites the identity, address, legend, INYM operator and CBU columns of one existing row
    ''' inside the caller's transaction. All configuration columns written by INSERT or by the
    ''' single-column methods are left as they are. If registro matches no row, the statement
    ''' affects zero rows and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal registro As Integer, _
                                  ByVal nombre As String, _
                                  ByVal condicion_iva As mTiposGeneral.TiposCondicionIvaEmpresasENUM, _
                                 ByVal tipo_ingresos_brutos As TiposRegimenIngresosBrutosENUM, _
                                 ByVal cuit As String, _
                                 ByVal numero_inscripcion_rpc As String, _
                                 ByVal numero_ingresos_brutos As String, _
                                 ByVal fecha_inicio_actividad As Date, _
                                 ByVal actividad As String, _
                                 ByVal domicilio As String, _
                                 ByVal domicilio2 As String, _
                                 ByVal calle As String, _
                                 ByVal numero_casa As String, _
                                 ByVal piso As String, _
                                 ByVal dpto As String, _
                                 ByVal sector As String, _
                                 ByVal torre As String, _
                                 ByVal manzana As String, _
                                 ByVal localidad As String, _
                                 ByVal cp As String, _
                                 ByVal codigo_provincia As Short, _
                                 ByVal tipo_persona As TiposPersonaEnum, _
                                 ByVal leyenda_factura1 As String, _
                                 ByVal leyenda_factura2 As String, _
                                 ByVal leyenda_contacto1 As String, _
                                 ByVal leyenda_contacto2 As String, _
                                 ByVal leyenda_otros1 As String, _
                                ByVal numero_operador_inym As String, _
                               ByVal numero_cbu As String, _
                               ByVal alias_cbu As String)

        ' The key is concatenated into the SQL text as an Integer, while every other value is sent
        ' as a parameter. The same type and length limits apply here as in INSERT.
        Using cmd1 As New SqlCommand("UPDATE TABLA_CUITS SET NOMBRE = @NOMBRE, CONDICION_IVA = @CONDICION_IVA, TIPO_INGRESOS_BRUTOS = @TIPO_INGRESOS_BRUTOS, CUIT = @CUIT, NUMERO_INSCRIPCION_RPC = @NUMERO_INSCRIPCION_RPC, NUMERO_INGRESOS_BRUTOS = @NUMERO_INGRESOS_BRUTOS, FECHA_INICIO_ACTIVIDAD = @FECHA_INICIO_ACTIVIDAD, ACTIVIDAD = @ACTIVIDAD, DOMICILIO = @DOMICILIO, DOMICILIO2 = @DOMICILIO2, CALLE = @CALLE, NUMERO_CASA = @NUMERO_CASA, PISO = @PISO, DPTO = @DPTO, SECTOR = @SECTOR, TORRE = @TORRE, MANZANA = @MANZANA, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, TIPO_PERSONA = @TIPO_PERSONA, LEYENDA_FACTURA1 = @LEYENDA_FACTURA1, LEYENDA_FACTURA2 = @LEYENDA_FACTURA2, LEYENDA_CONTACTO1 = @LEYENDA_CONTACTO1, LEYENDA_CONTACTO2 = @LEYENDA_CONTACTO2, LEYENDA_OTROS1 = @LEYENDA_OTROS1, NUMERO_OPERADOR_INYM = @NUMERO_OPERADOR_INYM, NUMERO_CBU = @NUMERO_CBU, ALIAS_CBU = @ALIAS_CBU, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO = " & registro, trs.Connection, trs)
            cmd1.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd1.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd1.Parameters.AddWithValue("@TIPO_INGRESOS_BRUTOS", tipo_ingresos_brutos)
            cmd1.Parameters.AddWithValue("@CUIT", cuit)
            cmd1.Parameters.AddWithValue("@NUMERO_INSCRIPCION_RPC", numero_inscripcion_rpc)
            cmd1.Parameters.AddWithValue("@NUMERO_INGRESOS_BRUTOS", numero_ingresos_brutos)
            cmd1.Parameters.AddWithValue("@FECHA_INICIO_ACTIVIDAD", fecha_inicio_actividad)
            cmd1.Parameters.AddWithValue("@ACTIVIDAD", actividad)
            cmd1.Parameters.AddWithValue("@DOMICILIO", domicilio)
            cmd1.Parameters.AddWithValue("@DOMICILIO2", domicilio2)
            cmd1.Parameters.AddWithValue("@CALLE", calle)
            cmd1.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd1.Parameters.AddWithValue("@PISO", piso)
            cmd1.Parameters.AddWithValue("@DPTO", dpto)
            cmd1.Parameters.AddWithValue("@SECTOR", sector)
            cmd1.Parameters.AddWithValue("@TORRE", torre)
            cmd1.Parameters.AddWithValue("@MANZANA", manzana)
            cmd1.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd1.Parameters.AddWithValue("@CP", cp)
            cmd1.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            cmd1.Parameters.AddWithValue("@TIPO_PERSONA", tipo_persona)
            cmd1.Parameters.AddWithValue("@LEYENDA_FACTURA1", leyenda_factura1)
            cmd1.Parameters.AddWithValue("@LEYENDA_FACTURA2", leyenda_factura2)
            cmd1.Parameters.AddWithValue("@LEYENDA_CONTACTO1", leyenda_contacto1)
            cmd1.Parameters.AddWithValue("@LEYENDA_CONTACTO2", leyenda_contacto2)
            cmd1.Parameters.AddWithValue("@LEYENDA_OTROS1", leyenda_otros1)

            cmd1.Parameters.AddWithValue("@NUMERO_OPERADOR_INYM", numero_operador_inym)

            cmd1.Parameters.AddWithValue("@NUMERO_CBU", numero_cbu)
            cmd1.Parameters.AddWithValue("@ALIAS_CBU", alias_cbu)

            ' F_MODI is stamped with the local client time on every call, even when the new values
            ' equal the old ones.
            cmd1.Parameters.AddWithValue("@F_MODI", DateTime.Now)
            ' As in INSERT, the recorded user is the value of USUARIO in scope at call time.
            cmd1.Parameters.AddWithValue("@USUARIO", USUARIO)

            ' Nothing checks the affected-row count, so callers cannot tell from this method
            ' whether a row was found.
            cmd1.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Changes only the street column and commits at once on a separate connection. If a caller's
    ''' transaction still holds locks on this row, this call waits for that transaction to end.
    ''' </summary>
    Public Shared Sub UPDATE_CALLE(ByVal registro As Integer, ByVal calle As String)
        ' The connection string comes from CADENA_CONEXION_SQLSERVER called with Integer.MinValue.
        ' The connection is opened and disposed within this call.
        Using connection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            connection.Open()
            ' A missing key updates zero rows without any error, and a street longer than 50
            ' characters fails the statement.
            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUITS SET CALLE = @CALLE WHERE REGISTRO = " & registro, connection)
                cmd.Parameters.AddWithValue("@CALLE", calle)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern as UPDATE_CALLE for the house number, which must fit NVARCHAR(6).
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CASA(ByVal registro As Integer, ByVal numero_casa As String)
        Using connection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            connection.Open()
            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUITS SET NUMERO_CASA = @NUMERO_CASA WHERE REGISTRO = " & registro, connection)
                cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern as UPDATE_CALLE for the floor column, which must fit NVARCHAR(5).
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_PISO(ByVal registro As Integer, ByVal piso As String)
        Using connection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            connection.Open()
            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUITS SET PISO = @PISO WHERE REGISTRO = " & registro, connection)
                cmd.Parameters.AddWithValue("@PISO", piso)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern as UPDATE_CALLE for the DPTO column, which must fit NVARCHAR(5).
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_DPTO(ByVal registro As Integer, ByVal dpto As String)
        Using connection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            connection.Open()
            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUITS SET DPTO = @DPTO WHERE REGISTRO = " & registro, connection)
                cmd.Parameters.AddWithValue("@DPTO", dpto)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Turns the row off by setting ACTIVO to 0 and keeps the row in the table. F_MODI and USUARIO
    ''' are not touched, and no method shown sets ACTIVO back to 1.
    ''' </summary>
    Public Shared Sub UPDATE_DESACTIVAR(ByVal registro As Integer)
        Using connection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            connection.Open()
            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUITS SET ACTIVO = 0 WHERE REGISTRO = " & registro, connection)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Stores the license serial on its own connection. The value must fit NVARCHAR(20), and a
    ''' Nothing value is not sent as NULL, so the command fails.
    ''' </summary>
    Public Shared Sub UPDATE_LICENCIA_SERIAL(ByVal registro As Integer, ByVal licencia_serial As String)
        Using connection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            connection.Open()
            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUITS SET LICENCIA_SERIAL = @LICENCIA_SERIAL WHERE REGISTRO = " & registro, connection)
                cmd.Parameters.AddWithValue("@LICENCIA_SERIAL", licencia_serial)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Despite the name, this method sets both the quantity and the price decimals in one
    ''' statement. The values are sent as Byte, which maps directly to the TINYINT columns.
    ''' </summary>
    Public Shared Sub UPDATE_DECIMALES_CANTIDAD(ByVal registro As Integer, ByVal decimales_cantidad As Byte, ByVal decimales_precio As Byte)
        Using connection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            connection.Open()
            ' Both columns change together in a single statement, so a failure leaves both old
            ' values in place.
            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUITS SET DECIMALES_CANTIDAD = @DECIMALES_CANTIDAD, DECIMALES_PRECIO = @DECIMALES_PRECIO WHERE REGISTRO = " & registro, connection)
                cmd.Parameters.AddWithValue("@DECIMALES_CANTIDAD", decimales_cantidad)
                cmd.Parameters.AddWithValue("@DECIMALES_PRECIO", decimales_precio)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub


End Class
