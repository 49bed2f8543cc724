' Stores, per REGISTRO_CUIT, the VAT withholding settings attached to each payment-method code: a
' percentage, a regime code and description, and two flags. Writes (CREATE, INSERT, UPDATE,
' DELETE) run on the connection and transaction the caller passes in, so they commit or roll back
' with the caller's other work. Reads open their own connection from
' CADENA_CONEXION_SQLSERVER(Integer.MinValue) and are not part of that transaction. Every
' statement filters or fills rows by REGISTRO_CUIT, so one database can hold independent settings
' per REGISTRO_CUIT value.
Imports System.Data.SqlClient
Public Class oTABLA_MEDIOS_PAGO_RETENCION_IVA

    ''' <summary>
    ''' The composite primary key allows one row per CODIGO within each REGISTRO_CUIT. Running this
    ''' twice fails because the table already exists.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)

        Dim sql As String = "CREATE TABLE TABLA_MEDIOS_PAGO_RETENCION_IVA (REGISTRO_CUIT INT NOT NULL, CODIGO SMALLINT NOT NULL, PORCENTAJE MONEY, CODIGO_REGIMEN INT, DESCRIPCION_REGIMEN NVARCHAR(128), RETENER_SIEMPRE BIT, GENERAR_CONSTANCIA BIT, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_MEDIOS_PAGO_RETENCION_IVA PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' A second INSERT with the same codigo under the same REGISTRO_CUIT fails on the primary key.
    ''' GENERAR_CONSTANCIA and F_MODI are not written here, so they stay NULL until UPDATE sets
    ''' them.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlTransaction, codigo As Short, porcentaje As Decimal, codigo_regimen As Integer, descripcion_regimen As String, retener_siempre As Boolean)

        Using cmd As New SqlCommand("INSERT INTO TABLA_MEDIOS_PAGO_RETENCION_IVA (REGISTRO_CUIT, CODIGO, PORCENTAJE, CODIGO_REGIMEN, DESCRIPCION_REGIMEN, RETENER_SIEMPRE, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @CODIGO, @PORCENTAJE, @CODIGO_REGIMEN, @DESCRIPCION_REGIMEN, @RETENER_SIEMPRE, @F_ALTA, @USUARIO)", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
            cmd.Parameters.AddWithValue("@DESCRIPCION_REGIMEN", descripcion_regimen)
            cmd.Parameters.AddWithValue("@RETENER_SIEMPRE", retener_siempre)
            ' F_ALTA comes from the client machine's clock, not from the database server.
            cmd.Parameters.AddWithValue("@F_ALTA", DateTime.Now())
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Overwrites every editable column of one row, including GENERAR_CONSTANCIA. If no row matches
    ''' REGISTRO_CUIT and codigo, no row changes and no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlTransaction, codigo As Short, porcentaje As Decimal, codigo_regimen As Integer, concepto_retencion As String, retener_siempre As Boolean, generar_constancia As Boolean)

        Using cmd As New SqlCommand("UPDATE TABLA_MEDIOS_PAGO_RETENCION_IVA SET PORCENTAJE = @PORCENTAJE, CODIGO_REGIMEN = @CODIGO_REGIMEN, DESCRIPCION_REGIMEN = @DESCRIPCION_REGIMEN, RETENER_SIEMPRE = @RETENER_SIEMPRE, GENERAR_CONSTANCIA = @GENERAR_CONSTANCIA, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
            ' The concepto_retencion argument is what ends up stored in DESCRIPCION_REGIMEN.
            cmd.Parameters.AddWithValue("@DESCRIPCION_REGIMEN", concepto_retencion)
            cmd.Parameters.AddWithValue("@RETENER_SIEMPRE", retener_siempre)
            cmd.Parameters.AddWithValue("@GENERAR_CONSTANCIA", generar_constancia)
            cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now())
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Deleting a codigo that has no row affects nothing and does not raise an error.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, codigo As Short)

        Using cmd As New SqlCommand("DELETE FROM TABLA_MEDIOS_PAGO_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' The primary key limits the count to 0 or 1, so the result is True exactly when that code has
    ''' a row.
    ''' </summary>
    Public Shared Function EXISTE(codigo As Short) As Boolean

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Dim sql As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using cmd As New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' A missing row returns 0, so a caller cannot tell a missing code from a stored zero
    ''' percentage without calling EXISTE.
    ''' </summary>
    Public Shared Function SELECT_PORCENTAJE(codigo As Short) As Decimal

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT PORCENTAJE FROM TABLA_MEDIOS_PAGO_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim DR As SqlDataReader = cmd.ExecuteReader
                If DR.Read() Then
                    SELECT_PORCENTAJE = CDec(DR.Item(0))
                Else
                    SELECT_PORCENTAJE = 0
                End If
                DR.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' ExecuteScalar returns Nothing when no row matches, and CInt(Nothing) gives 0, so a missing
    ''' code reads as regime 0.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_REGIMEN(codigo As Short) As Integer

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_REGIMEN FROM TABLA_MEDIOS_PAGO_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using

    End Function

    ''' <summary>
    ''' A missing row returns "", and a NULL description also becomes "" because DBNull.ToString
    ''' returns an empty string.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION_REGIMEN(codigo As Short) As String

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION_REGIMEN FROM TABLA_MEDIOS_PAGO_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim DR As SqlDataReader = cmd.ExecuteReader
                If DR.Read() Then
                    Return DR.Item(0).ToString()
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' With no matching row ExecuteScalar returns Nothing, and CBool(Nothing) is False.
    ''' </summary>
    Public Shared Function SELECT_RETENER_SIEMPRE(codigo As Short) As Boolean

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Dim sql As String = "SELECT RETENER_SIEMPRE FROM TABLA_MEDIOS_PAGO_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using cmd As New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Return CBool(cmd.ExecuteScalar())
            End Using

        End Using

    End Function

    Public Shared Function SELECT_GENERAR_CONSTANICA(codigo As Short) As Boolean

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Dim sql As String = "SELECT GENERAR_CONSTANCIA FROM TABLA_MEDIOS_PAGO_RETENCION_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using cmd As New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                ' Rows created by INSERT hold NULL here until they are updated. AndAlso skips
                ' CBool when the value is DBNull, so a NULL reads as False. A missing row gives
                ' Nothing, which IsDBNull reports as False, and CBool(Nothing) then also yields
                ' False.
                Dim valor As Object = cmd.ExecuteScalar()
                Return Not IsDBNull(valor) AndAlso CBool(valor)
            End Using

        End Using

    End Function

End Class
