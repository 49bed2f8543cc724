' Stores and reads a per-client price for each item code in TABLA_CLIENTES_ITEMS_PRECIOS, keyed by
' REGISTRO_CUIT, client number and item code. Only the table creation runs inside a caller's
' SqlTransaction. Every other method opens its own connection from
' mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue), runs one statement and closes it, so those
' writes commit on their own. Each row-level statement fills or filters REGISTRO_CUIT from
' mDB.REGISTRO_CUIT, so results depend on that shared value at call time. A price lookup returns 0
' both for a missing row and for a stored zero, so EXISTE is what tells them apart before choosing
' INSERT or UPDATE.
Imports System.Data.SqlClient

Public Class oTABLA_CLIENTES_ITEMS_PRECIOS

    ''' <summary>
    ''' Runs on the caller's transaction and connection, and the caller commits or rolls back. The
    ''' composite primary key rejects a second price for the same REGISTRO_CUIT, client and code.
    ''' </summary>
    Public Shared Sub CREATE_TABLA_CLIENTES_ITEMS_PRECIO(ByVal trs As SqlTransaction)

        Dim sql = "CREATE TABLE TABLA_CLIENTES_ITEMS_PRECIOS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO INTEGER NOT NULL, CODIGO NVARCHAR(12) NOT NULL, PRECIO MONEY, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_CLIENTES_ITEMS_PRECIOS PRIMARY KEY (REGISTRO_CUIT, NUMERO, CODIGO))"
        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' F_ALTA gets the local time and F_MODI stays NULL until the first update. Inserting a key
    ''' that already exists raises a SqlException from the primary key.
    ''' </summary>
    Public Shared Sub INSERT_TABLA_CLIENTES_ITEMS_PRECIOS(ByVal numero_cliente As Integer, ByVal codigo As String, ByVal precio As Decimal)

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("INSERT INTO TABLA_CLIENTES_ITEMS_PRECIOS (REGISTRO_CUIT, NUMERO, CODIGO, PRECIO, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NUMERO, @CODIGO, @PRECIO, @F_ALTA, @USUARIO)", cn)
                cmdl.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdl.Parameters.AddWithValue("@NUMERO", numero_cliente)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                cmdl.Parameters.AddWithValue("@PRECIO", precio)
                cmdl.Parameters.AddWithValue("@F_ALTA", Date.Now)
                cmdl.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
                cmdl.ExecuteNonQuery()
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Replaces the price and stamps F_MODI and USUARIO while leaving F_ALTA untouched. When no row
    ''' matches, it changes nothing and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE_TABLA_CLIENTES_ITEMS_PRECIOS(ByVal numero_cliente As Integer, ByVal codigo As String, ByVal precio As Decimal)

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("UPDATE TABLA_CLIENTES_ITEMS_PRECIOS SET PRECIO = @PRECIO, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_cliente & " AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@PRECIO", precio)
                cmdl.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmdl.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                cmdl.ExecuteNonQuery()
            End Using
        End Using

    End Sub

    Public Shared Sub DELETE_TABLA_CLIENTES_ITEMS_PRECIOS(ByVal numero_cliente As Integer, ByVal codigo As String)

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("DELETE FROM TABLA_CLIENTES_ITEMS_PRECIOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_cliente & " AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo)
                cmdl.ExecuteNonQuery()
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' When no row matches, the Nothing assigned to the Decimal result becomes 0, the same value a
    ''' stored zero price gives.
    ''' </summary>
    Public Shared Function SELECT_TABLA_CLIENTES_ITEMS_PRECIOS_PRECIO(ByVal numero_cliente As Integer, ByVal codigo_item As String) As Decimal

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT PRECIO FROM TABLA_CLIENTES_ITEMS_PRECIOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_cliente & " AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo_item)
                Dim dr = cmdl.ExecuteReader()
                If dr.Read Then
                    SELECT_TABLA_CLIENTES_ITEMS_PRECIOS_PRECIO = dr(0)
                Else
                    SELECT_TABLA_CLIENTES_ITEMS_PRECIOS_PRECIO = Nothing
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' COUNT(*) is at most 1 here because the WHERE clause covers the whole primary key.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_cliente As Integer, ByVal codigo_item As String) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmdl As New SqlCommand("SELECT COUNT(*) FROM TABLA_CLIENTES_ITEMS_PRECIOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero_cliente & " AND CODIGO = @CODIGO", cn)
                cmdl.Parameters.AddWithValue("@CODIGO", codigo_item)
                If Convert.ToInt64(cmdl.ExecuteScalar()) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

End Class
