' Records the bank-cashed state of cheques the business issued itself, and keeps the conciliation
' state of the matching treasury imputation line in step with it. INSERT and DELETE take a
' caller's SqlTransaction and run every statement on it, so the cashed rows and the imputation
' update commit or roll back together. INSERT writes each cashed row, finds the issued cheque in
' ASIENTOS_TESORERIA_CHEQUES_PROPIOS and marks its imputation line Conciliado. DELETE reads the
' rows about to go, sets their imputation lines back to FaltaConciliar, and then deletes them. The
' two EXISTE overloads open their own connection and only count rows.
Imports System.Data.SqlClient

Public Class oASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS

    ''' <summary>
    ''' Read query for cashed cheques joined to their entry header. The INNER JOIN drops any cashed
    ''' row without a header, while the LEFT JOIN keeps rows whose movement type has no description.
    ''' MONTO carries IMPORTE only when the header's ANULADO is 0, so a voided entry reports 0 here
    ''' and can be summed without filtering.
    ''' </summary>
    Public Const SQL As String = "SELECT ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.*, ASIENTOS_TESORERIA.NOMBRE AS NOMBRE_COMPROBANTE, ASIENTOS_TESORERIA.DESCRIPCION AS DESCRIPCION_COMPROBANTE, ASIENTOS_TESORERIA.ANULADO, CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.IMPORTE ELSE 0 END AS MONTO, ASIENTOS_TESORERIA.TIPO_MOVIMIENTO, TIPOS_MOVIMIENTO_TESORERIA.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO, ASIENTOS_TESORERIA.COMPROBANTE_TIPO, ASIENTOS_TESORERIA.COMPROBANTE_LETRA, ASIENTOS_TESORERIA.COMPROBANTE_NUMERO1, ASIENTOS_TESORERIA.COMPROBANTE_NUMERO2, ASIENTOS_TESORERIA.NOMBRE, ASIENTOS_TESORERIA.DESCRIPCION FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS INNER JOIN ASIENTOS_TESORERIA ON ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO_CUIT AND ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.NUMERO_LOCAL AND ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO LEFT JOIN TIPOS_MOVIMIENTO_TESORERIA ON TIPOS_MOVIMIENTO_TESORERIA.TIPO = ASIENTOS_TESORERIA.TIPO_MOVIMIENTO"

    ''' <summary>
    ''' Builds the table inside the given transaction. The primary key includes BANCO and
    ''' NUMERO_CHEQUE, so those two columns cannot be null, and one entry can hold a given bank and
    ''' cheque number only once.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim cmdTXT As String
        cmdTXT = "CREATE TABLE ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, BANCO NVARCHAR(50), NUMERO_CHEQUE NVARCHAR(20), TIPO_CLAUSULA TINYINT, FECHA_EMISION DATETIME, FECHA_COBRO DATETIME, IMPORTE MONEY, TIPO_ENTREGA TINYINT, DEPOSITO_CODIGO_BANCO NVARCHAR(10), DEPOSITO_CODIGO_SUCURSAL NVARCHAR(10), DEPOSITO_NOMBRE_BANCO NVARCHAR(50), DEPOSITO_NUMERO_CUENTA NVARCHAR(22), REGISTRO_INTERNO INT, RENGLON_IMPUTACION SMALLINT, CONSTRAINT PK_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, BANCO, NUMERO_CHEQUE))"
        Using cmd As New SqlCommand(cmdTXT, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Secondary index on REGISTRO_CUIT and REGISTRO_INTERNO, the same two columns that
        ' EXISTE(registro_interno) filters on.
        Using cmd As New SqlCommand("CREATE NONCLUSTERED INDEX IX_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS ON ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS (REGISTRO_CUIT, REGISTRO_INTERNO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Takes each row of the typed table in turn and stores it under the entry identified by
    ''' numero_local and registro. A row's own key values are ignored for these two columns. For
    ''' each row, an insert is followed by a lookup and an update. If any update does not change
    ''' exactly one line, the exception stops the loop and leaves the remaining rows unprocessed.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dtASIENTOS_TESORERIA_CHQUES_PROPIOS_COBRADOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSDataTable)
        For Each r As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow In dtASIENTOS_TESORERIA_CHQUES_PROPIOS_COBRADOS
            Using cmd As New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, BANCO, NUMERO_CHEQUE, TIPO_CLAUSULA, FECHA_EMISION, FECHA_COBRO, IMPORTE, TIPO_ENTREGA, DEPOSITO_CODIGO_BANCO, DEPOSITO_CODIGO_SUCURSAL, DEPOSITO_NOMBRE_BANCO, DEPOSITO_NUMERO_CUENTA, REGISTRO_INTERNO, RENGLON_IMPUTACION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @BANCO, @NUMERO_CHEQUE, @TIPO_CLAUSULA, @FECHA_EMISION, @FECHA_COBRO, @IMPORTE, @TIPO_ENTREGA, @DEPOSITO_CODIGO_BANCO, @DEPOSITO_CODIGO_SUCURSAL, @DEPOSITO_NOMBRE_BANCO, @DEPOSITO_NUMERO_CUENTA, @REGISTRO_INTERNO, @RENGLON_IMPUTACION)", trs.Connection, trs)
                With cmd.Parameters
                    .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    .AddWithValue("@NUMERO_LOCAL", numero_local)
                    .AddWithValue("@REGISTRO", registro)
                    .AddWithValue("@BANCO", r.BANCO)
                    .AddWithValue("@NUMERO_CHEQUE", r.NUMERO_CHEQUE)
                    .AddWithValue("@TIPO_CLAUSULA", r.TIPO_CLAUSULA)
                    .AddWithValue("@FECHA_EMISION", r.FECHA_EMISION)
                    ' FECHA_COBRO is the only column tested for null here. Every other value is
                    ' read straight from the typed row.
                    If Not r.IsFECHA_COBRONull Then .AddWithValue("@FECHA_COBRO", r.FECHA_COBRO) Else .AddWithValue("@FECHA_COBRO", DBNull.Value)
                    .AddWithValue("@IMPORTE", r.IMPORTE)
                    .AddWithValue("@TIPO_ENTREGA", r.TIPO_ENTREGA)
                    .AddWithValue("@DEPOSITO_CODIGO_BANCO", r.DEPOSITO_CODIGO_BANCO)
                    .AddWithValue("@DEPOSITO_CODIGO_SUCURSAL", r.DEPOSITO_CODIGO_SUCURSAL)
                    .AddWithValue("@DEPOSITO_NOMBRE_BANCO", r.DEPOSITO_NOMBRE_BANCO)
                    .AddWithValue("@DEPOSITO_NUMERO_CUENTA", r.DEPOSITO_NUMERO_CUENTA)
                    .AddWithValue("@REGISTRO_INTERNO", r.REGISTRO_INTERNO)
                    .AddWithValue("@RENGLON_IMPUTACION", r.RENGLON_IMPUTACION)
                End With
                cmd.ExecuteNonQuery()

                Dim nro As Byte
                Dim reg As Integer
                Dim ren As Short

                ' Finds the issued cheque by bank and cheque number within the same REGISTRO_CUIT.
                ' It reads only the first row returned, taking the entry and imputation line that
                ' the cheque was charged to.
                Using cmdSEL As New SqlCommand("SELECT NUMERO_LOCAL, REGISTRO, RENGLON_IMPUTACION FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND BANCO = @BANCO AND NUMERO_CHEQUE = @NUMERO_CHEQUE", trs.Connection, trs)
                    With cmdSEL.Parameters
                        .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        .AddWithValue("@BANCO", r.BANCO)
                        .AddWithValue("@NUMERO_CHEQUE", r.NUMERO_CHEQUE)
                    End With
                    Using rd As SqlDataReader = cmdSEL.ExecuteReader
                        rd.Read()
                        nro = rd("NUMERO_LOCAL")
                        reg = rd("REGISTRO")
                        ren = rd("RENGLON_IMPUTACION")
                        rd.Close()
                    End Using
                End Using

                ' Marks the issued cheque's imputation line as Conciliado, addressed by the entry
                ' key and RENGLON just read. It runs on the same transaction, so a later failure
                ' undoes it together with the insert.
                Dim cmdUPD As New SqlCommand("UPDATE ASIENTOS_TESORERIA_IMPUTACIONES SET ESTADO_CONCILIACION = " & TiposEstadoConciliacionEnum.Conciliado & " WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
                Try
                    With cmdUPD.Parameters
                        .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        .AddWithValue("@NUMERO_LOCAL", nro)
                        .AddWithValue("@REGISTRO", reg)
                        .AddWithValue("@RENGLON", ren)
                    End With
                    Dim r1 As Integer = cmdUPD.ExecuteNonQuery
                    ' The update must change exactly one imputation line. Zero or several matches
                    ' raise an exception whose message carries the affected count, the bank and
                    ' the cheque number.
                    If r1 <> 1 Then Throw New Exception("Esta acción debió actualizar el registro de emisión de cheques propios pero el recuento de cheques no resutó 1 (uno) resulto  " & r1 & " para el cheque emitido " & r("BANCO").ToString & " " & r("NUMERO_CHEQUE").ToString)
                Finally
                    cmdUPD.Dispose()
                End Try

            End Using
        Next
    End Sub

    ''' <summary>
    ''' Undoes INSERT for one entry. The cashed rows are loaded first because their REGISTRO_INTERNO
    ''' values are needed to find each issued cheque, and the rows are deleted only after every
    ''' imputation line has been reset.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using dt As New DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSDataTable, da As New SqlDataAdapter("SELECT * FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            With da.SelectCommand.Parameters
                .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                .AddWithValue("@NUMERO_LOCAL", numero_local)
                .AddWithValue("@REGISTRO", registro)
            End With
            ' The adapter was built with the connection only, so its select command has to be
            ' enlisted in trs. SqlClient refuses to run a command without it while the connection
            ' has a pending transaction.
            da.SelectCommand.Transaction = trs
            da.Fill(dt)

            For Each r As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow In dt
                Dim nro As Short
                Dim reg As Integer
                Dim ren As Short

                ' Unlike INSERT, this lookup goes through REGISTRO_INTERNO instead of bank and
                ' cheque number. It reads the first matching issued-cheque row.
                Using cmdSEL As New SqlCommand("SELECT NUMERO_LOCAL, REGISTRO, RENGLON_IMPUTACION FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_INTERNO = @REGISTRO_INTERNO", trs.Connection, trs)
                    With cmdSEL.Parameters
                        .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        .AddWithValue("@REGISTRO_INTERNO", r.REGISTRO_INTERNO)
                    End With
                    Using rd As SqlDataReader = cmdSEL.ExecuteReader
                        rd.Read()
                        nro = rd("NUMERO_LOCAL")
                        reg = rd("REGISTRO")
                        ren = rd("RENGLON_IMPUTACION")
                        rd.Close()
                    End Using
                End Using

                ' Sets the issued cheque's imputation line back to FaltaConciliar, reversing the
                ' Conciliado mark that INSERT applied.
                Dim cmdUPD As New SqlCommand("UPDATE ASIENTOS_TESORERIA_IMPUTACIONES SET ESTADO_CONCILIACION = " & TiposEstadoConciliacionEnum.FaltaConciliar & " WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
                Try
                    With cmdUPD.Parameters
                        .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        .AddWithValue("@NUMERO_LOCAL", nro)
                        .AddWithValue("@REGISTRO", reg)
                        .AddWithValue("@RENGLON", ren)
                    End With
                    Dim regafec As Integer = cmdUPD.ExecuteNonQuery
                    ' The same one-row check as in INSERT. The exception leaves the cashed rows of
                    ' this entry undeleted.
                    If regafec <> 1 Then Throw New Exception("Esta acción debió actualizar el registro de emisión de cheques propios pero el recuento de cheques no resutó 1 (uno) resulto  " & regafec & " para el cheque emitido " & r("BANCO").ToString & " " & r("NUMERO_CHEQUE").ToString)
                Finally
                    cmdUPD.Dispose()
                End Try

            Next
        End Using
        ' Deletes every cashed row of the entry in one statement, once the loop above has reset
        ' every linked imputation line.
        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            With cmd.Parameters
                .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                .AddWithValue("@NUMERO_LOCAL", numero_local)
                .AddWithValue("@REGISTRO", registro)
            End With
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reports whether any cashed row with this REGISTRO_INTERNO exists for the current
    ''' REGISTRO_CUIT. It uses a fresh connection outside any caller transaction and returns True
    ''' when the count is above zero.
    ''' </summary>
    Public Shared Function EXISTE(ByVal registro_interno As Integer) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_INTERNO = @REGISTRO_INTERNO", cnn)
                With cmd.Parameters
                    .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    .AddWithValue("@REGISTRO_INTERNO", registro_interno)
                End With
                If CInt(cmd.ExecuteScalar) > 0 Then Return True
            End Using
            Return False
        End Using
    End Function

    ''' <summary>
    ''' Reports whether this bank and cheque number pair has already been recorded as cashed for the
    ''' current REGISTRO_CUIT, in any entry. This is the same pair INSERT uses to find the issued
    ''' cheque.
    ''' </summary>
    Public Shared Function EXISTE(ByVal banco As String, ByVal numero_cheque As String) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND BANCO = @BANCO AND NUMERO_CHEQUE = @NUMERO_CHEQUE", cnn)
                With cmd.Parameters
                    .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    .AddWithValue("@BANCO", banco)
                    .AddWithValue("@NUMERO_CHEQUE", numero_cheque)
                End With
                If CInt(cmd.ExecuteScalar) > 0 Then Return True
            End Using
            Return False
        End Using
    End Function

End Class
