''' <summary>
''' Keeps report rows in PRODUCCION_INFORMES_DESPERDICIOS for the current mDB.REGISTRO_CUIT in step
''' with their line rows and one stock entry per report. INSERT and UPDATE write the header and hand
''' the dataset's ITEMS rows to oPRODUCCION_INFORMES_DESPERDICIOS_ITEMS. They then call
''' INSERT_ASIENTOS_STOCK, which reads the header and lines back inside the same transaction to
''' build an oASIENTOS_STOCK entry. UPDATE and DELETE first remove the existing stock entry and all
''' lines, so edits are done by delete-and-rewrite rather than in place. NULL numbers travel through
''' the code as Short.MinValue for NUMERO1 and Integer.MinValue for NUMERO2.
''' </summary>
Public Class oPRODUCCION_INFORMES_DESPERDICIOS

    ''' <summary>
    ''' Returns all columns of every row with no WHERE clause, so unlike the methods below it does
    ''' not restrict to mDB.REGISTRO_CUIT; any filter, including that one, has to be appended by the
    ''' caller.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get

            Dim str As String



            str = "
         SELECT 
         PRODUCCION_INFORMES_DESPERDICIOS.* 
         FROM PRODUCCION_INFORMES_DESPERDICIOS"

            Return str

        End Get
    End Property

        ''' <summary>
        ''' Creates the header table inside the caller's transaction. The primary key
        ''' (REGISTRO_CUIT, REGISTRO) lets INSERT number reports separately per REGISTRO_CUIT, and
        ''' the nullable NUMERO1 and NUMERO2 columns are where the sentinel values end up as NULL.
        ''' </summary>
        Public Shared Sub [CREATE](trs As SqlClient.SqlTransaction)

            Dim str As String


            str = "CREATE TABLE PRODUCCION_INFORMES_DESPERDICIOS ( 
         REGISTRO_CUIT INTEGER NOT NULL,  
         REGISTRO INTEGER NOT NULL,  
         FECHA DATETIME,  
         NUMERO1 INT,  
         NUMERO2 INT,  
         OBSERVACIONES NVARCHAR(255),  
         ANULADO BIT,  
         BORRADO BIT,  
         F_ALTA DATETIME,  
         F_MODI DATETIME,  
         USUARIO NVARCHAR(30),  
         CONSTRAINT PK_PRODUCCION_INFORMES_DESPERDICIO PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

            Using cmd As New SqlClient.SqlCommand(str, trs.Connection, trs)
                cmd.ExecuteNonQuery()
            End Using


        End Sub

    ''' <summary>
    ''' Reports whether any report of the current REGISTRO_CUIT already carries this NUMERO1/NUMERO2
    ''' pair, using its own connection instead of a caller's transaction. Sentinel values are
    ''' compared as plain numbers, so they never match rows where INSERT stored NULL.
    ''' </summary>
    Public Shared Function EXISTE(numero1 As Integer, numero2 As Integer) As Boolean

        Using Cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM PRODUCCION_INFORMES_DESPERDICIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", Cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                cmd.Parameters.AddWithValue("@NUMERO2", numero2)

                ' COUNT(*) always returns exactly one row, so any count above zero means the pair
                ' is already taken.
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Creates a report and returns its new REGISTRO, with every step on the caller's transaction:
    ''' allocate the number, insert the header, insert the lines, then build the stock entry. The
    ''' order matters because INSERT_ASIENTOS_STOCK reads both the header and the lines back from
    ''' the tables. Commit or rollback is left to the caller.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlClient.SqlTransaction, fecha As Date, numero1 As Integer, numero2 As Integer, observaciones As String, ds As DataSetPRODUCCION_INFORMES_DESPERDICIOS) As Integer

        Dim registro As Integer

        ' UPDLOCK, HOLDLOCK keep a range lock on this REGISTRO_CUIT's rows until the transaction
        ' ends, so two concurrent INSERTs cannot read the same maximum and collide on the primary
        ' key.
        Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM PRODUCCION_INFORMES_DESPERDICIOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)

            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

            ' MAX over no rows still yields one row holding NULL, so the first report gets 1;
            ' otherwise the maximum plus one is used, e.g. a maximum of 41 gives REGISTRO 42.
            If dr.Read() Then
                If Not IsDBNull(dr.Item(0)) Then
                    registro = CInt(dr.Item(0)) + 1
                Else
                    registro = 1
                End If

            Else
                registro = 1
            End If
            dr.Close()
        End Using

        Using cmd As New SqlClient.SqlCommand("INSERT INTO PRODUCCION_INFORMES_DESPERDICIOS (REGISTRO_CUIT, REGISTRO, FECHA, NUMERO1, NUMERO2, OBSERVACIONES, ANULADO, BORRADO, F_ALTA, USUARIO ) VALUES (@REGISTRO_CUIT, @REGISTRO, @FECHA, @NUMERO1, @NUMERO2, @OBSERVACIONES, @ANULADO, @BORRADO, @F_ALTA, @USUARIO )", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)

            ' NUMERO1's no-value sentinel is Short.MinValue (-32768), not Integer.MinValue as for
            ' NUMERO2; UPDATE, SELECT_NUMERO1 and INSERT_ASIENTOS_STOCK use the same pair, so all
            ' of them must stay in step.
            If numero1 <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            Else
                cmd.Parameters.AddWithValue("@NUMERO1", DBNull.Value)
            End If

            If numero2 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            Else
                cmd.Parameters.AddWithValue("@NUMERO2", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            ' ANULADO and BORRADO always start False. F_ALTA is stamped from the local clock and
            ' later acts as the FECHA_INICIO cutoff in INSERT_ASIENTOS_STOCK.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@BORRADO", False)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

            cmd.ExecuteNonQuery()
        End Using

        ' The lines must be in the table before the stock entry is built, because
        ' INSERT_ASIENTOS_STOCK reloads them from PRODUCCION_INFORMES_DESPERDICIOS_ITEMS instead
        ' of using ds.
        oPRODUCCION_INFORMES_DESPERDICIOS_ITEMS.INSERT(trs, registro, ds)
        INSERT_ASIENTOS_STOCK(trs, registro)

        Return registro

    End Function

    ''' <summary>
    ''' Rewrites an existing report: the stock entry and all lines are deleted first, the header
    ''' fields are overwritten, and then the lines and the stock entry are recreated from ds.
    ''' F_ALTA, ANULADO and BORRADO are left untouched, so the rebuilt entry still uses the original
    ''' creation date for its FECHA_INICIO check.
    ''' </summary>
    Public Shared Sub UPDATE(ByRef trs As SqlClient.SqlTransaction, registro As Integer, fecha As Date, numero1 As Integer, numero2 As Integer, observaciones As String, ds As DataSetPRODUCCION_INFORMES_DESPERDICIOS)


        ' A result of 0 is treated as no stock entry found, in which case there is nothing to
        ' remove.
        Dim registro_asientos_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.InformeDesperdicios, mDB.P_NUMERO_LOCAL, registro)
        If registro_asientos_stock <> 0 Then
            oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asientos_stock)
        End If

        ' The lines are removed wholesale and reinserted below, so any line absent from ds
        ' disappears and no line is updated in place.
        oPRODUCCION_INFORMES_DESPERDICIOS_ITEMS.DELETE(trs, registro)

        Dim str As String

        str = "UPDATE PRODUCCION_INFORMES_DESPERDICIOS SET FECHA = @FECHA, NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2, OBSERVACIONES = @OBSERVACIONES, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"

        Using cmd As New SqlClient.SqlCommand(str, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            If numero1 <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            Else
                cmd.Parameters.AddWithValue("@NUMERO1", DBNull.Value)
            End If

            If numero2 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            Else
                cmd.Parameters.AddWithValue("@NUMERO2", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)


            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

            cmd.ExecuteNonQuery()
        End Using

        ' Same order as INSERT: the lines go in first, then the stock entry, which reads the
        ' freshly updated header and lines.
        oPRODUCCION_INFORMES_DESPERDICIOS_ITEMS.INSERT(trs, registro, ds)

        INSERT_ASIENTOS_STOCK(trs, registro)

    End Sub


    ''' <summary>
    ''' Removes a report together with its dependents, children first: the stock entry, then the
    ''' lines, then the header row. For a REGISTRO with no rows, the header and line DELETEs simply
    ''' affect nothing.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, registro As Integer)

        Dim registro_asientos_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.InformeDesperdicios, mDB.P_NUMERO_LOCAL, registro)
        If registro_asientos_stock <> 0 Then
            oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asientos_stock)
        End If

        oPRODUCCION_INFORMES_DESPERDICIOS_ITEMS.DELETE(trs, registro)

        Dim str As String

        str = "DELETE 
                            FROM PRODUCCION_INFORMES_DESPERDICIOS 
                            WHERE 
                            REGISTRO_CUIT = @REGISTRO_CUIT AND 
                            REGISTRO = @REGISTRO"

        Using cmd As New SqlClient.SqlCommand(str, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            cmd.ExecuteNonQuery()
        End Using

    End Sub


    ''' <summary>
    ''' Returns the highest REGISTRO for the current REGISTRO_CUIT, or 0 when there is none. It
    ''' takes no locks and uses its own connection, so it is only a snapshot; INSERT does not use it
    ''' and allocates numbers with its own locked read.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Integer
        Dim registro As Integer
        Using Cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM PRODUCCION_INFORMES_DESPERDICIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", Cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)

                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' MAX on an empty set still returns one NULL row, which becomes 0 here.
                If dr.Read Then
                    If IsDBNull(dr.Item(0)) Then
                        registro = 0
                    Else
                        registro = dr.Item(0)
                    End If
                Else
                    registro = 0
                End If
                dr.Close()
            End Using
        End Using
        Return registro
    End Function


    ''' <summary>
    ''' Reads one report's NUMERO1. The report must exist, because the reader's columns are read
    ''' without testing what Read returned.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(registro As Integer) As Integer
        Dim numero1 As Integer
        Using Cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn.Open()
            Dim str As String = "SELECT NUMERO1 FROM PRODUCCION_INFORMES_DESPERDICIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(str, Cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If dr.Item(0) IsNot DBNull.Value Then
                    numero1 = dr.Item(0)
                Else
                    ' NULL comes back as Short.MinValue, the value INSERT and UPDATE store as NULL.
                    numero1 = Short.MinValue
                End If
                dr.Close()
            End Using
        End Using
        Return numero1
    End Function

    ''' <summary>
    ''' Like SELECT_NUMERO1, the report must exist; NULL returns Integer.MinValue.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2(registro As Integer) As Integer
        Dim numero2 As Integer
        Using Cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NUMERO2 FROM PRODUCCION_INFORMES_DESPERDICIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", Cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If dr.Item(0) IsNot DBNull.Value Then
                    numero2 = dr.Item(0)
                Else
                    numero2 = Integer.MinValue
                End If
                dr.Close()
            End Using
        End Using
        Return numero2
    End Function


    ''' <summary>
    ''' Builds the stock entry for one report from what is stored, not from caller data, so it must
    ''' run after the header and lines are written in the same transaction. Only lines whose CODIGO
    ''' and NUMERO_ALMACEN appear in TABLA_ITEMS_VENTA_ALMACENES with FECHA_INICIO on or before the
    ''' report's F_ALTA become stock lines. If none qualify, no entry is written.
    ''' </summary>
    Public Shared Sub INSERT_ASIENTOS_STOCK(trs As SqlClient.SqlTransaction, registro As Integer)


        Dim fecha, f_alta As Date
        Dim numero1, numero2 As Integer


        Using cmd As New SqlClient.SqlCommand("SELECT * 
                                   FROM PRODUCCION_INFORMES_DESPERDICIOS 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            ' The header row must exist here; INSERT and UPDATE guarantee this by writing it
            ' earlier in the same transaction.
            dr.Read()

            fecha = dr.Item("FECHA")
            If dr.Item("NUMERO1") IsNot DBNull.Value Then
                numero1 = dr.Item("NUMERO1")
            Else
                ' These are the same NULL sentinels used by INSERT and SELECT_NUMERO1/2, and they
                ' are passed on unchanged to oASIENTOS_STOCK.INSERT.
                numero1 = Short.MinValue
            End If

            If dr.Item("NUMERO2") IsNot DBNull.Value Then
                numero2 = dr.Item("NUMERO2")
            Else
                numero2 = Integer.MinValue
            End If

            ' F_ALTA, not FECHA, is the cutoff compared with FECHA_INICIO below.
            f_alta = Convert.ToDateTime(dr.Item("F_ALTA"))

            dr.Close()

        End Using

        'GRABO EN TABLA ASIENTOS_STOCK
        Dim ds_asientos As New DataSetASIENTOS_STOCK

        Dim ds As New DataSetPRODUCCION_INFORMES_DESPERDICIOS

        ' The adapter is built on the transaction's connection, but its SelectCommand also has to
        ' be given trs, because SqlClient refuses to run a command on a connection with a pending
        ' transaction unless it is enlisted in it.
        Using cmd As New SqlClient.SqlDataAdapter("SELECT * FROM PRODUCCION_INFORMES_DESPERDICIOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)

            cmd.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.SelectCommand.Transaction = trs

            cmd.Fill(ds.ITEMS)

        End Using

        For Each dr_items As DataSetPRODUCCION_INFORMES_DESPERDICIOS.ITEMSRow In ds.ITEMS

            Dim existe As Boolean

            ' Counts the TABLA_ITEMS_VENTA_ALMACENES rows for this code and warehouse that started
            ' on or before F_ALTA. A line with no such row is skipped entirely and produces no
            ' stock line.
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", dr_items.CODIGO)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", dr_items.NUMERO_ALMACEN)
                cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    existe = True
                Else
                    existe = False
                End If

            End Using

            If existe Then

                Dim dr_asientos As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = ds_asientos.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
                dr_asientos.RENGLON = ds_asientos.ASIENTOS_STOCK_ITEMS.Count + 1
                dr_asientos.CODIGO = dr_items.CODIGO
                dr_asientos.DESCRIPCION = dr_items.DESCRIPCION
                dr_asientos.UNIDAD_MEDIDA = dr_items.UNIDAD_MEDIDA
                ' The sign of CANTIDAD decides the column: a positive value goes to
                ' CANTIDAD_EGRESO, and anything else goes to CANTIDAD_INGRESO negated. E.g. 5
                ' gives CANTIDAD_EGRESO 5, -3 gives CANTIDAD_INGRESO 3, and 0 gives
                ' CANTIDAD_INGRESO 0.
                If dr_items.CANTIDAD > 0 Then
                    dr_asientos.CANTIDAD_INGRESO = 0
                    dr_asientos.CANTIDAD_EGRESO = dr_items.CANTIDAD
                Else
                    dr_asientos.CANTIDAD_INGRESO = dr_items.CANTIDAD * -1
                    dr_asientos.CANTIDAD_EGRESO = 0
                End If
                dr_asientos.NUMERO_ALMACEN = dr_items.NUMERO_ALMACEN
                dr_asientos.NUMERO_LOTE = dr_items.NUMERO_LOTE
                dr_asientos.NUMERO_PROVEEDOR = dr_items.NUMERO_PROVEEDOR
                ' PRECIO_COMPRA and FECHA_PRECIO_COMPRA are looked up per CODIGO through
                ' oTABLA_ITEMS_VENTA each time the entry is rebuilt, which includes every UPDATE.
                dr_asientos.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(dr_items.CODIGO, Nothing)
                dr_asientos.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(dr_items.CODIGO, Nothing)
                dr_asientos.OBSERVACIONES = ""
                ds_asientos.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(dr_asientos)
            End If

        Next

        ' Writes a single stock entry for the report, typed InformeDesperdicios and carrying its
        ' REGISTRO, the same pair that UPDATE and DELETE pass to SELECT_REGISTRO to find it again.
        If ds_asientos.ASIENTOS_STOCK_ITEMS.Count > 0 Then
            oASIENTOS_STOCK.INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.InformeDesperdicios, registro, fecha, "DE", "X", numero1, numero2, Integer.MinValue, Integer.MinValue, Short.MinValue, "", "", Integer.MinValue, oTIPOS_MOVIMIENTO_STOCK.SELECT_DESCRIPCION(mTiposGeneral.TiposMovimientosStockENUM.InformeDesperdicios), Short.MinValue, Integer.MinValue, ds_asientos)
        End If

    End Sub

    ''' <summary>
    ''' Touches only F_MODI and USUARIO, with values supplied by the caller, and leaves the report,
    ''' its lines and its stock entry as they are. Unlike UPDATE, it does not stamp Date.Now itself.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(trs As SqlClient.SqlTransaction, registro As Integer, f_modi As Date, usuario As String)

        Using cmd As New SqlClient.SqlCommand("UPDATE PRODUCCION_INFORMES_DESPERDICIOS SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@F_MODI", f_modi)
            cmd.Parameters.AddWithValue("@USUARIO", usuario)

            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class
