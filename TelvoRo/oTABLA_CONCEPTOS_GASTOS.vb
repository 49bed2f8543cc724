' Stores and reads expense concepts in TABLA_CONCEPTOS_GASTOS on SQL Server, with one row for each
' REGISTRO_CUIT and code. CREATE, INSERT, UPDATE and DELETE_ALL run on the caller's transaction,
' so they commit or roll back together. DELETE, EXISTE and the SELECT_ helpers each open and close
' their own connection. Every statement except CREATE and the SQL listing constant filters on, or
' fills in, the REGISTRO_CUIT value in scope. An optional cost account is Integer.MinValue in code
' and NULL in the table, and the methods convert between the two both ways.
Imports System.Data.SqlClient

Public Class oTABLA_CONCEPTOS_GASTOS
    ''' <summary>
    ''' This is the listing and search query. The LEFT JOINs keep concepts whose rate type or cost
    ''' account is NULL or has no match; the joined columns then come back NULL. The cost account is
    ''' matched on REGISTRO_CUIT and its REGISTRO, not its CODIGO. TEXTO_BUSCAR joins code and
    ''' description: LTRIM strips any leading spaces from the text code, so code 15
    ''' with description Fletes gives "15 Fletes". A NULL DESCRIPCION makes TEXTO_BUSCAR NULL.
    ''' </summary>
    Public Const SQL As String = "SELECT TABLA_CONCEPTOS_GASTOS.*, " + _
                                    "LTRIM(TABLA_CONCEPTOS_GASTOS.CODIGO) + ' ' + TABLA_CONCEPTOS_GASTOS.DESCRIPCION AS TEXTO_BUSCAR, " + _
                                    "TABLA_CUENTAS_COSTOS.CODIGO AS CODIGO_CUENTAS_COSTOS, " + _
                                    "TABLA_CUENTAS_COSTOS.DESCRIPCION AS DESCRIPCION_CUENTA_COSTO, " + _
                                    "TIPOS_PORCENTAJE_IVA.DESCRIPCION AS DESCRIPCION_TIPO_PORCENTAJE_IVA " + _
                                    "FROM TABLA_CONCEPTOS_GASTOS " + _
                                    "LEFT JOIN TIPOS_PORCENTAJE_IVA ON TIPOS_PORCENTAJE_IVA.TIPO = TABLA_CONCEPTOS_GASTOS.TIPO_PORCENTAJE_IVA " + _
                                    "LEFT JOIN TABLA_CUENTAS_COSTOS ON TABLA_CUENTAS_COSTOS.REGISTRO_CUIT = TABLA_CONCEPTOS_GASTOS.REGISTRO_CUIT AND TABLA_CUENTAS_COSTOS.REGISTRO = TABLA_CONCEPTOS_GASTOS.REGISTRO_CUENTA_COSTO"

    ''' <summary>
    ''' The primary key is REGISTRO_CUIT plus CODIGO, so the same code may appear once under each
    ''' REGISTRO_CUIT. F_ALTA, F_MODI and USUARIO have no defaults; INSERT and UPDATE fill them.
    ''' Running this when the table already exists makes SQL Server raise an error.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)
        Dim SQL As String

        SQL = "CREATE TABLE TABLA_CONCEPTOS_GASTOS (" + _
              "REGISTRO_CUIT INTEGER NOT NULL, " + _
              "CODIGO NVARCHAR(12) NOT NULL, " + _
              "DESCRIPCION NVARCHAR(255), " + _
              "UNIDAD_MEDIDA NVARCHAR(30), " + _
              "TIPO_PORCENTAJE_IVA TINYINT, " + _
              "TIPO_CREDITO_FISCAL_IVA SMALLINT, " + _
              "CODIGO_IMPUTACION NVARCHAR(14), " + _
              "REGISTRO_CUENTA_COSTO INT, " + _
              "F_ALTA DATETIME, " + _
              "F_MODI DATETIME, " + _
              "USUARIO NVARCHAR(30), " + _
              "CONSTRAINT PK_TABLA_CONCEPTOS_GASTOS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"
        Using CMD As New SqlCommand(SQL, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Adds one concept for the current REGISTRO_CUIT. It stamps F_ALTA with the local clock and
    ''' USUARIO from scope, and leaves F_MODI NULL. If the code already exists under that
    ''' REGISTRO_CUIT, the primary key rejects the row and the command throws, so EXISTE can be
    ''' asked first.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlTransaction, _
                             codigo As String, _
                             descripcion As String, _
                             unidad_medida As String, _
                             tipo_porcentaje_iva As Byte, _
                             tipo_credito_fiscal_iva As Int16, _
                             codigo_imputacion As String, _
                             registro_cuentas_costos As Integer)
        Dim SQL As String

        SQL = "INSERT INTO TABLA_CONCEPTOS_GASTOS " + _
              "(REGISTRO_CUIT, CODIGO, DESCRIPCION, " + _
              "UNIDAD_MEDIDA, TIPO_PORCENTAJE_IVA, TIPO_CREDITO_FISCAL_IVA, " + _
              "CODIGO_IMPUTACION, REGISTRO_CUENTA_COSTO, F_ALTA, USUARIO) VALUES " + _
              "(@REGISTRO_CUIT, @CODIGO, @DESCRIPCION, " + _
              "@UNIDAD_MEDIDA, @TIPO_PORCENTAJE_IVA, @TIPO_CREDITO_FISCAL_IVA, " + _
              "@CODIGO_IMPUTACION, @REGISTRO_CUENTA_COSTO, @F_ALTA, @USUARIO)"
        Using CMD As New SqlCommand(SQL, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("@CODIGO", codigo)
            CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            CMD.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
            CMD.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", tipo_porcentaje_iva)
            CMD.Parameters.AddWithValue("@TIPO_CREDITO_FISCAL_IVA", tipo_credito_fiscal_iva)
            CMD.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            ' Integer.MinValue means no cost account and is stored as NULL. For example, 42 is
            ' stored as 42, while Integer.MinValue becomes NULL and later gives NULL account
            ' columns through the LEFT JOIN in SQL.
            If registro_cuentas_costos <> Integer.MinValue Then
                CMD.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", registro_cuentas_costos)
            Else
                CMD.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
            CMD.Parameters.AddWithValue("@USUARIO", USUARIO)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Rewrites every column except the key and F_ALTA for the row found by code, and sets F_MODI
    ''' to now. A code with no row updates nothing and raises no error, because the affected-row
    ''' count from ExecuteNonQuery is not checked.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlTransaction, _
                             codigo As String, _
                             descripcion As String, _
                             unidad_medida As String, _
                             tipo_porcentaje_iva As Byte, _
                             tipo_credito_fiscal_iva As Int16, _
                             codigo_imputacion As String, _
                             registro_cuentas_costos As Integer)
        Dim SQL As String

        ' REGISTRO_CUIT goes into the text as its ToString digits, while the code is bound as a
        ' parameter.
        SQL = "UPDATE TABLA_CONCEPTOS_GASTOS " + _
              "SET DESCRIPCION = @DESCRIPCION, " + _
              "UNIDAD_MEDIDA = @UNIDAD_MEDIDA, " + _
              "TIPO_PORCENTAJE_IVA = @TIPO_PORCENTAJE_IVA, " + _
              "TIPO_CREDITO_FISCAL_IVA = @TIPO_CREDITO_FISCAL_IVA, " + _
              "CODIGO_IMPUTACION = @CODIGO_IMPUTACION, " + _
              "REGISTRO_CUENTA_COSTO = @REGISTRO_CUENTA_COSTO, " + _
              "F_MODI = @F_MODI, " + _
              "USUARIO = @USUARIO " + _
              "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
              "AND CODIGO = @CODIGO"
        Using CMD As New SqlCommand(SQL, trs.Connection, trs)
            CMD.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            CMD.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
            CMD.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", tipo_porcentaje_iva)
            CMD.Parameters.AddWithValue("@TIPO_CREDITO_FISCAL_IVA", tipo_credito_fiscal_iva)
            CMD.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            ' This is the same sentinel rule as in INSERT, so clearing the account writes NULL
            ' back.
            If registro_cuentas_costos <> Integer.MinValue Then
                CMD.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", registro_cuentas_costos)
            Else
                CMD.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", DBNull.Value)
            End If
            CMD.Parameters.AddWithValue("@F_MODI", DateTime.Now)
            CMD.Parameters.AddWithValue("@USUARIO", USUARIO)
            ' A Nothing code is sent as an empty string, which matches only a concept whose code
            ' is empty.
            CMD.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Deletes one concept on its own connection, outside any transaction, so the delete takes
    ''' effect at once and no caller rollback can undo it. An unknown code deletes nothing.
    ''' </summary>
    Public Shared Sub DELETE(codigo As String)
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("DELETE FROM TABLA_CONCEPTOS_GASTOS " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = @CODIGO", CN)
                CMD.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
                CMD.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Because REGISTRO_CUIT plus CODIGO is the primary key, COUNT(*) can only be 0 or 1, and 1
    ''' gives True.
    ''' </summary>
    Public Shared Function EXISTE(codigo As String) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT COUNT(*) FROM TABLA_CONCEPTOS_GASTOS " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = @CODIGO", CN)
                CMD.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
                If CInt(CMD.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns an empty string both when no row matches and when DESCRIPCION is NULL, because
    ''' DBNull.ToString yields an empty string. Callers cannot tell these two cases apart.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(codigo As String) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT DESCRIPCION FROM TABLA_CONCEPTOS_GASTOS " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = @CODIGO", CN)
                CMD.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
                Dim READER As SqlDataReader = CMD.ExecuteReader

                If READER.Read Then
                    Return READER(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Casts the stored TINYINT rate type to TiposPorcentajeIvaENUM. Unlike the other lookups, it
    ''' does not test the result of Read. The code must therefore exist and have a non-NULL rate
    ''' type; otherwise READER(0) or the cast throws.
    ''' </summary>
    Public Shared Function SELECT_TIPO_PORCENTAJE_IVA(codigo As String) As mTiposGeneral.TiposPorcentajeIvaENUM
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT TIPO_PORCENTAJE_IVA FROM TABLA_CONCEPTOS_GASTOS " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = @CODIGO", CN)
                CMD.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
                Dim READER As SqlDataReader

                READER = CMD.ExecuteReader
                READER.Read()
                SELECT_TIPO_PORCENTAJE_IVA = CType(READER(0), mTiposGeneral.TiposPorcentajeIvaENUM)
                READER.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Follows the same pattern as SELECT_DESCRIPCION: it returns an empty string for a missing row
    ''' or a NULL UNIDAD_MEDIDA.
    ''' </summary>
    Public Shared Function SELECT_UNIDAD_MEDIDA(codigo As String) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT UNIDAD_MEDIDA FROM TABLA_CONCEPTOS_GASTOS " + _
                                        "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString + " " + _
                                        "AND CODIGO = @CODIGO", CN)
                CMD.Parameters.AddWithValue("@CODIGO", If(codigo, ""))
                Dim READER As SqlDataReader = CMD.ExecuteReader

                If READER.Read Then
                    Return READER(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Binds both REGISTRO_CUIT and the code as parameters. The code is passed exactly as given,
    ''' without the empty-string replacement used above. It returns an empty string for a missing
    ''' row or a NULL value.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_IMPUTACION(codigo As String) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT CODIGO_IMPUTACION FROM TABLA_CONCEPTOS_GASTOS " + _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " + _
                                        "AND CODIGO = @CODIGO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@CODIGO", codigo)
                Dim READER As SqlDataReader = CMD.ExecuteReader

                If READER.Read Then
                    SELECT_CODIGO_IMPUTACION = READER(0).ToString
                Else
                    SELECT_CODIGO_IMPUTACION = ""
                End If
                READER.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Deletes every concept of the current REGISTRO_CUIT inside the caller's transaction, so a
    ''' rollback restores them. Rows under other REGISTRO_CUIT values are untouched.
    ''' </summary>
    Public Shared Sub DELETE_ALL(trs As SqlTransaction)
        Using CMD As New SqlCommand("DELETE FROM TABLA_CONCEPTOS_GASTOS " + _
                                    "WHERE REGISTRO_CUIT = " + REGISTRO_CUIT.ToString, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' This reverses the sentinel used by INSERT and UPDATE. A stored account number is returned as
    ''' is, while a NULL account or a missing concept both give Integer.MinValue. The result can
    ''' therefore go straight back into UPDATE: NULL reads as Integer.MinValue, and UPDATE writes it
    ''' back as NULL.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_CUENTAS_COSTOS(codigo As String) As Integer
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlCommand("SELECT REGISTRO_CUENTA_COSTO FROM TABLA_CONCEPTOS_GASTOS " + _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " + _
                                        "AND CODIGO = @CODIGO", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@CODIGO", codigo)
                Dim READER As SqlDataReader = CMD.ExecuteReader

                If READER.Read Then
                    ' The DBNull test comes first because CInt on DBNull.Value throws
                    ' InvalidCastException.
                    If READER(0) IsNot DBNull.Value Then
                        SELECT_REGISTRO_CUENTAS_COSTOS = CInt(READER(0))
                    Else
                        SELECT_REGISTRO_CUENTAS_COSTOS = Integer.MinValue
                    End If
                Else
                    SELECT_REGISTRO_CUENTAS_COSTOS = Integer.MinValue
                End If
                READER.Close()
            End Using
        End Using
    End Function

End Class
