''' <summary>
''' Stores and maintains the item lines of a vehicle provision voucher in the
''' PROVISIONES_RODADOS_ITEMS table, keyed by the shared REGISTRO_CUIT value, the voucher REGISTRO
''' and a line number RENGLON. The transactional methods run on the caller's SqlTransaction, so the
''' table creation, line inserts, deletes and code renames commit or roll back together with the
''' caller's other work. INSERT writes every row of the typed dataset's ITEMS table and then calls
''' UPDATE_TABLA_RODADOS_ITEMS, which registers any new item code against the voucher's vehicle. The
''' read methods open their own connection and see only committed data. Decimal.MinValue,
''' Date.MinValue and Integer.MinValue act as "no value" markers that are written as SQL NULL.
''' </summary>
Public Class oPROVISIONES_RODADOS_ITEMS
#Region "CRUD-TRS"
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' The composite primary key allows each RENGLON only once per REGISTRO_CUIT and REGISTRO,
        ' so inserting a repeated line number in the same voucher makes ExecuteNonQuery throw.
        sql = "CREATE TABLE PROVISIONES_RODADOS_ITEMS (
         REGISTRO_CUIT INTEGER NOT NULL, 
         REGISTRO INTEGER NOT NULL, 
         RENGLON SMALLINT NOT NULL,
         CODIGO NVARCHAR(12), 
         DESCRIPCION NVARCHAR(50), 
         UNIDAD_MEDIDA NVARCHAR(30), 
         CANTIDAD FLOAT, 
         CANTIDAD_ANTERIOR FLOAT, 
         KM_ANTERIOR FLOAT, 
         PRECIO_NETO_COMPRA FLOAT,
         FECHA_PRECIO_COMPRA DATETIME,
         REGISTRO_ASIENTOS_COSTOS_CONCEPTOS INT, 
         BULTO BIT,
         CONSTRAINT PK_PROVISIONES_RODADOS_ITEMS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' The header row in PROVISIONES_RODADOS must already exist inside trs, because both this
    ''' method and UPDATE_TABLA_RODADOS_ITEMS read NUMERO_RODADO from it.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal dsPROVISIONES_RODADOS As DataSetPROVISIONES_RODADOS)
        Dim numero_rodado As Short
        Dim km_actual As Decimal

        Using cmd As New SqlClient.SqlCommand("SELECT * FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            Using dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                numero_rodado = dr.Item("NUMERO_RODADO")
                If dr.Item("KM_ACTUAL") IsNot DBNull.Value Then
                    km_actual = dr.Item("KM_ACTUAL")
                Else
                    ' A NULL KM_ACTUAL becomes the Decimal.MinValue marker rather than zero.
                    km_actual = Decimal.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Dim sql As String
        sql = "INSERT INTO PROVISIONES_RODADOS_ITEMS (REGISTRO_CUIT, " &
                                                    "REGISTRO, " &
                                                    "RENGLON, " &
                                                    "CODIGO, " &
                                                    "DESCRIPCION, " &
                                                    "UNIDAD_MEDIDA, " &
                                                    "CANTIDAD, " &
                                                    "CANTIDAD_ANTERIOR, " &
                                                    "KM_ANTERIOR, " &
                                                    "PRECIO_NETO_COMPRA," &
                                                    "FECHA_PRECIO_COMPRA," &
                                                    "REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, " &
                                                    "BULTO)" &
            "VALUES (@REGISTRO_CUIT, " &
                    "@REGISTRO, " &
                    "@RENGLON, " &
                    "@CODIGO, " &
                    "@DESCRIPCION, " &
                    "@UNIDAD_MEDIDA, " &
                    "@CANTIDAD, " &
                    "@CANTIDAD_ANTERIOR, " &
                    "@KM_ANTERIOR, " &
                    "@PRECIO_NETO_COMPRA," &
                    "@FECHA_PRECIO_COMPRA," &
                    "@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, " &
                    "@BULTO)"
        ' Each row gets its own command with fresh parameters, so values from one line never carry
        ' over to the next. Any SQL error aborts the loop and leaves the rollback to the caller's
        ' transaction.
        For Each FILA As DataSetPROVISIONES_RODADOS.ITEMSRow In dsPROVISIONES_RODADOS.ITEMS
            Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", FILA.RENGLON)
                cmd.Parameters.AddWithValue("@CODIGO", FILA.CODIGO)
                cmd.Parameters.AddWithValue("@DESCRIPCION", FILA.DESCRIPCION)
                cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", FILA.UNIDAD_MEDIDA)
                cmd.Parameters.AddWithValue("@CANTIDAD", FILA.CANTIDAD)
                ' Decimal.MinValue in the dataset marks an unknown previous quantity. For example,
                ' a row holding Decimal.MinValue is stored as NULL, while a row holding 0 is
                ' stored as 0.
                If FILA.CANTIDAD_ANTERIOR <> Decimal.MinValue Then
                    cmd.Parameters.AddWithValue("@CANTIDAD_ANTERIOR", FILA.CANTIDAD_ANTERIOR)
                Else
                    cmd.Parameters.AddWithValue("@CANTIDAD_ANTERIOR", DBNull.Value)
                End If
                If FILA.KM_ANTERIOR <> Decimal.MinValue Then
                    cmd.Parameters.AddWithValue("@KM_ANTERIOR", FILA.KM_ANTERIOR)
                Else
                    cmd.Parameters.AddWithValue("@KM_ANTERIOR", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@PRECIO_NETO_COMPRA", FILA.PRECIO_NETO_COMPRA)
                ' Date.MinValue marks a purchase price with no date, and it is stored as NULL.
                If FILA.FECHA_PRECIO_COMPRA <> Date.MinValue Then
                    cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", FILA.FECHA_PRECIO_COMPRA)
                Else
                    cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", DBNull.Value)
                End If
                ' This column uses the typed row's own null flag instead of a marker value.
                If Not FILA.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
                    cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", FILA.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
                Else
                    cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@BULTO", FILA.BULTO)
                cmd.ExecuteNonQuery()
            End Using
        Next
        ' This runs after the loop so that the SELECT inside it reads back every line just
        ' inserted through the same transaction.
        UPDATE_TABLA_RODADOS_ITEMS(trs, registro)
    End Sub

    ''' <summary>
    ''' Makes sure each item code on the voucher is registered for the voucher's vehicle in
    ''' oTABLA_RODADOS_ITEMS. A code that is not yet registered is added and given the vehicle's
    ''' current kilometres from the header as its starting point. Codes that are already registered
    ''' are left untouched, so their starting kilometres keep their old values.
    ''' </summary>
    Private Shared Sub UPDATE_TABLA_RODADOS_ITEMS(trs As SqlClient.SqlTransaction, registro As Integer)
        Dim ds As New DataSetPROVISIONES_RODADOS
        Dim numero_rodado As Short
        Dim km_actual As Decimal
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Using dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            dr.Read()
            numero_rodado = dr.Item("NUMERO_RODADO")
            If dr.Item("KM_ACTUAL") IsNot DBNull.Value Then
                km_actual = dr.Item("KM_ACTUAL")
            Else
                km_actual = Decimal.MinValue
            End If
            End Using
        End Using

        ' The adapter's SelectCommand needs the transaction assigned explicitly. Otherwise it
        ' would run on a connection that has a pending transaction and would fail.
        Using SDA As New SqlClient.SqlDataAdapter("SELECT * FROM PROVISIONES_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)
            SDA.SelectCommand.Transaction = trs
            SDA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            SDA.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            SDA.Fill(ds.ITEMS)
        End Using
        For i = 0 To ds.ITEMS.Count - 1
            Dim FILA As DataSetPROVISIONES_RODADOS.ITEMSRow
            FILA = ds.ITEMS(i)
            If oTABLA_RODADOS_ITEMS.EXISTE(numero_rodado, FILA.CODIGO) = False Then
                oTABLA_RODADOS_ITEMS.INSERT(trs, numero_rodado, FILA.CODIGO)
                ' When the header's KM_ACTUAL is NULL, km_actual still holds Decimal.MinValue
                ' here, and that marker is what gets passed as the initial kilometres.
                oTABLA_RODADOS_ITEMS.UPDATE_KM_INICIAL(trs, numero_rodado, FILA.CODIGO, km_actual)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Removes every line of the voucher, whatever its RENGLON. A caller replacing the lines would
    ''' call this before INSERT to avoid primary key collisions.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Dim sql As String
        ' The key values are concatenated into the SQL text instead of being passed as parameters,
        ' unlike the other methods.
        sql = "DELETE FROM PROVISIONES_RODADOS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & _
              " AND REGISTRO = " & registro
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Renames an item code on every voucher under the current REGISTRO_CUIT, because there is no
    ''' REGISTRO filter. For example, renaming "A1" to "B2" changes all matching lines across all
    ''' vouchers.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, codigo_viejo As String, codigo_nuevo As String)
        Dim sql As String
        sql = "UPDATE PROVISIONES_RODADOS_ITEMS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
              "CODIGO = @CODIGO_VIEJO"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using

    End Sub
