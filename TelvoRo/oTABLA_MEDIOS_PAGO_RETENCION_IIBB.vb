' Keeps one row of Ingresos Brutos withholding settings per CODIGO for each REGISTRO_CUIT: a
' jurisdiction code, a REAL percentage, a minimum withholding, a text regime code and an
' always-withhold flag. It follows the same scheme as the Ganancias table. Writes run on the
' caller's SqlTransaction, reads open their own connection from mDB, and every keyed statement is
' limited to mDB.REGISTRO_CUIT. Percentage is the only column the insert can store as NULL, and
' the percentage reader maps NULL back to 0.
Imports System.Data.SqlClient

Public Class oTABLA_MEDIOS_PAGO_RETENCION_IIBB

    ''' <summary>
    ''' Unlike every query in the methods below, this text has no REGISTRO_CUIT filter, so running
    ''' it returns the rows of every REGISTRO_CUIT. Being a Public Shared field, it can be
    ''' reassigned from anywhere.
    ''' </summary>
    Public Shared SQL As String = "SELECT * FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB"

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' The vbCrLf breaks only lay out the text and make no difference to SQL Server. PORCENTAJE
        ' is REAL, a single-precision float, so a value such as 0.1 is stored approximately,
        ' unlike the MONEY percentage of the Ganancias table. CODIGO_REGIMEN here is NVARCHAR(10),
        ' not INT.
        Dim sql As String = "CREATE TABLE TABLA_MEDIOS_PAGO_RETENCION_IIBB (" & vbCrLf &
                            "                           REGISTRO_CUIT INT NOT NULL, " & vbCrLf &
                            "                           CODIGO SMALLINT NOT NULL, " & vbCrLf &
                            "                           CODIGO_JURISDICCION SMALLINT, " & vbCrLf &
                            "                           PORCENTAJE REAL, " & vbCrLf &
                            "                           RETENCION_MINIMA MONEY, " & vbCrLf &
                            "                           CODIGO_REGIMEN NVARCHAR(10), " & vbCrLf &
                            "                           RETENER_SIEMPRE BIT, " & vbCrLf &
                            "                           F_ALTA DATETIME, " & vbCrLf &
                            "                           F_MODI DATETIME, " & vbCrLf &
                            "                           USUARIO NVARCHAR(30), " & vbCrLf &
                            "                           CONSTRAINT PK_TABLA_MEDIOS_PAGO_RETENCION_IIBB PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        Using CMD As New SqlCommand(sql, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                             ByVal codigo As Short,
                             ByVal codigo_jurisdiccion As Short,
                             ByVal porcentaje As Decimal,
                             ByVal importe_minimo As Decimal,
                             ByVal codigo_regimen As String,
                             ByVal retener_siempre As Boolean)

        ' The importe_minimo argument is written to the RETENCION_MINIMA column. F_MODI stays
        ' NULL.
        Using CMD As New SqlCommand("INSERT INTO TABLA_MEDIOS_PAGO_RETENCION_IIBB (REGISTRO_CUIT, CODIGO, CODIGO_JURISDICCION, PORCENTAJE, RETENCION_MINIMA, CODIGO_REGIMEN, RETENER_SIEMPRE, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @CODIGO, @CODIGO_JURISDICCION, @PORCENTAJE, @RETENCION_MINIMA, @CODIGO_REGIMEN, @RETENER_SIEMPRE, @F_ALTA, @USUARIO)", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@CODIGO", codigo)
            CMD.Parameters.AddWithValue("@CODIGO_JURISDICCION", codigo_jurisdiccion)
            ' Decimal.MinValue is used as a marker for no percentage and is stored as NULL. Any
            ' other value, including 0, is stored as given.
            If porcentaje <> Decimal.MinValue Then CMD.Parameters.AddWithValue("@PORCENTAJE", porcentaje) Else CMD.Parameters.AddWithValue("@PORCENTAJE", DBNull.Value)
            CMD.Parameters.AddWithValue("@RETENCION_MINIMA", importe_minimo)
            CMD.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
            CMD.Parameters.AddWithValue("@RETENER_SIEMPRE", retener_siempre)
            CMD.Parameters.AddWithValue("@F_ALTA", Date.Now)
            CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            CMD.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal codigo As Short)

        ' The key values are concatenated into the SQL text, as in the other keyed lookups. A
        ' missing CODIGO deletes nothing and raises no error.
        Using CMD As New SqlCommand("DELETE FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Function EXISTE(ByVal codigo As Short) As Boolean

        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim sql As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO =  " & CInt(codigo)
            Using CMD As New SqlCommand(sql, CN)
                ' COUNT(*) always returns one value, which is 0 when the CODIGO is absent.
                If CInt(CMD.ExecuteScalar) > 0 Then Return True Else Return False
            End Using
        End Using

    End Function

    Public Shared Function SELECT_PORCENTAJE(ByVal codigo As Short) As Decimal
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT PORCENTAJE FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                ' Both a missing row and a NULL percentage, such as one inserted with
                ' Decimal.MinValue, yield 0. The REAL value arrives as a Single and is converted
                ' to Decimal on assignment.
                If DR.Read AndAlso Not DR.IsDBNull(0) Then SELECT_PORCENTAJE = DR(0) Else SELECT_PORCENTAJE = 0
                DR.Close()
            End Using
        End Using
    End Function

    Public Shared Function SELECT_RETENER_SIEMPRE(ByVal codigo As Short) As Boolean
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT RETENER_SIEMPRE FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                ' With no matching row, CBool(Nothing) gives False.
                Return CBool(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CODIGO_JURISDICCION(ByVal codigo As Short) As Short
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT CODIGO_JURISDICCION FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                ' An unknown CODIGO reads as jurisdiction 0, because CShort(Nothing) is 0.
                Return CShort(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function SELECT_RETENCION_MINIMA(ByVal codigo As Short) As Decimal
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT RETENCION_MINIMA FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                ' A missing row yields 0, which matches a stored zero minimum.
                If DR.Read Then SELECT_RETENCION_MINIMA = DR(0) Else SELECT_RETENCION_MINIMA = 0
                DR.Close()
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CODIGO_REGIMEN(ByVal codigo As Short) As String
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT CODIGO_REGIMEN FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                ' Convert.ToString returns an empty string for both Nothing, when there is no row,
                ' and DBNull, when the column is NULL.
                Return Convert.ToString(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CODIGO(ByVal codigo_regimen As String) As Short
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            ' The regime code is passed as a parameter, so its text is matched as given.
            ' CODIGO_REGIMEN is not unique, and without an ORDER BY the CODIGO returned for a
            ' shared regime is not fixed. With no match, the result is 0.
            Using CMD As New SqlCommand("SELECT CODIGO FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_REGIMEN = @CODIGO_REGIMEN", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
                Return CShort(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function EXISTE_CODIGO_REGIMEN(ByVal codigo_regimen As String) As Boolean
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim sql As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO_RETENCION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_REGIMEN = @CODIGO_REGIMEN"
            Using CMD As New SqlCommand(sql, CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
                ' True when at least one row of the current REGISTRO_CUIT uses this regime code.
                Return CInt(CMD.ExecuteScalar) > 0
            End Using
        End Using
    End Function

End Class
