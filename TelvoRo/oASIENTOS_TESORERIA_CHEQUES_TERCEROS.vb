' Reads and writes two detail tables of treasury entries: ASIENTOS_TESORERIA_CHEQUES_TERCEROS, the
' third-party cheques attached to an entry, and ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS,
' at most one retention record per entry. Both tables hang under an ASIENTOS_TESORERIA header
' through REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO. Every statement is scoped by a REGISTRO_CUIT
' value that comes from outside these classes. CREATE, INSERT and DELETE run on a SqlTransaction
' the caller owns, while the existence checks and lookups each open a connection of their own.
' CREATE must run first, and INSERT only adds rows while the primary keys reject repeats, so
' rewriting an entry's detail with the same keys takes DELETE before INSERT in one transaction.
Imports System.Data.SqlClient

''' <summary>
''' Shared members only, with no instance state; each method builds and runs its own command against
''' ASIENTOS_TESORERIA_CHEQUES_TERCEROS.
''' </summary>
Public Class oASIENTOS_TESORERIA_CHEQUES_TERCEROS

#Region "SQL Properties"


    ''' <summary>
    ''' Each cheque row is inner-joined to its ASIENTOS_TESORERIA header on REGISTRO_CUIT,
    ''' NUMERO_LOCAL and REGISTRO, so a cheque without a header does not appear. It is left-joined
    ''' to its imputation line through RENGLON_IMPUTACION and to TIPOS_MOVIMIENTO_TESORERIA, so a
    ''' missing match leaves those columns NULL. The text has no WHERE clause, so as returned it
    ''' covers every REGISTRO_CUIT and includes cheques of annulled entries.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String

        Get

            ' MONTO is IMPORTE for live entries and 0 for annulled ones, so sums over it leave
            ' annulled cheques out while the rows still show. ESTADO is 'PASADO' when an
            ' ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS row points at this cheque through
            ' REGISTRO_CUIT, NUMERO_LOCAL_CHEQUE and REGISTRO_INTERNO_CHEQUE, else 'EN CARTERA'.
            ' The three scalar subqueries follow that pass row to its own header to get the
            ' receiver name, a number such as 'OP 00003 00001234' from type 'OP', 3 and 1234, and
            ' the endorsement date. They give NULL for cheques still 'EN CARTERA' and fail if one
            ' cheque has more than one pass row.
            Return "SELECT ASIENTOS_TESORERIA.F_ALTA, " & _
                "ASIENTOS_TESORERIA_CHEQUES_TERCEROS.*, " & _
                "ASIENTOS_TESORERIA.ANULADO, " & _
                "ASIENTOS_TESORERIA.FECHA AS FECHA_MOVIMIENTO, " & _
                "ASIENTOS_TESORERIA.NOMBRE AS NOMBRE_COMPROBANTE, " & _
                "ASIENTOS_TESORERIA.DESCRIPCION AS DESCRIPCION_COMPROBANTE, " & _
                "ASIENTOS_TESORERIA.FECHA AS FECHA_COMPROBANTE, " & _
                "ASIENTOS_TESORERIA.TIPO_MOVIMIENTO, " & _
                "ASIENTOS_TESORERIA.COMPROBANTE_TIPO, " & _
                "ASIENTOS_TESORERIA.COMPROBANTE_LETRA, " & _
                "ASIENTOS_TESORERIA.COMPROBANTE_NUMERO1, " & _
                "ASIENTOS_TESORERIA.COMPROBANTE_NUMERO2, " & _
                "ASIENTOS_TESORERIA.DESCRIPCION, " & _
                "ASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTA, " & _
                "ASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_CUENTA, " & _
                "TIPOS_MOVIMIENTO_TESORERIA.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO, " & _
                "CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN ASIENTOS_TESORERIA_CHEQUES_TERCEROS.IMPORTE ELSE 0 END AS MONTO, " & _
                "CASE WHEN EXISTS (SELECT * FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS WHERE ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNO) THEN 'PASADO' " & _
                "ELSE 'EN CARTERA' " & _
                "END AS ESTADO, " & _
                "(SELECT ASIENTOS_TESORERIA.NOMBRE " & _
                "FROM ASIENTOS_TESORERIA INNER JOIN ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS " & _
                "ON ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL = ASIENTOS_TESORERIA.NUMERO_LOCAL " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                "WHERE ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNO) AS NOMBRE_RECEPTOR_CHEQUE_PASADO, " & _
                "(SELECT RTRIM(ASIENTOS_TESORERIA.COMPROBANTE_TIPO) + ' ' + RIGHT('00000' + LTRIM(STR(ASIENTOS_TESORERIA.COMPROBANTE_NUMERO1)), 5) + ' ' + RIGHT('00000000' + LTRIM(STR(ASIENTOS_TESORERIA.COMPROBANTE_NUMERO2)), 8) " & _
                "FROM ASIENTOS_TESORERIA INNER JOIN ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS " & _
                "ON ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL = ASIENTOS_TESORERIA.NUMERO_LOCAL " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                "WHERE ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNO) AS NUMERO_COMPROBANTE_RECEPTOR_CHEQUE_PASADO, " & _
                "(SELECT ASIENTOS_TESORERIA.FECHA " & _
                "FROM ASIENTOS_TESORERIA INNER JOIN ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS " & _
                "ON ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = ASIENTOS_TESORERIA.REGISTRO_CUIT " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL = ASIENTOS_TESORERIA.NUMERO_LOCAL " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO = ASIENTOS_TESORERIA.REGISTRO " & _
                "WHERE ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL " & _
                "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNO) AS FECHA_ENDOSO " & _
                "FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS " & _
                "INNER JOIN ASIENTOS_TESORERIA " & _
                "ON ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT " & _
                "AND ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL " & _
                "AND ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO " & _
                "LEFT JOIN ASIENTOS_TESORERIA_IMPUTACIONES " & _
                "ON ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT " & _
                "AND ASIENTOS_TESORERIA_IMPUTACIONES.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL " & _
                "AND ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO " & _
                "AND ASIENTOS_TESORERIA_IMPUTACIONES.RENGLON = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.RENGLON_IMPUTACION " & _
                "LEFT JOIN TIPOS_MOVIMIENTO_TESORERIA " & _
                "ON TIPOS_MOVIMIENTO_TESORERIA.TIPO = ASIENTOS_TESORERIA.TIPO_MOVIMIENTO"


        End Get

    End Property

