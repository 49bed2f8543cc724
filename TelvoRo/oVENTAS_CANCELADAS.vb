''' <summary>
''' Records cancelled sales in the VENTAS_CANCELADAS table and answers lookups on them. CREATE
''' builds the table and its two indexes inside the caller's transaction. INSERT adds one row on
''' that same transaction, numbering it within the REGISTRO_CUIT and NUMERO_LOCAL values read from
''' mDB and stamping it with a transmission counter. EXISTE, SELECT_USUARIO and SELECT_MAX_REGISTRO
''' each open their own connection and read outside any caller transaction. Every method filters or
''' keys rows by mDB.REGISTRO_CUIT, so that value decides which rows a call sees or writes.
''' </summary>
Public Class oVENTAS_CANCELADAS

    ''' <summary>
    ''' CLAVE_UNICA joins the store number, zero-padded to three digits, with REGISTRO formatted by
    ''' STR, which right-aligns it in ten characters. For example, NUMERO_LOCAL 7 and REGISTRO 42
    ''' give '007' followed by eight spaces and '42'. Every join is LEFT, so a cancelled sale with
    ''' no matching voucher type, seller or till still appears, with NULL in those description
    ''' columns.
    ''' </summary>
    Public Shared SQL As String = "SELECT VENTAS_CANCELADAS.*, RIGHT('000' + LTRIM(STR(VENTAS_CANCELADAS.NUMERO_LOCAL)), 3) + STR(VENTAS_CANCELADAS.REGISTRO) AS CLAVE_UNICA, " _
    & "TIPOS_COMPROBANTE.DESCRIPCION AS DESCRIPCION_TIPO_COMPROBANTE, TIPOS_COMPROBANTE.DESCRIPCION_CORTA AS DESCRIPCION_CORTA_TIPO_COMPROBANTE, " _
    & "TABLA_VENDEDORES.NOMBRE AS NOMBRE_VENDEDOR, TABLA_CAJAS.DESCRIPCION AS DESCRIPCION_CAJA " _
    & "FROM VENTAS_CANCELADAS LEFT JOIN TIPOS_COMPROBANTE ON TIPOS_COMPROBANTE.TIPO = VENTAS_CANCELADAS.TIPO_COMPROBANTE " _
    & "LEFT JOIN TABLA_VENDEDORES ON TABLA_VENDEDORES.REGISTRO_CUIT = VENTAS_CANCELADAS.REGISTRO_CUIT AND TABLA_VENDEDORES.NUMERO = VENTAS_CANCELADAS.NUMERO_VENDEDOR " _
    & "LEFT JOIN TABLA_CAJAS ON TABLA_CAJAS.REGISTRO_CUIT = VENTAS_CANCELADAS.REGISTRO_CUIT AND TABLA_CAJAS.NUMERO = VENTAS_CANCELADAS.NUMERO_CAJA " _
    & "LEFT JOIN TABLA_LOCALES ON TABLA_LOCALES.NUMERO = VENTAS_CANCELADAS.NUMERO_LOCAL " _
    & "LEFT JOIN TABLA_PUNTOS_VENTA ON TABLA_PUNTOS_VENTA.REGISTRO_CUIT = VENTAS_CANCELADAS.REGISTRO_CUIT AND TABLA_PUNTOS_VENTA.NUMERO = VENTAS_CANCELADAS.NUMERO1"

    ''' <summary>
    ''' All three statements run on trs, so rolling trs back also removes the table and its indexes.
    ''' The primary key is the same triple that INSERT numbers within, one sequence of REGISTRO per
    ''' REGISTRO_CUIT and NUMERO_LOCAL.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String

        SQL = "CREATE TABLE VENTAS_CANCELADAS " _
        & "(REGISTRO_CUIT INT NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INT NOT NULL, " _
        & "NUMERO1 INT, TIPO_COMPROBANTE SMALLINT, NUMERO2 INT, NUMERO_VENDEDOR INT, NUMERO_CAJA SMALLINT, NUMERO_CIERRE_CAJA INT, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), " _
        & "FLAG_ARCHIVAR BIT, NUMERO_TRANSMISION INT, " _
        & "CONSTRAINT PK_VENTAS_CANCELADAS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"
        Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using

        ' The columns follow the WHERE clause used by EXISTE and SELECT_USUARIO, which look rows
        ' up by REGISTRO_CUIT, NUMERO1, TIPO_COMPROBANTE and NUMERO2.
        Using CMD As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_CANCELADAS_NUMERO1_TIPO_COMPROBANTE_NUMERO2 ON VENTAS_CANCELADAS (REGISTRO_CUIT, NUMERO1, TIPO_COMPROBANTE, NUMERO2)", trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using
        ' INSERT always sets FLAG_ARCHIVAR to True, so rows written here all share one value of
        ' this indexed column.
        Using CMD As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_CANCELADAS ON VENTAS_CANCELADAS (REGISTRO_CUIT, FLAG_ARCHIVAR)", trs.Connection, trs)
            CMD.ExecuteNonQuery()
        End Using


    End Sub

    ''' <summary>
    ''' Returns the REGISTRO given to the new row. Passing Integer.MinValue for numero_vendedor or
    ''' numero_cierre_caja, or Short.MinValue for numero_caja, stores NULL in that column instead of
    ''' the number.
    ''' </summary>
    Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero1 As Integer, ByVal tipo_comprobante As mTiposGeneral.TiposComprobanteENUM, ByVal numero2 As Integer, ByVal numero_vendedor As Integer, ByVal numero_caja As Short, ByVal numero_cierre_caja As Integer) As Integer

        Dim NUMERO_TRANSMISION As Integer
        Dim REGISTRO As Integer

        ' UPDLOCK with HOLDLOCK keeps the scanned range locked until trs ends. A second INSERT for
        ' the same REGISTRO_CUIT and NUMERO_LOCAL then waits instead of reading the same maximum.
        ' On an empty range ISNULL turns the NULL maximum into 0, so the first row gets 1. If the
        ' current maximum is 41, the new row gets 42.
        Using CMDMAX As New SqlClient.SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) + 1 FROM VENTAS_CANCELADAS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
            CMDMAX.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMDMAX.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            REGISTRO = CInt(CMDMAX.ExecuteScalar())
        End Using
        ' The row is written on trs, together with the transmission counter read below.

            Using CMD As New SqlClient.SqlCommand("INSERT INTO VENTAS_CANCELADAS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, NUMERO1, TIPO_COMPROBANTE, NUMERO2, NUMERO_VENDEDOR, NUMERO_CAJA, NUMERO_CIERRE_CAJA, F_ALTA, USUARIO, FLAG_ARCHIVAR, NUMERO_TRANSMISION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @NUMERO1, @TIPO_COMPROBANTE, @NUMERO2, @NUMERO_VENDEDOR, @NUMERO_CAJA, @NUMERO_CIERRE_CAJA, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR, @NUMERO_TRANSMISION)", trs.Connection, trs)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
                CMD.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                CMD.Parameters.AddWithValue("@NUMERO1", numero1)
                CMD.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
                CMD.Parameters.AddWithValue("@NUMERO2", numero2)
                ' Integer.MinValue acts as the marker for no seller and is turned into DBNull.
                If numero_vendedor <> Integer.MinValue Then
                    CMD.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
                Else
                    CMD.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
                End If
                ' Short.MinValue acts as the marker for no till and is turned into DBNull.
                If numero_caja <> Short.MinValue Then
                    CMD.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
                Else
                    CMD.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)
                End If
                If numero_cierre_caja <> Integer.MinValue Then
                    CMD.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
                Else
                    CMD.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", DBNull.Value)
                End If
                ' F_ALTA takes the client machine's clock, not the server's. F_MODI is not listed
                ' in the INSERT, so it stays NULL.
                CMD.Parameters.AddWithValue("@F_ALTA", Date.Now)
                CMD.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
                CMD.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
                ' uso el mismo SELECT_CONTADOR_NUMERO_TRANSMISION
                NUMERO_TRANSMISION = oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs)
                CMD.Parameters.AddWithValue("@NUMERO_TRANSMISION", NUMERO_TRANSMISION)
                ' The counter is read on trs just before this write, so it belongs to the same
                ' transaction as the new row.
                CMD.ExecuteNonQuery()
            End Using
        Return REGISTRO
    End Function

    ''' <summary>
    ''' Matches any NUMERO_LOCAL under the current REGISTRO_CUIT. The query runs on a fresh
    ''' connection rather than on a caller's transaction.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero1 As Integer, ByVal tipo_comprobante As mTiposGeneral.TiposComprobanteENUM, ByVal numero2 As Integer) As Boolean
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim CONTADOR As Long
            Using CMD As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_CANCELADAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO2 = @NUMERO2", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO1", numero1)
                CMD.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
                CMD.Parameters.AddWithValue("@NUMERO2", numero2)
                ' COUNT(*) comes back as an Integer inside an Object. CLng widens it, and any
                ' count above zero means at least one cancellation matches.
                CONTADOR = CLng(CMD.ExecuteScalar())
                If CONTADOR > 0 Then
                    Return True
                End If

            End Using
            Return False

        End Using
    End Function


    ''' <summary>
    ''' Returns the USUARIO of the first row the reader yields, and an empty string when no row
    ''' matches. A NULL USUARIO also gives an empty string, because DBNull.ToString returns
    ''' String.Empty. With several matches and no ORDER BY, which row comes first is not fixed.
    ''' </summary>
    Public Shared Function SELECT_USUARIO(ByVal numero1 As Integer, ByVal tipo_comprobante As mTiposGeneral.TiposComprobanteENUM, ByVal numero2 As Integer) As String
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()

            Using CMD As New SqlClient.SqlCommand("SELECT USUARIO FROM VENTAS_CANCELADAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO2 = @NUMERO2", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO1", numero1)
                CMD.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
                CMD.Parameters.AddWithValue("@NUMERO2", numero2)
                Dim DR As SqlClient.SqlDataReader
                DR = CMD.ExecuteReader()
                If DR.Read() Then
                    SELECT_USUARIO = DR.Item(0).ToString
                Else
                    SELECT_USUARIO = ""
                End If
                DR.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' MAX over no rows still returns one row holding NULL, so the DBNull branch gives 0 for a
    ''' store with no cancellations. Unlike the numbering in INSERT, this takes no lock and adds no
    ''' 1, so the value can be outdated as soon as it is returned.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Integer
        Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Using CMD As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM VENTAS_CANCELADAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", CN)
                CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                CMD.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
                Dim DR As SqlClient.SqlDataReader
                DR = CMD.ExecuteReader()
                If DR.Read Then
                    If Not IsDBNull(DR.Item(0)) Then
                        SELECT_MAX_REGISTRO = CInt(DR.Item(0))
                    Else
                        SELECT_MAX_REGISTRO = 0
                    End If
                Else
                    SELECT_MAX_REGISTRO = 0
                End If
                DR.Close()

            End Using
        End Using
    End Function
End Class
