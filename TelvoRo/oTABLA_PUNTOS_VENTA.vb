''' <summary>
''' Reads and writes the TABLA_PUNTOS_VENTA rows that belong to the scope held in mDB.REGISTRO_CUIT,
''' with each row keyed by that value plus the point-of-sale NUMERO. CREATE builds the table. INSERT
''' adds a row and then zeroes most of its numbering counters through the UPDATE_* helpers, UPDATE
''' rewrites the descriptive fields, and DELETE removes the row before calling
''' oTABLA_PUNTOS_VENTA_IMPUESTOS.DELETE. Every write takes the caller's SqlTransaction and runs on
''' its connection, so several writes commit or roll back together. Most reads open their own
''' connection from mDB.CADENA_CONEXION_SQLSERVER and run outside that transaction. Missing values
''' travel as sentinels (Integer.MinValue, Short.MinValue, a zero Byte, a Nothing Date), which
''' become NULL on write, and several reads turn NULL back into the same sentinel.
''' </summary>
Public Class oTABLA_PUNTOS_VENTA


#Region "SELECT"

    ''' <summary>
    ''' Returns the base query text for listing points of sale with their lookup descriptions. It
    ''' has no WHERE or ORDER BY, so as written it matches rows for every REGISTRO_CUIT, not only
    ''' the current one.
    ''' </summary>
    Public Shared ReadOnly Property SQL As String
        Get
            ' Every join is a LEFT JOIN, so a point of sale still appears when its cost center,
            ' emission type, business unit or establishment has no matching row; the aliased
            ' description columns are then NULL. Cost center and business unit match on
            ' REGISTRO_CUIT as well as their key. Establishment matches on NUMERO alone, and
            ' emission type matches on TIPO alone.
            SQL = "" &
                  "SELECT " &
                  "TABLA_PUNTOS_VENTA.*, " &
                  "TIPOS_FORMA_EMISION_FACTURA.DESCRIPCION AS DESCRIPCION_TIPO_FORMA_EMISION, " &
                  "TABLA_CENTROS_COSTO.CODIGO AS CODIGO_CENTRO_COSTO, " &
                  "TABLA_CENTROS_COSTO.DESCRIPCION AS DESCRIPCION_CENTRO_COSTO, " &
                  "TABLA_UNIDADES_NEGOCIO.DESCRIPCION AS DESCRIPCION_UNIDAD_NEGOCIO, " &
                  "TABLA_ESTABLECIMIENTOS.DESCRIPCION AS DESCRIPCION_ESTABLECIMIENTO " &
                  "FROM TABLA_PUNTOS_VENTA " &
                  "LEFT JOIN TABLA_CENTROS_COSTO ON TABLA_CENTROS_COSTO.REGISTRO_CUIT = TABLA_PUNTOS_VENTA.REGISTRO_CUIT AND TABLA_CENTROS_COSTO.REGISTRO = TABLA_PUNTOS_VENTA.REGISTRO_CENTRO_COSTO " &
                  "LEFT JOIN TIPOS_FORMA_EMISION_FACTURA ON TIPOS_FORMA_EMISION_FACTURA.TIPO = TABLA_PUNTOS_VENTA.TIPO_FORMA_EMISION_FACTURA " &
                  "LEFT JOIN TABLA_UNIDADES_NEGOCIO ON TABLA_UNIDADES_NEGOCIO.REGISTRO_CUIT = TABLA_PUNTOS_VENTA.REGISTRO_CUIT AND TABLA_UNIDADES_NEGOCIO.NUMERO = TABLA_PUNTOS_VENTA.NUMERO_UNIDAD_NEGOCIO " &
                  "LEFT JOIN TABLA_ESTABLECIMIENTOS ON TABLA_ESTABLECIMIENTOS.NUMERO = TABLA_PUNTOS_VENTA.NUMERO_ESTABLECIMIENTO"
        End Get
    End Property

#End Region


