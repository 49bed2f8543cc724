Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral
Imports TelvoRo.oGT_META_DATOS

''' <summary>
''' Data access for the Z closing rows of each point of sale. Every row is scoped by REGISTRO_CUIT,
''' which comes from the imported modules, so none of these methods takes a company parameter.
''' Writes run on the connection and transaction passed in. Reads open their own connection and are
''' not part of any transaction passed to the write methods.
''' </summary>
Public Class oPUNTOS_VENTAS_CIERRES_Z
    Public Const VERSION As Int32 = 1

    ''' <summary>
    ''' Base query over the closings: every table column plus computed columns, with
    ''' TIPOS_ALTA_CIERRE_Z joined on TIPO_ALTA. Because the join is an inner join, a row is left
    ''' out when its TIPO_ALTA is NULL or has no match in that table. The text has no WHERE or ORDER
    ''' BY and does not filter on REGISTRO_CUIT, unlike the methods below. Code that appends to it
    ''' must therefore supply the company filter and the sort. NUMERO_VENTAS_FACTURAS finds the
    ''' linked invoice with NUMERO_LOCAL fixed at 0, whatever the closing's own local, and pads both
    ''' numbers to eight digits: 1234 and 1240 give '00001234 HASTA 00001240' after the type
    ''' description.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            ' ERROR_IVA sets a flag when declared IVA (DF + NC) and control IVA (DF_S + NC_S)
            ' differ by more than 1. For example, 120.00 declared against 118.50 controlled gives
            ' ABS(1.50) > 1, so 1, while a gap of exactly 1.00 gives 0. If any of the four columns
            ' is NULL, the sum is NULL, the comparison is unknown and the CASE falls to 0.
            ' CLAVE_UNICA pads the local to three digits and appends REGISTRO without padding, so
            ' local 5 with REGISTRO 42 gives '00542'. Since the local part has a fixed width, two
            ' different keys cannot give the same text.
            Return "SELECT *, " & _
                        "CASE WHEN ABS(IMPORTE_TOTAL_IVA_DF + IMPORTE_TOTAL_IVA_NC - IMPORTE_TOTAL_IVA_DF_S - IMPORTE_TOTAL_IVA_NC_S) > 1 THEN 1 ELSE 0 END AS ERROR_IVA, " & _
                        "RIGHT('000' + LTRIM(STR(NUMERO_LOCAL)), 3) + LTRIM(STR(REGISTRO)) AS CLAVE_UNICA, " & _
                        "CASE WHEN NOT PUNTOS_VENTAS_CIERRES_Z.FECHA_RESUMEN_DIARIO IS NULL THEN 1 ELSE 0 END AS CONTABILIZADO, " & _
                        "TIPOS_ALTA_CIERRE_Z.DESCRIPCION AS DESCRIPCION_TIPO_ALTA, " & _
                        "CASE WHEN NOT PUNTOS_VENTAS_CIERRES_Z.REGISTRO_VENTAS_FACTURAS IS NULL THEN (SELECT TIPOS_COMPROBANTE.DESCRIPCION + ' ' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO2)), 8) + ' HASTA ' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS.NUMERO2_HASTA)), 8) FROM VENTAS_FACTURAS INNER JOIN TIPOS_COMPROBANTE ON TIPOS_COMPROBANTE.TIPO = VENTAS_FACTURAS.TIPO_COMPROBANTE WHERE VENTAS_FACTURAS.REGISTRO_CUIT = PUNTOS_VENTAS_CIERRES_Z.REGISTRO_CUIT AND VENTAS_FACTURAS.NUMERO_LOCAL = 0 AND VENTAS_FACTURAS.REGISTRO = PUNTOS_VENTAS_CIERRES_Z.REGISTRO_VENTAS_FACTURAS) ELSE '' END AS NUMERO_VENTAS_FACTURAS " & _
                  "FROM PUNTOS_VENTAS_CIERRES_Z INNER JOIN TIPOS_ALTA_CIERRE_Z ON TIPOS_ALTA_CIERRE_Z.TIPO = PUNTOS_VENTAS_CIERRES_Z.TIPO_ALTA"

        End Get
    End Property

    ''' <summary>
    ''' Creates the table and its two secondary indexes. It must run, and its transaction must
    ''' commit, before any other method here can work. CREATE TABLE fails when the table already
    ''' exists, so a second call raises an error at the first command. No column has a default, so
    ''' INSERT supplies every value except F_MODI and the ten _S totals. Those stay NULL until
    ''' UPDATE and UPDATE_CAMPOS_CONTROL write them.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        ' The primary key is (NUMERO_LOCAL, REGISTRO_CUIT, REGISTRO). REGISTRO is unique only
        ' within one company and local. NUMERO_LOCAL is SMALLINT here, but every method takes it
        ' as a Byte, so only locals 0 to 255 can be addressed. The _S columns hold the control
        ' totals that UPDATE_CAMPOS_CONTROL writes next to the declared totals.
        Dim sql As String = "CREATE TABLE PUNTOS_VENTAS_CIERRES_Z (" & _
                                "REGISTRO_CUIT INT NOT NULL, " & _
                                "NUMERO_LOCAL SMALLINT, " & _
                                "REGISTRO INT, " & _
                                "TIPO_COMPROBANTE SMALLINT, " & _
                                "TIPO_ALTA TINYINT, " & _
                                "FECHA DATE, " & _
                                "NUMERO1 INT, " & _
                                "NUMERO2 INT, " & _
                                "NUMERO_ULTIMO_DF_BC INT, " & _
                                "NUMERO_ULTIMO_DF_A INT, " & _
                                "NUMERO_ULTIMO_NC_BC INT, " & _
                                "NUMERO_ULTIMO_NC_A INT, " & _
                                "ANTERIOR_ULTIMO_REGISTRO INT, " & _
                                "ULTIMO_REGISTRO INT, " & _
                                "CANTIDAD_DF INT, " & _
                                "CANTIDAD_DF_BC INT, " & _
                                "CANTIDAD_DF_A INT, " & _
                                "CANTIDAD_NC INT, " & _
                                "CANTIDAD_NC_BC INT, " & _
                                "CANTIDAD_NC_A INT, " & _
                                "IMPORTE_TOTAL_FACTURADO_DF MONEY, " & _
                                "IMPORTE_TOTAL_IVA_DF MONEY, " & _
                                "IMPORTE_TOTAL_TRIBUTOS_DF MONEY, " & _
                                "IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF MONEY, " & _
                                "IMPORTE_TOTAL_PERCEPCIONES_DF MONEY, " & _
                                "IMPORTE_TOTAL_FACTURADO_NC MONEY, " & _
                                "IMPORTE_TOTAL_IVA_NC MONEY, " & _
                                "IMPORTE_TOTAL_TRIBUTOS_NC MONEY, " & _
                                "IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC MONEY, " & _
                                "IMPORTE_TOTAL_PERCEPCIONES_NC MONEY, " & _
                                "IMPORTE_TOTAL_FACTURADO_DF_S MONEY, " & _
                                "IMPORTE_TOTAL_IVA_DF_S MONEY, " & _
                                "IMPORTE_TOTAL_TRIBUTOS_DF_S MONEY, " & _
                                "IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF_S MONEY, " & _
                                "IMPORTE_TOTAL_PERCEPCIONES_DF_S MONEY, " & _
                                "IMPORTE_TOTAL_FACTURADO_NC_S MONEY, " & _
                                "IMPORTE_TOTAL_IVA_NC_S MONEY, " & _
                                "IMPORTE_TOTAL_TRIBUTOS_NC_S MONEY, " & _
                                "IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC_S MONEY, " & _
                                "IMPORTE_TOTAL_PERCEPCIONES_NC_S MONEY, " & _
                                "TIPO_ACTIVIDAD TINYINT, " & _
                                "F_ALTA DATETIME, " & _
                                "F_MODI DATETIME, " & _
                                "USUARIO NVARCHAR(30), " & _
                                "FECHA_RESUMEN_DIARIO DATE, " & _
                                "REGISTRO_VENTAS_FACTURAS INT, " & _
                                "FLAG_ARCHIVAR BIT, " & _
                                "NUMERO_TRANSMISION INT, " & _
                                "CONSTRAINT PK_PUNTOS_VENTAS_CIERRES_Z PRIMARY KEY (NUMERO_LOCAL, REGISTRO_CUIT, REGISTRO))"
        ' The table and both indexes are created inside the caller's transaction. SQL Server DDL
        ' is transactional, so a rollback after a failed index also removes the table.
        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' This command must come before both CREATE INDEX commands, which refer to the table
            ' by name.
            cmd.ExecuteNonQuery()
        End Using

        ' Both indexes lead with REGISTRO_CUIT. They serve searches within one company by
        ' ANTERIOR_ULTIMO_REGISTRO or ULTIMO_REGISTRO, which are not part of the primary key.
        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("CREATE INDEX IX_PUNTOS_VENTAS_CIERRES_Z_ANTERIOR_ULTIMO_REGISTRO ON PUNTOS_VENTAS_CIERRES_Z (REGISTRO_CUIT, ANTERIOR_ULTIMO_REGISTRO)", trs.Connection, trs)
            ' Index names are fixed, so they must stay distinct from each other and from any other
            ' index on this table.
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("CREATE INDEX IX_PUNTOS_VENTAS_CIERRES_Z_ULTIMO_REGISTRO ON PUNTOS_VENTAS_CIERRES_Z (REGISTRO_CUIT, ULTIMO_REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Inserts one closing for the current company and returns the REGISTRO it was given. The _S
    ''' control columns are left NULL.
    ''' </summary>
    Public Shared Function INSERT( _
                            ByVal trs As SqlClient.SqlTransaction, _
                            ByVal numero_local As Byte, _
                            ByVal tipo_comprobante As TiposComprobanteENUM, _
                            ByVal tipo_alta As TiposAltaCierreZ, _
                            ByVal fecha As Date, _
                            ByVal numero1 As Integer, _
                            ByVal numero2 As Integer, _
                            ByVal numero_ultimo_df_bc As Integer, _
                            ByVal numero_ultimo_df_a As Integer, _
                            ByVal numero_ultimo_nc_bc As Integer, _
                            ByVal numero_ultimo_nc_a As Integer, _
                            ByVal anterior_ultimo_registro As Integer, _
                            ByVal ultimo_registro As Integer, _
                            ByVal cantidad_df As Integer, _
                            ByVal cantidad_df_bc As Integer, _
                            ByVal cantidad_df_a As Integer, _
                            ByVal cantidad_nc As Integer, _
                            ByVal cantidad_nc_bc As Integer, _
                            ByVal cantidad_nc_a As Integer, _
                            ByVal importe_total_facturado_df As Decimal, _
                            ByVal importe_total_iva_df As Decimal, _
                            ByVal importe_total_tributos_df As Decimal, _
                            ByVal importe_total_impuestos_internos_df As Decimal, _
                            ByVal importe_total_percepciones_df As Decimal, _
                            ByVal importe_total_facturado_nc As Decimal, _
                            ByVal importe_total_iva_nc As Decimal, _
                            ByVal importe_total_tributos_nc As Decimal, _
                            ByVal importe_total_impuestos_internos_nc As Decimal, _
                            ByVal importe_total_percepciones_nc As Decimal, _
                            ByVal tipo_actividad As TiposActividadENUM _
                          ) As Int32

        ' Holds the next key from the MAX read until it is inserted and returned.
        Dim registro As Int32

        ' REGISTRO is numbered per company and per numero_local, starting at 1 because ISNULL
        ' turns an empty MAX into 0. The number is read inside the caller's transaction so that
        ' the read and the insert commit or roll back together.
        Dim sql As String = "SELECT ISNULL(MAX(REGISTRO), 0) " & _
                            "FROM PUNTOS_VENTAS_CIERRES_Z WITH (UPDLOCK, HOLDLOCK) " & _
                            "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local
        ' UPDLOCK with HOLDLOCK keeps the range for this company and local locked until the
        ' caller's transaction ends. A second INSERT for the same pair waits at this read and then
        ' sees the new maximum, so it cannot compute the same number. With rows 1 to 7, MAX is 7
        ' and REGISTRO is 8. If 8 is deleted, the next insert reuses 8. A gap left by deleting a
        ' lower number is never refilled.
        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' The value computed here becomes the third part of the primary key and is what this
            ' function returns. Later UPDATE, DELETE and SELECT calls need it together with
            ' numero_local.
            registro = CType(cmd.ExecuteScalar, Integer) + 1
        End Using

        ' Columns and VALUES placeholders pair by position in the statement. Adding a column
        ' therefore means adding it at the same place in both lists, then adding a named parameter
        ' of the same name below. F_MODI and the _S totals are absent and stay NULL.
        sql = "INSERT INTO PUNTOS_VENTAS_CIERRES_Z (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, TIPO_COMPROBANTE, TIPO_ALTA, FECHA, NUMERO1, NUMERO2, " & _
                "NUMERO_ULTIMO_DF_BC, NUMERO_ULTIMO_DF_A, NUMERO_ULTIMO_NC_BC, NUMERO_ULTIMO_NC_A, " & _
                "ANTERIOR_ULTIMO_REGISTRO, ULTIMO_REGISTRO, " & _
                "CANTIDAD_DF, CANTIDAD_DF_BC, CANTIDAD_DF_A, CANTIDAD_NC, CANTIDAD_NC_BC, CANTIDAD_NC_A, " & _
                "IMPORTE_TOTAL_FACTURADO_DF, IMPORTE_TOTAL_IVA_DF, IMPORTE_TOTAL_TRIBUTOS_DF, IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF, IMPORTE_TOTAL_PERCEPCIONES_DF, " & _
                "IMPORTE_TOTAL_FACTURADO_NC, IMPORTE_TOTAL_IVA_NC, IMPORTE_TOTAL_TRIBUTOS_NC, IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC, IMPORTE_TOTAL_PERCEPCIONES_NC, " & _
                "TIPO_ACTIVIDAD, F_ALTA, " & _
                "USUARIO, FECHA_RESUMEN_DIARIO, REGISTRO_VENTAS_FACTURAS, FLAG_ARCHIVAR, NUMERO_TRANSMISION) " & _
                "VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @TIPO_COMPROBANTE, @TIPO_ALTA, @FECHA, @NUMERO1, @NUMERO2, " & _
                "@NUMERO_ULTIMO_DF_BC, @NUMERO_ULTIMO_DF_A, @NUMERO_ULTIMO_NC_BC, @NUMERO_ULTIMO_NC_A, " & _
                "@ANTERIOR_ULTIMO_REGISTRO, @ULTIMO_REGISTRO, " & _
                "@CANTIDAD_DF, @CANTIDAD_DF_BC, @CANTIDAD_DF_A, @CANTIDAD_NC, @CANTIDAD_NC_BC, @CANTIDAD_NC_A, " & _
                "@IMPORTE_TOTAL_FACTURADO_DF, @IMPORTE_TOTAL_IVA_DF, @IMPORTE_TOTAL_TRIBUTOS_DF, @IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF, @IMPORTE_TOTAL_PERCEPCIONES_DF, " & _
                "@IMPORTE_TOTAL_FACTURADO_NC, @IMPORTE_TOTAL_IVA_NC, @IMPORTE_TOTAL_TRIBUTOS_NC, @IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC, @IMPORTE_TOTAL_PERCEPCIONES_NC, " & _
                "@TIPO_ACTIVIDAD, @F_ALTA, " & _
                "@USUARIO, @FECHA_RESUMEN_DIARIO, @REGISTRO_VENTAS_FACTURAS, @FLAG_ARCHIVAR, @NUMERO_TRANSMISION)"
        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' REGISTRO_CUIT comes from the imported modules, so the row belongs to the company
            ' current at the time of the call. It is the same value the MAX read above used.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            ' A Byte is inferred as TINYINT and widened by the server to fit the SMALLINT column.
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' The enum is bound by its underlying numeric value. That value is what
            ' SELECT_MAX_REGISTRO later compares TIPO_COMPROBANTE against.
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            ' This numeric value must exist as a TIPO in TIPOS_ALTA_CIERRE_Z. Otherwise the inner
            ' join in SQL drops the new row from that query, even though the row is stored.
            cmd.Parameters.AddWithValue("@TIPO_ALTA", tipo_alta)
            ' FECHA is a DATE column, so any time part of the value passed is dropped: 14:30 on a
            ' given day is stored as that day only.
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            ' Nothing here rejects a NUMERO1/NUMERO2 pair already stored for this company. EXISTE
            ' answers that question. The lookups by the pair read whichever matching row the
            ' server returns first.
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            ' The four last-document numbers are stored as given, with no sentinel.
            ' SELECT_NUMERO_ULTIMO_DF_BC and its siblings read them back and turn a NULL into 0.
            cmd.Parameters.AddWithValue("@NUMERO_ULTIMO_DF_BC", numero_ultimo_df_bc)
            cmd.Parameters.AddWithValue("@NUMERO_ULTIMO_DF_A", numero_ultimo_df_a)
            cmd.Parameters.AddWithValue("@NUMERO_ULTIMO_NC_BC", numero_ultimo_nc_bc)
            cmd.Parameters.AddWithValue("@NUMERO_ULTIMO_NC_A", numero_ultimo_nc_a)
            ' Both values are bound without a sentinel, so INSERT never leaves them NULL.
            ' SELECT_ANTERIOR_ULTIMO_REGISTRO and SELECT_ULTIMO_REGISTRO read them back with no
            ' NULL check.
            cmd.Parameters.AddWithValue("@ANTERIOR_ULTIMO_REGISTRO", anterior_ultimo_registro)
            cmd.Parameters.AddWithValue("@ULTIMO_REGISTRO", ultimo_registro)
            ' Integer.MinValue is the "no count" sentinel for the six counts and is stored as
            ' NULL. Any other value, including 0 and negatives, is stored as is.
            If cantidad_df <> Integer.MinValue Then
                ' No method in this class reads the six counts back. They are visible only as
                ' columns of SQL.
                cmd.Parameters.AddWithValue("@CANTIDAD_DF", cantidad_df)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_DF", DBNull.Value)
            End If
            If cantidad_df_bc <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_DF_BC", cantidad_df_bc)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_DF_BC", DBNull.Value)
            End If
            If cantidad_df_a <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_DF_A", cantidad_df_a)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_DF_A", DBNull.Value)
            End If
            If cantidad_nc <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_NC", cantidad_nc)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_NC", DBNull.Value)
            End If
            If cantidad_nc_bc <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_NC_BC", cantidad_nc_bc)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_NC_BC", DBNull.Value)
            End If
            If cantidad_nc_a <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_NC_A", cantidad_nc_a)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_NC_A", DBNull.Value)
            End If
            ' The ten declared totals go into MONEY columns, which keep four decimal places. They
            ' are bound without a sentinel, so they are never NULL after INSERT, which is the case
            ' the SELECT_IMPORTE_TOTAL readers are written for.
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_FACTURADO_DF", importe_total_facturado_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IVA_DF", importe_total_iva_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_TRIBUTOS_DF", importe_total_tributos_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF", importe_total_impuestos_internos_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_PERCEPCIONES_DF", importe_total_percepciones_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_FACTURADO_NC", importe_total_facturado_nc)
            ' The declared IVA pair, DF plus NC, is the left side of the ERROR_IVA comparison in
            ' SQL.
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IVA_NC", importe_total_iva_nc)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_TRIBUTOS_NC", importe_total_tributos_nc)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC", importe_total_impuestos_internos_nc)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_PERCEPCIONES_NC", importe_total_percepciones_nc)
            ' An activity type of 0 is stored as NULL. SELECT_TIPO_ACTIVIDAD reads NULL back as
            ' TiposActividadENUM.Nulo.
            If tipo_actividad <> 0 Then
                cmd.Parameters.AddWithValue("@TIPO_ACTIVIDAD", tipo_actividad)
            Else
                cmd.Parameters.AddWithValue("@TIPO_ACTIVIDAD", DBNull.Value)
            End If
            ' A new closing is never linked to a daily summary or an invoice. It therefore starts
            ' with CONTABILIZADO = 0 and an empty NUMERO_VENTAS_FACTURAS in SQL, until
            ' UPDATE_FECHA_RESUMEN_DIARIO or UPDATE_REGISTRO_VENTAS_FACTURAS sets them.
            cmd.Parameters.AddWithValue("@FECHA_RESUMEN_DIARIO", DBNull.Value)
            cmd.Parameters.AddWithValue("@REGISTRO_VENTAS_FACTURAS", DBNull.Value)
            ' Every new row starts with FLAG_ARCHIVAR set, and no method in this class changes it
            ' afterwards.
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' The transmission number is obtained through the same transaction, so it is taken as
            ' part of this insert and rolls back with it.
            cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            ' Only F_ALTA is set on insert. F_MODI stays NULL until the first UPDATE.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            ' USUARIO is the module-level value, not a parameter.
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            ' If this throws, the caller has to roll back trs. The REGISTRO computed above is then
            ' not taken, and the next attempt reads the same maximum again.
            cmd.ExecuteNonQuery()
        End Using

        Return registro

    End Function

    ''' <summary>
    ''' Rewrites the declared data of an existing closing identified by numero_local and registro.
    ''' Keys, F_ALTA, the daily summary date, the invoice link, the _S control totals, FLAG_ARCHIVAR
    ''' and NUMERO_TRANSMISION are left untouched. If no row matches, nothing is changed and no
    ''' error is raised.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, _
                            ByVal numero_local As Byte, _
                            ByVal registro As Int32, _
                            ByVal tipo_comprobante As TiposComprobanteENUM, _
                            ByVal tipo_alta As TiposAltaCierreZ, _
                            ByVal fecha As Date, _
                            ByVal numero1 As Integer, _
                            ByVal numero2 As Integer, _
                            ByVal numero_ultimo_df_bc As Integer, _
                            ByVal numero_ultimo_df_a As Integer, _
                            ByVal numero_ultimo_nc_bc As Integer, _
                            ByVal numero_ultimo_nc_a As Integer, _
                            ByVal anterior_ultimo_registro As Integer, _
                            ByVal ultimo_registro As Integer, _
                            ByVal cantidad_df As Integer, _
                            ByVal cantidad_df_bc As Integer, _
                            ByVal cantidad_df_a As Integer, _
                            ByVal cantidad_nc As Integer, _
                            ByVal cantidad_nc_bc As Integer, _
                            ByVal cantidad_nc_a As Integer, _
                            ByVal importe_total_facturado_df As Decimal, _
                            ByVal importe_total_iva_df As Decimal, _
                            ByVal importe_total_tributos_df As Decimal, _
                            ByVal importe_total_impuestos_internos_df As Decimal, _
                            ByVal importe_total_percepciones_df As Decimal, _
                            ByVal importe_total_facturado_nc As Decimal, _
                            ByVal importe_total_iva_nc As Decimal, _
                            ByVal importe_total_tributos_nc As Decimal, _
                            ByVal importe_total_impuestos_internos_nc As Decimal, _
                            ByVal importe_total_percepciones_nc As Decimal, _
                            ByVal tipo_actividad As TiposActividadENUM _
                          )

        ' The WHERE values are concatenated into the text, while the SET values are bound as
        ' parameters. Because REGISTRO_CUIT is in the WHERE, a key that belongs to another company
        ' matches nothing. Key columns are not in the SET list, so a closing cannot be moved to
        ' another local or number here. That takes DELETE followed by INSERT, which assigns a new
        ' REGISTRO.
        Dim sql As String = "UPDATE PUNTOS_VENTAS_CIERRES_Z SET " & _
                                "TIPO_COMPROBANTE = @TIPO_COMPROBANTE, " & _
                                "TIPO_ALTA = @TIPO_ALTA, " & _
                                "FECHA = @FECHA, " & _
                                "NUMERO1 = @NUMERO1, " & _
                                "NUMERO2 = @NUMERO2, " & _
                                "NUMERO_ULTIMO_DF_BC = @NUMERO_ULTIMO_DF_BC, " & _
                                "NUMERO_ULTIMO_DF_A = @NUMERO_ULTIMO_DF_A, " & _
                                "NUMERO_ULTIMO_NC_BC = @NUMERO_ULTIMO_NC_BC, " & _
                                "NUMERO_ULTIMO_NC_A = @NUMERO_ULTIMO_NC_A, " & _
                                "ANTERIOR_ULTIMO_REGISTRO = @ANTERIOR_ULTIMO_REGISTRO, " & _
                                "ULTIMO_REGISTRO = @ULTIMO_REGISTRO, " & _
                                "CANTIDAD_DF = @CANTIDAD_DF, " & _
                                "CANTIDAD_DF_BC = @CANTIDAD_DF_BC, " & _
                                "CANTIDAD_DF_A = @CANTIDAD_DF_A, " & _
                                "CANTIDAD_NC = @CANTIDAD_NC, " & _
                                "CANTIDAD_NC_BC = @CANTIDAD_NC_BC, " & _
                                "CANTIDAD_NC_A = @CANTIDAD_NC_A, " & _
                                "IMPORTE_TOTAL_FACTURADO_DF = @IMPORTE_TOTAL_FACTURADO_DF, " & _
                                "IMPORTE_TOTAL_IVA_DF = @IMPORTE_TOTAL_IVA_DF, " & _
                                "IMPORTE_TOTAL_TRIBUTOS_DF = @IMPORTE_TOTAL_TRIBUTOS_DF, " & _
                                "IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF = @IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF, " & _
                                "IMPORTE_TOTAL_PERCEPCIONES_DF = @IMPORTE_TOTAL_PERCEPCIONES_DF, " & _
                                "IMPORTE_TOTAL_FACTURADO_NC = @IMPORTE_TOTAL_FACTURADO_NC, " & _
                                "IMPORTE_TOTAL_IVA_NC = @IMPORTE_TOTAL_IVA_NC, " & _
                                "IMPORTE_TOTAL_TRIBUTOS_NC = @IMPORTE_TOTAL_TRIBUTOS_NC, " & _
                                "IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC = @IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC, " & _
                                "IMPORTE_TOTAL_PERCEPCIONES_NC = @IMPORTE_TOTAL_PERCEPCIONES_NC, " & _
                                "TIPO_ACTIVIDAD = @TIPO_ACTIVIDAD, " & _
                                "F_MODI = @F_MODI, " & _
                                "USUARIO = @USUARIO " & _
                            "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
        ' Runs inside the caller's transaction, so the change commits or rolls back with the
        ' caller's other work.
        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' Uses the same numeric enum binding as INSERT. Changing TIPO_ALTA to a value missing
            ' from TIPOS_ALTA_CIERRE_Z hides the row from SQL.
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cmd.Parameters.AddWithValue("@TIPO_ALTA", tipo_alta)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            cmd.Parameters.AddWithValue("@NUMERO_ULTIMO_DF_BC", numero_ultimo_df_bc)
            cmd.Parameters.AddWithValue("@NUMERO_ULTIMO_DF_A", numero_ultimo_df_a)
            cmd.Parameters.AddWithValue("@NUMERO_ULTIMO_NC_BC", numero_ultimo_nc_bc)
            cmd.Parameters.AddWithValue("@NUMERO_ULTIMO_NC_A", numero_ultimo_nc_a)
            ' Both values are overwritten with no sentinel, so they stay non-NULL as after INSERT.
            cmd.Parameters.AddWithValue("@ANTERIOR_ULTIMO_REGISTRO", anterior_ultimo_registro)
            cmd.Parameters.AddWithValue("@ULTIMO_REGISTRO", ultimo_registro)
            ' Integer.MinValue stores NULL here, as in INSERT.
            If cantidad_df <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_DF", cantidad_df)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_DF", DBNull.Value)
            End If
            If cantidad_df_bc <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_DF_BC", cantidad_df_bc)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_DF_BC", DBNull.Value)
            End If
            If cantidad_df_a <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_DF_A", cantidad_df_a)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_DF_A", DBNull.Value)
            End If
            If cantidad_nc <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_NC", cantidad_nc)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_NC", DBNull.Value)
            End If
            If cantidad_nc_bc <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_NC_BC", cantidad_nc_bc)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_NC_BC", DBNull.Value)
            End If
            If cantidad_nc_a <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@CANTIDAD_NC_A", cantidad_nc_a)
            Else
                cmd.Parameters.AddWithValue("@CANTIDAD_NC_A", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_FACTURADO_DF", importe_total_facturado_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IVA_DF", importe_total_iva_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_TRIBUTOS_DF", importe_total_tributos_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF", importe_total_impuestos_internos_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_PERCEPCIONES_DF", importe_total_percepciones_df)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_FACTURADO_NC", importe_total_facturado_nc)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IVA_NC", importe_total_iva_nc)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_TRIBUTOS_NC", importe_total_tributos_nc)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC", importe_total_impuestos_internos_nc)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_PERCEPCIONES_NC", importe_total_percepciones_nc)
            ' Unlike INSERT, the activity type is bound unchanged, so 0 is written as 0 rather
            ' than NULL. SELECT_TIPO_ACTIVIDAD returns TiposActividadENUM.Nulo only for NULL or a
            ' missing row.
            cmd.Parameters.AddWithValue("@TIPO_ACTIVIDAD", tipo_actividad)
            ' Each update stamps F_MODI and replaces USUARIO with the current one.
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Writes only the ten _S control totals. These are what ERROR_IVA in SQL compares against the
    ''' declared IVA. F_MODI and USUARIO are not changed.
    ''' </summary>
    Public Shared Sub UPDATE_CAMPOS_CONTROL( _
                                ByVal trs As SqlClient.SqlTransaction, _
                                ByVal numero_local As Byte, _
                                ByVal registro As Int32, _
                                ByVal importe_total_facturado_df_s As Decimal, _
                                ByVal importe_total_iva_df_s As Decimal, _
                                ByVal importe_total_impuestos_internos_df_s As Decimal, _
                                ByVal importe_total_percepciones_df_s As Decimal, _
                                ByVal importe_total_tributos_df_s As Decimal, _
                                ByVal importe_total_facturado_nc_s As Decimal, _
                                ByVal importe_total_iva_nc_s As Decimal, _
                                ByVal importe_total_impuestos_internos_nc_s As Decimal, _
                                ByVal importe_total_percepciones_nc_s As Decimal, _
                                ByVal importe_total_tributos_nc_s As Decimal _
                              )

        ' Each group in the signature runs facturado, IVA, impuestos internos, percepciones,
        ' tributos, while the table and INSERT put tributos second. Callers passing arguments by
        ' position must follow this signature, or the tributos and percepciones values land in
        ' each other's columns. Example: after an INSERT with IVA_DF 210.00 and IVA_NC 0, writing
        ' IVA_DF_S 209.50 and IVA_NC_S 0 leaves a gap of 0.50, so ERROR_IVA stays 0.
        Dim sql As String = "UPDATE PUNTOS_VENTAS_CIERRES_Z SET " & _
                                "IMPORTE_TOTAL_FACTURADO_DF_S = @IMPORTE_TOTAL_FACTURADO_DF_S, " & _
                                "IMPORTE_TOTAL_IVA_DF_S = @IMPORTE_TOTAL_IVA_DF_S, " & _
                                "IMPORTE_TOTAL_TRIBUTOS_DF_S = @IMPORTE_TOTAL_TRIBUTOS_DF_S, " & _
                                "IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF_S = @IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF_S, " & _
                                "IMPORTE_TOTAL_PERCEPCIONES_DF_S = @IMPORTE_TOTAL_PERCEPCIONES_DF_S, " & _
                                "IMPORTE_TOTAL_FACTURADO_NC_S = @IMPORTE_TOTAL_FACTURADO_NC_S, " & _
                                "IMPORTE_TOTAL_IVA_NC_S = @IMPORTE_TOTAL_IVA_NC_S, " & _
                                "IMPORTE_TOTAL_TRIBUTOS_NC_S = @IMPORTE_TOTAL_TRIBUTOS_NC_S, " & _
                                "IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC_S = @IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC_S, " & _
                                "IMPORTE_TOTAL_PERCEPCIONES_NC_S = @IMPORTE_TOTAL_PERCEPCIONES_NC_S " & _
                            "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' Parameters bind by name, so their order need not match the SET list.
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_FACTURADO_DF_S", importe_total_facturado_df_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IVA_DF_S", importe_total_iva_df_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_TRIBUTOS_DF_S", importe_total_tributos_df_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF_S", importe_total_impuestos_internos_df_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_PERCEPCIONES_DF_S", importe_total_percepciones_df_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_FACTURADO_NC_S", importe_total_facturado_nc_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IVA_NC_S", importe_total_iva_nc_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_TRIBUTOS_NC_S", importe_total_tributos_nc_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC_S", importe_total_impuestos_internos_nc_s)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL_PERCEPCIONES_NC_S", importe_total_percepciones_nc_s)
            ' Until this runs, the _S columns are NULL and ERROR_IVA reads 0 whatever the declared
            ' IVA. A 0 flag therefore does not by itself show that the totals were compared.
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Removes one closing by its full key. Affecting zero rows is not an error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal numero_local As Byte, _
                             ByVal registro As Int32 _
                           )

        ' Only this table's row is removed; the VENTAS_FACTURAS row linked through
        ' REGISTRO_VENTAS_FACTURAS is not touched here. Deleting the highest REGISTRO of a company
        ' and local lets the next INSERT there hand out that number again.
        Dim sql As String = "DELETE FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
        Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' Runs inside trs, so rolling back the caller's transaction restores the row.
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Matches by the NUMERO1/NUMERO2 pair across every local of the current company.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero1 As Integer, ByVal numero2 As Integer) As Boolean

        ' The pair is matched across every local of the company. A pair stored under two locals
        ' gives a COUNT of 2 and returns True, the same as a count of 1. Only 0 returns False.
        Dim sql As String = "SELECT COUNT(*) FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO1 = " & numero1 & " AND NUMERO2 = " & numero2

        ' This uses its own connection, so it does not see rows inserted in a transaction that is
        ' still open elsewhere.
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            ' The connection string comes from CADENA_CONEXION_SQLSERVER. The connection is closed
            ' when the Using block ends, after the scalar has been read.
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                ' COUNT(*) always yields exactly one row, so ExecuteScalar never returns Nothing
                ' here.
                If CType(cmd.ExecuteScalar, Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns Nothing (Date.MinValue) when FECHA is NULL.
    ''' </summary>
    Public Shared Function SELECT_FECHA(ByVal numero_local As Byte, _
                                        ByVal registro As Int32 _
                                      ) As Date

        ' A Date that is never assigned is Date.MinValue, the same value as Nothing, which is also
        ' what the NULL branch returns.
        Dim fecha As Date

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT FECHA FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                ' The reader is closed explicitly before the command and the connection are
                ' disposed.
                Dim dr As SqlDataReader = cmd.ExecuteReader
                ' The result of Read is not checked. A missing row makes dr.Item(0) throw instead
                ' of returning Nothing.
                dr.Read()
                If Not IsDBNull(dr.Item(0)) Then
                    ' The DATE column comes back as a DateTime at midnight and is converted from
                    ' Object to Date implicitly.
                    fecha = dr.Item(0)
                Else
                    fecha = Nothing
                End If
                dr.Close()
            End Using
        End Using

        Return fecha

    End Function

    ''' <summary>
    ''' Follows the same steps as SELECT_FECHA, for FECHA_RESUMEN_DIARIO. NULL, the state SQL shows
    ''' as CONTABILIZADO 0, returns Nothing, and a missing row throws at the Item access. Overload
    ''' resolution picks this version when the first argument is a Byte. When both arguments are
    ''' Integer variables, it picks the other version, which matches by NUMERO1/NUMERO2.
    ''' </summary>
    Public Shared Function SELECT_FECHA_RESUMEN_DIARIO(ByVal numero_local As Byte, ByVal registro As Int32) As Date

        Dim fecha As Date

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT FECHA_RESUMEN_DIARIO FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If Not IsDBNull(dr.Item(0)) Then
                    fecha = dr.Item(0)
                Else
                    fecha = Nothing
                End If
                dr.Close()
            End Using
        End Using

        Return fecha

    End Function

    ''' <summary>
    ''' Looks the closing up by NUMERO1/NUMERO2. Both a missing row and a NULL date return Nothing.
    ''' If several rows match, the first one read is used.
    ''' </summary>
    Public Shared Function SELECT_FECHA_RESUMEN_DIARIO(ByVal numero1 As Integer, ByVal numero2 As Integer) As Date

        Dim fecha_resumen_diario As Date

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' Matches across all locals of the company with no ORDER BY, so when several rows
            ' match, which one comes first is not defined.
            Dim sql As String = "SELECT FECHA_RESUMEN_DIARIO FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO1 = " & numero1 & " AND NUMERO2 = " & numero2
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' Comparing against DBNull.Value by reference works because DBNull.Value is
                    ' the only instance of DBNull.
                    If Not dr.Item(0) Is DBNull.Value Then
                        fecha_resumen_diario = dr.Item(0)
                    Else
                        fecha_resumen_diario = Nothing
                    End If
                Else
                    fecha_resumen_diario = Nothing
                End If
            End Using
        End Using

        Return fecha_resumen_diario

    End Function

    ''' <summary>
    ''' Returns 0 when no closing matches. INSERT numbers REGISTRO from 1, so 0 never names a real
    ''' row.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal numero1 As Integer, ByVal numero2 As Integer) As Int32

        ' Together with SELECT_NUMERO_LOCAL, this turns a NUMERO1/NUMERO2 pair into the full key
        ' the key-based methods need. Each runs its own query without ORDER BY, so the two results
        ' describe the same row only when the pair is unique within the company.
        Dim registro As Int32

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT REGISTRO FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO1 = " & numero1 & " AND NUMERO2 = " & numero2
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' REGISTRO is a primary key column and cannot be NULL, so a matching row
                    ' always takes the first branch. The NULL branch returns the same 0 as a miss.
                    If Not IsDBNull(dr.Item(0)) Then
                        registro = dr.Item(0)
                    Else
                        registro = 0
                    End If
                Else
                    registro = 0
                End If
                dr.Close()
            End Using
        End Using

        Return registro

    End Function

    ''' <summary>
    ''' Returns 0 when nothing matches.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL(ByVal numero1 As Integer, ByVal numero2 As Integer) As Byte

        ' A Byte that is never assigned is 0. Since 0 is also a valid NUMERO_LOCAL that INSERT
        ' accepts, a 0 from here does not by itself mean the pair is missing; a 0 from
        ' SELECT_REGISTRO does.
        Dim local As Byte

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT NUMERO_LOCAL FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO1 = " & numero1 & " AND NUMERO2 = " & numero2
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        ' The SMALLINT value is narrowed to Byte. A local above 255 raises
                        ' OverflowException here.
                        local = dr.Item(0)
                    Else
                        local = 0
                    End If
                Else
                    local = 0
                End If
                dr.Close()
            End Using
        End Using

        Return local

    End Function

    Public Shared Function SELECT_REGISTRO_VENTAS_FACTURAS(ByVal numero_local As Byte, _
                                                           ByVal registro As Int32 _
                                                         ) As Int32

        ' A missing row throws at the Item access, as in SELECT_FECHA. A stored value is an
        ' invoice REGISTRO that SQL resolves at NUMERO_LOCAL 0 of the same company.
        Dim registro_ventas_facturas As Int32

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT REGISTRO_VENTAS_FACTURAS FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If Not IsDBNull(dr.Item(0)) Then
                    registro_ventas_facturas = dr.Item(0)
                Else
                    ' NULL comes back as Integer.MinValue, not 0, so that it round-trips through
                    ' UPDATE_REGISTRO_VENTAS_FACTURAS.
                    registro_ventas_facturas = Integer.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return registro_ventas_facturas

    End Function

    Public Shared Sub UPDATE_FECHA_RESUMEN_DIARIO(ByVal trs As SqlClient.SqlTransaction, _
                                                  ByVal numero_local As Byte, _
                                                  ByVal registro As Int32, _
                                                  ByVal fecha_resumen_global_diario As Date _
                                                 )
        ' Comparing a Date with Nothing compares it with Date.MinValue. Passing Nothing therefore
        ' clears FECHA_RESUMEN_DIARIO to NULL, which turns CONTABILIZADO back to 0. This matches
        ' SELECT_FECHA_RESUMEN_DIARIO, which returns Nothing for NULL.
        If fecha_resumen_global_diario <> Nothing Then
            ' The date is bound as a parameter and stored in a DATE column, so its time part is
            ' dropped. Once this is set, SQL reports CONTABILIZADO 1 for the closing.
            Dim sql As String = "UPDATE PUNTOS_VENTAS_CIERRES_Z SET FECHA_RESUMEN_DIARIO = @FECHA_RESUMEN_DIARIO WHERE NUMERO_LOCAL = " & numero_local & " AND REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro
            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
                cmd.Parameters.AddWithValue("@FECHA_RESUMEN_DIARIO", fecha_resumen_global_diario)
                cmd.ExecuteNonQuery()
            End Using
        Else
            ' No parameter is needed when clearing. Rows affected are not checked in either
            ' branch, so a key that matches nothing completes silently.
            Dim sql As String = "UPDATE PUNTOS_VENTAS_CIERRES_Z SET FECHA_RESUMEN_DIARIO = NULL WHERE NUMERO_LOCAL = " & numero_local & " AND REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro
            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
                cmd.ExecuteNonQuery()
            End Using
        End If

    End Sub

    Public Shared Sub UPDATE_REGISTRO_VENTAS_FACTURAS(ByVal trs As SqlClient.SqlTransaction, _
                                                      ByVal numero_local As Byte, _
                                                      ByVal registro As Int32, _
                                                      ByVal registro_ventas_facturas As Int32 _
                                                    )
        ' Integer.MinValue means "no invoice" and clears the link to NULL, which empties
        ' NUMERO_VENTAS_FACTURAS in SQL. It is the same sentinel SELECT_REGISTRO_VENTAS_FACTURAS
        ' returns for NULL, so a read value can be written back unchanged.
        If registro_ventas_facturas <> Integer.MinValue Then
            ' The invoice number is concatenated as a number and not checked against
            ' VENTAS_FACTURAS. SQL resolves it at NUMERO_LOCAL 0 for the same company: storing 57
            ' shows the type and numbers of invoice REGISTRO 57 at local 0. If no such invoice
            ' exists, that column is NULL.
            Dim sql As String = "UPDATE PUNTOS_VENTAS_CIERRES_Z SET REGISTRO_VENTAS_FACTURAS = " & registro_ventas_facturas & " WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
                cmd.ExecuteNonQuery()
            End Using
        Else
            Dim sql As String = "UPDATE PUNTOS_VENTAS_CIERRES_Z SET REGISTRO_VENTAS_FACTURAS = NULL WHERE NUMERO_LOCAL = " & numero_local & " AND REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro
            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, trs.Connection, trs)
                cmd.ExecuteNonQuery()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' The highest REGISTRO for the current P_NUMERO_LOCAL and the given document type, or 0 when
    ''' there is none.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO(ByVal tipo_comprobante As TiposComprobanteENUM) As Int32

        ' Unlike the other key-based reads, the local comes from the module value P_NUMERO_LOCAL,
        ' not from an argument. REGISTRO is numbered per local across all document types, so this
        ' is not the next number to assign. If REGISTRO 1 has one type and 2 has another, the
        ' first type gives 1 and the second gives 2, while INSERT would hand out 3.
        Dim max_registro As Int32

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' The enum concatenates as its numeric value, matching how INSERT stores
            ' TIPO_COMPROBANTE. ISNULL turns an empty set into 0, so ExecuteScalar always has a
            ' value to convert.
            Dim sql As String = "SELECT ISNULL(MAX(REGISTRO), 0) FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & P_NUMERO_LOCAL & " AND TIPO_COMPROBANTE = " & tipo_comprobante
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                max_registro = CType(cmd.ExecuteScalar, Integer)
            End Using
        End Using

        Return max_registro

    End Function

    ''' <summary>
    ''' The filter is the full primary key, so at most one row matches, and TOP 1 with ORDER BY does
    ''' not change the result. Both a NULL column and a missing row give 0.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_ULTIMO_DF_BC(ByVal numero_local As Byte, ByVal registro As Int32) As Integer

        Dim numero As Integer

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' "TOP 1" is concatenated directly onto "ISNULL" with no space between them.
            Dim sql As String = "SELECT TOP 1" & _
                                    "ISNULL(NUMERO_ULTIMO_DF_BC, 0) " & _
                                "FROM PUNTOS_VENTAS_CIERRES_Z " & _
                                "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " " & _
                                "ORDER BY REGISTRO DESC"
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' ISNULL in the query means the value read is never DBNull, so no IsDBNull
                    ' check is needed before the implicit conversion to Integer.
                    numero = dr.Item(0)
                Else
                    numero = 0
                End If
                dr.Close()
            End Using
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' Same lookup as SELECT_NUMERO_ULTIMO_DF_BC, for NUMERO_ULTIMO_DF_A.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_ULTIMO_DF_A(ByVal numero_local As Byte, ByVal registro As Int32) As Integer

        ' A missing closing and a stored 0 both give 0 here, so the return value cannot tell them
        ' apart.
        Dim numero As Integer

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT TOP 1" & _
                                    "ISNULL(NUMERO_ULTIMO_DF_A, 0) " & _
                                "FROM PUNTOS_VENTAS_CIERRES_Z " & _
                                "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " " & _
                                "ORDER BY REGISTRO DESC"
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' The ISNULL in the query guarantees a value, so the read converts without a
                    ' DBNull check.
                    numero = dr.Item(0)
                Else
                    numero = 0
                End If
                dr.Close()
            End Using
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' Same lookup as SELECT_NUMERO_ULTIMO_DF_BC, for NUMERO_ULTIMO_NC_BC.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_ULTIMO_NC_BC(ByVal numero_local As Byte, ByVal registro As Int32) As Integer

        Dim numero As Integer

        ' Reads the credit note counterpart of NUMERO_ULTIMO_DF_BC. INSERT and UPDATE write it
        ' with no sentinel, so 0 comes back only from a stored 0, a NULL or a missing row.
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT TOP 1" & _
                                    "ISNULL(NUMERO_ULTIMO_NC_BC, 0) " & _
                                "FROM PUNTOS_VENTAS_CIERRES_Z " & _
                                "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " " & _
                                "ORDER BY REGISTRO DESC"
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    numero = dr.Item(0)
                Else
                    numero = 0
                End If
                dr.Close()
            End Using
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' Same lookup as SELECT_NUMERO_ULTIMO_DF_BC, for NUMERO_ULTIMO_NC_A.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_ULTIMO_NC_A(ByVal numero_local As Byte, ByVal registro As Int32) As Integer

        Dim numero As Integer

        ' Reads the last of the four numbers INSERT stores side by side. Each of these readers
        ' opens a connection of its own, so reading all four costs four round trips.
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT TOP 1" & _
                                    "ISNULL(NUMERO_ULTIMO_NC_A, 0) " & _
                                "FROM PUNTOS_VENTAS_CIERRES_Z " & _
                                "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " " & _
                                "ORDER BY REGISTRO DESC"
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    numero = dr.Item(0)
                Else
                    numero = 0
                End If
                dr.Close()
            End Using
        End Using

        Return numero

    End Function

    ''' <summary>
    ''' Both a NULL column and a missing row return TiposActividadENUM.Nulo. INSERT stores NULL when
    ''' the type passed is 0.
    ''' </summary>
    Public Shared Function SELECT_TIPO_ACTIVIDAD( _
                                            ByVal numero1 As Integer, _
                                            ByVal numero2 As Integer _
                                          ) As TiposActividadENUM

        Dim tipo_actividad As TiposActividadENUM

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' Matches by the pair across every local, and takes the first row read when several
            ' match.
            Dim sql As String = "SELECT TIPO_ACTIVIDAD FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO1 = " & numero1 & " AND NUMERO2 = " & numero2
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        ' TINYINT comes back as Byte and is converted to the enum without a check
                        ' that it names a defined member. Any stored number passes through,
                        ' including the 0 that UPDATE can write.
                        tipo_actividad = dr.Item(0)
                    Else
                        tipo_actividad = TiposActividadENUM.Nulo
                    End If
                Else
                    tipo_actividad = TiposActividadENUM.Nulo
                End If
                dr.Close()
            End Using
        End Using

        Return tipo_actividad

    End Function

    ''' <summary>
    ''' Returns Decimal.MinValue when the closing does not exist, so callers can tell a missing row
    ''' from a real 0.00 total.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_FACTURADO_DF(ByVal numero_local As Byte, _
                                                             ByVal registro As Int32 _
                                                            ) As Decimal

        Dim importe As Decimal

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' Filters by the full key, so at most one row can be read.
            Dim sql As String = "SELECT IMPORTE_TOTAL_FACTURADO_DF FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' A NULL column value cannot convert to Decimal and throws
                    ' InvalidCastException here. INSERT and UPDATE always write the declared
                    ' totals.
                    importe = dr.Item(0)
                Else
                    ' Decimal.MinValue lies far below any value a MONEY column can hold, so it
                    ' cannot be confused with a stored total.
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return importe

    End Function

    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF: Decimal.MinValue when the row is
    ''' missing.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_IVA_DF( _
                                                ByVal numero_local As Byte, _
                                                ByVal registro As Int32 _
                                              ) As Decimal

        Dim importe As Decimal

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' Reads the declared DF IVA, one term of the ERROR_IVA sum in SQL. No method in this
            ' class reads the _S control values back.
            Dim sql As String = "SELECT IMPORTE_TOTAL_IVA_DF FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return importe

    End Function

    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF: Decimal.MinValue when the row is
    ''' missing.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF( _
                                                                ByVal numero_local As Byte, _
                                                                ByVal registro As Int32 _
                                                               ) As Decimal

        Dim importe As Decimal

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT IMPORTE_TOTAL_IMPUESTOS_INTERNOS_DF FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' Each total reader opens and closes its own connection. Reading several
                    ' totals of one closing makes one round trip each, and another transaction
                    ' that commits in between can change the later values.
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return importe

    End Function

    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF: Decimal.MinValue when the row is
    ''' missing.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_PERCEPCIONES_DF( _
                                                        ByVal numero_local As Byte, _
                                                        ByVal registro As Int32 _
                                                       ) As Decimal

        Dim importe As Decimal

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT IMPORTE_TOTAL_PERCEPCIONES_DF FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' The Object returned by the reader holds a Decimal and is assigned without a
                    ' cast.
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return importe

    End Function

    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF: Decimal.MinValue when the row is
    ''' missing.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_TRIBUTOS_DF( _
                                                ByVal numero_local As Byte, _
                                                ByVal registro As Int32 _
                                                ) As Decimal

        Dim importe As Decimal

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT IMPORTE_TOTAL_TRIBUTOS_DF FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' A closing with no taxes of this kind returns its stored 0.00, not
                    ' Decimal.MinValue, because INSERT writes every declared total.
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return importe

    End Function

    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF, for the credit note column.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_TRIBUTOS_NC( _
                                                ByVal numero_local As Byte, _
                                                ByVal registro As Int32 _
                                                ) As Decimal

        Dim importe As Decimal

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT IMPORTE_TOTAL_TRIBUTOS_NC FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' The same missing-row sentinel applies here. A caller that adds totals must
                    ' test for Decimal.MinValue first, or the sum is pushed far negative.
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return importe

    End Function

    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF, for the credit note column.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_FACTURADO_NC( _
                                                ByVal numero_local As Byte, _
                                                ByVal registro As Int32 _
                                                ) As Decimal

        Dim importe As Decimal

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT IMPORTE_TOTAL_FACTURADO_NC FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' Reads the NC counterpart of SELECT_IMPORTE_TOTAL_FACTURADO_DF, taken from
                    ' the same key filter and giving the same sentinel.
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return importe

    End Function

    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF, for the credit note column.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_IVA_NC( _
                                               ByVal numero_local As Byte, _
                                               ByVal registro As Int32 _
                                              ) As Decimal

        Dim importe As Decimal

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT IMPORTE_TOTAL_IVA_NC FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' Together with SELECT_IMPORTE_TOTAL_IVA_DF, this gives both terms of the
                    ' declared IVA used by ERROR_IVA: 100.00 and 20.00 sum to 120.00.
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return importe

    End Function

    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF, for the credit note column.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC(ByVal numero_local As Byte, ByVal registro As Int32) As Decimal
        Dim importe As Decimal
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT IMPORTE_TOTAL_IMPUESTOS_INTERNOS_NC FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' The value converts from Object to Decimal implicitly, like the other total
                    ' readers.
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using
        Return importe
    End Function


    ''' <summary>
    ''' Same contract as SELECT_IMPORTE_TOTAL_FACTURADO_DF, for the credit note column.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL_PERCEPCIONES_NC(ByVal numero_local As Byte, ByVal registro As Int32) As Decimal
        Dim importe As Decimal
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT IMPORTE_TOTAL_PERCEPCIONES_NC FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' This is the last of the ten declared totals. Its missing-row sentinel is the
                    ' same Decimal.MinValue as the rest.
                    importe = dr.Item(0)
                Else
                    importe = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using
        Return importe
    End Function


    ''' <summary>
    ''' Returns 0 when the closing does not exist. A NULL column value throws on the conversion.
    ''' </summary>
    Public Shared Function SELECT_ANTERIOR_ULTIMO_REGISTRO(ByVal numero_local As Byte, ByVal registro As Int32) As Int32

        ' INSERT and UPDATE always bind this value, so a NULL here can only come from rows written
        ' by other means.
        Dim anterior_ultimo_registro As Int32

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT ANTERIOR_ULTIMO_REGISTRO FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ' The Object read is converted to Int32 implicitly.
                    anterior_ultimo_registro = dr.Item(0)
                Else
                    anterior_ultimo_registro = 0
                End If
                dr.Close()
            End Using
        End Using

        Return anterior_ultimo_registro

    End Function

    ''' <summary>
    ''' Returns 0 when the closing does not exist. A NULL column value throws on the conversion.
    ''' </summary>
    Public Shared Function SELECT_ULTIMO_REGISTRO(ByVal numero_local As Byte, ByVal registro As Int32) As Int32

        ' The INSERT and UPDATE rule for ANTERIOR_ULTIMO_REGISTRO holds here too: neither ever
        ' writes NULL to this column.
        Dim ultimo_registro As Int32

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sql As String = "SELECT ULTIMO_REGISTRO FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    ultimo_registro = dr.Item(0)
                Else
                    ultimo_registro = 0
                End If
                dr.Close()
            End Using
        End Using

        Return ultimo_registro

    End Function

    ''' <summary>
    ''' This runs the opposite way from SELECT_REGISTRO, going from the full key back to NUMERO1.
    ''' With SELECT_NUMERO2, it gives the pair that the pair-based lookups take.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(ByVal numero_local As Byte, ByVal registro As Int32) As Int32

        Dim numero1 As Int32

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' Unlike most reads in this class, all three filter values are parameters, so none is
            ' concatenated into the text.
            Dim sql As String = "SELECT NUMERO1 FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                ' A Byte is inferred as TINYINT, and the server widens it to compare against the
                ' SMALLINT column.
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' ExecuteScalar gives Nothing when no row matches, and CType turns that into 0. A
                ' NULL column comes back as DBNull, and converting it raises InvalidCastException.
                numero1 = CType(cmd.ExecuteScalar, Int32)
            End Using
        End Using

        Return numero1

    End Function

    ''' <summary>
    ''' Together with SELECT_NUMERO1, this recovers the pair stored with the closing. A key that
    ''' matches nothing gives 0 for both.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2(ByVal numero_local As Byte, ByVal registro As Int32) As Int32

        Dim numero2 As Int32

        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' Uses the same parameterized filter as SELECT_NUMERO1.
            Dim sql As String = "SELECT NUMERO2 FROM PUNTOS_VENTAS_CIERRES_Z WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
            Using cmd As SqlCommand = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' As in SELECT_NUMERO1: no row gives 0, and a NULL column throws.
                numero2 = CType(cmd.ExecuteScalar, Int32)
            End Using
        End Using

        Return numero2

    End Function

End Class
