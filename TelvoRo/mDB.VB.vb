' Creates, fills and clears five tables that hold the detail rows of one treasury entry:
' ASIENTOS_TESORERIA_RETENCION_IIBB, _RETENCION_IVA, _TARJETAS_CREDITO, _TARJETAS_DEBITO and
' _IMPUTACIONES. Every row is tied to its entry by three columns: REGISTRO_CUIT, read from the
' shared mDB value, plus the numero_local and registro the caller passes. Each INSERT and DELETE
' writes or filters on exactly that triple, so a DELETE followed by an INSERT under one
' transaction replaces an entry's rows. Every method except the imputation count runs on the
' caller's SqlTransaction and borrows its connection, so committing or rolling back after a failed
' row is left to the caller. The imputations class also provides a joined SELECT text, a
' per-account usage count and two code renames across the whole current REGISTRO_CUIT.
Imports System.Data.SqlClient
Imports TelvoRo.mDB
''' <summary>
''' Shared methods only; no state is held between calls, and every command is built, run and
''' disposed within one method.
''' </summary>
Public Class oASIENTOS_TESORERIA_RETENCION_IIBB
    ''' <summary>
    ''' Builds the table with the three key columns NOT NULL and every data column nullable. There
    ''' is no primary key, only a non-unique index on the key triple, so repeated rows for one entry
    ''' are accepted. If the table already exists, the first command throws inside the transaction
    ''' and the index command is never reached.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        Dim stSQL As String = "CREATE TABLE ASIENTOS_TESORERIA_RETENCION_IIBB " & _
                                "(" & _
                                "REGISTRO_CUIT INTEGER NOT NULL, " & _
                                "NUMERO_LOCAL TINYINT NOT NULL, " & _
                                "REGISTRO INTEGER NOT NULL, " & _
                                "FECHA DATETIME, " & _
                                "CODIGO_JURISDICCION SMALLINT, " & _
                                "NUMERO_SUCURSAL NVARCHAR(5), " & _
                                "NUMERO_CONSTANCIA NVARCHAR(16), " & _
                                "IMPORTE MONEY, " & _
                                "RENGLON_IMPUTACION SMALLINT" & _
                                ")"
        Using cmd As New SqlCommand(stSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Must run after the CREATE TABLE, because the index refers to a table that exists only
        ' once the previous command has run in this same transaction; it covers the same three
        ' columns DELETE filters on.
        Using cmd As New SqlCommand("CREATE INDEX IX_ASIENTOS_TESORERIA_RETENCION_IIBB ON ASIENTOS_TESORERIA_RETENCION_IIBB (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Reads the dataset's ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB table, a name different from
    ''' the table it writes, and issues one INSERT per row, all stamped with the same key triple. An
    ''' empty table inserts nothing. With three rows, three commands run; if the second throws, the
    ''' first stays pending in the transaction until the caller rolls back.
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA)
        For Each drRETENCION_IIBB As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB
            Using cmd As New SqlCommand("INSERT " & ControlChars.NewLine & _
                                        "                                      INTO ASIENTOS_TESORERIA_RETENCION_IIBB (" & ControlChars.NewLine & _
                                        "                                      REGISTRO_CUIT, " & ControlChars.NewLine & _
                                        "                                      NUMERO_LOCAL, " & ControlChars.NewLine & _
                                        "                                      REGISTRO, " & ControlChars.NewLine & _
                                        "                                      FECHA, " & ControlChars.NewLine & _
                                        "                                      CODIGO_JURISDICCION, " & ControlChars.NewLine & _
                                        "                                      NUMERO_SUCURSAL, " & ControlChars.NewLine & _
                                        "                                      NUMERO_CONSTANCIA, " & ControlChars.NewLine & _
                                        "                                      IMPORTE," & ControlChars.NewLine & _
                                        "                                      RENGLON_IMPUTACION" & ControlChars.NewLine & _
                                        "                                      ) VALUES (" & ControlChars.NewLine & _
                                        "                                      @REGISTRO_CUIT, " & ControlChars.NewLine & _
                                        "                                      @NUMERO_LOCAL, " & ControlChars.NewLine & _
                                        "                                      @REGISTRO, " & ControlChars.NewLine & _
                                        "                                      @FECHA, " & ControlChars.NewLine & _
                                        "                                      @CODIGO_JURISDICCION, " & ControlChars.NewLine & _
                                        "                                      @NUMERO_SUCURSAL, " & ControlChars.NewLine & _
                                        "                                      @NUMERO_CONSTANCIA, " & ControlChars.NewLine & _
                                        "                                      @IMPORTE," & ControlChars.NewLine & _
                                        "                                      @RENGLON_IMPUTACION)", trs.Connection, trs)
                ' REGISTRO_CUIT is not a method parameter: it is taken from mDB at call time, so
                ' rows are always written under the value current then, whatever the dataset
                ' holds.
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                ' AddWithValue infers the SQL type from the .NET type, so the Byte numero_local is
                ' sent as tinyint, matching the column's 0 to 255 range, and the Integer registro
                ' as int.
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The remaining values come straight from the typed row's properties; text longer
                ' than NVARCHAR(5) or NVARCHAR(16) is rejected by SQL Server under its default
                ' settings and the INSERT throws.
                cmd.Parameters.AddWithValue("@FECHA", drRETENCION_IIBB.FECHA)
                cmd.Parameters.AddWithValue("@CODIGO_JURISDICCION", drRETENCION_IIBB.CODIGO_JURISDICCION)
                cmd.Parameters.AddWithValue("@NUMERO_SUCURSAL", drRETENCION_IIBB.NUMERO_SUCURSAL)
                cmd.Parameters.AddWithValue("@NUMERO_CONSTANCIA", drRETENCION_IIBB.NUMERO_CONSTANCIA)
                cmd.Parameters.AddWithValue("@IMPORTE", drRETENCION_IIBB.IMPORTE)
                cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", drRETENCION_IIBB.RENGLON_IMPUTACION)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub
    ''' <summary>
    ''' Removes every row whose key triple matches the current mDB.REGISTRO_CUIT, numero_local and
    ''' registro. Matching zero rows is not an error, and the row count returned by ExecuteNonQuery
    ''' is discarded.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