#Region "CREATE TABLES"

    ''' <summary>
    ''' Creates the table inside the caller's transaction. The composite primary key (REGISTRO_CUIT,
    ''' NUMERO) lets the same point-of-sale number repeat under different REGISTRO_CUIT values but
    ''' never twice under one. Counter columns are INT, so each counter tops out at 2147483647.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)


        Dim SQL As String
        SQL = "" &
              "CREATE TABLE TABLA_PUNTOS_VENTA " &
              "(REGISTRO_CUIT INTEGER NOT NULL, " &
              "NUMERO SMALLINT NOT NULL, " &
              "CODIGO_JURISDICCION SMALLINT, " &
              "TIPO_FORMA_EMISION_FACTURA TINYINT, " &
              "DOMICILIO1 NVARCHAR(50), " &
              "DOMICILIO2 NVARCHAR(50), " &
              "CONTADOR_FACTURAS_1 INT, " &
              "CONTADOR_FACTURAS_2 INT, " &
              "CONTADOR_FACTURAS_3 INT, " &
              "CONTADOR_FACTURAS_4 INT, " &
              "CONTADOR_FACTURAS_5 INT, " &
              "CONTADOR_FACTURAS_6 INT, " &
              "CONTADOR_FACTURAS_7 INT, " &
              "CONTADOR_FACTURAS_8 INT, " &
              "CONTADOR_FACTURAS_9 INT, " &
              "CONTADOR_FACTURAS_10 INT, " &
              "CONTADOR_FACTURAS_11 INT, " &
              "CONTADOR_FACTURAS_12 INT, " &
              "CONTADOR_FACTURAS_13 INT, " &
              "CONTADOR_FACTURAS_14 INT, " &
              "CONTADOR_FACTURAS_15 INT, " &
              "CONTADOR_FACTURAS_16 INT, " &
              "CONTADOR_FACTURAS_17 INT, " &
              "CONTADOR_FACTURAS_18 INT, " &
              "CONTADOR_FACTURAS_19 INT, " &
              "CONTADOR_FACTURAS_20 INT, " &
              "CONTADOR_FACTURAS_21 INT, " &
              "CONTADOR_FACTURAS_22 INT, " &
              "CONTADOR_FACTURAS_23 INT, " &
              "CONTADOR_FACTURAS_108 INT, " &
              "CONTADOR_FACTURAS_109 INT, " &
              "CONTADOR_FACTURAS_110 INT, " &
              "CONTADOR_FACTURAS_111 INT, " &
              "CONTADOR_FACTURAS_112 INT, " &
              "CONTADOR_FACTURAS_113 INT, " &
              "CONTADOR_FACTURAS_114 INT, " &
              "CONTADOR_FACTURAS_115 INT, " &
              "CONTADOR_FACTURAS_116 INT, " &
              "CONTADOR_FACTURAS_1001 INT, " &
              "NUMERO_RECIBO INT, " &
              "NUMERO_ORDEN_PAGO INT, " &
              "NUMERO_REMITO_R INT, " &
              "NUMERO_REMITO_X INT, " &
              "NUMERO_PRESUPUESTO INT, " &
              "NUMERO_PEDIDO INT, " &
              "NUMERO_ORDEN_COMPRA INT, " &
              "NUMERO_RETENCION_AFIP INT, " &
              "NUMERO_ORDEN_REPARTO INT, " &
              "NUMERO_FACTURA_OTROS INT, " &
              "ANTERIOR_ULTIMO_REGISTRO INT, " &
              "ULTIMO_REGISTRO INT, " &
              "CAI NVARCHAR(20), " &
              "FECHA_VENCE_CAI DATE, " &
              "FECHA_CIERREZ DATETIME, " &
              "OBSERVACIONES NVARCHAR(50), " &
              "REGISTRO_CENTRO_COSTO INT, " &
              "NUMERO_UNIDAD_NEGOCIO TINYINT, " &
              "NUMERO_LOCAL TINYINT, " &
              "NUMERO_ESTABLECIMIENTO SMALLINT, " &
              "USUARIO NVARCHAR(30), " &
              "F_ALTA DATETIME, " &
              "F_MODI DATETIME, " &
              "CONSTRAINT PK_TABLA_PUNTOS_VENTA PRIMARY KEY (REGISTRO_CUIT, NUMERO))"
        ' The command is bound to both trs.Connection and trs. SqlClient refuses to execute a
        ' command on a connection with a pending local transaction unless that transaction is
        ' assigned to the command.
        Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using


    End Sub

#End Region


