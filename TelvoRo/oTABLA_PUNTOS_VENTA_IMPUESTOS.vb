' Keeps the list of sales taxes linked to each point-of-sale number, each with PERIODO_DESDE and
' PERIODO_HASTA text bounds. Rows are keyed by REGISTRO_CUIT, NUMERO and CODIGO_IMPUESTO. Writes
' use the caller's transaction. INSERT, UPDATE and the single-row DELETE then call
' oTABLA_PUNTOS_VENTA.UPDATE_F_MODI with that same transaction, so the point of sale's
' modification stamp is written together with the change. Lookups open their own connection, and
' the shared SQL string gives a joined read of these rows with their tax details.
Imports System.Data.SqlClient
Public Class oTABLA_PUNTOS_VENTA_IMPUESTOS

    ''' <summary>
    ''' The INNER JOIN drops any link whose CODIGO_IMPUESTO has no TABLA_IMPUESTOS_VENTAS row for
    ''' the same REGISTRO_CUIT. The LEFT JOINs keep rows whose tax type or province is not found,
    ''' leaving those names NULL. The tax description appears twice, as DESCRIPCION and as
    ''' DESCRIPCION_IMPUESTO. The query has no WHERE clause, so as written it returns rows for every
    ''' REGISTRO_CUIT and point of sale.
    ''' </summary>
    Public Shared SQL As String = "SELECT 
                                  TABLA_PUNTOS_VENTA_IMPUESTOS.*, 
                                  TABLA_IMPUESTOS_VENTAS.DESCRIPCION AS DESCRIPCION,
                                  TABLA_IMPUESTOS_VENTAS.TIPO_IMPUESTO,
                                  TIPOS_IMPUESTO.DESCRIPCION AS DESCRIPCION_TIPO_IMPUESTO,
                                  TABLA_IMPUESTOS_VENTAS.TIPO_JURISDICCION_IIBB,  
                                  TABLA_IMPUESTOS_VENTAS.JURISDICCION_MUNICIPAL,
                                  TABLA_IMPUESTOS_VENTAS.DESCRIPCION AS DESCRIPCION_IMPUESTO,
                                  TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA
                                  FROM TABLA_PUNTOS_VENTA_IMPUESTOS 
                                  INNER JOIN TABLA_IMPUESTOS_VENTAS ON
                                  TABLA_IMPUESTOS_VENTAS.REGISTRO_CUIT = TABLA_PUNTOS_VENTA_IMPUESTOS.REGISTRO_CUIT AND
                                  TABLA_IMPUESTOS_VENTAS.CODIGO = TABLA_PUNTOS_VENTA_IMPUESTOS.CODIGO_IMPUESTO
                                  LEFT JOIN TIPOS_IMPUESTO ON
                                  TIPOS_IMPUESTO.TIPO = TABLA_IMPUESTOS_VENTAS.TIPO_IMPUESTO 
                                  LEFT JOIN TIPOS_PROVINCIA ON 
                                  TIPOS_PROVINCIA.CODIGO = TABLA_IMPUESTOS_VENTAS.TIPO_JURISDICCION_IIBB"

    ''' <summary>
    ''' Because NUMERO is SMALLINT, point numbers passed in as Integer must fit in -32768 to 32767
    ''' to be stored.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)

        Dim sql As String = "CREATE TABLE TABLA_PUNTOS_VENTA_IMPUESTOS (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           NUMERO SMALLINT NOT NULL, 
                           CODIGO_IMPUESTO SMALLINT,
                           PERIODO_DESDE NVARCHAR(7), 
                           PERIODO_HASTA NVARCHAR(7), 
                           CONSTRAINT PK_TABLA_PUNTOS_VENTA_IMPUESTOS PRIMARY KEY (REGISTRO_CUIT, NUMERO, CODIGO_IMPUESTO))"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Adding the same tax twice to one point of sale fails on the three-column primary key. In
    ''' that case the parent stamp update below is never reached.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlTransaction, numero As Integer, codigo_impuesto As Short, periodo_desde As String, periodo_hasta As String)

        Using cmd As New SqlCommand("INSERT INTO TABLA_PUNTOS_VENTA_IMPUESTOS (REGISTRO_CUIT, NUMERO, CODIGO_IMPUESTO, PERIODO_DESDE, PERIODO_HASTA) VALUES (@REGISTRO_CUIT, @NUMERO, @CODIGO_IMPUESTO, @PERIODO_DESDE, @PERIODO_HASTA)", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUESTO", codigo_impuesto)
            cmd.Parameters.AddWithValue("@PERIODO_DESDE", periodo_desde)
            cmd.Parameters.AddWithValue("@PERIODO_HASTA", periodo_hasta)

            cmd.ExecuteNonQuery()

        End Using

        ' The stamp uses the client clock and the current USUARIO. Passing trs means a rollback
        ' undoes the stamp along with the insert.
        oTABLA_PUNTOS_VENTA.UPDATE_F_MODI(trs, numero, DateTime.Now(), USUARIO)

    End Sub

    ''' <summary>
    ''' Only the two period bounds can change here. Moving a tax to a different point or code needs
    ''' DELETE followed by INSERT. If no row matches, nothing is updated, but the parent stamp is
    ''' still refreshed.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlTransaction, numero As Integer, codigo_impuesto As Short, periodo_desde As String, periodo_hasta As String)

        Using cmd As New SqlCommand("UPDATE TABLA_PUNTOS_VENTA_IMPUESTOS SET PERIODO_DESDE = @PERIODO_DESDE, PERIODO_HASTA = @PERIODO_HASTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO_IMPUESTO = @CODIGO_IMPUESTO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUESTO", codigo_impuesto)
            cmd.Parameters.AddWithValue("@PERIODO_DESDE", periodo_desde)
            cmd.Parameters.AddWithValue("@PERIODO_HASTA", periodo_hasta)
            cmd.ExecuteNonQuery()
        End Using

        oTABLA_PUNTOS_VENTA.UPDATE_F_MODI(trs, numero, DateTime.Now(), USUARIO)

    End Sub

    ''' <summary>
    ''' Removes one tax from one point of sale, then refreshes the parent stamp even when no row was
    ''' deleted.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, numero As Integer, codigo_impuesto As Short)

            Using cmd As New SqlCommand("DELETE FROM TABLA_PUNTOS_VENTA_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO_IMPUESTO = @CODIGO_IMPUESTO", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                cmd.Parameters.AddWithValue("@CODIGO_IMPUESTO", codigo_impuesto)
                cmd.ExecuteNonQuery()
            End Using

        oTABLA_PUNTOS_VENTA.UPDATE_F_MODI(trs, numero, DateTime.Now(), USUARIO)

    End Sub

    ''' <summary>
    ''' The full primary key is matched, so the count is 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(numero As Integer, codigo_impuesto As Short) As Boolean

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_PUNTOS_VENTA_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO_IMPUESTO = @CODIGO_IMPUESTO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                cmd.Parameters.AddWithValue("@CODIGO_IMPUESTO", codigo_impuesto)
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' This overload removes every tax row for the point of sale. Unlike the single-row DELETE, it
    ''' does not touch the parent's modification stamp.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, numero As Integer)

            Using cmd As New SqlCommand("DELETE FROM TABLA_PUNTOS_VENTA_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                cmd.ExecuteNonQuery()
            End Using

    End Sub

    Public Shared Function SELECT_PERIODO_DESDE(numero As Integer, codigo_impuesto As Short) As String

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT PERIODO_DESDE FROM TABLA_PUNTOS_VENTA_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO_IMPUESTO = @CODIGO_IMPUESTO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                cmd.Parameters.AddWithValue("@CODIGO_IMPUESTO", codigo_impuesto)
                ' Convert.ToString turns both a missing row (Nothing) and a NULL column (DBNull)
                ' into "", so an absent bound and an empty bound look the same to the caller.
                Return Convert.ToString(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same lookup as SELECT_PERIODO_DESDE for the upper bound, with the same "" result when the
    ''' row or value is missing.
    ''' </summary>
    Public Shared Function SELECT_PERIODO_HASTA(numero As Integer, codigo_impuesto As Short) As String

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT PERIODO_HASTA FROM TABLA_PUNTOS_VENTA_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND CODIGO_IMPUESTO = @CODIGO_IMPUESTO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                cmd.Parameters.AddWithValue("@CODIGO_IMPUESTO", codigo_impuesto)
                Return Convert.ToString(cmd.ExecuteScalar)
            End Using
        End Using

    End Function

End Class