#End Region

#Region "Create"

    ' Crea la tabla en la base de datos 
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' The primary key is (REGISTRO_CUIT, REGISTRO_INTERNO), not the header key.
        ' REGISTRO_INTERNO must therefore be unique for a CUIT across all its locals and entries,
        ' and INSERT numbers new rows to keep that. Apart from the key columns, every column
        ' accepts NULL.
        Dim strSQL As String = "CREATE TABLE ASIENTOS_TESORERIA_CHEQUES_TERCEROS (" & _
                               "REGISTRO_CUIT INTEGER NOT NULL, " & _
                               "NUMERO_LOCAL TINYINT NOT NULL, " & _
                               "REGISTRO INTEGER NOT NULL, " & _
                               "NOMBRE NVARCHAR(50), " & _
                               "BANCO NVARCHAR(50), " & _
                               "CODIGO_BANCO NVARCHAR(10), " & _
                               "CODIGO_SUCURSAL NVARCHAR(10), " & _
                               "NUMERO_CUENTA NVARCHAR(22), " & _
                               "NUMERO_CHEQUE NVARCHAR(20), " & _
                               "TIPO_CLAUSULA TINYINT, " & _
                               "FECHA_EMISION DATETIME, " & _
                               "FECHA_COBRO DATETIME, " & _
                               "IMPORTE MONEY, " & _
                               "HABILITADO_PARA_PAGO BIT, " & _
                               "RENGLON_IMPUTACION SMALLINT, " & _
                               "REGISTRO_INTERNO INT NOT NULL, " & _
                               "CONSTRAINT PK_ASIENTOS_TESORERIA_CHEQUES_TERCEROS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, REGISTRO_INTERNO))"

        ' The command uses the caller's connection and transaction, so a rollback also undoes the
        ' table creation.
        Using cmd As New SqlCommand(strSQL, trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

        ' The index goes on the header key (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO), which the
        ' clustered key does not lead with. Lookups by entry, such as DELETE and the join to
        ' ASIENTOS_TESORERIA, filter on exactly these columns. It can only be created after the
        ' table exists.
        Using cmd As New SqlCommand("CREATE INDEX IX_ASIENTOS_TESORERIA_CHEQUES_TERCEROS ON ASIENTOS_TESORERIA_CHEQUES_TERCEROS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

#End Region

#Region "Insert"

    ''' <summary>
    ''' Writes every row of the table as a cheque of the single entry named by numero_local and
    ''' registro. Whatever the rows hold in those columns is not used. Rows are inserted one at a
    ''' time in table order on the caller's transaction, so a failure partway leaves earlier rows
    ''' for the caller to roll back. Existing rows are not removed first, so a row carrying a
    ''' REGISTRO_INTERNO already stored for the CUIT violates the primary key.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dtASIENTOS_TESORERIA_CHQUES_TERCEROS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROSDataTable)

        ' The typed column properties used below, such as NOMBRE or FECHA_EMISION, throw when the
        ' column is null, so every such column must be set. Only FECHA_COBRO and IMPORTE are read
        ' in a way that lets a null through.
        For Each rT As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow In dtASIENTOS_TESORERIA_CHQUES_TERCEROS

            If rT.IsREGISTRO_INTERNONull Then

                ' A row with no REGISTRO_INTERNO gets the highest one stored for this CUIT, over
                ' all its locals, plus one. The value is written back into the row, so the caller's table
                ' holds it. Earlier rows of this loop are already inserted in the same
                ' transaction, so later rows see them: with a maximum of 41, two new rows get 42
                ' and 43. An empty table gives 1 through ISNULL.
                Using cmd As New SqlCommand("SELECT ISNULL(MAX(REGISTRO_INTERNO), 0) FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)

                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)

                    ' ISNULL makes the scalar a number even on an empty table, so CInt always has
                    ' a value to convert. The UPDLOCK and HOLDLOCK hints keep the scanned range
                    ' locked until the transaction ends. Another transaction computing the maximum
                    ' for the same CUIT therefore waits instead of reading the same number.
                    rT.REGISTRO_INTERNO = CInt(cmd.ExecuteScalar) + 1

                End Using

            End If

            Using cmd As New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_CHEQUES_TERCEROS " & _
                                        "(REGISTRO_CUIT, " & _
                                        "NUMERO_LOCAL, " & _
                                        "REGISTRO, " & _
                                        "NOMBRE, " & _
                                        "BANCO, " & _
                                        "CODIGO_BANCO, " & _
                                        "CODIGO_SUCURSAL, " & _
                                        "NUMERO_CUENTA, " & _
                                        "NUMERO_CHEQUE, " & _
                                        "TIPO_CLAUSULA, " & _
                                        "FECHA_EMISION, " & _
                                        "FECHA_COBRO, " & _
                                        "IMPORTE, " & _
                                        "HABILITADO_PARA_PAGO, " & _
                                        "RENGLON_IMPUTACION, " & _
                                        "REGISTRO_INTERNO) " & _
                                        "VALUES " & _
                                        "(@REGISTRO_CUIT, " & _
                                        "@NUMERO_LOCAL, " & _
                                        "@REGISTRO, " & _
                                        "@NOMBRE, " & _
                                        "@BANCO, " & _
                                        "@CODIGO_BANCO, " & _
                                        "@CODIGO_SUCURSAL, " & _
                                        "@NUMERO_CUENTA, " & _
                                        "@NUMERO_CHEQUE, " & _
                                        "@TIPO_CLAUSULA, " & _
                                        "@FECHA_EMISION, " & _
                                        "@FECHA_COBRO, " & _
                                        "@IMPORTE, " & _
                                        "@HABILITADO_PARA_PAGO, " & _
                                        " @RENGLON_IMPUTACION, " & _
                                        "@REGISTRO_INTERNO)", trs.Connection, trs)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@NOMBRE", rT.NOMBRE)
                cmd.Parameters.AddWithValue("@BANCO", rT.BANCO)
                cmd.Parameters.AddWithValue("@CODIGO_BANCO", rT.CODIGO_BANCO)
                cmd.Parameters.AddWithValue("@CODIGO_SUCURSAL", rT.CODIGO_SUCURSAL)
                cmd.Parameters.AddWithValue("@NUMERO_CUENTA", rT.NUMERO_CUENTA)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", rT.NUMERO_CHEQUE)
                cmd.Parameters.AddWithValue("@TIPO_CLAUSULA", rT.TIPO_CLAUSULA)
                cmd.Parameters.AddWithValue("@FECHA_EMISION", rT.FECHA_EMISION)

                ' A null collection date becomes DBNull.Value, so the column stores NULL instead
                ' of the typed getter throwing.
                If Not rT.IsFECHA_COBRONull() Then
                    cmd.Parameters.AddWithValue("@FECHA_COBRO", rT.FECHA_COBRO)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_COBRO", DBNull.Value)
                End If

                ' The untyped indexer returns DBNull for a null IMPORTE instead of throwing, so a
                ' missing amount is stored as NULL. For a live entry, MONTO in the SQL query is
                ' then NULL as well.
                cmd.Parameters.AddWithValue("@IMPORTE", rT("IMPORTE"))
                cmd.Parameters.AddWithValue("@HABILITADO_PARA_PAGO", rT.HABILITADO_PARA_PAGO)
                cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", rT.RENGLON_IMPUTACION)
                cmd.Parameters.AddWithValue("@REGISTRO_INTERNO", rT.REGISTRO_INTERNO)
                cmd.ExecuteNonQuery()

            End Using

        Next

    End Sub