#End Region
#Region "CRUD"
    ''' <summary>
    ''' Runs outside any transaction on a new connection, so it does not see lines inserted in an
    ''' uncommitted transaction.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(ByVal registro As Integer, ByVal renglon As Int16) As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM PROVISIONES_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                ' If no line matches, ExecuteScalar returns Nothing and the ToString call throws.
                ' A NULL CODIGO comes back as DBNull and yields an empty string.
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer, ByVal renglon As Int16) As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM PROVISIONES_RODADOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                ' This follows the same rules as SELECT_CODIGO: no matching row throws, and a NULL
                ' DESCRIPCION gives an empty string.
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Sets or clears the cost-concept link of a single line identified by REGISTRO and RENGLON
    ''' within the caller's transaction. If no line matches, nothing is updated and no error is
    ''' raised.
    ''' </summary>
    Public Shared Sub UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_asientos_costos_conceptos As Integer)
        Dim sql As String
        sql = "UPDATE PROVISIONES_RODADOS_ITEMS SET REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
               "REGISTRO = @REGISTRO AND " &
               "RENGLON = @RENGLON"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' Integer.MinValue is the caller's way to clear the link, and it is written as NULL.
            ' Any other value, including 0, is stored as given.
            If registro_asientos_costos_conceptos <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_asientos_costos_conceptos)
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
            End If
            cmd.ExecuteNonQuery()
        End Using
    End Sub
#End Region
End Class
