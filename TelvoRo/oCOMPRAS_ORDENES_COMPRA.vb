' Data-access helpers for purchase orders, all shared, each scoped to the current
' mDB.REGISTRO_CUIT. CREATE builds the table. INSERT, UPDATE, DELETE and the annul toggles write
' inside a transaction the caller owns. INSERT, UPDATE and DELETE also rewrite the item and
' destination rows through oCOMPRAS_ORDENES_COMPRA_ITEMS and
' oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS, so one commit or rollback covers the whole order. The
' SELECT_ and EXISTE functions open their own short-lived connection and read outside any
' transaction. Integer.MinValue stands for "no supplier" in code and becomes NULL in the
' NUMERO_PROVEEDOR column, and back again when read.
Imports System.Data.SqlClient

Public Class oCOMPRAS_ORDENES_COMPRA
    ''' <summary>
    ''' Shared list query without a WHERE clause. Every join is LEFT, so an order with no supplier,
    ''' or with no linked invoice, still yields a row, with the joined columns NULL. The supplier is
    ''' matched on both REGISTRO_CUIT and NUMERO_PROVEEDOR. The invoice is reached through
    ''' COMPRAS_FACTURAS_ORDENES_COMPRA, so an order linked to two invoices comes out as two rows
    ''' that differ only in the invoice columns.
    ''' </summary>
    Public Shared SQL As String = "SELECT COMPRAS_ORDENES_COMPRA.*, TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, " & _
                                                 "TABLA_PROVEEDORES.NUMERO_DOCUMENTO AS NUMERO_DOCUMENTO, " & _
                                                 "TABLA_PROVEEDORES.CONDICION_IVA AS CONDICION_IVA, " & _
                                                 "COMPRAS_ORDENES_COMPRA.DESCRIPCION AS DESCRIPCION, " & _
                                                 "TIPOS_CONDICION_IVA_EMPRESA.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, " & _
                                                 "TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, " & _
                                                 "TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, " & _
                                                 "COMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO AS REGISTRO_COMPRAS_FACTURAS, " & _
                                                 "COMPRAS_FACTURAS.FECHA AS FECHA_FACTURA, COMPRAS_FACTURAS.LETRA AS LETRA_FACTURA, COMPRAS_FACTURAS.NUMERO1 AS NUMERO1_FACTURA, " & _
                                                 "COMPRAS_FACTURAS.NUMERO2 AS NUMERO2_FACTURA " & _
                                                "FROM COMPRAS_ORDENES_COMPRA " & _
                                                     "LEFT JOIN TABLA_PROVEEDORES " & _
                                                     "ON TABLA_PROVEEDORES.REGISTRO_CUIT = COMPRAS_ORDENES_COMPRA.REGISTRO_CUIT " & _
                                                     "AND TABLA_PROVEEDORES.NUMERO = COMPRAS_ORDENES_COMPRA.NUMERO_PROVEEDOR " & _
                                                     "LEFT JOIN TIPOS_CONDICION_IVA_EMPRESA " & _
                                                     "ON TIPOS_CONDICION_IVA_EMPRESA.TIPO = TABLA_PROVEEDORES.CONDICION_IVA " & _
                                                     "LEFT JOIN TIPOS_DOCUMENTO " & _
                                                     "ON TIPOS_DOCUMENTO.TIPO = TABLA_PROVEEDORES.TIPO_DOCUMENTO " & _
                                                     "LEFT JOIN TIPOS_CONDICION_VENTA " & _
                                                     "ON TIPOS_CONDICION_VENTA.TIPO = TABLA_PROVEEDORES.CONDICION_VENTA " & _
                                                     "LEFT JOIN TIPOS_PROVINCIA " & _
                                                     "ON TIPOS_PROVINCIA.CODIGO = TABLA_PROVEEDORES.CODIGO_PROVINCIA " & _
                                                     "LEFT JOIN COMPRAS_FACTURAS_ORDENES_COMPRA " & _
                                                     "ON COMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO_CUIT = COMPRAS_ORDENES_COMPRA.REGISTRO_CUIT " & _
                                                     "AND COMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRA = COMPRAS_ORDENES_COMPRA.REGISTRO " & _
                                                     "LEFT JOIN COMPRAS_FACTURAS " & _
                                                     "ON COMPRAS_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO_CUIT " & _
                                                        "AND COMPRAS_FACTURAS.REGISTRO = COMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO"

    ''' <summary>
    ''' Creates the table and its supplier index on the caller's transaction, so both appear
    ''' together or neither does. The primary key is the pair (REGISTRO_CUIT, REGISTRO), so REGISTRO
    ''' numbers are unique only within one REGISTRO_CUIT.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = "CREATE TABLE COMPRAS_ORDENES_COMPRA (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           REGISTRO INTEGER NOT NULL, 
                           FECHA DATE, 
                           NUMERO1 INT, 
                           NUMERO2 INT, 
                           NUMERO_PROVEEDOR INT, 
                           NOMBRE NVARCHAR(50), 
                           DESCRIPCION NVARCHAR(128), 
                           FECHA_VENCIMIENTO DATETIME, 
                           ANULADO BIT, 
                           BORRADO BIT, 
                           FECHA_ANULADO DATE, 
                           F_ALTA DATETIME, 
                           F_MODI DATETIME, 
                           F_BORR DATETIME, 
                           USUARIO NVARCHAR(30), 
                           FLAG_ARCHIVAR BIT, 
                           CONSTRAINT PK_COMPRAS_ORDENES_COMPRA PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Lets lookups by NUMERO_PROVEEDOR alone, as in EXISTE_PROVEEDOR, use an index instead of
        ' scanning the table.
        Using cmd As New SqlCommand("CREATE INDEX IX_COMPRAS_ORDENES_COMPRA_NUMERO_PROVEEDOR ON COMPRAS_ORDENES_COMPRA (NUMERO_PROVEEDOR)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts the header row, then the items and destinations taken from the dataset, all under
    ''' the same REGISTRO, and returns that REGISTRO. If REGISTRO is passed, it is used as given.
    ''' numero_proveedor is an Object so that both Nothing and Integer.MinValue can mean "no
    ''' supplier".
    ''' </summary>
    Public Shared Function INSERT(ByVal trs As SqlTransaction, _
                                  ByVal fecha As Date, _
                                  ByVal numero1 As Integer, _
                                  ByVal numero2 As Integer, _
                                  ByVal numero_proveedor As Object, _
                                  ByVal nombre As String, _
                                  ByVal descripcion As String, _
                                  ByVal fecha_vencimiento As Date, _
                                  ByVal dsCOMPRAS_ORDENES_COMPRA As DataSetCOMPRAS_ORDENES_COMPRA, _
                                  Optional ByVal REGISTRO As Object = Nothing) As Integer
        Dim sSQL As String

        ' Next number is MAX(REGISTRO)+1 within this REGISTRO_CUIT. For example, 41 existing gives
        ' 42, and an empty set gives NULL and so 1. UPDLOCK with HOLDLOCK keeps the scanned range
        ' locked until the caller's transaction ends, so two concurrent inserts on the same
        ' REGISTRO_CUIT cannot both read 41.
        If REGISTRO Is Nothing Then
            Using cmd As New SqlCommand("SELECT MAX(REGISTRO) FROM COMPRAS_ORDENES_COMPRA WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Dim odr As SqlDataReader = cmd.ExecuteReader()
                If odr.Read Then
                    If Not IsDBNull(odr(0)) Then
                        ' MAX over no rows still returns one row holding NULL, which is why the
                        ' NULL test, not the Read test, covers an empty table.
                        REGISTRO = CInt(odr(0)) + 1
                    Else
                        REGISTRO = 1
                    End If
                Else
                    REGISTRO = 1
                End If
                ' The reader must be closed before the INSERT command runs on the same connection.
                odr.Close()
            End Using
        End If

        sSQL = "INSERT INTO COMPRAS_ORDENES_COMPRA (REGISTRO_CUIT, REGISTRO, FECHA, NUMERO1, NUMERO2, NUMERO_PROVEEDOR, NOMBRE, DESCRIPCION, FECHA_VENCIMIENTO, ANULADO, BORRADO, F_ALTA, USUARIO, FLAG_ARCHIVAR) " & _
               " VALUES " & _
               " (@REGISTRO_CUIT, @REGISTRO, @FECHA, @NUMERO1, @NUMERO2, @NUMERO_PROVEEDOR, @NOMBRE, @DESCRIPCION, @FECHA_VENCIMIENTO, @ANULADO, @BORRADO, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR)"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", REGISTRO)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            ' Nothing and Integer.MinValue both store NULL. Any other value is stored as given. A
            ' non-numeric object would fail in CInt before anything is written.
            If Not numero_proveedor Is Nothing Then
                If CInt(numero_proveedor) <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@FECHA_VENCIMIENTO", fecha_vencimiento)
            ' New orders always start neither annulled nor deleted and flagged for archiving,
            ' stamped with F_ALTA and the current user. F_MODI, F_BORR and FECHA_ANULADO stay
            ' NULL.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@BORRADO", False)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            cmd.ExecuteNonQuery()
        End Using

        ' Runs after the header insert so that the children use the final REGISTRO. This matters
        ' when the number was generated above.
        oCOMPRAS_ORDENES_COMPRA_ITEMS.INSERT(trs, CInt(REGISTRO), dsCOMPRAS_ORDENES_COMPRA)
        oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.INSERT(trs, CInt(REGISTRO), dsCOMPRAS_ORDENES_COMPRA)

        Return CInt(REGISTRO)
    End Function

    ''' <summary>
    ''' Overwrites every editable header field of one order, then replaces its children wholesale
    ''' from the dataset. Here numero_proveedor is a plain Integer, so only Integer.MinValue maps to
    ''' NULL. F_ALTA is left as it was.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, _
                            ByVal registro As Integer, _
                            ByVal fecha As Date, _
                            ByVal Numero1 As Integer, _
                            ByVal numero2 As Integer, _
                            ByVal numero_proveedor As Integer, _
                            ByVal nombre As String, _
                            ByVal descripcion As String, _
                            ByVal fecha_vencimiento As Date, _
                            ByVal dsCOMPRAS_ORDENES_COMPRA As DataSetCOMPRAS_ORDENES_COMPRA)
        ' The WHERE values are concatenated into the text, so the @REGISTRO_CUIT and @REGISTRO
        ' parameters added below are not referenced by this statement.
        Dim sSQL As String = "UPDATE COMPRAS_ORDENES_COMPRA SET " & _
                            "FECHA = @FECHA, " & _
                            "NUMERO1 = @NUMERO1, " & _
                            "NUMERO2 = @NUMERO2, " & _
                            "NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, " & _
                            "NOMBRE = @NOMBRE, " & _
                            "DESCRIPCION = @DESCRIPCION, " & _
                            "FECHA_VENCIMIENTO = @FECHA_VENCIMIENTO, " & _
                            "ANULADO = @ANULADO, " & _
                            "F_MODI = @F_MODI, " & _
                            "USUARIO = @USUARIO, " & _
                            "FLAG_ARCHIVAR = @FLAG_ARCHIVAR " & _
                            "WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@FECHA_VENCIMIENTO", fecha_vencimiento)
            ' Saving an order always clears ANULADO and sets FLAG_ARCHIVAR, so editing an annulled
            ' order un-annuls it.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            cmd.ExecuteNonQuery()
        End Using

        ' Delete comes before insert for each child set. Otherwise the dataset rows would be added
        ' next to the old ones instead of replacing them.
        oCOMPRAS_ORDENES_COMPRA_ITEMS.DELETE(trs, registro)
        oCOMPRAS_ORDENES_COMPRA_ITEMS.INSERT(trs, registro, dsCOMPRAS_ORDENES_COMPRA)

        oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.DELETE(trs, registro)
        oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.INSERT(trs, registro, dsCOMPRAS_ORDENES_COMPRA)
    End Sub

    ''' <summary>
    ''' Returns the order's description, with a NULL value giving an empty string through ToString.
    ''' If no order matches, Read returns False and reading the column throws, so registro must
    ''' exist.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer) As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)
                Dim odr As SqlDataReader = cmd.ExecuteReader
                odr.Read()
                Dim res As String = odr(0).ToString
                odr.Close()
                Return res
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads NUMERO1 for one order. A missing order or a NULL value makes the conversion throw
    ''' instead of returning 0.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(ByVal registro As Integer) As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sSQL As String = "SELECT NUMERO1 FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro
            Using cmd As New SqlCommand(sSQL, cnn)
                Dim odr As SqlDataReader = cmd.ExecuteReader
                odr.Read()
                Dim res As Integer = CInt(odr(0))
                odr.Close()
                Return res
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same pattern as SELECT_NUMERO1. A NULL NUMERO2 cannot be converted to Int32 and raises an
    ''' exception.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2(ByVal registro As Integer) As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO2 FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)
                Dim odr As SqlDataReader = cmd.ExecuteReader
                odr.Read()
                Dim res As Integer = Convert.ToInt32(odr(0))
                odr.Close()
                Return res
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns FECHA for one order. A missing row or a NULL date throws in CDate.
    ''' </summary>
    Public Shared Function SELECT_FECHA(ByVal registro As Integer) As Date
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT FECHA FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)
                Dim odr As SqlDataReader = cmd.ExecuteReader
                odr.Read()
                Dim res As Date = CDate(odr(0))
                odr.Close()
                Return res
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Highest REGISTRO in use, or 0 when there are no orders. It takes no locks and runs on its
    ''' own connection, so the value can change before a caller uses it. INSERT computes its own
    ''' number under lock.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO() As Integer
        Using oCnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oCnn.Open()
            Using cmd As New SqlCommand("SELECT MAX(REGISTRO) FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT", oCnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Dim odr As SqlDataReader = cmd.ExecuteReader()
                Dim res As Integer
                If odr.Read Then
                    If Not IsDBNull(odr(0)) Then
                        res = CInt(odr(0))
                    Else
                        res = 0
                    End If
                Else
                    res = 0
                End If
                odr.Close()
                Return res
            End Using
        End Using
    End Function

    ''' <summary>
    ''' True when at least one order of this REGISTRO_CUIT already carries the NUMERO1/NUMERO2 pair.
    ''' Nothing in this class enforces uniqueness of that pair.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero1 As Integer, ByVal numero2 As Integer) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sSQL As String = "SELECT COUNT(*) FROM COMPRAS_ORDENES_COMPRA " & _
                                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2"
            Using cmd As New SqlCommand(sSQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                cmd.Parameters.AddWithValue("@NUMERO2", numero2)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Finds an order by its NUMERO1/NUMERO2 pair and returns 0 when none matches. Generated
    ''' REGISTRO values start at 1. With duplicate pairs, the first row the server returns wins,
    ''' since there is no ORDER BY.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal numero1 As Integer, ByVal numero2 As Integer) As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sSQL As String = "SELECT REGISTRO FROM COMPRAS_ORDENES_COMPRA " & _
                                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2"
            Using cmd As New SqlCommand(sSQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                cmd.Parameters.AddWithValue("@NUMERO2", numero2)
                Dim odr As SqlDataReader = cmd.ExecuteReader
                If odr.Read() Then
                    If odr(0) IsNot DBNull.Value Then
                        Return CInt(odr(0))
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Inverse of the NULL mapping in INSERT and UPDATE: a stored NULL comes back as
    ''' Integer.MinValue, so the value can be passed straight back into UPDATE. A missing order
    ''' throws on the column read.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_PROVEEDOR(ByVal registro As Integer) As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_PROVEEDOR FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)
                Dim odr As SqlDataReader = cmd.ExecuteReader
                odr.Read()
                If Not IsDBNull(odr(0)) Then
                    Return CInt(odr(0))
                Else
                    Return Integer.MinValue
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the NOMBRE column of the order, with NULL giving an empty string. The reader is not
    ''' closed here. Disposing the connection at the end of the Using releases it.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_FACTURAS_NOMBRE(ByVal registro As Integer) As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NOMBRE FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)
                Dim odr As SqlDataReader = cmd.ExecuteReader
                odr.Read()
                Dim res As String = odr(0).ToString
                Return res
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Number of orders for the current REGISTRO_CUIT, counting annulled ones too, since ANULADO is
    ''' not filtered.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Long
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnn)
                Return CLng(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Removes the header, then the items, then the destinations, all in the caller's transaction,
    ''' so a rollback restores all three together.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlCommand("DELETE FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        'Borra los items
        oCOMPRAS_ORDENES_COMPRA_ITEMS.DELETE(trs, registro)

        'Borra los destinos
        oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.DELETE(trs, registro)
    End Sub

    ''' <summary>
    ''' Marks the order annulled and stamps F_MODI. Unlike UPDATE, it leaves USUARIO and
    ''' FECHA_ANULADO untouched. An unknown registro simply updates zero rows.
    ''' </summary>
    Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlCommand("UPDATE COMPRAS_ORDENES_COMPRA SET ANULADO = 1, F_MODI = @F_MODI WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Undoes UPDATE_ANULAR by clearing ANULADO, again stamping only F_MODI.
    ''' </summary>
    Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlCommand("UPDATE COMPRAS_ORDENES_COMPRA SET ANULADO = 0, F_MODI = @F_MODI WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' ExecuteScalar returns Nothing when no order matches, and CBool(Nothing) is False, so a
    ''' missing order reads as not annulled. A NULL ANULADO would fail the conversion.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT ANULADO FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cnn)
                Return CBool(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' True if any order of this REGISTRO_CUIT references the supplier, annulled orders included.
    ''' Supported by the NUMERO_PROVEEDOR index created in CREATE.
    ''' </summary>
    Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sSQL As String = "SELECT COUNT(*) FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR"
            Using cmd As New SqlCommand(sSQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Sums the outstanding quantity, CANTIDAD minus CANTIDAD_PRODUCIDA, for one code whose
    ''' FECHA_TERMINACION falls in the range, with both ends inclusive. For example, rows of 10/4
    ''' and 5/5 give 6 + 0 = 6. ISNULL turns the NULL sum of an empty match into 0, so CDec always
    ''' gets a number.
    ''' </summary>
    Public Shared Function CALCULAR_ORDENES_COMPRA_PLANIFICADAS(ByVal codigo As String, ByVal fecha_desde As Date, ByVal fecha_hasta As Date) As Decimal
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Dim sSQL As String = "SELECT ISNULL(SUM(CANTIDAD - CANTIDAD_PRODUCIDA), 0) FROM COMPRAS_ORDENES_COMPRA " & _
                                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO " & _
                                 "AND FECHA_TERMINACION >= @FECHA_DESDE AND FECHA_TERMINACION <= @FECHA_HASTA"
            Using cmd As New SqlCommand(sSQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
                cmd.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
                Return CDec(cmd.ExecuteScalar)
            End Using
        End Using
    End Function
End Class
