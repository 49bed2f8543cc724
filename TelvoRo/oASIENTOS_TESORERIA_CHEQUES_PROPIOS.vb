' Reads and writes the ASIENTOS_TESORERIA_CHEQUES_PROPIOS table: it creates the table, inserts and
' deletes the cheque lines of one treasury entry, and looks up single values by bank and cheque
' number. Every statement filters or stamps rows with mDB.REGISTRO_CUIT, so all work is scoped to
' the current CUIT. CREATE, INSERT and DELETE run on the caller's SqlTransaction and take effect
' only when the caller commits. The lookup functions each open their own connection outside that
' transaction. The SQL constant is a ready-made SELECT for listing cheques with their entry,
' account and debit status.
Imports System.Data.SqlClient

Public Class oASIENTOS_TESORERIA_CHEQUES_PROPIOS
    ''' <summary>
    ''' One output row per cheque line, with the owning entry, its imputation line and that line's
    ''' treasury account; the INNER JOINs drop cheques lacking any of these. MONTO is IMPORTE when
    ''' the entry's ANULADO is 0 and 0 otherwise, so annulled entries add nothing to totals.
    ''' DEBITADO and CHEQUE_ANULADO are 1/0 flags from EXISTS checks on the cobrados and anulados
    ''' tables. FECHA_DEBITO comes from the LEFT JOIN to a cobrados row and then to the entry that
    ''' recorded it, and is NULL when there is no such row. A cheque with two matching cobrados rows
    ''' appears twice.
    ''' </summary>
    Public Const SQL As String =
      "
      SELECT  
      ASIENTOS_TESORERIA_CHEQUES_PROPIOS.*,  
      ASIENTOS_TESORERIA.FECHA AS FECHA_COMPROBANTE,  
      ASIENTOS_TESORERIA.NOMBRE AS NOMBRE_COMPROBANTE,  
      ASIENTOS_TESORERIA.DESCRIPCION AS DESCRIPCION_COMPROBANTE,  
      ASIENTOS_TESORERIA.ANULADO,  
      CASE WHEN ASIENTOS_TESORERIA.ANULADO = 0 THEN ASIENTOS_TESORERIA_CHEQUES_PROPIOS.IMPORTE ELSE 0 END AS MONTO,  
      ASIENTOS_TESORERIA.TIPO_MOVIMIENTO,  
      TIPOS_MOVIMIENTO_TESORERIA.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO,  
      ASIENTOS_TESORERIA.COMPROBANTE_TIPO,  
      ASIENTOS_TESORERIA.COMPROBANTE_LETRA,  
      ASIENTOS_TESORERIA.COMPROBANTE_NUMERO1,  
      ASIENTOS_TESORERIA.COMPROBANTE_NUMERO2,  
      ASIENTOS_TESORERIA.NOMBRE,  
      ASIENTOS_TESORERIA.NUMERO_DOCUMENTO,  
      ASIENTOS_TESORERIA.DESCRIPCION,  
      TABLA_CUENTAS_TESORERIA.CODIGO AS CODIGO_CUENTA,  
      TABLA_CUENTAS_TESORERIA.DESCRIPCION AS DESCRIPCION_CUENTA,  
      ASIENTOS_TESORERIA_IMPUTACIONES.ESTADO_CONCILIACION,  
      CASE WHEN EXISTS (SELECT * FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS WHERE REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT AND BANCO = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCO AND NUMERO_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUE) THEN 1 ELSE 0 END AS DEBITADO,  
      CASE WHEN EXISTS (SELECT * FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS WHERE REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT AND BANCO = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCO AND NUMERO_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUE) THEN 1 ELSE 0 END AS CHEQUE_ANULADO,  
      DEBITOS_ASIENTOS_TESORERIA.FECHA AS FECHA_DEBITO  
      FROM  ASIENTOS_TESORERIA_CHEQUES_PROPIOS  
      INNER JOIN ASIENTOS_TESORERIA ON 
      ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT AND 
      ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_LOCAL AND 
      ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO  
      INNER JOIN 
      ASIENTOS_TESORERIA_IMPUTACIONES ON 
      ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT AND 
      ASIENTOS_TESORERIA_IMPUTACIONES.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_LOCAL AND 
      ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO AND 
      ASIENTOS_TESORERIA_IMPUTACIONES.RENGLON = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.RENGLON_IMPUTACION  
      INNER JOIN 
      TABLA_CUENTAS_TESORERIA ON 
      TABLA_CUENTAS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT AND 
      TABLA_CUENTAS_TESORERIA.CODIGO = ASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTA  
      LEFT JOIN 
      TIPOS_MOVIMIENTO_TESORERIA ON 
      TIPOS_MOVIMIENTO_TESORERIA.TIPO = ASIENTOS_TESORERIA.TIPO_MOVIMIENTO  
      LEFT JOIN 
      ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS AS DEBITOS_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS ON 
      DEBITOS_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT AND 
      DEBITOS_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.BANCO = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCO AND 
      DEBITOS_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.NUMERO_CHEQUE = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUE  
      LEFT JOIN 
      ASIENTOS_TESORERIA AS DEBITOS_ASIENTOS_TESORERIA ON 
      DEBITOS_ASIENTOS_TESORERIA.REGISTRO_CUIT = DEBITOS_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO_CUIT AND 
      DEBITOS_ASIENTOS_TESORERIA.NUMERO_LOCAL = DEBITOS_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.NUMERO_LOCAL AND 
      DEBITOS_ASIENTOS_TESORERIA.REGISTRO = DEBITOS_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO
      "
    ''' <summary>
    ''' Both statements run inside the caller's transaction, so a rollback removes the table and its
    ''' index together. The primary key is (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, BANCO,
    ''' NUMERO_CHEQUE), so the same bank and cheque number may appear under different entries.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim Cadena As String = "CREATE TABLE ASIENTOS_TESORERIA_CHEQUES_PROPIOS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, BANCO NVARCHAR(50) NOT NULL, CODIGO_BANCO NVARCHAR(10), CODIGO_SUCURSAL NVARCHAR(10), NUMERO_CUENTA NVARCHAR(22), NUMERO_CHEQUE NVARCHAR(20) NOT NULL, TIPO_CLAUSULA TINYINT, FECHA_EMISION DATETIME, FECHA_COBRO DATETIME, IMPORTE MONEY, TIPO_ENTREGA TINYINT, DEPOSITO_CODIGO_BANCO NVARCHAR(10), DEPOSITO_CODIGO_SUCURSAL NVARCHAR(10), DEPOSITO_NOMBRE_BANCO NVARCHAR(50), DEPOSITO_NUMERO_CUENTA NVARCHAR(22), REGISTRO_INTERNO INT, RENGLON_IMPUTACION SMALLINT, CONSTRAINT PK_ASIENTOS_TESORERIA_CHEQUES_PROPIOS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, BANCO, NUMERO_CHEQUE))"
        Using cmd As SqlCommand = New SqlCommand(Cadena, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Secondary index on (REGISTRO_CUIT, REGISTRO_INTERNO), the numbering column that INSERT
        ' fills.
        Using cmd As SqlCommand = New SqlCommand("CREATE NONCLUSTERED INDEX IX_ASIENTOS_TESORERIA_CHEQUES_PROPIOS ON ASIENTOS_TESORERIA_CHEQUES_PROPIOS (REGISTRO_CUIT, REGISTRO_INTERNO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO come from mDB and the arguments rather than from
    ''' the rows, so every row in the table is written under the one entry given. Rows are inserted
    ''' in table order, and each row's REGISTRO_INTERNO is settled before its INSERT runs.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dtASIENTOS_TESORERIA_CHQUES_PROPIOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable)

        For Each row As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow In dtASIENTOS_TESORERIA_CHQUES_PROPIOS
            ' A missing REGISTRO_INTERNO becomes the highest value for this CUIT and local plus
            ' one, and is written back into the DataTable row so the caller sees it. Example: with
            ' a stored maximum of 41, the row gets 42; the next null row's query sees the 42 just
            ' inserted in the same transaction and gets 43. With no rows, ISNULL yields 0 and the
            ' first value is 1.
            If row.IsREGISTRO_INTERNONull = True Then
                ' UPDLOCK with HOLDLOCK keeps the scanned range locked until the transaction ends,
                ' so a second transaction computing the same MAX waits instead of reading the same
                ' value.
                Using cmd As SqlCommand = New SqlCommand("SELECT ISNULL(MAX(REGISTRO_INTERNO), 0) FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                    row.REGISTRO_INTERNO = CInt(cmd.ExecuteScalar) + 1
                End Using
            End If
            Using cmd As SqlCommand = New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_CHEQUES_PROPIOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, BANCO, CODIGO_BANCO, CODIGO_SUCURSAL, NUMERO_CUENTA, NUMERO_CHEQUE, TIPO_CLAUSULA, FECHA_EMISION, FECHA_COBRO, IMPORTE, TIPO_ENTREGA, DEPOSITO_CODIGO_BANCO, DEPOSITO_CODIGO_SUCURSAL, DEPOSITO_NOMBRE_BANCO, DEPOSITO_NUMERO_CUENTA, REGISTRO_INTERNO, RENGLON_IMPUTACION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @BANCO, @CODIGO_BANCO, @CODIGO_SUCURSAL, @NUMERO_CUENTA, @NUMERO_CHEQUE, @TIPO_CLAUSULA, @FECHA_EMISION, @FECHA_COBRO, @IMPORTE, @TIPO_ENTREGA, @DEPOSITO_CODIGO_BANCO, @DEPOSITO_CODIGO_SUCURSAL, @DEPOSITO_NOMBRE_BANCO, @DEPOSITO_NUMERO_CUENTA, @REGISTRO_INTERNO, @RENGLON_IMPUTACION)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                cmd.Parameters.AddWithValue("@BANCO", CStr(row.BANCO))
                cmd.Parameters.AddWithValue("@CODIGO_BANCO", row.CODIGO_BANCO)
                cmd.Parameters.AddWithValue("@CODIGO_SUCURSAL", row.CODIGO_SUCURSAL)
                cmd.Parameters.AddWithValue("@NUMERO_CUENTA", row.NUMERO_CUENTA)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", row.NUMERO_CHEQUE)
                cmd.Parameters.AddWithValue("@TIPO_CLAUSULA", row.TIPO_CLAUSULA)
                cmd.Parameters.AddWithValue("@FECHA_EMISION", row.FECHA_EMISION)
                ' FECHA_COBRO is the one field tested for null here; a null date is sent as
                ' DBNull.Value so the column is stored as NULL.
                If row.IsFECHA_COBRONull = False Then
                    cmd.Parameters.AddWithValue("@FECHA_COBRO", row.FECHA_COBRO)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_COBRO", DBNull.Value)
                End If
                ' Read through Item as an Object, so a DBNull in the row passes straight through
                ' as a SQL NULL.
                cmd.Parameters.AddWithValue("@IMPORTE", row.Item("IMPORTE"))
                cmd.Parameters.AddWithValue("@TIPO_ENTREGA", row.TIPO_ENTREGA)
                cmd.Parameters.AddWithValue("@DEPOSITO_CODIGO_BANCO", row.DEPOSITO_CODIGO_BANCO)
                cmd.Parameters.AddWithValue("@DEPOSITO_CODIGO_SUCURSAL", row.DEPOSITO_CODIGO_SUCURSAL)
                cmd.Parameters.AddWithValue("@DEPOSITO_NOMBRE_BANCO", row.DEPOSITO_NOMBRE_BANCO)
                cmd.Parameters.AddWithValue("@DEPOSITO_NUMERO_CUENTA", row.DEPOSITO_NUMERO_CUENTA)
                cmd.Parameters.AddWithValue("@REGISTRO_INTERNO", row.REGISTRO_INTERNO)
                cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", row.RENGLON_IMPUTACION)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub
    ''' <summary>
    ''' Removes every cheque line of the entry (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO), whatever its
    ''' bank or number. The three values are numeric and are concatenated into the SQL text. The
    ''' delete runs in the caller's transaction.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As SqlCommand = New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS" & _
                                                 " WHERE REGISTRO_CUIT =" & mDB.REGISTRO_CUIT & " And " & _
                                                 "NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the CODIGO_CUENTA of the imputation line that the cheque points to through
    ''' RENGLON_IMPUTACION. The query runs on a new connection, not in any caller transaction. If no
    ''' row matches, ExecuteScalar returns Nothing and CShort turns it into 0. If the cheque exists
    ''' under several entries, the value comes from whichever row the server returns first.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_CUENTA(ByVal banco As String,
                                                ByVal numero_cheque As String) As Short
        Using cnn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim Sql As String = "Select ASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTA FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS" & _
            " INNER JOIN ASIENTOS_TESORERIA_IMPUTACIONES On ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT " & _
            "And ASIENTOS_TESORERIA_IMPUTACIONES.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_LOCAL And ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = " & _
            "ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO And ASIENTOS_TESORERIA_IMPUTACIONES.RENGLON = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.RENGLON_IMPUTACION" & _
            " WHERE ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT = @REGISTRO_CUIT And ASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCO = @BANCO And ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUE= @NUMERO_CHEQUE"

            Using cmd As SqlCommand = New SqlCommand(Sql, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@BANCO", banco)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", numero_cheque)
                Return CShort(cmd.ExecuteScalar)
            End Using
        End Using

    End Function
    ''' <summary>
    ''' The join requires RENGLON to equal RENGLON_IMPUTACION, so the result is the cheque's own
    ''' RENGLON_IMPUTACION, returned only when that imputation line exists. It returns 0 when no row
    ''' matches, and the first returned row when several do.
    ''' </summary>
    Public Shared Function SELECT_RENGLON_IMPUTACION(ByVal banco As String,
                                                ByVal numero_cheque As String) As Short
        Using cnn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim Sql As String = "Select ASIENTOS_TESORERIA_IMPUTACIONES.RENGLON FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS" & _
            " INNER JOIN ASIENTOS_TESORERIA_IMPUTACIONES On ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT " & _
            "And ASIENTOS_TESORERIA_IMPUTACIONES.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_LOCAL And ASIENTOS_TESORERIA_IMPUTACIONES.REGISTRO = " & _
            "ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO And ASIENTOS_TESORERIA_IMPUTACIONES.RENGLON = ASIENTOS_TESORERIA_CHEQUES_PROPIOS.RENGLON_IMPUTACION" & _
            " WHERE ASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_CUIT = @REGISTRO_CUIT And ASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCO = @BANCO And ASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUE= @NUMERO_CHEQUE"

            Using cmd As SqlCommand = New SqlCommand(Sql, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@BANCO", banco)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", numero_cheque)
                Return CShort(cmd.ExecuteScalar)
            End Using
        End Using

    End Function
    ''' <summary>
    ''' True when at least one row for this CUIT has the given bank and cheque number, under any
    ''' entry.
    ''' </summary>
    Public Shared Function EXISTE(ByVal banco As String,
                                   ByVal numero_cheque As String) As Boolean
        Dim result As Boolean = False
        Using cnn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The CUIT is concatenated into the SQL text as a number; bank and cheque number go in
            ' as parameters.
            Using cmd As SqlCommand = New SqlCommand("Select COUNT(*) FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And BANCO = @BANCO AND " &
                                                         "NUMERO_CHEQUE = @NUMERO_CHEQUE", cnn)
                ' A parameter whose value is Nothing is treated by SqlClient as not supplied and
                ' makes the command fail, so null arguments are sent as empty strings and simply
                ' match nothing.
                cmd.Parameters.AddWithValue("@BANCO", If(banco, String.Empty))
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", If(numero_cheque, String.Empty))
                If CLng(cmd.ExecuteScalar) > 0 Then
                    result = True
                Else
                    result = False
                End If
            End Using
        End Using
        Return result
    End Function
    ''' <summary>
    ''' Returns REGISTRO of the first row found for this bank and cheque number. It returns 0 when
    ''' no row matches, so callers cannot tell that apart from a stored 0.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_ASIENTO_TESORERIA2(ByVal banco As String, ByVal numero_cheque As String) As Integer

        Using cnn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT REGISTRO FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS" &
                                                                " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND BANCO = @BANCO AND NUMERO_CHEQUE = @NUMERO_CHEQUE", cnn)
                cmd.Parameters.AddWithValue("@BANCO", If(banco, String.Empty))
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", If(numero_cheque, String.Empty))
                ' Only the first row is read; the reader is closed when the connection is disposed
                ' on leaving the Using blocks.
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If dr.Item(0) IsNot DBNull.Value Then
                        Return CInt(dr.Item(0))
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Using
        End Using

    End Function
    ''' <summary>
    ''' Same lookup as SELECT_REGISTRO_ASIENTO_TESORERIA2 but returns NUMERO_LOCAL, a TINYINT column
    ''' that always fits in a Short; 0 when nothing matches.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL_ASIENTO_TESORERIA2(ByVal banco As String, ByVal numero_cheque As String) As Short

        Using cnn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO_LOCAL FROM ASIENTOS_TESORERIA_CHEQUES_PROPIOS" &
                                                        " WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND BANCO = @BANCO AND NUMERO_CHEQUE = @NUMERO_CHEQUE", cnn)
                cmd.Parameters.AddWithValue("@BANCO", If(banco, String.Empty))
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", If(numero_cheque, String.Empty))
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If dr.Item(0) IsNot DBNull.Value Then
                        Return CShort(dr.Item(0))
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Using
        End Using

    End Function
End Class
