' Stores, deletes and counts the account lines of treasury journal entries in
' DIARIO_TESORERIA_IMPUTACIONES, each keyed by the shared REGISTRO_CUIT value together with
' NUMERO_LOCAL, REGISTRO and RENGLON. CREATE, INSERT and DELETE run on the connection and
' transaction the caller passes in, so their changes commit or roll back with the caller's other
' statements. The count function opens its own short-lived connection instead and sees only
' committed data. The SQL constant reads lines back joined to their entry header and their
' account.
Imports System.Data.SqlClient
Imports TelvoRo.DataSetASIENTOS_TESORERIA

Public Class oDIARIO_TESORERIA_IMPUTACIONES

    ''' <summary>
    ''' Both joins are inner, so a line is listed only when its header row in DIARIO_TESORERIA and
    ''' its account CODIGO in TABLA_CUENTAS_TESORERIA both exist for the same REGISTRO_CUIT. The
    ''' header DESCRIPCION is selected twice, once under its own name and once aliased
    ''' DESCRIPCION_ASIENTO, so a reader can tell it apart from the line's own DESCRIPCION column
    ''' that comes in through the star.
    ''' </summary>
    Public Const SQL As String = "SELECT DIARIO_TESORERIA_IMPUTACIONES.*," & _
                           " DIARIO_TESORERIA.DESCRIPCION," & _
                           " DIARIO_TESORERIA.FECHA," & _
                           " DIARIO_TESORERIA.COMPROBANTE_TIPO," & _
                           " DIARIO_TESORERIA.COMPROBANTE_LETRA," & _
                           " DIARIO_TESORERIA.COMPROBANTE_NUMERO1," & _
                           " DIARIO_TESORERIA.COMPROBANTE_NUMERO2," & _
                           " DIARIO_TESORERIA.NOMBRE," & _
                           " DIARIO_TESORERIA.DESCRIPCION AS DESCRIPCION_ASIENTO" & _
                           " FROM DIARIO_TESORERIA_IMPUTACIONES" & _
                           " INNER JOIN DIARIO_TESORERIA ON DIARIO_TESORERIA.REGISTRO_CUIT = DIARIO_TESORERIA_IMPUTACIONES.REGISTRO_CUIT" & _
                           " AND DIARIO_TESORERIA.NUMERO_LOCAL = DIARIO_TESORERIA_IMPUTACIONES.NUMERO_LOCAL" & _
                           " AND DIARIO_TESORERIA.REGISTRO = DIARIO_TESORERIA_IMPUTACIONES.REGISTRO" & _
                           " INNER JOIN TABLA_CUENTAS_TESORERIA ON TABLA_CUENTAS_TESORERIA.REGISTRO_CUIT = DIARIO_TESORERIA_IMPUTACIONES.REGISTRO_CUIT" & _
                           " AND TABLA_CUENTAS_TESORERIA.CODIGO = DIARIO_TESORERIA_IMPUTACIONES.CODIGO"

    ''' <summary>
    ''' Each line is identified by its entry key plus RENGLON, so RENGLON must be unique within one
    ''' entry. SQL Server makes primary key columns NOT NULL, so RENGLON cannot be null even though
    ''' its declaration leaves that unsaid.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)

        Dim sentencia As String
        sentencia = "CREATE TABLE DIARIO_TESORERIA_IMPUTACIONES (" & _
              "REGISTRO_CUIT INTEGER NOT NULL, " & _
              "NUMERO_LOCAL TINYINT NOT NULL, " & _
              "REGISTRO INTEGER NOT NULL, " & _
              "RENGLON SMALLINT, " & _
              "CODIGO SMALLINT, " & _
              "DESCRIPCION NVARCHAR(60), " & _
              "ESTADO_CONCILIACION TINYINT, " & _
              "DETALLE NVARCHAR(160), " & _
              "IMPORTE_DEBE MONEY, " & _
              "IMPORTE_HABER MONEY, " & _
              "TIPO_CAMBIO MONEY, " & _
              "CONSTRAINT PK_DIARIO_TESORERIA_IMPUTACIONES PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON))"

        Using cmd As New SqlCommand(sentencia, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

#Region "TRANSACCIONALES"

    ''' <summary>
    ''' The entry key comes from the arguments and from REGISTRO_CUIT, not from the rows, so every
    ''' row in the table is written under the same entry. Row field CODIGO_CUENTA goes to column
    ''' CODIGO and DESCRIPCION_CUENTA goes to DESCRIPCION. An empty table inserts nothing. Two rows
    ''' with the same RENGLON make the second insert fail with a primary key violation, and the
    ''' transaction is left for the caller to roll back.
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction,
                          ByVal numero_local As Byte,
                          ByVal registro As Integer,
                          ByVal dtDIARIO_TESORERIA_IMPUTACIONES As ASIENTOS_TESORERIA_IMPUTACIONESDataTable)

        For Each drDIARIO_TESORERIA_IMPUTACIONES As ASIENTOS_TESORERIA_IMPUTACIONESRow In dtDIARIO_TESORERIA_IMPUTACIONES

            Dim sentencia As String
            sentencia = "INSERT INTO DIARIO_TESORERIA_IMPUTACIONES (" &
                       "REGISTRO_CUIT, " &
                       "NUMERO_LOCAL, " &
                       "REGISTRO, " &
                       "RENGLON, " &
                       "CODIGO, " &
                       "DESCRIPCION, " &
                       "ESTADO_CONCILIACION, " &
                       "DETALLE, " &
                       "IMPORTE_DEBE, " &
                       "IMPORTE_HABER, " &
                       "TIPO_CAMBIO" &
                       ") VALUES (" &
                       "@REGISTRO_CUIT, " &
                       "@NUMERO_LOCAL, " &
                       "@REGISTRO, " &
                       "@RENGLON, " &
                       "@CODIGO, " &
                       "@DESCRIPCION, " &
                       "@ESTADO_CONCILIACION, " &
                       "@DETALLE, " &
                       "@IMPORTE_DEBE, " &
                       "@IMPORTE_HABER, " &
                       "@TIPO_CAMBIO)"

            ' A fresh command is built for each row. The statement text is the same every time;
            ' only the parameter values change.
            Using cmd As New SqlCommand(sentencia, trs.Connection, trs)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", drDIARIO_TESORERIA_IMPUTACIONES.RENGLON)
                cmd.Parameters.AddWithValue("@CODIGO", drDIARIO_TESORERIA_IMPUTACIONES.CODIGO_CUENTA)
                cmd.Parameters.AddWithValue("@DESCRIPCION", drDIARIO_TESORERIA_IMPUTACIONES.DESCRIPCION_CUENTA)
                cmd.Parameters.AddWithValue("@ESTADO_CONCILIACION", drDIARIO_TESORERIA_IMPUTACIONES.ESTADO_CONCILIACION)
                cmd.Parameters.AddWithValue("@DETALLE", drDIARIO_TESORERIA_IMPUTACIONES.DETALLE)
                cmd.Parameters.AddWithValue("@IMPORTE_DEBE", drDIARIO_TESORERIA_IMPUTACIONES.IMPORTE_DEBE)
                cmd.Parameters.AddWithValue("@IMPORTE_HABER", drDIARIO_TESORERIA_IMPUTACIONES.IMPORTE_HABER)
                cmd.Parameters.AddWithValue("@TIPO_CAMBIO", drDIARIO_TESORERIA_IMPUTACIONES.TIPO_CAMBIO)
                cmd.ExecuteNonQuery()

            End Using

        Next

    End Sub

    ''' <summary>
    ''' Removes every line of one entry, identified by numero_local and registro under the current
    ''' REGISTRO_CUIT. Matching no rows is not an error, so it can run before INSERT even for a new
    ''' entry. The three numbers are converted to text with CType and written into the statement.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction,
                             ByVal numero_local As Byte,
                             ByVal registro As Integer)

        Using cmd As New SqlCommand("DELETE FROM DIARIO_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = " & CType(REGISTRO_CUIT, String) &
                                    " AND NUMERO_LOCAL = " & CType(numero_local, String) & " AND REGISTRO = " & CType(registro, String), trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region "AUXILIARES"

    ''' <summary>
    ''' Counts lines from every entry that use account codigo under the current REGISTRO_CUIT.
    ''' COUNT(*) always returns one row, so the result is 0 rather than null when no line matches.
    ''' </summary>
    Public Shared Function SELECT_IMPUTACIONES_COUNT_CODIGO_CUENTA(ByVal codigo As Integer) As Integer
        Dim cantidad As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM DIARIO_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo, cnn)
                cantidad = Convert.ToInt32(cmd.ExecuteScalar())
            End Using

            Return cantidad
        End Using

    End Function

#End Region

End Class