''' <summary>
''' Same three-method pattern as the IIBB class, but its INSERT writes one structure instead of a
''' table.
''' </summary>
Public Class oASIENTOS_TESORERIA_RETENCION_IVA
    ''' <summary>
    ''' Same key layout as the IIBB table, with CODIGO_REGIMEN and NUMERO_CERTIFICADO and without
    ''' RENGLON_IMPUTACION, so these rows carry no link to an imputation line. Again there is no
    ''' primary key, only a non-unique index on the key triple, created after the table.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        Dim stSQL As String = "CREATE TABLE ASIENTOS_TESORERIA_RETENCION_IVA " & _
                                "(" & _
                                "REGISTRO_CUIT INTEGER NOT NULL, " & _
                                "NUMERO_LOCAL TINYINT NOT NULL, " & _
                                "REGISTRO INTEGER NOT NULL, " & _
                                "FECHA DATETIME, " & _
                                "CODIGO_REGIMEN SMALLINT, " & _
                                "NUMERO_CERTIFICADO NVARCHAR(16), " & _
                                "IMPORTE MONEY" & _
                                ")"
        Using cmd As New SqlCommand(stSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As New SqlCommand("CREATE INDEX IX_ASIENTOS_TESORERIA_RETENCION_IVA ON ASIENTOS_TESORERIA_RETENCION_IVA (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Takes a single TRetencionSufridaIVA value rather than a DataTable, so one call writes
    ''' exactly one row. Several IVA rows for one entry need one call each, and a second call with
    ''' the same values adds a duplicate row, because nothing here checks for one.
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction, _
                               ByVal numero_local As Byte, _
                               ByVal registro As Integer, _
                               ByVal RetencionSufridaIVA As mTiposGeneral.TRetencionSufridaIVA)
        Using cmd As New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_RETENCION_IVA " & _
                                    "(REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, FECHA, CODIGO_REGIMEN, " & _
                                    "NUMERO_CERTIFICADO, IMPORTE) VALUES " & _
                                    "(@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @FECHA, @CODIGO_REGIMEN, " & _
                                    "@NUMERO_CERTIFICADO, @IMPORTE)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' The structure's fields go through AddWithValue, so their .NET types decide the
            ' parameter types; fecha must convert to DATETIME and importe to MONEY for the INSERT
            ' to succeed.
            cmd.Parameters.AddWithValue("@FECHA", RetencionSufridaIVA.fecha)
            cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", RetencionSufridaIVA.codigo_regimen)
            cmd.Parameters.AddWithValue("@NUMERO_CERTIFICADO", RetencionSufridaIVA.numero_certificado)
            cmd.Parameters.AddWithValue("@IMPORTE", RetencionSufridaIVA.importe)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Clears all IVA rows of the entry identified by the current mDB.REGISTRO_CUIT, numero_local
    ''' and registro; no match simply affects zero rows.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
''' <summary>
''' Card coupons paid with credit cards; its schema and SQL mirror the debit-card class further down
''' exactly, so a change to one usually belongs in the other.
''' </summary>
Public Class oASIENTOS_TESORERIA_TARJETAS_CREDITO
    ''' <summary>
    ''' RENGLON_IMPUTACION links a coupon to an imputation line by number only; no foreign key
    ''' checks that such a RENGLON exists in ASIENTOS_TESORERIA_IMPUTACIONES.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        Dim stSQL As String = "CREATE TABLE ASIENTOS_TESORERIA_TARJETAS_CREDITO " & _
                                "(" & _
                                "REGISTRO_CUIT INTEGER NOT NULL, " & _
                                "NUMERO_LOCAL TINYINT NOT NULL, " & _
                                "REGISTRO INTEGER NOT NULL, " & _
                                "NOMBRE NVARCHAR(50), " & _
                                "NUMERO_CUPON NVARCHAR(20), " & _
                                "IMPORTE MONEY, " & _
                                "RENGLON_IMPUTACION SMALLINT" & _
                                ")"
        Using cmd As New SqlCommand(stSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As New SqlCommand("CREATE INDEX IX_ASIENTOS_TESORERIA_TARJETAS_CREDITO ON ASIENTOS_TESORERIA_TARJETAS_CREDITO (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Takes the typed DataTable directly and turns each row into one INSERT in the caller's
    ''' transaction; an empty table writes nothing. NOMBRE and NUMERO_CUPON must fit NVARCHAR(50)
    ''' and NVARCHAR(20).
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction, _
                                ByVal numero_local As Byte, _
                                ByVal registro As Integer, _
                                ByVal dtASIENTOS_TESORERIA_TARJETAS_CREDITO As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_CREDITODataTable)
        For Each drTARJETA_CREDITO As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_CREDITORow In dtASIENTOS_TESORERIA_TARJETAS_CREDITO
            Using cmd As New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_TARJETAS_CREDITO (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, NOMBRE, " & _
                                        "NUMERO_CUPON, IMPORTE, RENGLON_IMPUTACION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @NOMBRE, " & _
                                        "@NUMERO_CUPON, @IMPORTE, @RENGLON_IMPUTACION)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@NOMBRE", drTARJETA_CREDITO.NOMBRE)
                cmd.Parameters.AddWithValue("@NUMERO_CUPON", drTARJETA_CREDITO.NUMERO_CUPON)
                cmd.Parameters.AddWithValue("@IMPORTE", drTARJETA_CREDITO.IMPORTE)
                cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", drTARJETA_CREDITO.RENGLON_IMPUTACION)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub
    ''' <summary>
    ''' Removes every coupon row of the entry with this key triple; run it before INSERT when
    ''' rewriting an entry, since the table accepts duplicates.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_TARJETAS_CREDITO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
''' <summary>
''' Besides create, insert and delete by entry, this class holds query text and operations that
''' rewrite account or payment-medium codes across every entry of the current REGISTRO_CUIT.
''' </summary>
Public Class oASIENTOS_TESORERIA_IMPUTACIONES
    ''' <summary>
    ''' Selects every imputation column plus header fields from ASIENTOS_TESORERIA and the
    ''' movement-type and payment-medium-type descriptions. The INNER JOIN on the three key columns
    ''' drops imputation lines that have no header row, while the LEFT JOINs keep lines with no
    ''' matching type and leave that description NULL. No column of TABLA_CUENTAS_TESORERIA is
    ''' selected. With no WHERE or ORDER BY, the text as it stands spans all REGISTRO_CUIT values in
    ''' no defined order.
    ''' </summary>
    Public Const SQL As String = "SELECT  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA_IMPUTACIONES.*,  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA.DESCRIPCION,  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA.FECHA,  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA.COMPROBANTE_TIPO,  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA.COMPROBANTE_LETRA,  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA.COMPROBANTE_NUMERO1,  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA.COMPROBANTE_NUMERO2,  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA.NOMBRE,  " & ControlChars.NewLine & _
        "        TIPOS_MOVIMIENTO_TESORERIA.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO," & ControlChars.NewLine & _
        "        TIPOS_MEDIO_PAGO.DESCRIPCION AS DESCRIPCION_TIPO_MEDIO_PAGO" & ControlChars.NewLine & _
        "        FROM  " & ControlChars.NewLine & _
        "        ASIENTOS_TESORERIA_IMPUTACIONES  " & ControlChars.NewLine & _
        "        INNER JOIN ASIENTOS_TESORERIA ON ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT AND " & _
        "ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_IMPUTACIONES.NUMERO_LOCAL AND ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO  " & ControlChars.NewLine & _
        "        LEFT JOIN TABLA_CUENTAS_TESORERIA ON TABLA_CUENTAS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT AND " & _
        "TABLA_CUENTAS_TESORERIA.CODIGO = ASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTA  " & ControlChars.NewLine & _
        "        LEFT JOIN TIPOS_MOVIMIENTO_TESORERIA ON TIPOS_MOVIMIENTO_TESORERIA.TIPO = ASIENTOS_TESORERIA.TIPO_MOVIMIENTO" & ControlChars.NewLine & _
        "        LEFT JOIN TIPOS_MEDIO_PAGO ON TIPOS_MEDIO_PAGO.TIPO = ASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO"
    ''' <summary>
    ''' Unlike the other tables here, this one has a primary key on the key triple plus RENGLON, so
    ''' two lines with the same RENGLON in one entry are rejected. SQL Server also makes RENGLON NOT
    ''' NULL because it is part of the key. The primary key already serves lookups by entry, so the
    ''' only extra index is the one on REGISTRO_CUIT and CODIGO_CUENTA.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        Dim stSQL As String = "CREATE TABLE ASIENTOS_TESORERIA_IMPUTACIONES " & _
                                "(" & _
                                "REGISTRO_CUIT INTEGER NOT NULL, " & _
                                "NUMERO_LOCAL TINYINT NOT NULL, " & _
                                "REGISTRO INTEGER NOT NULL, " & _
                                "RENGLON SMALLINT, " & _
                                "TIPO_MEDIO_PAGO TINYINT, " & _
                                "CODIGO_CUENTA SMALLINT, " & _
                                "DESCRIPCION_CUENTA NVARCHAR(60), " & _
                                "CODIGO_MEDIO_PAGO SMALLINT, " & _
                                "DESCRIPCION_MEDIO_PAGO NVARCHAR(50), " & _
                                "ESTADO_CONCILIACION TINYINT, " & _
                                "DETALLE NVARCHAR(160), " & _
                                "IMPORTE_DEBE MONEY, " & _
                                "IMPORTE_HABER MONEY, " & _
                                "TIPO_MONEDA TINYINT, " & _
                                "TIPO_CAMBIO MONEY, " & _
                                "CONSTRAINT PK_ASIENTOS_TESORERIA_IMPUTACIONES PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON)" & _
                                ")"
        Using cmd As New SqlCommand(stSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Covers exactly the two columns filtered by SELECT_IMPUTACIONES_COUNT_CODIGO_CUENTA and
        ' UPDATE_CODIGO_CUENTA; it must be created after the table in the same transaction.
        Using cmd As New SqlCommand("CREATE INDEX ASIENTOS_TESORERIA_IMPUTACIONES_REGISTRO_CUIT_CODIGO_CUENTA ON ASIENTOS_TESORERIA_IMPUTACIONES (REGISTRO_CUIT, CODIGO_CUENTA)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Inserts one row per DataTable row, keeping that row's RENGLON. Lines numbered 1, 2 and 3
    ''' give three rows. A repeated RENGLON, or inserting into an entry that still has its old
    ''' lines, violates the primary key and throws, leaving the earlier inserts to the caller's
    ''' rollback. Run DELETE first when rewriting an entry.
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction, _
                                ByVal numero_local As Byte, _
                                ByVal registro As Integer, _
                                ByVal dtASIENTOS_TESORERIA_IMPUTACIONES As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONESDataTable)
        For Each drIMPUTACION As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONESRow In dtASIENTOS_TESORERIA_IMPUTACIONES
            ' The text is identical on every pass; only the parameter values differ from one row
            ' to the next.
            Dim stSQL As String = "INSERT INTO ASIENTOS_TESORERIA_IMPUTACIONES (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, CODIGO_CUENTA, " & _
                    "DESCRIPCION_CUENTA, TIPO_MEDIO_PAGO, CODIGO_MEDIO_PAGO, DESCRIPCION_MEDIO_PAGO, ESTADO_CONCILIACION, DETALLE, IMPORTE_DEBE, IMPORTE_HABER, " & _
                    "TIPO_MONEDA, TIPO_CAMBIO) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @CODIGO_CUENTA, @DESCRIPCION_CUENTA, @TIPO_MEDIO_PAGO, " & _
                    "@CODIGO_MEDIO_PAGO, @DESCRIPCION_MEDIO_PAGO, @ESTADO_CONCILIACION, @DETALLE, @IMPORTE_DEBE, @IMPORTE_HABER, @TIPO_MONEDA, @TIPO_CAMBIO)"
            Using cmd As New SqlCommand(stSQL, trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", drIMPUTACION.RENGLON)
                cmd.Parameters.AddWithValue("@CODIGO_CUENTA", drIMPUTACION.CODIGO_CUENTA)
                cmd.Parameters.AddWithValue("@DESCRIPCION_CUENTA", drIMPUTACION.DESCRIPCION_CUENTA)
                cmd.Parameters.AddWithValue("@TIPO_MEDIO_PAGO", drIMPUTACION.TIPO_MEDIO_PAGO)
                ' CODIGO_MEDIO_PAGO is the only column checked for null before it is read. When it
                ' is unset, DBNull.Value is sent and the column stores NULL, which UPDATE_CODIGO's
                ' equality test can never match.
                If Not drIMPUTACION.IsCODIGO_MEDIO_PAGONull Then
                    cmd.Parameters.AddWithValue("@CODIGO_MEDIO_PAGO", drIMPUTACION.CODIGO_MEDIO_PAGO)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO_MEDIO_PAGO", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@DESCRIPCION_MEDIO_PAGO", drIMPUTACION.DESCRIPCION_MEDIO_PAGO)
                cmd.Parameters.AddWithValue("@ESTADO_CONCILIACION", drIMPUTACION.ESTADO_CONCILIACION)
                cmd.Parameters.AddWithValue("@DETALLE", drIMPUTACION.DETALLE)
                cmd.Parameters.AddWithValue("@IMPORTE_DEBE", drIMPUTACION.IMPORTE_DEBE)
                cmd.Parameters.AddWithValue("@IMPORTE_HABER", drIMPUTACION.IMPORTE_HABER)
                cmd.Parameters.AddWithValue("@TIPO_MONEDA", drIMPUTACION.TIPO_MONEDA)
                cmd.Parameters.AddWithValue("@TIPO_CAMBIO", drIMPUTACION.TIPO_CAMBIO)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub
    ''' <summary>
    ''' Deletes all lines of the entry. Because lines are keyed by RENGLON under this triple, this
    ''' frees every RENGLON so INSERT can write the same numbers again.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Returns how many imputation lines of the current REGISTRO_CUIT use account codigo, or 0 when
    ''' none do; COUNT(*) always yields exactly one row, so ExecuteScalar returns a value. A codigo
    ''' outside the SMALLINT range, such as 40000, matches no row and gives 0. It opens its own
    ''' connection and is not part of any caller's transaction, so it can be called without one.
    ''' </summary>
    Public Shared Function SELECT_IMPUTACIONES_COUNT_CODIGO_CUENTA(ByVal codigo As Integer) As Integer
        ' The connection string comes from CADENA_CONEXION_SQLSERVER called with Integer.MinValue;
        ' the Using blocks close the connection even when the query throws.
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_CUENTA = @CODIGO_CUENTA", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO_CUENTA", codigo)
                Return Convert.ToInt32(cmd.ExecuteScalar)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Moves every imputation line of the current REGISTRO_CUIT from account codigo1 to codigo2.
    ''' For example, with codigo1 = 10 and codigo2 = 25, all lines on account 10 then read 25 and
    ''' merge with any lines already on 25. Passing the same code twice changes no values, and
    ''' DESCRIPCION_CUENTA keeps its stored text.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_CUENTA(ByVal trs As SqlTransaction, ByVal codigo1 As Short, ByVal codigo2 As Short)
        Using cmd As New SqlCommand("UPDATE ASIENTOS_TESORERIA_IMPUTACIONES SET " & _
                                    "CODIGO_CUENTA = @CODIGO2 WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                    "CODIGO_CUENTA = @CODIGO1", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO1", codigo1)
            cmd.Parameters.AddWithValue("@CODIGO2", codigo2)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Sub UPDATE_CODIGO(ByVal trs As SqlTransaction, ByVal codigo1 As Short, ByVal codigo2 As Short)
        Using cmd As New SqlCommand("UPDATE ASIENTOS_TESORERIA_IMPUTACIONES SET " & _
                                    "CODIGO_MEDIO_PAGO = @CODIGO2 WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                    "CODIGO_MEDIO_PAGO = @CODIGO1", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO1", codigo1)
            cmd.Parameters.AddWithValue("@CODIGO2", codigo2)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
''' <summary>
''' Debit-card coupons; same structure, SQL and key handling as the credit-card class, differing
''' only in table and index names.
''' </summary>
Public Class oASIENTOS_TESORERIA_TARJETAS_DEBITO
    ''' <summary>
    ''' No primary key, only a non-unique index on the key triple built after the table, so
    ''' duplicate coupons for one entry are stored as separate rows.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        Dim stSQL As String = "CREATE TABLE ASIENTOS_TESORERIA_TARJETAS_DEBITO " & _
                                "(" & _
                                "REGISTRO_CUIT INTEGER NOT NULL, " & _
                                "NUMERO_LOCAL TINYINT NOT NULL, " & _
                                "REGISTRO INTEGER NOT NULL, " & _
                                "NOMBRE NVARCHAR(50), " & _
                                "NUMERO_CUPON NVARCHAR(20), " & _
                                "IMPORTE MONEY, " & _
                                "RENGLON_IMPUTACION SMALLINT" & _
                                ")"
        Using cmd As New SqlCommand(stSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As New SqlCommand("CREATE INDEX IX_ASIENTOS_TESORERIA_TARJETAS_DEBITO ON ASIENTOS_TESORERIA_TARJETAS_DEBITO (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' One INSERT per typed row in the caller's transaction; an empty DataTable writes nothing, and
    ''' a failing row leaves the earlier ones pending until commit or rollback.
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction, _
                                ByVal numero_local As Byte, _
                                ByVal registro As Integer, _
                                ByVal dtASIENTOS_TESORERIA_TARJETAS_DEBITO As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITODataTable)
        For Each drTARJETA_DEBITO As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITORow In dtASIENTOS_TESORERIA_TARJETAS_DEBITO
            Using cmd As New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_TARJETAS_DEBITO (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, NOMBRE, " & _
                                        "NUMERO_CUPON, IMPORTE, RENGLON_IMPUTACION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @NOMBRE, " & _
                                        "@NUMERO_CUPON, @IMPORTE, @RENGLON_IMPUTACION)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@NOMBRE", drTARJETA_DEBITO.NOMBRE)
                cmd.Parameters.AddWithValue("@NUMERO_CUPON", drTARJETA_DEBITO.NUMERO_CUPON)
                cmd.Parameters.AddWithValue("@IMPORTE", drTARJETA_DEBITO.IMPORTE)
                cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", drTARJETA_DEBITO.RENGLON_IMPUTACION)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub
    ''' <summary>
    ''' Removes all debit coupons of the entry with the current mDB.REGISTRO_CUIT, numero_local and
    ''' registro; no match is not an error.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_TARJETAS_DEBITO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