#Region "INSERT"

    ''' <summary>
    ''' Four parameters carry a sentinel that is written as NULL: fecha_vence_cai equal to Nothing,
    ''' registro_centro_costo equal to Integer.MinValue, numero_unidad_negocio equal to zero, and
    ''' numero_establecimiento equal to Short.MinValue. numero_local and codigo_jurisdiccion are
    ''' stored exactly as given.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, numero As Integer, codigo_jurisdiccion As Short, tipo_forma_emision_factura As mTiposGeneral.TiposFormaEmisionFacturaENUM, domicilio1 As String, domicilio2 As String, cai As String, fecha_vence_cai As Date, observaciones As String, registro_centro_costo As Integer, numero_unidad_negocio As Byte, numero_local As Byte, numero_establecimiento As Short)
        Using CMD As New SqlClient.SqlCommand("INSERT INTO TABLA_PUNTOS_VENTA (REGISTRO_CUIT, NUMERO, CODIGO_JURISDICCION, TIPO_FORMA_EMISION_FACTURA, DOMICILIO1, DOMICILIO2, CAI, FECHA_VENCE_CAI, OBSERVACIONES, REGISTRO_CENTRO_COSTO, NUMERO_UNIDAD_NEGOCIO, NUMERO_LOCAL, NUMERO_ESTABLECIMIENTO, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NUMERO, @CODIGO_JURISDICCION, @TIPO_FORMA_EMISION_FACTURA, @DOMICILIO1, @DOMICILIO2, @CAI, @FECHA_VENCE_CAI, @OBSERVACIONES, @REGISTRO_CENTRO_COSTO, @NUMERO_UNIDAD_NEGOCIO, @NUMERO_LOCAL, @NUMERO_ESTABLECIMIENTO, @F_ALTA, @USUARIO)", trs.Connection, trs)
            ' REGISTRO_CUIT is taken from mDB rather than from a parameter, so the new row always
            ' lands in the current scope. Inserting a number that already exists there violates
            ' the primary key and throws.
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO", numero)
            CMD.Parameters.AddWithValue("@CODIGO_JURISDICCION", codigo_jurisdiccion)
            ' The enum value goes into the TINYINT column as its underlying number.
            CMD.Parameters.AddWithValue("@TIPO_FORMA_EMISION_FACTURA", tipo_forma_emision_factura)
            CMD.Parameters.AddWithValue("@DOMICILIO1", domicilio1)
            CMD.Parameters.AddWithValue("@DOMICILIO2", domicilio2)
            CMD.Parameters.AddWithValue("@CAI", cai)
            ' Comparing a Date with Nothing tests against Date.MinValue. An unset date therefore
            ' stores NULL, and SELECT_FECHA_VENCE_CAI later returns Nothing for it.
            If fecha_vence_cai <> Nothing Then
                CMD.Parameters.AddWithValue("@FECHA_VENCE_CAI", fecha_vence_cai)
            Else
                CMD.Parameters.AddWithValue("@FECHA_VENCE_CAI", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            ' Integer.MinValue means "no cost center". For example, passing Integer.MinValue
            ' stores NULL, while passing 7 stores 7 and lets the SQL property join
            ' TABLA_CENTROS_COSTO on REGISTRO = 7.
            If registro_centro_costo <> Integer.MinValue Then
                CMD.Parameters.AddWithValue("@REGISTRO_CENTRO_COSTO", registro_centro_costo)
            Else
                CMD.Parameters.AddWithValue("@REGISTRO_CENTRO_COSTO", DBNull.Value)
            End If
            ' For a Byte, Nothing is 0. A business unit numbered 0 is therefore stored as NULL and
            ' cannot be kept as a real value; passing 3 stores 3.
            If numero_unidad_negocio <> Nothing Then
                CMD.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            ' Unlike the neighbouring fields, this one has no sentinel, so 0 is written as 0. That
            ' keeps NUMERO_LOCAL non-NULL for rows created here, which SELECT_NUMERO_LOCAL relies
            ' on.
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            If numero_establecimiento <> Short.MinValue Then
                CMD.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", DBNull.Value)
            End If
            ' F_ALTA uses the local machine clock. F_MODI stays NULL until UPDATE or UPDATE_F_MODI
            ' sets it.
            CMD.Parameters.AddWithValue("@F_ALTA", Date.Now)
            CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            CMD.ExecuteNonQuery()
        End Using

        ' Only counters 1 to 23 are zeroed here. CONTADOR_FACTURAS_108 to _116 and _1001,
        ' NUMERO_ORDEN_COMPRA, NUMERO_RETENCION_AFIP, NUMERO_ORDEN_REPARTO and NUMERO_FACTURA_OTROS
        ' stay NULL until their own update runs once.
        For i As Short = 1 To 23
            ' These updates must follow the INSERT because each one finds the row by REGISTRO_CUIT
            ' and NUMERO. Each iteration is its own UPDATE in the same transaction: i = 1 runs
            ' "SET CONTADOR_FACTURAS_1 = 0", up to i = 23.
            UPDATE_CONTADOR_FACTURAS(trs, numero, i, 0)
        Next

        ' Zeroing these counters makes them non-NULL. SELECT_CONTADOR_RECIBO,
        ' SELECT_CONTADOR_ORDEN_PAGO, SELECT_CONTADOR_REMITO_R, SELECT_CONTADOR_PRESUPUESTOS and
        ' SELECT_CONTADOR_PEDIDOS_VENTA read them without a NULL check.
        UPDATE_NUMERO_RECIBO(trs, numero, 0)
        UPDATE_NUMERO_ORDEN_PAGO(trs, numero, 0)
        UPDATE_NUMERO_REMITO_R(trs, numero, 0)
        UPDATE_NUMERO_REMITO_X(trs, numero, 0)
        UPDATE_NUMERO_PRESUPUESTO(trs, numero, 0)
        UPDATE_NUMERO_PEDIDO(trs, numero, 0)
        ' ANTERIOR_ULTIMO_REGISTRO and ULTIMO_REGISTRO start at 0 as well, so their readers return
        ' 0 for a new row instead of failing on NULL.
        UPDATE_ANTERIOR_ULTIMO_REGISTRO(trs, numero, 0)
        UPDATE_ULTIMO_REGISTRO(trs, numero, 0)

    End Sub


#End Region


#Region "UPDATE"

    ''' <summary>
    ''' Applies the same sentinel-to-NULL rules as INSERT and rewrites only the descriptive columns.
    ''' The key, F_ALTA and every counter are left untouched, so renumbering a point of sale needs
    ''' DELETE plus INSERT.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, numero As Integer, codigo_jurisdiccion As Short, tipo_forma_emision_factura As mTiposGeneral.TiposFormaEmisionFacturaENUM, domicilio1 As String, domicilio2 As String, cai As String, fecha_vence_cai As Date, observaciones As String, registro_centro_costo As Integer, numero_unidad_negocio As Byte, numero_local As Byte, numero_establecimiento As Short)
        ' The key values are concatenated into the WHERE clause as numbers while the data columns
        ' go through parameters. If no row matches, ExecuteNonQuery affects zero rows and no error
        ' is raised.
        Using CMD As New SqlClient.SqlCommand("UPDATE " &
                                              "TABLA_PUNTOS_VENTA " &
                                              "SET " &
                                              "CODIGO_JURISDICCION = @CODIGO_JURISDICCION, " &
                                              "TIPO_FORMA_EMISION_FACTURA = @TIPO_FORMA_EMISION_FACTURA, " &
                                              "DOMICILIO1 = @DOMICILIO1, " &
                                              "DOMICILIO2 = @DOMICILIO2, " &
                                              "CAI = @CAI, " &
                                              "FECHA_VENCE_CAI = @FECHA_VENCE_CAI, " &
                                              "OBSERVACIONES = @OBSERVACIONES, " &
                                              "REGISTRO_CENTRO_COSTO = @REGISTRO_CENTRO_COSTO, " &
                                              "NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO, " &
                                              "NUMERO_LOCAL = @NUMERO_LOCAL, " &
                                              "NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO, " &
                                              "F_MODI = @F_MODI, " &
                                              "USUARIO = @USUARIO " &
                                              "WHERE " &
                                              "REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                                              "NUMERO = " & numero, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@CODIGO_JURISDICCION", codigo_jurisdiccion)
            CMD.Parameters.AddWithValue("@TIPO_FORMA_EMISION_FACTURA", tipo_forma_emision_factura)
            CMD.Parameters.AddWithValue("@DOMICILIO1", domicilio1)
            CMD.Parameters.AddWithValue("@DOMICILIO2", domicilio2)
            CMD.Parameters.AddWithValue("@CAI", cai)
            If fecha_vence_cai <> Nothing Then
                CMD.Parameters.AddWithValue("@FECHA_VENCE_CAI", fecha_vence_cai)
            Else
                CMD.Parameters.AddWithValue("@FECHA_VENCE_CAI", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            If registro_centro_costo <> Integer.MinValue Then
                CMD.Parameters.AddWithValue("@REGISTRO_CENTRO_COSTO", registro_centro_costo)
            Else
                CMD.Parameters.AddWithValue("@REGISTRO_CENTRO_COSTO", DBNull.Value)
            End If
            If numero_unidad_negocio <> Nothing Then
                CMD.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            If numero_establecimiento <> Short.MinValue Then
                CMD.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
            Else
                CMD.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", DBNull.Value)
            End If
            ' Each call overwrites F_MODI with the local clock and USUARIO with the current
            ' mDB.USUARIO. This replaces whoever created the row.
            CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
            CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            CMD.ExecuteNonQuery()
        End Using

    End Sub

#End Region


#Region "EXISTE"

    ''' <summary>
    ''' Checks on its own connection whether the current scope already has this point-of-sale
    ''' number. It does not see uncommitted inserts made inside another open transaction.
    ''' </summary>
    Public Shared Function EXISTE(numero As Integer) As Boolean
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO", numero)
                ' Because (REGISTRO_CUIT, NUMERO) is the primary key, the count can only be 0 or
                ' 1.
                If CInt(CMD.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

#End Region


#Region "DELETE"

    ''' <summary>
    ''' The point-of-sale row is deleted first, then the same number is passed to
    ''' oTABLA_PUNTOS_VENTA_IMPUESTOS.DELETE. Both run in trs, so a failure in either one lets the
    ''' caller roll back both.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, numero As Integer)
        Using CMD As New SqlClient.SqlCommand("DELETE FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
        oTABLA_PUNTOS_VENTA_IMPUESTOS.DELETE(trs, numero)
    End Sub

#End Region


#Region "SELECT"

    ''' <summary>
    ''' Picks one of the per-type invoice counters by building the column name from
    ''' tipo_comprobante. The value must match an existing column (1–23, 108–116 or 1001); any other
    ''' number makes SQL Server reject the query as an invalid column.
    ''' </summary>
    Public Shared Function SELECT_CONTADOR_FACTURAS(numero_punto_venta As Integer, tipo_comprobante As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            ' For example, tipo_comprobante = 6 reads CONTADOR_FACTURAS_6, and 1001 reads
            ' CONTADOR_FACTURAS_1001.
            Using CMD As New SqlClient.SqlCommand("SELECT CONTADOR_FACTURAS_" & tipo_comprobante.ToString.Trim & " FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO", numero_punto_venta)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    ' Read's result is not checked, so the point of sale must exist and the
                    ' counter must be non-NULL. Counters 108–116 and 1001 are NULL until
                    ' UPDATE_CONTADOR_FACTURAS has set them once.
                    RD.Read()
                    SELECT_CONTADOR_FACTURAS = CType(RD(0), Integer)
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the jurisdiction code under the current mDB.REGISTRO_CUIT. The row must exist and the
    ''' column must be non-NULL, which UPDATE_CODIGO_JURISDICCION can break by writing NULL for
    ''' Short.MinValue.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_JURISDICCION(numero_punto_venta As Integer) As Short
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT CODIGO_JURISDICCION FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO", numero_punto_venta)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    SELECT_CODIGO_JURISDICCION = CType(RD(0), Short)
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same read as the overload above, but scoped to an explicit registro_cuit, so a caller can
    ''' look up a point of sale outside the current scope.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_JURISDICCION(registro_cuit As Integer, numero_punto_venta As Integer) As Short
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT CODIGO_JURISDICCION FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", registro_cuit)
                CMD.Parameters.AddWithValue("@NUMERO", numero_punto_venta)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    SELECT_CODIGO_JURISDICCION = CType(RD(0), Short)
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

#End Region


#Region "UPDATE"

    ''' <summary>
    ''' Stores ultimo_numero as-is in the counter column named by tipo_comprobante; the caller
    ''' computes the new value. For example, (trs, 3, 1, 150) runs "UPDATE TABLA_PUNTOS_VENTA SET
    ''' CONTADOR_FACTURAS_1 = 150 WHERE REGISTRO_CUIT = &lt;current&gt; AND NUMERO = 3".
    ''' </summary>
    Public Shared Sub UPDATE_CONTADOR_FACTURAS(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, tipo_comprobante As Short, ultimo_numero As Integer)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET CONTADOR_FACTURAS_" & tipo_comprobante.ToString.Trim & " = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

#End Region


#Region "CONTADOR"

    ''' <summary>
    ''' Counts the points of sale under the current REGISTRO_CUIT. Convert.ToInt32 handles the boxed
    ''' int that COUNT(*) returns.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, CN)
                SELECT_COUNT = Convert.ToInt32(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

#End Region


#Region "SELECTS"

    ''' <summary>
    ''' Expects an existing row. NUMERO_RECIBO is non-NULL for rows created by INSERT, because
    ''' INSERT zeroes it.
    ''' </summary>
    Public Shared Function SELECT_CONTADOR_RECIBO(numero As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_RECIBO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    SELECT_CONTADOR_RECIBO = CType(RD(0), Integer)
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CONTADOR_REMITO_R(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_REMITO_R FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    ' Convert.ToInt32 accepts any numeric type but still fails on DBNull, so this
                    ' relies on INSERT having set NUMERO_REMITO_R to 0.
                    SELECT_CONTADOR_REMITO_R = Convert.ToInt32(RD(0))
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CONTADOR_REMITO_X(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_REMITO_X FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    ' This is the only counter reader in this group that maps NULL to 0. A row
                    ' whose NUMERO_REMITO_X was never set therefore reads as 0 instead of
                    ' throwing.
                    If RD(0) IsNot DBNull.Value Then
                        SELECT_CONTADOR_REMITO_X = CType(RD(0), Integer)
                    Else
                        SELECT_CONTADOR_REMITO_X = 0
                    End If
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CONTADOR_PEDIDOS_VENTA(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_PEDIDO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    SELECT_CONTADOR_PEDIDOS_VENTA = Convert.ToInt32(RD(0))
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same query as the overload above, but it runs on the caller's transaction. It therefore sees
    ''' a NUMERO_PEDIDO written earlier in that transaction and has not yet committed.
    ''' </summary>
    Public Shared Function SELECT_CONTADOR_PEDIDOS_VENTA(trs As SqlClient.SqlTransaction, numero_punto_de_venta As Integer) As Integer
        Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_PEDIDO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, trs.Connection, trs)
            Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                RD.Read()
                SELECT_CONTADOR_PEDIDOS_VENTA = Convert.ToInt32(RD(0))
                RD.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' INSERT does not zero NUMERO_ORDEN_COMPRA. The CType conversion needs
    ''' UPDATE_NUMERO_ORDEN_COMPRA to have run once for this row, because CType does not turn DBNull
    ''' into a number.
    ''' </summary>
    Public Shared Function SELECT_CONTADOR_NUMERO_ORDEN_COMPRA(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_ORDEN_COMPRA FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    SELECT_CONTADOR_NUMERO_ORDEN_COMPRA = CType(RD(0), Integer)
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the CAI text for the point of sale. When no row matches, Read returns False and the
    ''' result is an empty string.
    ''' </summary>
    Public Shared Function SELECT_CAI(numero_punto_de_venta As Integer) As String
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT CAI FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Dim rd As SqlClient.SqlDataReader = CMD.ExecuteReader
                If rd.Read Then SELECT_CAI = CStr(rd(0)) Else SELECT_CAI = ""
                rd.Close()
            End Using
        End Using
    End Function

    Public Shared Function SELECT_TIPO_FORMA_EMISION_FACTURA(numero_punto_de_venta As Integer) As mTiposGeneral.TiposFormaEmisionFacturaENUM
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT TIPO_FORMA_EMISION_FACTURA FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Dim rd As SqlClient.SqlDataReader = CMD.ExecuteReader
                ' When no row matches, nothing is assigned, so the function returns the enum's
                ' default value, whose underlying number is 0.
                If rd.Read Then SELECT_TIPO_FORMA_EMISION_FACTURA = CType(rd(0), mTiposGeneral.TiposFormaEmisionFacturaENUM)
                rd.Close()
            End Using
        End Using
    End Function

    Public Shared Function SELECT_FECHA_VENCE_CAI(numero_punto_de_venta As Integer) As Date
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT FECHA_VENCE_CAI FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Dim rd As SqlClient.SqlDataReader = CMD.ExecuteReader
                ' The function can return Nothing (Date.MinValue) in two ways: when no row matches
                ' or when the column is NULL. This matches the sentinel INSERT and UPDATE turn
                ' into NULL, so a date can be read and written back unchanged.
                If rd.Read Then
                    If rd(0) IsNot DBNull.Value Then
                        SELECT_FECHA_VENCE_CAI = CType(rd(0), Date)
                    Else
                        SELECT_FECHA_VENCE_CAI = Nothing
                    End If
                End If
                rd.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' NUMERO_ORDEN_PAGO is zeroed by INSERT, so CType gets a number for rows created there. The
    ''' row must exist.
    ''' </summary>
    Public Shared Function SELECT_CONTADOR_ORDEN_PAGO(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_ORDEN_PAGO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    SELECT_CONTADOR_ORDEN_PAGO = CType(RD(0), Integer)
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads NUMERO_PRESUPUESTO, which INSERT zeroes. A missing row fails at RD(0) because Read's
    ''' result is not checked.
    ''' </summary>
    Public Shared Function SELECT_CONTADOR_PRESUPUESTOS(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_PRESUPUESTO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    SELECT_CONTADOR_PRESUPUESTOS = CType(RD(0), Integer)
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' NUMERO_ORDEN_REPARTO stays NULL after INSERT, so this read needs UPDATE_NUMERO_ORDEN_REPARTO
    ''' to have set it once.
    ''' </summary>
    Public Shared Function SELECT_CONTADOR_ORDEN_REPARTO(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_ORDEN_REPARTO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    SELECT_CONTADOR_ORDEN_REPARTO = CType(RD(0), Integer)
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the FECHA_CIERREZ column. NULL comes back as Nothing (Date.MinValue), but the row must
    ''' exist because Read's result is not checked before rd(0).
    ''' </summary>
    Public Shared Function SELECT_FECHA_TIQUEZ(numero_punto_venta As Integer) As Date
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT FECHA_CIERREZ FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, CN)
                Dim rd As SqlClient.SqlDataReader = CMD.ExecuteReader
                rd.Read()
                If rd(0) IsNot DBNull.Value Then
                    SELECT_FECHA_TIQUEZ = CType(rd(0), Date)
                Else
                    SELECT_FECHA_TIQUEZ = Nothing
                End If
                rd.Close()
            End Using
        End Using
    End Function

#End Region


#Region "UPDATES"

    ''' <summary>
    ''' Short.MinValue is written as NULL. Any other value, including 0, is stored as given.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_JURISDICCION(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, codigo_jurisdiccion As Short)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET CODIGO_JURISDICCION = @CODIGO_JURISDICCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            If codigo_jurisdiccion <> Short.MinValue Then
                CMD.Parameters.AddWithValue("@CODIGO_JURISDICCION", codigo_jurisdiccion)
            Else
                CMD.Parameters.AddWithValue("@CODIGO_JURISDICCION", DBNull.Value)
            End If
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Like the other counter setters below, this writes ultimo_numero directly into the column
    ''' without incrementing anything, so the caller supplies the new last number.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_RECIBO(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Integer)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_RECIBO = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' ultimo_numero is a Long, but the column is INT. A value above 2147483647 is rejected by SQL
    ''' Server with an overflow error instead of being stored.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_ORDEN_PAGO(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Long)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_ORDEN_PAGO = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE_NUMERO_REMITO_R(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Long)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_REMITO_R = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE_NUMERO_REMITO_X(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Long)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_REMITO_X = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE_NUMERO_PRESUPUESTO(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Long)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_PRESUPUESTO = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE_NUMERO_PEDIDO(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Long)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_PEDIDO = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE_NUMERO_ORDEN_COMPRA(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Integer)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_ORDEN_COMPRA = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE_NUMERO_FACTURA_OTROS(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Integer)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_FACTURA_OTROS = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE_NUMERO_ORDEN_REPARTO(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_numero As Long)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_ORDEN_REPARTO = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The date is passed as-is with no Nothing-to-NULL mapping, unlike fecha_vence_cai in INSERT
    ''' and UPDATE.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA_CIERREZ(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, fecha_cierrez As Date)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET FECHA_CIERREZ = @FECHA_CIERREZ WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@FECHA_CIERREZ", fecha_cierrez)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

#End Region


#Region "OTROS_SELECTS"

    ''' <summary>
    ''' Maps NULL back to Integer.MinValue, the same sentinel INSERT and UPDATE turn into NULL, so a
    ''' value read here can be passed straight back to UPDATE.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_CENTRO_COSTO(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT REGISTRO_CENTRO_COSTO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                Using RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                    RD.Read()
                    If RD(0) IsNot DBNull.Value Then
                        SELECT_REGISTRO_CENTRO_COSTO = CType(RD(0), Integer)
                    Else
                        SELECT_REGISTRO_CENTRO_COSTO = Integer.MinValue
                    End If
                    RD.Close()
                End Using
            End Using
        End Using
    End Function

#End Region


#Region "UNIDADES DE NEGOCIO"

    ''' <summary>
    ''' Both a NULL column and a missing row return Nothing, which is 0 for a Byte. That mirrors
    ''' INSERT storing 0 as NULL.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_UNIDAD_NEGOCIO(numero As Integer) As Byte
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_UNIDAD_NEGOCIO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO", numero)
                Dim RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                If RD.Read Then
                    If RD(0) IsNot DBNull.Value Then
                        SELECT_NUMERO_UNIDAD_NEGOCIO = CType(RD(0), Byte)
                    Else
                        SELECT_NUMERO_UNIDAD_NEGOCIO = Nothing
                    End If
                Else
                    SELECT_NUMERO_UNIDAD_NEGOCIO = Nothing
                End If
                RD.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Tells whether any point of sale in the current scope uses the given business unit. Because
    ''' INSERT and UPDATE store 0 as NULL, passing 0 matches none of those rows: NULL = 0 is not
    ''' true in SQL.
    ''' </summary>
    Public Shared Function EXISTE_UNIDAD_NEGOCIO(numero_unidad_negocio As Byte) As Boolean
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
                ' COUNT(*) returns an int; VB's CType widens the boxed value to Long.
                Dim cantidad As Long = CType(CMD.ExecuteScalar, Long)
                Return cantidad > 0
            End Using
        End Using

    End Function

#End Region


    ''' <summary>
    ''' ANTERIOR_ULTIMO_REGISTRO and ULTIMO_REGISTRO are set independently, so keeping them
    ''' consistent is up to the caller. Both take a Long but land in INT columns, so values above
    ''' 2147483647 fail.
    ''' </summary>
    Public Shared Sub UPDATE_ANTERIOR_ULTIMO_REGISTRO(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, anterior_ultimo_registro As Long)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET ANTERIOR_ULTIMO_REGISTRO = " & anterior_ultimo_registro & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub


    Public Shared Sub UPDATE_ULTIMO_REGISTRO(trs As SqlClient.SqlTransaction, numero_punto_venta As Integer, ultimo_registro As Long)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET ULTIMO_REGISTRO = " & ultimo_registro & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_venta, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' CInt of the Nothing that ExecuteScalar returns for a missing row gives 0. A NULL column
    ''' comes back as DBNull, which CInt does not convert, but INSERT zeroes this column.
    ''' </summary>
    Public Shared Function SELECT_ANTERIOR_ULTIMO_REGISTRO(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT ANTERIOR_ULTIMO_REGISTRO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                SELECT_ANTERIOR_ULTIMO_REGISTRO = CInt(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same handling as SELECT_ANTERIOR_ULTIMO_REGISTRO: a missing row gives 0, and the column is
    ''' non-NULL for rows made by INSERT.
    ''' </summary>
    Public Shared Function SELECT_ULTIMO_REGISTRO(numero_punto_de_venta As Integer) As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT ULTIMO_REGISTRO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                SELECT_ULTIMO_REGISTRO = CInt(CMD.ExecuteScalar)
            End Using
        End Using
    End Function


    Public Shared Function SELECT_OBSERVACIONES(numero_punto_de_venta As Integer) As String
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            ' ISNULL makes SQL Server return an empty string for a NULL column, so ToString never
            ' sees DBNull for an existing row. A missing row makes ExecuteScalar return Nothing,
            ' and calling ToString on it throws.
            Using CMD As New SqlClient.SqlCommand("SELECT ISNULL(OBSERVACIONES, '') FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_punto_de_venta, CN)
                SELECT_OBSERVACIONES = CMD.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A missing row gives Nothing, which CType turns into 0. The conversion also depends on
    ''' NUMERO_LOCAL being non-NULL, which holds for rows written by INSERT and UPDATE.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL(numero As Integer) As Byte
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_LOCAL FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO", numero)
                Return CType(CMD.ExecuteScalar, Byte)
            End Using
        End Using
    End Function

    Public Shared Function SELECT_NUMERO_ESTABLECIMIENTO(numero As Integer) As Short
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT NUMERO_ESTABLECIMIENTO FROM TABLA_PUNTOS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO", numero)
                Dim RD As SqlClient.SqlDataReader = CMD.ExecuteReader
                ' Both a missing row and a NULL column return Short.MinValue, the sentinel INSERT
                ' and UPDATE turn into NULL, so the value round-trips unchanged.
                If RD.Read Then
                    If RD(0) IsNot DBNull.Value Then
                        SELECT_NUMERO_ESTABLECIMIENTO = CType(RD(0), Short)
                    Else
                        SELECT_NUMERO_ESTABLECIMIENTO = Short.MinValue
                    End If
                Else
                    SELECT_NUMERO_ESTABLECIMIENTO = Short.MinValue
                End If
                RD.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' f_modi is an Object, so a caller can pass a Date or DBNull.Value. USUARIO is taken from the
    ''' argument rather than from mDB. All four values go through parameters.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(trs As SqlClient.SqlTransaction, numero As Integer, f_modi As Object, usuario As String)
        Using CMD As New SqlClient.SqlCommand("UPDATE 
                                   TABLA_PUNTOS_VENTA 
                                   SET 
                                   F_MODI = @F_MODI, 
                                   USUARIO = @USUARIO 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   NUMERO = @NUMERO", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@NUMERO", numero)
            CMD.Parameters.AddWithValue("@F_MODI", f_modi)
            CMD.Parameters.AddWithValue("@USUARIO", usuario)
            CMD.ExecuteNonQuery()
        End Using
    End Sub


    ''' <summary>
    ''' Runs inside the caller's transaction. It can therefore read a value that
    ''' UPDATE_NUMERO_RETENCION_AFIP wrote earlier in the same transaction and has not yet
    ''' committed. A missing row gives 0 through CType of Nothing. INSERT leaves
    ''' NUMERO_RETENCION_AFIP NULL, and CType does not convert that DBNull, so the column must have
    ''' been set once.
    ''' </summary>
    Public Shared Function SELECT_CONTADOR_RETENCION_AFIP(trs As SqlClient.SqlTransaction, numero As Integer) As Integer
        Using CMD As New SqlClient.SqlCommand("SELECT 
                                   NUMERO_RETENCION_AFIP 
                                   FROM TABLA_PUNTOS_VENTA 
                                   WHERE 
                                   REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND 
                                   NUMERO = " & numero, trs.Connection, trs)
            SELECT_CONTADOR_RETENCION_AFIP = CType(CMD.ExecuteScalar, Integer)
        End Using
    End Function

    ''' <summary>
    ''' Writes ultimo_numero as the stored value with no increment. Used with
    ''' SELECT_CONTADOR_RETENCION_AFIP on the same trs, the read and the write share one
    ''' transaction.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_RETENCION_AFIP(trs As SqlClient.SqlTransaction, numero As Integer, ultimo_numero As Integer)
        Using CMD As New SqlClient.SqlCommand("UPDATE TABLA_PUNTOS_VENTA SET NUMERO_RETENCION_AFIP = " & ultimo_numero & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

End Class