#End Region

#Region "Delete"

    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

        ' The numeric values are written into the command text as digits; for example, local 2 and
        ' entry 150 give NUMERO_LOCAL = 2 AND REGISTRO = 150. Zero matching rows is not an error.
        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

#End Region

#Region "Select"

    ''' <summary>
    ''' Finds a cheque by NOMBRE, BANCO and NUMERO_CHEQUE for the current REGISTRO_CUIT without
    ''' checking whether its entry is annulled. It runs on its own connection, outside any caller
    ''' transaction. ExecuteScalar returns the first column of the first row read, so with several
    ''' matches one of them decides. With no match it returns Nothing, which CBool turns into False.
    ''' </summary>
    Public Shared Function SELECT_HABILITADO_PARA_PAGO(ByVal nombre As String, ByVal banco As String, ByVal numero_cheque As String) As Boolean

        Dim habilitado_para_pago As Boolean = False

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As New SqlCommand("SELECT HABILITADO_PARA_PAGO FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NOMBRE = @NOMBRE AND BANCO = @BANCO AND NUMERO_CHEQUE = @NUMERO_CHEQUE", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NOMBRE", nombre)
                cmd.Parameters.AddWithValue("@BANCO", banco)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", numero_cheque)

                habilitado_para_pago = CBool(cmd.ExecuteScalar)

            End Using

        End Using

        Return habilitado_para_pago

    End Function

    ''' <summary>
    ''' Reports whether the same BANCO and NUMERO_CHEQUE already appear in a different live entry of
    ''' this CUIT; cheques under annulled headers are ignored. The pair numero_local and registro
    ''' names the entry being checked, and the not-equal OR test excludes only that entry. With
    ''' entry 2/150, rows of 2/150 are skipped, while rows of 2/151 or 3/150 count.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer, ByVal banco As String, ByVal numero_cheque As String) As Boolean

        Dim existe_cheque As Boolean = False

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Dim strSQL As String = "SELECT COUNT(*) " & _
                                   "FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS INNER JOIN ASIENTOS_TESORERIA " & _
                                   "ON ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT " & _
                                   "AND ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL " & _
                                   "AND ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO " & _
                                   "WHERE ASIENTOS_TESORERIA.ANULADO = 0 " & _
                                   "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                   "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS.BANCO = @BANCO " & _
                                   "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CHEQUE = @NUMERO_CHEQUE " & _
                                   "AND (ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL <> @NUMERO_LOCAL " & _
                                   "OR ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO <> @REGISTRO)"

            Using cmd As New SqlCommand(strSQL, cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@BANCO", banco)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", numero_cheque)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' COUNT(*) returns an integer, so any count of one or more means the cheque is
                ' already held in another entry.
                If CDec(cmd.ExecuteScalar) <> 0 Then

                    existe_cheque = True

                Else

                    existe_cheque = False

                End If

            End Using

        End Using

        Return existe_cheque

    End Function

    ''' <summary>
    ''' Uses the same filter as EXISTE but returns the number of other live entries holding this
    ''' bank and cheque number instead of a flag; 0 means none.
    ''' </summary>
    Public Shared Function CUENTA_ENTRADAS(ByVal numero_local As Byte, ByVal registro As Integer, ByVal banco As String, ByVal numero_cheque As String) As Integer

        Dim cuenta As Integer = 0

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Dim strSQL As String = "SELECT COUNT(*) " & _
                                   "FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS INNER JOIN ASIENTOS_TESORERIA " & _
                                   "ON ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT " & _
                                   "AND ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL " & _
                                   "AND ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO " & _
                                   "WHERE ASIENTOS_TESORERIA.ANULADO = 0 " & _
                                   "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                   "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS.BANCO = @BANCO " & _
                                   "AND ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CHEQUE = @NUMERO_CHEQUE " & _
                                   "AND (ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL <> @NUMERO_LOCAL " & _
                                   "OR ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO <> @REGISTRO)"

            Using cmd As New SqlCommand(strSQL, cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@BANCO", banco)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", numero_cheque)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                cuenta = CInt(cmd.ExecuteScalar)

            End Using

        End Using

        Return cuenta

    End Function

#End Region

End Class

''' <summary>
''' Shared members for ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS. The primary key matches
''' the header key, so the table holds at most one row per entry. Writes run on the caller's
''' transaction, and reads on their own connection.
''' </summary>
Public Class oASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS

#Region "Create"

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' Because the primary key is the entry key, a second INSERT for the same entry fails, so
        ' replacing a retention needs DELETE first. PORCENTAJE is REAL, a single-precision float,
        ' while every amount is MONEY.
        Dim strSQL As String = "CREATE TABLE ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS (" & _
                               "REGISTRO_CUIT INT NOT NULL, " & _
                               "NUMERO_LOCAL TINYINT NOT NULL, " & _
                               "REGISTRO INT NOT NULL, " & _
                               "FECHA DATETIME, " & _
                               "IMPORTE_NO_IMPONIBLE MONEY, " & _
                               "IMPORTE_PAGOS_MES MONEY, " & _
                               "IMPORTE_RETENCIONES_MES MONEY, " & _
                               "IMPORTE_NETO MONEY, " & _
                               "PORCENTAJE REAL, " & _
                               "IMPORTE_RETENCION MONEY, " & _
                               "IMPORTE_RETENIDO MONEY, " & _
                               "NUMERO_CERTIFICADO INT, " & _
                               "CODIGO_REGIMEN INT, " & _
                               "CONCEPTO_RETENCION NVARCHAR(128), " & _
                               "CONSTRAINT PK_ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"

        Using cmd As New SqlCommand(strSQL, trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

#End Region

#Region "Insert"

    ''' <summary>
    ''' Writes one retention row for the entry from the TRetencionPracticadaGanancias value and
    ''' assigns a certificate number when one is needed. Field names differ from column names in two
    ''' places: importe_retencion_acumulada_mes feeds IMPORTE_RETENCIONES_MES, and
    ''' importe_neto_orden_pago feeds IMPORTE_NETO.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal comprobante_numero1 As Integer, ByVal RetencionGananciasPagos As mTiposGeneral.TRetencionPracticadaGanancias)

        Using cmd As New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS " & _
                                   "(REGISTRO_CUIT, " & _
                                   "NUMERO_LOCAL, " & _
                                   "REGISTRO, " & _
                                   "FECHA, " & _
                                   "IMPORTE_NO_IMPONIBLE, " & _
                                   "IMPORTE_PAGOS_MES, " & _
                                   "IMPORTE_RETENCIONES_MES, " & _
                                   "IMPORTE_NETO, " & _
                                   "PORCENTAJE, " & _
                                   "IMPORTE_RETENCION, " & _
                                   "IMPORTE_RETENIDO, " & _
                                   "NUMERO_CERTIFICADO, " & _
                                   "CODIGO_REGIMEN, " & _
                                   "CONCEPTO_RETENCION) " & _
                                   "VALUES " & _
                                   "(@REGISTRO_CUIT, " & _
                                   "@NUMERO_LOCAL, " & _
                                   "@REGISTRO, " & _
                                   "@FECHA, " & _
                                   "@IMPORTE_NO_IMPONIBLE, " & _
                                   "@IMPORTE_PAGOS_MES, " & _
                                   "@IMPORTE_RETENCIONES_MES, " & _
                                   "@IMPORTE_NETO, " & _
                                   "@PORCENTAJE, " & _
                                   "@IMPORTE_RETENCION, " & _
                                   "@IMPORTE_RETENIDO, " & _
                                   "@NUMERO_CERTIFICADO, " & _
                                   "@CODIGO_REGIMEN, " & _
                                   "@CONCEPTO_RETENCION)", trs.Connection, trs)

            With RetencionGananciasPagos

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@FECHA", .fecha)
                cmd.Parameters.AddWithValue("@IMPORTE_NO_IMPONIBLE", .importe_no_imponible)
                cmd.Parameters.AddWithValue("@IMPORTE_PAGOS_MES", .importe_pagos_mes)
                cmd.Parameters.AddWithValue("@IMPORTE_RETENCIONES_MES", .importe_retencion_acumulada_mes)
                cmd.Parameters.AddWithValue("@IMPORTE_NETO", .importe_neto_orden_pago)
                cmd.Parameters.AddWithValue("@PORCENTAJE", .porcentaje)
                cmd.Parameters.AddWithValue("@IMPORTE_RETENCION", .importe_retencion)
                cmd.Parameters.AddWithValue("@IMPORTE_RETENIDO", .importe_retenido)

                ' The certificate number follows the amount actually withheld. When nothing was
                ' withheld, 0 is stored whatever numero_certificado holds. When an amount was
                ' withheld, a nonzero numero_certificado is kept, while 0 takes the next number
                ' from this CUIT's counter in oTABLA_CUITS.
                If .importe_retenido <> 0 Then
                    If .numero_certificado = 0 Then
                        ' Both calls read the counter before it changes, because the update's
                        ' argument is evaluated before the update runs, so the two values agree. A
                        ' stored counter of 57 gives certificate 58 and leaves the counter at 58.
                        ' The counter is advanced before the INSERT executes.
                        cmd.Parameters.AddWithValue("@NUMERO_CERTIFICADO", oTABLA_CUITS.SELECT_NUMERO_RETENCION_AFIP(trs, REGISTRO_CUIT) + 1)
                        oTABLA_CUITS.UPDATE_NUMERO_RETENCION_AFIP(trs, REGISTRO_CUIT, oTABLA_CUITS.SELECT_NUMERO_RETENCION_AFIP(trs, REGISTRO_CUIT) + 1)
                    Else
                        cmd.Parameters.AddWithValue("@NUMERO_CERTIFICADO", .numero_certificado)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_CERTIFICADO", 0)
                End If

                cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", .codigo_regimen)
                cmd.Parameters.AddWithValue("@CONCEPTO_RETENCION", .concepto_retencion)
                cmd.ExecuteNonQuery()

            End With

        End Using

    End Sub

#End Region

#Region "Delete"

    ''' <summary>
    ''' Removes the entry's retention row on the caller's transaction and leaves the certificate
    ''' counter in oTABLA_CUITS as it is.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

#End Region

#Region "Exists"

    ''' <summary>
    ''' Counts the entry's rows, which the primary key limits to 0 or 1. It runs on its own
    ''' connection, so it is not part of any transaction passed to INSERT or DELETE.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean

        Dim existe_retencion As Boolean = False

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS WHERE " & _
                                        "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                        "NUMERO_LOCAL = " & numero_local & " AND " & _
                                        "REGISTRO = " & registro, cn)

                If CLng(cmd.ExecuteScalar) > 0 Then

                    existe_retencion = True

                Else

                    existe_retencion = False

                End If

            End Using

        End Using

        Return existe_retencion

    End Function

#End Region

#Region "Select"

    ''' <summary>
    ''' The primary key limits the SUM to at most one row, so the result is that row's
    ''' IMPORTE_RETENIDO. ISNULL turns both the no-row case and a NULL amount into 0, so an entry
    ''' without a retention reads as nothing withheld.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_RETENIDO(ByVal numero_local As Byte, ByVal registro As Integer) As Decimal

        Dim importe_retenido As Decimal

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As New SqlCommand("SELECT ISNULL(SUM(IMPORTE_RETENIDO), 0) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_GANANCIAS WHERE " & _
                                        "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                        "NUMERO_LOCAL = " & numero_local & " AND " & _
                                        "REGISTRO = " & registro, cn)

                importe_retenido = CDec(cmd.ExecuteScalar)


            End Using

        End Using

        Return importe_retenido

    End Function

#End Region

End Class
