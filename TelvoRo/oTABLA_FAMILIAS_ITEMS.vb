' Maintains item families in TABLA_FAMILIAS_ITEMS, each identified by REGISTRO_CUIT and an integer
' CODIGO. Each family holds a description, two activity codes, sales and purchase posting account
' codes, an optional cost account reference and the PERCEPCION_5329 flag. Creation, insertion and
' both updates run on the connection of a caller-supplied SqlTransaction, so they commit together
' with the rest of the caller's work. Delete and all lookups open a short-lived connection of
' their own and commit or read immediately. Row-level statements take REGISTRO_CUIT from
' mDB.REGISTRO_CUIT at call time, and the SQL property supplies a read query that no method here
' executes.
Imports System.Data.SqlClient

Public Class oTABLA_FAMILIAS_ITEMS

    ''' <summary>
    ''' Read query returning every family column plus display and lookup columns. It has no WHERE
    ''' clause, so it returns the families of every REGISTRO_CUIT unless a filter is appended.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            ' STR right-aligns CODIGO in ten characters and LTRIM strips that padding, so CODIGO 7
            ' with DESCRIPCION 'TORNILLOS' gives TEXTO_BUSCAR '7 TORNILLOS', while a NULL
            ' DESCRIPCION gives NULL under default concatenation. The LEFT JOIN keeps families
            ' without a cost account, with CODIGO_CUENTA_COSTO then NULL. Each subquery yields
            ' 'code - description' of the matching account, or NULL when none matches.
            SQL = "
            SELECT 
            TABLA_FAMILIAS_ITEMS.*, 
            LTRIM(STR(TABLA_FAMILIAS_ITEMS.CODIGO)) + ' ' + TABLA_FAMILIAS_ITEMS.DESCRIPCION AS TEXTO_BUSCAR, 
            TABLA_CUENTAS_COSTOS.CODIGO AS CODIGO_CUENTA_COSTO, 
            (SELECT CODIGO + ' - ' + DESCRIPCION FROM TABLA_CUENTAS_CONTABLES WHERE REGISTRO_CUIT = TABLA_FAMILIAS_ITEMS.REGISTRO_CUIT AND CODIGO = TABLA_FAMILIAS_ITEMS.CODIGO_IMPUTACION_COMPRAS) AS DESCRIPCION_IMPUTACION_COMPRAS, 
            (SELECT CODIGO + ' - ' + DESCRIPCION FROM TABLA_CUENTAS_CONTABLES WHERE REGISTRO_CUIT = TABLA_FAMILIAS_ITEMS.REGISTRO_CUIT AND CODIGO = TABLA_FAMILIAS_ITEMS.CODIGO_IMPUTACION_VENTAS) AS DESCRIPCION_IMPUTACION_VENTAS 
            FROM 
            TABLA_FAMILIAS_ITEMS 
            LEFT JOIN TABLA_CUENTAS_COSTOS ON TABLA_CUENTAS_COSTOS.REGISTRO_CUIT = TABLA_FAMILIAS_ITEMS.REGISTRO_CUIT AND TABLA_CUENTAS_COSTOS.REGISTRO = TABLA_FAMILIAS_ITEMS.REGISTRO_CUENTA_COSTO
            "
        End Get
    End Property

    ''' <summary>
    ''' The primary key is (REGISTRO_CUIT, CODIGO). REGISTRO_CUIT is declared without NOT NULL, but
    ''' SQL Server makes primary key columns non-nullable anyway. The statement runs inside the
    ''' caller's transaction.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        Dim sql = "CREATE TABLE TABLA_FAMILIAS_ITEMS (REGISTRO_CUIT INT, CODIGO INT NOT NULL, DESCRIPCION NVARCHAR(60), CODIGO_ACTIVIDAD1 NVARCHAR(10), CODIGO_ACTIVIDAD2 NVARCHAR(10), CODIGO_IMPUTACION_VENTAS NVARCHAR(14), CODIGO_IMPUTACION_COMPRAS NVARCHAR(14), REGISTRO_CUENTA_COSTO INT, PERCEPCION_5329 BIT, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_FAMILIAS_ITEMS PRIMARY KEY (REGISTRO_CUIT, CODIGO))"
        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' The caller chooses CODIGO, and a duplicate for the current REGISTRO_CUIT fails on the
    ''' primary key. PERCEPCION_5329 starts False and F_MODI stays NULL.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal codigo As Integer, ByVal descripcion As String, ByVal codigo_actividad1 As String, ByVal codigo_actividad2 As String, ByVal codigo_imputacion_ventas As String, ByVal codigo_imputacion_compras As String, ByVal registro_cuentas_costos As Integer)

        Using cmdl As New SqlCommand("INSERT INTO TABLA_FAMILIAS_ITEMS (REGISTRO_CUIT, CODIGO, DESCRIPCION, CODIGO_ACTIVIDAD1, CODIGO_ACTIVIDAD2, CODIGO_IMPUTACION_VENTAS, CODIGO_IMPUTACION_COMPRAS, REGISTRO_CUENTA_COSTO, PERCEPCION_5329, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @CODIGO, @DESCRIPCION, @CODIGO_ACTIVIDAD1, @CODIGO_ACTIVIDAD2, @CODIGO_IMPUTACION_VENTAS, @CODIGO_IMPUTACION_COMPRAS, @REGISTRO_CUENTA_COSTO, @PERCEPCION_5329, @F_ALTA, @USUARIO)", trs.Connection, trs)
            cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmdl.Parameters.AddWithValue("@CODIGO", codigo)
            cmdl.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmdl.Parameters.AddWithValue("@CODIGO_ACTIVIDAD1", codigo_actividad1)
            cmdl.Parameters.AddWithValue("@CODIGO_ACTIVIDAD2", codigo_actividad2)
            cmdl.Parameters.AddWithValue("@CODIGO_IMPUTACION_VENTAS", codigo_imputacion_ventas)
            cmdl.Parameters.AddWithValue("@CODIGO_IMPUTACION_COMPRAS", codigo_imputacion_compras)
            ' Integer.MinValue means no cost account: it is stored as NULL, which the SQL
            ' property's LEFT JOIN turns into a NULL CODIGO_CUENTA_COSTO.
            If registro_cuentas_costos <> Integer.MinValue Then
                cmdl.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", registro_cuentas_costos)
            Else
                cmdl.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", DBNull.Value)
            End If
            cmdl.Parameters.AddWithValue("@PERCEPCION_5329", False)
            cmdl.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmdl.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmdl.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Rewrites every descriptive and account column. It leaves F_ALTA and PERCEPCION_5329 alone,
    ''' and after insertion the flag changes only through UPDATE_PERCEPCION_5329. A code that does
    ''' not exist affects no row and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal codigo As Integer, ByVal descripcion As String, ByVal codigo_actividad1 As String, ByVal codigo_actividad2 As String, ByVal codigo_imputacion_ventas As String, ByVal codigo_imputacion_compras As String, ByVal registro_cuentas_costos As Integer)

        Using cmdl As New SqlCommand("UPDATE TABLA_FAMILIAS_ITEMS SET DESCRIPCION = @DESCRIPCION, CODIGO_ACTIVIDAD1 = @CODIGO_ACTIVIDAD1, CODIGO_ACTIVIDAD2 = @CODIGO_ACTIVIDAD2, CODIGO_IMPUTACION_VENTAS = @CODIGO_IMPUTACION_VENTAS, CODIGO_IMPUTACION_COMPRAS = @CODIGO_IMPUTACION_COMPRAS, REGISTRO_CUENTA_COSTO = @REGISTRO_CUENTA_COSTO, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmdl.Parameters.AddWithValue("@CODIGO", codigo)
            cmdl.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmdl.Parameters.AddWithValue("@CODIGO_ACTIVIDAD1", codigo_actividad1)
            cmdl.Parameters.AddWithValue("@CODIGO_ACTIVIDAD2", codigo_actividad2)
            cmdl.Parameters.AddWithValue("@CODIGO_IMPUTACION_VENTAS", codigo_imputacion_ventas)
            cmdl.Parameters.AddWithValue("@CODIGO_IMPUTACION_COMPRAS", codigo_imputacion_compras)
            ' Same Integer.MinValue-to-NULL rule as INSERT, so clearing the cost account means
            ' passing Integer.MinValue.
            If registro_cuentas_costos <> Integer.MinValue Then
                cmdl.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", registro_cuentas_costos)
            Else
                cmdl.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", DBNull.Value)
            End If
            cmdl.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmdl.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmdl.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Changes only the flag and the F_MODI and USUARIO audit columns, leaving the values UPDATE
    ''' writes as they are.
    ''' </summary>
    Public Shared Sub UPDATE_PERCEPCION_5329(ByVal trs As SqlTransaction, ByVal codigo As Integer, ByVal percepcion_5329 As Boolean)

        Using cmdl As New SqlCommand("UPDATE TABLA_FAMILIAS_ITEMS SET PERCEPCION_5329 = @PERCEPCION_5329, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmdl.Parameters.AddWithValue("@CODIGO", codigo)
            cmdl.Parameters.AddWithValue("@PERCEPCION_5329", percepcion_5329)
            cmdl.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmdl.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmdl.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Opens its own connection, so the delete commits at once and is not part of any caller
    ''' transaction.
    ''' </summary>
    Public Shared Sub DELETE(ByVal codigo As Integer)

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("DELETE FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                cmdl.ExecuteNonQuery()
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' COUNT(*) over the full primary key, so the result is 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As Integer) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT COUNT(*) FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                If CInt(cmdl.ExecuteScalar()) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Exact match on DESCRIPCION. The table has no unique constraint on that column, so more than
    ''' one family can share a description.
    ''' </summary>
    Public Shared Function EXISTE_DESCRIPCION(ByVal descripcion As String) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT COUNT(*) FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND DESCRIPCION = @DESCRIPCION", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                If CInt(cmdl.ExecuteScalar()) > 0 Then
                    EXISTE_DESCRIPCION = True
                Else
                    EXISTE_DESCRIPCION = False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row. With duplicate descriptions the row
    ''' picked is unspecified because there is no ORDER BY. With no match, Nothing reaches CInt,
    ''' which gives 0.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(ByVal descripcion As String) As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT CODIGO FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND DESCRIPCION = @DESCRIPCION", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                SELECT_CODIGO = CInt(cmdl.ExecuteScalar())
            End Using
        End Using

    End Function

    ''' <summary>
    ''' A missing row and a NULL description both give String.Empty, since DBNull.ToString returns
    ''' an empty string.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT DESCRIPCION FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dr = cmdl.ExecuteReader()
                If dr.Read Then
                    SELECT_DESCRIPCION = dr(0).ToString
                Else
                    SELECT_DESCRIPCION = String.Empty
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same empty-string result for a missing row or a NULL column as SELECT_DESCRIPCION.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_IMPUTACION_VENTAS(ByVal codigo As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT CODIGO_IMPUTACION_VENTAS FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dr = cmdl.ExecuteReader()
                If dr.Read Then
                    SELECT_CODIGO_IMPUTACION_VENTAS = dr(0).ToString
                Else
                    SELECT_CODIGO_IMPUTACION_VENTAS = String.Empty
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same empty-string result for a missing row or a NULL column as SELECT_DESCRIPCION.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_IMPUTACION_COMPRAS(ByVal codigo As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT CODIGO_IMPUTACION_COMPRAS FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dr = cmdl.ExecuteReader()
                If dr.Read Then
                    SELECT_CODIGO_IMPUTACION_COMPRAS = dr(0).ToString
                Else
                    SELECT_CODIGO_IMPUTACION_COMPRAS = String.Empty
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Counts only the families of the current REGISTRO_CUIT.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT COUNT(*) FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cn)
                SELECT_COUNT = CInt(cmdl.ExecuteScalar())
            End Using
        End Using

    End Function

    ''' <summary>
    ''' REGISTRO_CUIT and CODIGO are written into the SQL text as numbers rather than passed as
    ''' parameters. A missing row or NULL column gives String.Empty, as in SELECT_DESCRIPCION.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ACTIVIDAD1(ByVal codigo As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT CODIGO_ACTIVIDAD1 FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = " & codigo, cn)
                Dim dr = cmdl.ExecuteReader()
                If dr.Read Then
                    SELECT_CODIGO_ACTIVIDAD1 = dr(0).ToString
                Else
                    SELECT_CODIGO_ACTIVIDAD1 = String.Empty
                End If
                dr.Close()
            End Using
        End Using

    End Function

    Public Shared Function SELECT_CODIGO_ACTIVIDAD2(ByVal codigo As Integer) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' CODIGO is written as a quoted literal, which SQL Server converts to int to compare
            ' with the INT column, so the row matched is the same as in SELECT_CODIGO_ACTIVIDAD1.
            Using cmdl As New SqlCommand("SELECT CODIGO_ACTIVIDAD2 FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = '" & codigo & "'", cn)
                Dim dr = cmdl.ExecuteReader()
                If dr.Read Then
                    SELECT_CODIGO_ACTIVIDAD2 = dr(0).ToString
                Else
                    SELECT_CODIGO_ACTIVIDAD2 = String.Empty
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' PorMenorYotras reads CODIGO_ACTIVIDAD1, and any other TiposActividadENUM value reads
    ''' CODIGO_ACTIVIDAD2. Each branch opens its own connection.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ACTIVIDAD(ByVal codigo As Integer, ByVal tipo_actividad As mTiposGeneral.TiposActividadENUM) As String

        If tipo_actividad = mTiposGeneral.TiposActividadENUM.PorMenorYotras Then
            SELECT_CODIGO_ACTIVIDAD = SELECT_CODIGO_ACTIVIDAD1(codigo)
        Else
            SELECT_CODIGO_ACTIVIDAD = SELECT_CODIGO_ACTIVIDAD2(codigo)
        End If

    End Function

    ''' <summary>
    ''' With no matching row ExecuteScalar returns Nothing and CBool turns it into False, the same
    ''' result as a family whose flag was left at the False that INSERT writes.
    ''' </summary>
    Public Shared Function SELECT_PERCEPCION_5329(ByVal codigo As Integer) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT PERCEPCION_5329 FROM TABLA_FAMILIAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                SELECT_PERCEPCION_5329 = CBool(cmdl.ExecuteScalar())
            End Using
        End Using

    End Function

End Class
