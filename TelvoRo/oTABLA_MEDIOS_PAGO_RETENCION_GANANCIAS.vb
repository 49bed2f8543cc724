' Keeps one row of Ganancias withholding settings per CODIGO for each REGISTRO_CUIT: a percentage,
' a non-taxable amount, a regime code, a concept text and an always-withhold flag. The table is
' keyed by (REGISTRO_CUIT, CODIGO), and every statement below filters on or writes
' mDB.REGISTRO_CUIT, so whatever value mDB holds at call time decides which set of rows is read or
' changed. Table creation and row writes run on the caller's SqlTransaction, so the caller decides
' when they are committed or rolled back. Every read opens its own connection from
' mDB.CADENA_CONEXION_SQLSERVER and does not join that transaction. Audit columns are stamped from
' Date.Now and mDB.USUARIO.
Imports System.Data.SqlClient

Public Class oTABLA_MEDIOS_PAGO_RETENCION_GANANCIAS

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' The composite primary key lets the same CODIGO appear once under each REGISTRO_CUIT.
        ' Inserting a pair that already exists fails with a key violation. Running this statement
        ' when the table already exists also fails.
        Dim sql As String = "CREATE TABLE TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS (REGISTRO_CUIT INT NOT NULL, CODIGO SMALLINT NOT NULL, PORCENTAJE MONEY, IMPORTE_NO_IMPONIBLE MONEY, CODIGO_REGIMEN INT, CONCEPTO_RETENCION NVARCHAR(128), RETENER_SIEMPRE BIT, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        Using CMD As New SqlCommand(sql, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal codigo As Short, ByVal porcentaje As Decimal, ByVal importe_no_imponible As Decimal, ByVal codigo_regimen As Integer, ByVal concepto_retencion As String, ByVal retener_siempre As Boolean)

        ' REGISTRO_CUIT comes from mDB rather than from a parameter. F_MODI is left NULL here and
        ' is only set by UPDATE.
        Using CMD As New SqlCommand("INSERT INTO TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS (REGISTRO_CUIT, CODIGO, PORCENTAJE, IMPORTE_NO_IMPONIBLE, CODIGO_REGIMEN, CONCEPTO_RETENCION, RETENER_SIEMPRE, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @CODIGO, @PORCENTAJE, @IMPORTE_NO_IMPONIBLE, @CODIGO_REGIMEN, @CONCEPTO_RETENCION, @RETENER_SIEMPRE, @F_ALTA, @USUARIO)", trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@CODIGO", codigo)
            CMD.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            CMD.Parameters.AddWithValue("@IMPORTE_NO_IMPONIBLE", importe_no_imponible)
            CMD.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
            CMD.Parameters.AddWithValue("@CONCEPTO_RETENCION", concepto_retencion)
            CMD.Parameters.AddWithValue("@RETENER_SIEMPRE", retener_siempre)
            ' Date.Now is the local clock of the machine running this code, not the SQL Server
            ' clock.
            CMD.Parameters.AddWithValue("@F_ALTA", Date.Now)
            CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            CMD.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal codigo As Short, ByVal porcentaje As Decimal, ByVal importe_no_imponible As Decimal, ByVal codigo_regimen As Integer, ByVal concepto_retencion As String, ByVal retener_siempre As Boolean)

        ' Both key values are written into the SQL text. CInt turns the Short into plain digits,
        ' so codigo 5 under REGISTRO_CUIT 30 gives "WHERE REGISTRO_CUIT = 30 AND CODIGO = 5". If
        ' no row matches, nothing changes and no error is raised.
        Using CMD As New SqlCommand("UPDATE TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS SET PORCENTAJE = @PORCENTAJE, IMPORTE_NO_IMPONIBLE = @IMPORTE_NO_IMPONIBLE, CODIGO_REGIMEN = @CODIGO_REGIMEN, CONCEPTO_RETENCION = @CONCEPTO_RETENCION, RETENER_SIEMPRE = @RETENER_SIEMPRE, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), trs.Connection, trs)
            CMD.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            CMD.Parameters.AddWithValue("@IMPORTE_NO_IMPONIBLE", importe_no_imponible)
            CMD.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
            CMD.Parameters.AddWithValue("@CONCEPTO_RETENCION", concepto_retencion)
            CMD.Parameters.AddWithValue("@RETENER_SIEMPRE", retener_siempre)
            ' F_ALTA is not touched, and USUARIO is overwritten, so after an update it names the
            ' last writer rather than the creator.
            CMD.Parameters.AddWithValue("@F_MODI", Date.Now)
            CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            CMD.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal codigo As Short)

        ' Deleting a CODIGO that does not exist affects zero rows and raises no error.
        Using CMD As New SqlCommand("DELETE FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Function EXISTE(ByVal codigo As Short) As Boolean

        ' This connection is separate from any SqlTransaction passed to the write methods.
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim sql As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO =  " & CInt(codigo)
            Using CMD As New SqlCommand(sql, CN)
                ' COUNT(*) always returns exactly one value, which is 0 when nothing matches, so
                ' the result is True only when the row exists.
                If CInt(CMD.ExecuteScalar) > 0 Then Return True Else Return False
            End Using
        End Using

    End Function

    Public Shared Function SELECT_PORCENTAJE(ByVal codigo As Short) As Decimal
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT PORCENTAJE FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                ' When no row matches, the result is 0, so a missing CODIGO cannot be told apart
                ' from a stored zero percentage.
                If DR.Read Then SELECT_PORCENTAJE = DR(0) Else SELECT_PORCENTAJE = 0
                DR.Close()
            End Using
        End Using
    End Function

    Public Shared Function SELECT_IMPORTE_NO_IMPONIBLE(ByVal codigo As Short) As Decimal
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT IMPORTE_NO_IMPONIBLE FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                ' A missing CODIGO likewise yields 0, the same as a stored zero amount.
                If DR.Read Then SELECT_IMPORTE_NO_IMPONIBLE = DR(0) Else SELECT_IMPORTE_NO_IMPONIBLE = 0
                DR.Close()
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CODIGO_REGIMEN(ByVal codigo As Short) As Integer
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT CODIGO_REGIMEN FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                ' ExecuteScalar returns Nothing when no row matches, and CInt(Nothing) is 0, so an
                ' unknown CODIGO reads as regime 0.
                Return CInt(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CONCEPTO_RETENCION(ByVal codigo As Short) As String
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            ' ISNULL turns a stored NULL into an empty string, and the Else branch returns an
            ' empty string when there is no row, so both cases look the same to the caller.
            Using CMD As New SqlCommand("SELECT ISNULL(CONCEPTO_RETENCION, '') FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo), CN)
                Dim DR As SqlDataReader = CMD.ExecuteReader
                If DR.Read Then Return DR(0).ToString Else Return ""
            End Using
        End Using
    End Function

    Public Shared Function SELECT_RETENER_SIEMPRE(ByVal codigo As Short) As Boolean
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim sql As String = "SELECT RETENER_SIEMPRE FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & CInt(codigo)
            Using CMD As New SqlCommand(sql, CN)
                ' With no matching row, ExecuteScalar gives Nothing and CBool(Nothing) is False.
                Return CBool(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function COUNT() As Integer
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            ' Only rows of the current REGISTRO_CUIT are counted, not the whole table.
            Dim sql As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT"
            Using CMD As New SqlCommand(sql, CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Return CInt(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function EXISTE_CODIGO_REGIMEN(ByVal codigo_regimen As Integer) As Boolean
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            ' CODIGO_REGIMEN is not part of the key, so several CODIGO rows may share one regime;
            ' any count above zero yields True.
            Dim sql As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_REGIMEN = @CODIGO_REGIMEN"
            Using CMD As New SqlCommand(sql, CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
                Return CInt(CMD.ExecuteScalar) > 0
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CODIGO(ByVal codigo_regimen As Integer) As Short
        Using CN As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT CODIGO FROM TABLA_MEDIOS_PAGO_RETENCION_GANANCIAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_REGIMEN = @CODIGO_REGIMEN", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
                ' ExecuteScalar takes the first column of the first row. If several rows share the
                ' regime, the query has no ORDER BY, so which CODIGO comes back is not fixed. With
                ' no match, CShort(Nothing) returns 0.
                Return CShort(CMD.ExecuteScalar)
            End Using
        End Using
    End Function

End Class
