' Maintains the PROVISIONES_INTERNAS_ITEMS table, whose rows are the numbered lines (RENGLON) of a
' record identified by REGISTRO_CUIT and REGISTRO. The write methods create the table, insert
' every ITEMS row of a typed dataset, delete a record's lines and patch single columns. They all
' run on the caller's SqlTransaction, so they commit or roll back together. The two readers
' instead open their own connection through mDB and fetch one column of one line. Every statement
' is scoped by the shared REGISTRO_CUIT value, so calls made under one REGISTRO_CUIT never see
' rows stored under another.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient

Public Class oPROVISIONES_INTERNAS_ITEMS

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' The primary key (REGISTRO_CUIT, REGISTRO, RENGLON) allows one row per line number per
        ' record. Running this when the table already exists raises a SqlException inside the
        ' caller's transaction.
        Dim SQLCreate As String = "CREATE TABLE PROVISIONES_INTERNAS_ITEMS (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           REGISTRO INTEGER NOT NULL, 
                           RENGLON SMALLINT NOT NULL, 
                           CODIGO NVARCHAR(12), 
                           DESCRIPCION NVARCHAR(255), 
                           UNIDAD_MEDIDA NVARCHAR(30), 
                           NUMERO_LOTE NVARCHAR(12), 
                           NUMERO_PROVEEDOR INTEGER, 
                           CANTIDAD FLOAT, 
                           PRECIO_NETO_COMPRA MONEY,
                           FECHA_PRECIO_COMPRA DATETIME,
                           OBSERVACIONES NVARCHAR(255), 
                           REGISTRO_ASIENTOS_COSTOS_CONCEPTOS INT, 
                           BULTO BIT, 
                           CONSTRAINT PK_PROVISIONES_INTERNAS_ITEMS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON))"
        Using cmd As New SqlCommand(SQLCreate, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Writes one row for each ITEMS row, stamping each with REGISTRO_CUIT and the given registro.
    ''' A repeated RENGLON, or lines already stored for this registro, violate the primary key and
    ''' throw, so DELETE must run first when lines are being replaced. OBSERVACIONES is not in the
    ''' column list and is left NULL.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal dsPROVISIONES_INTERNAS As DataSetPROVISIONES_INTERNAS)

        Dim SQLInsert As String = "INSERT INTO PROVISIONES_INTERNAS_ITEMS " & _
                                  "(REGISTRO_CUIT, REGISTRO, RENGLON, CODIGO, DESCRIPCION, UNIDAD_MEDIDA, NUMERO_LOTE, NUMERO_PROVEEDOR, CANTIDAD, PRECIO_NETO_COMPRA,FECHA_PRECIO_COMPRA,REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, BULTO)" & _
                                  "VALUES (@REGISTRO_CUIT, @REGISTRO, @RENGLON, @CODIGO, @DESCRIPCION, @UNIDAD_MEDIDA, @NUMERO_LOTE, @NUMERO_PROVEEDOR, @CANTIDAD, @PRECIO_NETO_COMPRA,@FECHA_PRECIO_COMPRA,@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, @BULTO)"

        For Each row As DataSetPROVISIONES_INTERNAS.ITEMSRow In dsPROVISIONES_INTERNAS.ITEMS
            ' A new command is built for each row so that parameters added by AddWithValue do not
            ' pile up across iterations.
            Using cmd As New SqlCommand(SQLInsert, trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", row.RENGLON)
                ' VB treats Nothing as equal to an empty string, so both an empty code and a
                ' missing code are stored as NULL rather than as ''.
                If row.CODIGO <> "" Then
                    cmd.Parameters.AddWithValue("@CODIGO", row.CODIGO)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@DESCRIPCION", row.DESCRIPCION)
                cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", row.UNIDAD_MEDIDA)
                cmd.Parameters.AddWithValue("@NUMERO_LOTE", row.NUMERO_LOTE)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", row.NUMERO_PROVEEDOR)
                cmd.Parameters.AddWithValue("@CANTIDAD", row.CANTIDAD)
                cmd.Parameters.AddWithValue("@PRECIO_NETO_COMPRA", row.PRECIO_NETO_COMPRA)
                ' CDate of a time-only string gives midnight of 1 January of year 1, the default
                ' Date value. A row whose date was never set is stored as NULL instead of that
                ' year-1 date, which is below the range SQL DATETIME can hold.
                If row.FECHA_PRECIO_COMPRA <> CDate("00:00:00") Then
                    cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", row.FECHA_PRECIO_COMPRA)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", DBNull.Value)
                End If
                ' This column is checked through the typed row's null flag because reading the
                ' property of a null column of a typed DataSet row throws.
                If row.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull = False Then
                    cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", row.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
                Else
                    cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@BULTO", row.BULTO)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Removes every line of the record, whatever its RENGLON. Matching zero rows is not an error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)

        Using cmd As New SqlCommand("DELETE FROM PROVISIONES_INTERNAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Sets one line's REGISTRO_ASIENTOS_COSTOS_CONCEPTOS or clears it, within the caller's
    ''' transaction.
    ''' </summary>
    Public Shared Sub UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_asientos_costos_conceptos As Integer)

        Dim SQLInsert As String = "UPDATE PROVISIONES_INTERNAS_ITEMS SET REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"

        Using cmd As New SqlCommand(SQLInsert, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' Integer.MinValue is the sentinel for "no value" and writes NULL. Any other number,
            ' such as 57, is stored as given.
            If registro_asientos_costos_conceptos <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_asientos_costos_conceptos)
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
            End If
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Renames a code on every matching line of every record under the current REGISTRO_CUIT. Lines
    ''' whose CODIGO is NULL never satisfy the equality and are left unchanged.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)

        Using cmd As New SqlCommand("UPDATE PROVISIONES_INTERNAS_ITEMS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Opens its own connection rather than taking a transaction, so the read is not part of any
    ''' caller's pending changes.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(ByVal registro As Integer, ByVal renglon As Short) As String

        Using trsSC As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trsSC.Open()
            Using cmd As New SqlCommand("SELECT CODIGO FROM PROVISIONES_INTERNAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsSC)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                ' A NULL CODIGO comes back as DBNull, whose ToString is an empty string. When no
                ' line matches, ExecuteScalar returns Nothing and the ToString call throws
                ' NullReferenceException.
                SELECT_CODIGO = cmd.ExecuteScalar.ToString
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Performs the same lookup as SELECT_CODIGO but for DESCRIPCION. It uses the same separate
    ''' connection and behaves the same way on NULL values and on missing rows.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer, ByVal renglon As Short) As String

        Using trsSC As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trsSC.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM PROVISIONES_INTERNAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsSC)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                SELECT_DESCRIPCION = cmd.ExecuteScalar.ToString
            End Using
        End Using

    End Function

End Class
