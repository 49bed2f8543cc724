''' <summary>
''' Stores the cancelled own cheques of a treasury entry, keyed by the company value in
''' mDB.REGISTRO_CUIT, the local number, the entry registry, the bank and the cheque number. INSERT
''' writes each cheque row and then marks, as Conciliado, the accounting imputation line of the
''' matching issued cheque in ASIENTOS_TESORERIA_CHEQUES_PROPIOS. DELETE does the reverse: it sets
''' those same lines back to FaltaConciliar and then removes the entry's rows. CREATE, INSERT and
''' DELETE run on the caller's SqlTransaction, so the rows and the status changes commit or roll
''' back together. Both EXISTE overloads open their own connection and run outside any caller
''' transaction.
''' </summary>
Public Class oASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS
#Region "SQL"

    ''' <summary>
    ''' Joins each cancelled cheque to its treasury header on the three-column key, and through a
    ''' LEFT JOIN to its movement type, so a row whose type is missing is still returned with a null
    ''' type description. MONTO is IMPORTE only while the header's ANULADO is 0. For example, a
    ''' cheque of 1500 on an annulled entry shows IMPORTE 1500 but MONTO 0. Inside CREATE, this
    ''' constant is hidden by the local variable of the same name.
    ''' </summary>
    Public Const SQL As String = "SELECT " & _
                                    "ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.*, " & _
                                    "ASIENTOS_TESORERIA.NOMBRE AS NOMBRE_COMPROBANTE, ASIENTOS_TESORERIA.DESCRIPCION AS DESCRIPCION_COMPROBANTE, ASIENTOS_TESORERIA.ANULADO, CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.IMPORTE ELSE 0 END AS MONTO, " & _
                                    "ASIENTOS_TESORERIA.TIPO_MOVIMIENTO, TIPOS_MOVIMIENTO_TESORERIA.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO, " & _
                                    "ASIENTOS_TESORERIA.COMPROBANTE_TIPO, ASIENTOS_TESORERIA.COMPROBANTE_LETRA, ASIENTOS_TESORERIA.COMPROBANTE_NUMERO1, ASIENTOS_TESORERIA.COMPROBANTE_NUMERO2, " & _
                                    "ASIENTOS_TESORERIA.NOMBRE, ASIENTOS_TESORERIA.DESCRIPCION " & _
                                "FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS " & _
                                  "INNER JOIN ASIENTOS_TESORERIA ON " & _
                                                    "ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.REGISTRO_CUIT AND " & _
                                                    "ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.NUMERO_LOCAL AND " & _
                                                    "ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.REGISTRO " & _
                                    "LEFT JOIN TIPOS_MOVIMIENTO_TESORERIA ON " & _
                                                    "TIPOS_MOVIMIENTO_TESORERIA.TIPO = ASIENTOS_TESORERIA.TIPO_MOVIMIENTO"

#End Region ' SQL

    ''' <summary>
    ''' Runs two DDL commands on the transaction's connection, and both fail if the table or index
    ''' already exists. The primary key adds BANCO and NUMERO_CHEQUE to the entry key. As a result,
    ''' the same bank and cheque number cannot appear twice in one entry, and INSERT throws on such
    ''' a duplicate.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = _
                "CREATE TABLE ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS " &
                "(" &
                    "REGISTRO_CUIT INTEGER NOT NULL, " &
                    "NUMERO_LOCAL TINYINT NOT NULL, " &
                    "REGISTRO INTEGER NOT NULL, " &
                    "BANCO NVARCHAR(50), " &
                    "NUMERO_CHEQUE NVARCHAR(20), " &
                    "TIPO_CLAUSULA TINYINT, " &
                    "FECHA_EMISION DATETIME, " &
                    "FECHA_COBRO DATETIME, " &
                    "IMPORTE MONEY, " &
                    "TIPO_ENTREGA TINYINT, " &
                    "DEPOSITO_CODIGO_BANCO NVARCHAR(10), " &
                    "DEPOSITO_CODIGO_SUCURSAL NVARCHAR(10), " &
                    "DEPOSITO_NOMBRE_BANCO NVARCHAR(50), " &
                    "DEPOSITO_NUMERO_CUENTA NVARCHAR(22), " &
                    "REGISTRO_INTERNO INT, " &
                    "RENGLON_IMPUTACION SMALLINT, " &
                    "CONSTRAINT PK_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS PRIMARY KEY CLUSTERED (" &
                        "REGISTRO_CUIT, " &
                        "NUMERO_LOCAL, " &
                        "REGISTRO, " &
                        "BANCO, " &
                        "NUMERO_CHEQUE" &
                    ")" &
                ")"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' This index matches the REGISTRO_CUIT plus REGISTRO_INTERNO filter used by
        ' EXISTE(registro_interno). It is built after the table and in the same transaction.
        Using cmd As New SqlClient.SqlCommand("CREATE NONCLUSTERED INDEX IX_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS ON ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS (REGISTRO_CUIT, REGISTRO_INTERNO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' For each row in the table, this inserts the cheque under the current company and the given
    ''' numero_local and registro, then reconciles the matching issued cheque. The company and entry
    ''' key come from these arguments, not from the row. An empty table does nothing. Any exception
    ''' leaves earlier rows written in the transaction, so rolling back is up to the caller.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dtASIENTOS_TESORERIA_CHQUES_PROPIOS_ANULADOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable)
        For Each drCHEQUE As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow In dtASIENTOS_TESORERIA_CHQUES_PROPIOS_ANULADOS.Rows

            Using cmd As New SqlClient.SqlCommand("INSERT INTO ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS " & _
                                                  "(" & _
                                                  "REGISTRO_CUIT, " & _
                                                  "NUMERO_LOCAL, " & _
                                                  "REGISTRO, " & _
                                                  "BANCO, " & _
                                                  "NUMERO_CHEQUE, " & _
                                                  "TIPO_CLAUSULA, " & _
                                                  "FECHA_EMISION, " & _
                                                  "FECHA_COBRO, " & _
                                                  "IMPORTE, " & _
                                                  "TIPO_ENTREGA, " & _
                                                  "DEPOSITO_CODIGO_BANCO, " & _
                                                  "DEPOSITO_CODIGO_SUCURSAL, " & _
                                                  "DEPOSITO_NOMBRE_BANCO, " & _
                                                  "DEPOSITO_NUMERO_CUENTA, " & _
                                                  "REGISTRO_INTERNO, " & _
                                                  "RENGLON_IMPUTACION" & _
                                                  ") VALUES (" & _
                                                  "@REGISTRO_CUIT, " & _
                                                  "@NUMERO_LOCAL, " & _
                                                  "@REGISTRO, " & _
                                                  "@BANCO, " & _
                                                  "@NUMERO_CHEQUE, " & _
                                                  "@TIPO_CLAUSULA, " & _
                                                  "@FECHA_EMISION, " & _
                                                  "@FECHA_COBRO, " & _
                                                  "@IMPORTE, " & _
                                                  "@TIPO_ENTREGA, " & _
                                                  "@DEPOSITO_CODIGO_BANCO, " & _
                                                  "@DEPOSITO_CODIGO_SUCURSAL, " & _
                                                  "@DEPOSITO_NOMBRE_BANCO, " & _
                                                  "@DEPOSITO_NUMERO_CUENTA, " & _
                                                  "@REGISTRO_INTERNO, " & _
                                                  "@RENGLON_IMPUTACION" & _
                                                  ")", trs.Connection, trs)
                ' The company value is read from the shared mDB state on every row. The later
                ' lookup and update use the same value, so they all refer to one company.
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@BANCO", drCHEQUE.BANCO)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", drCHEQUE.NUMERO_CHEQUE)
                cmd.Parameters.AddWithValue("@TIPO_CLAUSULA", drCHEQUE.TIPO_CLAUSULA)
                cmd.Parameters.AddWithValue("@FECHA_EMISION", drCHEQUE.FECHA_EMISION)
                ' FECHA_COBRO is the only column tested for null here. When it is null,
                ' DBNull.Value is sent instead of reading the typed property.
                If drCHEQUE.IsFECHA_COBRONull = False Then
                    cmd.Parameters.AddWithValue("@FECHA_COBRO", drCHEQUE.FECHA_COBRO)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_COBRO", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@IMPORTE", drCHEQUE.IMPORTE)
                cmd.Parameters.AddWithValue("@TIPO_ENTREGA", drCHEQUE.TIPO_ENTREGA)
                cmd.Parameters.AddWithValue("@DEPOSITO_CODIGO_BANCO", drCHEQUE.DEPOSITO_CODIGO_BANCO)
                cmd.Parameters.AddWithValue("@DEPOSITO_CODIGO_SUCURSAL", drCHEQUE.DEPOSITO_CODIGO_SUCURSAL)
                cmd.Parameters.AddWithValue("@DEPOSITO_NOMBRE_BANCO", drCHEQUE.DEPOSITO_NOMBRE_BANCO)
                cmd.Parameters.AddWithValue("@DEPOSITO_NUMERO_CUENTA", drCHEQUE.DEPOSITO_NUMERO_CUENTA)
                cmd.Parameters.AddWithValue("@REGISTRO_INTERNO", drCHEQUE.REGISTRO_INTERNO)
                cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", drCHEQUE.RENGLON_IMPUTACION)
                cmd.ExecuteNonQuery()

                ' Se modifica el estado de conciliacion de la imputacion contable
                Dim dr As SqlClient.SqlDataReader
                Dim local As Byte
                Dim regsitro As Integer
                Dim renglon As Short
                ' This finds the issued cheque with the same bank and number in this company and
                ' takes the locator of its imputation line. That locator's NUMERO_LOCAL and
                ' REGISTRO belong to the issuing entry and can differ from the numero_local and
                ' registro arguments.
                Using CmdRenglon2 As New SqlClient.SqlCommand("SELECT NUMERO_LOCAL, REGISTRO, RENGLON_IMPUTACION FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND BANCO = @BANCO AND NUMERO_CHEQUE = @NUMERO_CHEQUE", trs.Connection, trs)
                    CmdRenglon2.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    CmdRenglon2.Parameters.AddWithValue("@BANCO", drCHEQUE.Item("BANCO").ToString)
                    CmdRenglon2.Parameters.AddWithValue("@NUMERO_CHEQUE", drCHEQUE.Item("NUMERO_CHEQUE").ToString)
                    dr = CmdRenglon2.ExecuteReader
                    ' The result of Read is not tested. If no issued cheque matches, reading the
                    ' columns throws and the row just inserted stays pending for the caller's
                    ' rollback. If several match, only the first row returned is used.
                    dr.Read()
                    ' The reader values are converted implicitly to Byte, Integer and Short. A
                    ' null or out-of-range value throws here.
                    local = dr("NUMERO_LOCAL")
                    regsitro = dr("REGISTRO")
                    renglon = dr("RENGLON_IMPUTACION")
                    dr.Close()
                End Using
                ' This flags the issued cheque's imputation line as reconciled. DELETE later
                ' resets the same line to FaltaConciliar.
                Dim CmdEstadoConciliacion As New SqlClient.SqlCommand("UPDATE ASIENTOS_TESORERIA_IMPUTACIONES SET ESTADO_CONCILIACION = @ESTADO_CONCILIACION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
                Try
                    CmdEstadoConciliacion.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    CmdEstadoConciliacion.Parameters.AddWithValue("@NUMERO_LOCAL", local)
                    CmdEstadoConciliacion.Parameters.AddWithValue("@REGISTRO", regsitro)
                    CmdEstadoConciliacion.Parameters.AddWithValue("@RENGLON", renglon)
                    CmdEstadoConciliacion.Parameters.AddWithValue("@ESTADO_CONCILIACION", TiposEstadoConciliacionEnum.Conciliado)
                    Dim intResulNumerCmdEstadoConciliacion As Integer = CmdEstadoConciliacion.ExecuteNonQuery()
                    ' Exactly one imputation line must change. Zero rows, meaning the line is
                    ' missing, or more than one row raises an exception naming the bank and
                    ' cheque, and that stops the loop.
                    If intResulNumerCmdEstadoConciliacion <> 1 Then
                        Throw New Exception("Esta acción debió actualizar el registro de emisión de cheques propios pero el recuento de cheques no resutó 1 (uno) resulto  " & intResulNumerCmdEstadoConciliacion & " para el cheque emitido " & drCHEQUE.Item("BANCO").ToString & " " & drCHEQUE.Item("NUMERO_CHEQUE").ToString)
                    End If
                Finally
                    ' The command is not in a Using block, so it is disposed here even when the
                    ' count check throws.
                    CmdEstadoConciliacion.Dispose()
                End Try
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Undoes INSERT for one entry. It loads the entry's cheque rows first, because their bank and
    ''' cheque numbers are needed to find each issued cheque. It resets every linked imputation line
    ''' to FaltaConciliar, and only then deletes the rows. An entry with no rows makes no updates,
    ''' and its delete simply affects zero rows.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        '13-08-2015 Modificaciones para "Conciliacion de Cheques"

        Using dtCHEQUES_PROPIOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable = New DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable
            ' The company, local and registry numbers are written into the SQL text as numbers.
            ' The adapter's select command still has to be given the transaction, as the next line
            ' does, because SqlClient rejects a command run on a connection with a pending local
            ' transaction unless it is enlisted in it.
            Using da As New SqlClient.SqlDataAdapter("SELECT * FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection)
                da.SelectCommand.Transaction = trs
                da.Fill(dtCHEQUES_PROPIOS)
                For Each dr As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow In dtCHEQUES_PROPIOS.Rows
                    ' Se modifica el estado de conciliacion de la imputacion contable
                    Dim local As Short
                    Dim regsitro As Integer
                    Dim renglon As Short
                    Dim dr2 As SqlClient.SqlDataReader
                    ' This is the same issued-cheque lookup as in INSERT. Here the company value
                    ' is concatenated into the text, while bank and number are passed as
                    ' parameters.
                    Using CmdRenglon2 As New SqlClient.SqlCommand("SELECT NUMERO_LOCAL, REGISTRO, RENGLON_IMPUTACION FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND BANCO = @BANCO AND NUMERO_CHEQUE = @NUMERO_CHEQUE", trs.Connection, trs)
                        CmdRenglon2.Parameters.AddWithValue("@BANCO", dr.Item("BANCO").ToString)
                        CmdRenglon2.Parameters.AddWithValue("@NUMERO_CHEQUE", dr.Item("NUMERO_CHEQUE").ToString)
                        dr2 = CmdRenglon2.ExecuteReader
                        ' Read is not checked here either, so an anulled row without a matching
                        ' issued cheque throws on the column reads below. When several match, the
                        ' first one wins.
                        dr2.Read()
                        local = dr2("NUMERO_LOCAL")
                        regsitro = dr2("REGISTRO")
                        renglon = dr2("RENGLON_IMPUTACION")
                        dr2.Close()
                    End Using
                    ' The reset status and the locator values are built into the SQL text instead
                    ' of being passed as parameters.
                    Dim CmdEstadoConciliacion As New SqlClient.SqlCommand("UPDATE ASIENTOS_TESORERIA_IMPUTACIONES SET ESTADO_CONCILIACION = " & TiposEstadoConciliacionEnum.FaltaConciliar & " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & local & " AND REGISTRO = " & regsitro & " AND RENGLON = " & renglon, trs.Connection, trs)
                    Try
                        Dim intResulNumerCmdEstadoConciliacion As Integer = CmdEstadoConciliacion.ExecuteNonQuery()
                        ' As in INSERT, anything other than exactly one updated imputation line
                        ' throws. This aborts DELETE before any row is removed.
                        If intResulNumerCmdEstadoConciliacion <> 1 Then
                            Throw New Exception("Esta acción debió actualizar el registro de emisión de cheques propios pero el recuento de cheques no resutó 1 (uno) resulto  " & intResulNumerCmdEstadoConciliacion & " para el cheque emitido " & dr.Item("BANCO").ToString & " " & dr.Item("NUMERO_CHEQUE").ToString)
                        End If
                    Finally
                        CmdEstadoConciliacion.Dispose()
                    End Try
                Next
            End Using
        End Using

        ' The delete runs only after every reset in the loop has succeeded, so an exception
        ' earlier in this call leaves the rows in place.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' This counts the cancelled cheques in the current company with the given internal registry
    ''' and returns True when there is at least one. It uses a fresh connection rather than a
    ''' transaction, so it does not run inside the caller's pending work.
    ''' </summary>
    Public Shared Function EXISTE(ByVal registro_interno As Integer) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_INTERNO = @REGISTRO_INTERNO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_INTERNO", registro_interno)
                ' COUNT(*) yields an int, so the cast converts the scalar directly, and any value
                ' above zero means the cheque exists.
                If CType(cmd.ExecuteScalar, Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Checks whether this company already holds a cancelled cheque with this bank and cheque
    ''' number. The connection setup and the more-than-zero rule are the same as in the other
    ''' overload.
    ''' </summary>
    Public Shared Function EXISTE(ByVal banco As String, ByVal numero_cheque As String) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND BANCO = @BANCO AND NUMERO_CHEQUE = @NUMERO_CHEQUE", cnn)
                ' A Nothing argument becomes an empty string so that the parameter always carries
                ' a value. That empty string then matches only rows whose stored bank or number is
                ' also empty.
                cmd.Parameters.AddWithValue("@BANCO", If(banco, String.Empty))
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", If(numero_cheque, String.Empty))
                If CType(cmd.ExecuteScalar, Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

End Class
