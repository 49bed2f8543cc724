' Stores and reads the line items of purchase invoices in the COMPRAS_FACTURAS_ITEMS table on SQL
' Server, and every query is scoped by mDB.REGISTRO_CUIT plus an invoice REGISTRO. The write
' methods take the caller's SqlTransaction and run on its connection, so they commit or roll back
' with the caller's other work. The SELECT_ functions open their own connection from
' mDB.CADENA_CONEXION_SQLSERVER and run outside that transaction. INSERT writes the rows of a
' typed DataSetCOMPRAS_FACTURAS after multiplying quantities and amounts by the document sign.
' Lines are keyed by REGISTRO_CUIT, REGISTRO and RENGLON, so rewriting an invoice's lines needs
' DELETE before INSERT.
Imports System.Data.SqlClient
Public Class oCOMPRAS_FACTURAS_ITEMS

    Private Const ParameterName As String = "@IMPORTE_NO_GRAVADO"

    ''' <summary>
    ''' Base query that callers can extend with their own clauses. It returns every item column plus
    ''' CANTIDAD_CORREGIDA, the quantity scaled by the unit coefficient: COEFICIENTE_UNIDAD_MEDIDA
    ''' 12 and CANTIDAD 3 give 36. The inner join drops any item that has no header row in
    ''' COMPRAS_FACTURAS with the same REGISTRO_CUIT and REGISTRO.
    ''' </summary>
    Public Shared SQL As String = "SELECT COMPRAS_FACTURAS_ITEMS.*, " & _
                                         "COMPRAS_FACTURAS_ITEMS.COEFICIENTE_UNIDAD_MEDIDA * COMPRAS_FACTURAS_ITEMS.CANTIDAD AS CANTIDAD_CORREGIDA " & _
                                  "FROM COMPRAS_FACTURAS_ITEMS " & _
                                  "INNER JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_ITEMS.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = COMPRAS_FACTURAS_ITEMS.REGISTRO"

    ''' <summary>
    ''' Creates the table and its index inside the given transaction. CREATE TABLE fails if the
    ''' table already exists. The primary key allows only one row per REGISTRO_CUIT, REGISTRO and
    ''' RENGLON.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As System.Data.SqlClient.SqlTransaction)

        '/* CREACION DE LA TABLA */
        Dim stSQL As String = "CREATE TABLE COMPRAS_FACTURAS_ITEMS (" & _
                                  "REGISTRO_CUIT INTEGER NOT NULL, " & _
                                  "REGISTRO INTEGER NOT NULL, " & _
                                  "RENGLON SMALLINT, " & _
                                  "TIPO_CONCEPTO TINYINT, " & _
                                  "CODIGO NVARCHAR(12), " & _
                                  "DESCRIPCION NVARCHAR(255), " & _
                                  "UNIDAD_MEDIDA NVARCHAR(30), " & _
                                  "UNIDAD_MEDIDA_COMPRA NVARCHAR(30), " & _
                                  "COEFICIENTE_UNIDAD_MEDIDA REAL, " & _
                                  "CODIGO_ITEM_PROVEEDOR NVARCHAR(20), " & _
                                  "CANTIDAD FLOAT, " & _
                                  "PRECIO FLOAT, " & _
                                  "IMPORTE_BONIFICACION FLOAT, " & _
                                  "BONIFICACION FLOAT, " & _
                                  "TIPO_PORCENTAJE_IVA SMALLINT, " & _
                                  "PORCENTAJE_IVA REAL, " & _
                                  "IMPORTE_GRAVADO MONEY, " & _
                                  "IMPORTE_EXENTO MONEY, " & _
                                  "IMPORTE_NO_GRAVADO MONEY, " & _
                                  "IMPORTE_IVA MONEY, " & _
                                  "IMPORTE_IVA_COMPUTABLE MONEY, " & _
                                  "IMPORTE_TOTAL MONEY, " & _
                                  "CANTIDAD_ANULADO FLOAT, " & _
                                  "CANTIDAD_REMITIDO FLOAT, " & _
                                  "TIPO_IMPUTACION TINYINT, " & _
                                  "TIPO_ITEM_STOCK NVARCHAR(50), " & _
                                  "REGISTRO_ASIENTOS_COSTOS_CONCEPTOS INT, " & _
                                  "BULTO BIT, " & _
                                  "CONSTRAINT PK_COMPRAS_FACTURAS_ITEMS PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON))"
        Using cm As New SqlClient.SqlCommand(stSQL, trs.Connection, trs)
            cm.ExecuteNonQuery()
        End Using

        ' The index can only be built once the table exists. Both statements share the caller's
        ' transaction, so if the caller rolls back, neither the table nor the index remains.
        Using cm As New SqlClient.SqlCommand("CREATE INDEX IX_COMPRAS_FACTURAS_ITEMS ON COMPRAS_FACTURAS_ITEMS (CODIGO)", trs.Connection, trs)
            cm.ExecuteNonQuery()
        End Using

    End Sub


    ''' <summary>
    ''' Inserts every row of dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ITEMS under the registro argument,
    ''' using the session's REGISTRO_CUIT. signo_comprobante is multiplied into the caller's own
    ''' rows before saving, so the DataSet is changed in place. Calling INSERT twice on the same
    ''' rows with -1 would therefore write the original signs the second time.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As System.Data.SqlClient.SqlTransaction, _
                              ByVal registro As Integer, _
                              ByVal dsCOMPRAS_FACTURAS As DataSetCOMPRAS_FACTURAS, _
                              ByVal signo_comprobante As Integer)

        ' A Nothing table means there are no items, and the method then does nothing at all.
        If dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ITEMS IsNot Nothing Then

            ' The sign pass runs over all rows before any parameter is read, so the values written
            ' below already carry the sign. With signo_comprobante -1, CANTIDAD 5 and
            ' IMPORTE_TOTAL 121 are stored as -5 and -121. PRECIO, IMPORTE_BONIFICACION,
            ' CANTIDAD_ANULADO and CANTIDAD_REMITIDO keep their signs.
            For Each e In dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ITEMS
                e.CANTIDAD = e.CANTIDAD * signo_comprobante
                e.IMPORTE_GRAVADO = e.IMPORTE_GRAVADO * signo_comprobante
                e.IMPORTE_EXENTO = e.IMPORTE_EXENTO * signo_comprobante
                e.IMPORTE_NO_GRAVADO = e.IMPORTE_NO_GRAVADO * signo_comprobante
                e.IMPORTE_IVA = e.IMPORTE_IVA * signo_comprobante
                e.IMPORTE_IVA_COMPUTABLE = e.IMPORTE_IVA_COMPUTABLE * signo_comprobante
                e.IMPORTE_TOTAL = e.IMPORTE_TOTAL * signo_comprobante
            Next

            Dim stSQL As String
            stSQL = "INSERT INTO COMPRAS_FACTURAS_ITEMS " & _
                             "(REGISTRO_CUIT, " & _
                             "REGISTRO, " & _
                             "RENGLON, " & _
                             "TIPO_CONCEPTO, " & _
                             "CODIGO, " & _
                             "DESCRIPCION, " & _
                             "UNIDAD_MEDIDA, " & _
                             "UNIDAD_MEDIDA_COMPRA, " & _
                             "COEFICIENTE_UNIDAD_MEDIDA, " & _
                             "CODIGO_ITEM_PROVEEDOR, " & _
                             "CANTIDAD, " & _
                             "PRECIO, " & _
                             "IMPORTE_BONIFICACION, " & _
                             "TIPO_PORCENTAJE_IVA, " & _
                             "PORCENTAJE_IVA, " & _
                             "IMPORTE_GRAVADO, " & _
                             "IMPORTE_EXENTO, " & _
                             "IMPORTE_NO_GRAVADO, " & _
                             "IMPORTE_IVA, " & _
                             "IMPORTE_IVA_COMPUTABLE, " & _
                             "IMPORTE_TOTAL, " & _
                             "CANTIDAD_ANULADO, " & _
                             "CANTIDAD_REMITIDO, " & _
                             "TIPO_IMPUTACION, " & _
                             "REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, " & _
                             "BULTO," & _
                             "TIPO_ITEM_STOCK) " & _
                          "VALUES " & _
                             "(@REGISTRO_CUIT, " & _
                             "@REGISTRO, " & _
                             "@RENGLON, " & _
                             "@TIPO_CONCEPTO, " & _
                             "@CODIGO, " & _
                             "@DESCRIPCION, " & _
                             "@UNIDAD_MEDIDA, " & _
                             "@UNIDAD_MEDIDA_COMPRA, " & _
                             "@COEFICIENTE_UNIDAD_MEDIDA, " & _
                             "@CODIGO_ITEM_PROVEEDOR, " & _
                             "@CANTIDAD, " & _
                             "@PRECIO, " & _
                             "@IMPORTE_BONIFICACION, " & _
                             "@TIPO_PORCENTAJE_IVA, " & _
                             "@PORCENTAJE_IVA, " & _
                             "@IMPORTE_GRAVADO, " & _
                             "@IMPORTE_EXENTO, " & _
                             "@IMPORTE_NO_GRAVADO, " & _
                             "@IMPORTE_IVA, " & _
                             "@IMPORTE_IVA_COMPUTABLE, " & _
                             "@IMPORTE_TOTAL, " & _
                             "@CANTIDAD_ANULADO, " & _
                             "@CANTIDAD_REMITIDO, " & _
                             "@TIPO_IMPUTACION, " & _
                             "@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, " & _
                             "@BULTO, " & _
                             "@TIPO_ITEM_STOCK" & ")"

            ' A single command is reused for all rows: parameters are added for a row, the command
            ' runs, and then the parameters are cleared.
            Using cm As New SqlClient.SqlCommand(stSQL, trs.Connection, trs)

                For Each dr In dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ITEMS
                    ' REGISTRO_CUIT comes from mDB and not from the row, so every line is written
                    ' under the current session's value together with the registro argument.
                    cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cm.Parameters.AddWithValue("@REGISTRO", registro)
                    cm.Parameters.AddWithValue("@RENGLON", dr.RENGLON)
                    cm.Parameters.AddWithValue("@TIPO_CONCEPTO", dr.TIPO_CONCEPTO)
                    ' An empty CODIGO is stored as NULL rather than as an empty string. Such lines
                    ' never match the CODIGO equality filter in the UPDATE_CODIGO_ methods.
                    If dr.CODIGO <> "" Then
                        cm.Parameters.AddWithValue("@CODIGO", dr.CODIGO)
                    Else
                        cm.Parameters.AddWithValue("@CODIGO", DBNull.Value)
                    End If
                    cm.Parameters.AddWithValue("@DESCRIPCION", dr.DESCRIPCION)
                    cm.Parameters.AddWithValue("@DETALLE", dr.DETALLE)
                    cm.Parameters.AddWithValue("@UNIDAD_MEDIDA", dr.UNIDAD_MEDIDA)
                    cm.Parameters.AddWithValue("@UNIDAD_MEDIDA_COMPRA", dr.UNIDAD_MEDIDA_COMPRA)
                    cm.Parameters.AddWithValue("@COEFICIENTE_UNIDAD_MEDIDA", dr.COEFICIENTE_UNIDAD_MEDIDA)
                    cm.Parameters.AddWithValue("@CODIGO_ITEM_PROVEEDOR", dr.CODIGO_ITEM_PROVEEDOR)
                    cm.Parameters.AddWithValue("@CANTIDAD", dr.CANTIDAD)
                    cm.Parameters.AddWithValue("@PRECIO", dr.PRECIO)
                    cm.Parameters.AddWithValue("@IMPORTE_BONIFICACION", dr.IMPORTE_BONIFICACION)
                    cm.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", dr.TIPO_PORCENTAJE_IVA)
                    cm.Parameters.AddWithValue("@PORCENTAJE_IVA", dr.PORCENTAJE_IVA)
                    cm.Parameters.AddWithValue("@IMPORTE_GRAVADO", dr.IMPORTE_GRAVADO)
                    cm.Parameters.AddWithValue("@IMPORTE_EXENTO", dr.IMPORTE_EXENTO)
                    cm.Parameters.AddWithValue(ParameterName, dr.IMPORTE_NO_GRAVADO)
                    cm.Parameters.AddWithValue("@IMPORTE_IVA", dr.IMPORTE_IVA)
                    cm.Parameters.AddWithValue("@IMPORTE_IVA_COMPUTABLE", dr.IMPORTE_IVA_COMPUTABLE)
                    cm.Parameters.AddWithValue("@IMPORTE_TOTAL", dr.IMPORTE_TOTAL)
                    cm.Parameters.AddWithValue("@CANTIDAD_ANULADO", dr.CANTIDAD_ANULADO)
                    cm.Parameters.AddWithValue("@CANTIDAD_REMITIDO", dr.CANTIDAD_REMITIDO)
                    cm.Parameters.AddWithValue("@TIPO_IMPUTACION", dr.TIPO_IMPUTACION)
                    ' On a typed row, reading a nullable column while it holds null throws. The
                    ' Is...Null check avoids that read and sends DBNull instead.
                    If Not dr.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
                        cm.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", dr.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
                    Else
                        cm.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
                    End If

                    cm.Parameters.AddWithValue("@BULTO", dr.BULTO)
                    cm.Parameters.AddWithValue("@TIPO_ITEM_STOCK", dr.TIPO_ITEM_STOCK)
                    ' Each row is a separate INSERT. A repeated RENGLON for the same invoice
                    ' violates the primary key and throws, and the rows already inserted stay
                    ' pending in the caller's transaction.
                    cm.ExecuteNonQuery()
                    ' The next row adds the same parameter names again, so the collection has to
                    ' be emptied first or it would hold duplicates.
                    cm.Parameters.Clear()
                Next
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Removes all lines of one invoice for the current REGISTRO_CUIT. If no row matches, that is
    ''' not an error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As System.Data.SqlClient.SqlTransaction, _
                             ByVal registro As Integer)

        Using cm As New SqlClient.SqlCommand("DELETE FROM COMPRAS_FACTURAS_ITEMS " & _
                                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                 " And REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Sets REGISTRO_ASIENTOS_COSTOS_CONCEPTOS on one line, identified by registro and renglon.
    ''' Integer.MinValue is the marker for clearing the link, and it is written as NULL. If no line
    ''' matches, nothing changes and no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(ByVal trs As System.Data.SqlClient.SqlTransaction, _
                                                                    ByVal registro As Integer, _
                                                                    ByVal renglon As Int16, _
                                                                    ByVal registro_asientos_costos_conceptos As Integer)


        Dim stSQL As String
        stSQL = "UPDATE COMPRAS_FACTURAS_ITEMS " & _
                 "SET REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS " & _
                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                       "And REGISTRO = @REGISTRO " & _
                       "And RENGLON = @RENGLON"

        Using cm As New SqlClient.SqlCommand(stSQL, trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.Parameters.AddWithValue("@RENGLON", renglon)

            If registro_asientos_costos_conceptos <> Integer.MinValue Then
                cm.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_asientos_costos_conceptos)
            Else
                cm.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
            End If
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Renames a code across the current REGISTRO_CUIT in two passes that differ only in the
    ''' TIPO_CONCEPTO they match. The first pass matches ItemVenta from
    ''' mTiposGeneral.TiposConceptoCompraENUM, and the second matches the value 3. Lines of any
    ''' other concept type, or with a NULL CODIGO, keep their code.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As System.Data.SqlClient.SqlTransaction, _
                                         ByVal codigo_viejo As String, _
                                         ByVal codigo_nuevo As String)

        Using cm As New SqlClient.SqlCommand("UPDATE COMPRAS_FACTURAS_ITEMS " & _
                                                           "SET CODIGO = @CODIGO_NUEVO " & _
                                                           "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                           "And TIPO_CONCEPTO = @TIPO_CONCEPTO " & _
                                                           "And CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@TIPO_CONCEPTO", mTiposGeneral.TiposConceptoCompraENUM.ItemVenta)
            cm.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cm.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cm.ExecuteNonQuery()
        End Using

        Using cm As New SqlClient.SqlCommand("UPDATE COMPRAS_FACTURAS_ITEMS " & _
                                                           "SET CODIGO = @CODIGO_NUEVO " & _
                                                           "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                           "And TIPO_CONCEPTO = @TIPO_CONCEPTO " & _
                                                           "And CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@TIPO_CONCEPTO", 3)
            cm.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cm.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cm.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Performs the same rename as UPDATE_CODIGO_ITEM, limited to lines whose TIPO_CONCEPTO is
    ''' ConceptoGasto, in a single pass.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_CONCEPTO_GASTO(ByVal trs As System.Data.SqlClient.SqlTransaction, _
                                                   ByVal codigo_viejo As String, _
                                                   ByVal codigo_nuevo As String)

        Using cm As New SqlClient.SqlCommand("UPDATE COMPRAS_FACTURAS_ITEMS " & _
                                                           "SET CODIGO = @CODIGO_NUEVO " & _
                                                           "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                           "And TIPO_CONCEPTO = @TIPO_CONCEPTO " & _
                                                           "And CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@TIPO_CONCEPTO", mTiposGeneral.TiposConceptoCompraENUM.ConceptoGasto)
            cm.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cm.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cm.ExecuteNonQuery()
        End Using

    End Sub


    ''' <summary>
    ''' Loads all columns of one invoice's lines into a new untyped DataTable. The adapter opens and
    ''' closes its own connection during Fill, so it runs outside any transaction given to the write
    ''' methods. If the invoice has no lines, the table comes back empty. Unlike the shared SQL,
    ''' this query neither joins the header nor adds CANTIDAD_CORREGIDA.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_FACTURAS_ITEMS(ByVal registro As Integer) As System.Data.DataTable

        Dim dt As New DataTable
        Using cm As New System.Data.SqlClient.SqlDataAdapter("SELECT * FROM COMPRAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cm.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            cm.Fill(dt)
        End Using
        Return dt

    End Function

    ''' <summary>
    ''' Reads CANTIDAD for one line on a fresh connection. If no row matches, ExecuteScalar returns
    ''' Nothing and CDec turns that into 0. A NULL CANTIDAD comes back as DBNull instead, and CDec
    ''' throws on it. The stored value already carries the sign applied in INSERT.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD(ByVal registro As Integer, _
                                           ByVal renglon As Integer) As Decimal

        SELECT_CANTIDAD = 0

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlClient.SqlCommand("SELECT CANTIDAD FROM COMPRAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO And RENGLON = @RENGLON", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@REGISTRO", registro)
                cm.Parameters.AddWithValue("@RENGLON", renglon)
                SELECT_CANTIDAD = CDec(cm.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Looks up CANTIDAD_ANULADO the same way: 0 when no row matches, an exception when the column
    ''' is NULL. INSERT does not apply the document sign to this column.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD_ANULADO(ByVal registro As Integer, _
                                                   ByVal renglon As Integer) As Decimal

        SELECT_CANTIDAD_ANULADO = 0

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlClient.SqlCommand("SELECT CANTIDAD_ANULADO FROM COMPRAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO And RENGLON = @RENGLON", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@REGISTRO", registro)
                cm.Parameters.AddWithValue("@RENGLON", renglon)
                SELECT_CANTIDAD_ANULADO = CDec(cm.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Looks up CANTIDAD_REMITIDO the same way: 0 when no row matches, an exception when the column
    ''' is NULL. This column is also written without the document sign.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD_REMITIDO(ByVal registro As Integer, _
                                                   ByVal renglon As Integer) As Decimal

        SELECT_CANTIDAD_REMITIDO = 0

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlClient.SqlCommand("SELECT CANTIDAD_REMITIDO FROM COMPRAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And REGISTRO = @REGISTRO And RENGLON = @RENGLON", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@REGISTRO", registro)
                cm.Parameters.AddWithValue("@RENGLON", renglon)
                SELECT_CANTIDAD_REMITIDO = CDec(cm.ExecuteScalar)
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Sums IMPORTE_IVA over one invoice's lines that have the given VAT type. ISNULL turns the
    ''' NULL that SUM returns when no rows match into 0, so CDec always gets a number. Two lines of
    ''' the same type with IVA 21 and 10.5 return 31.5, and if INSERT applied a sign of -1 the sum
    ''' is -31.5.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_IVA(ByVal registro As Integer, _
                                              ByVal tipo_porcentaje_iva As mTiposGeneral.TiposPorcentajeIvaENUM) As Decimal
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlClient.SqlCommand("SELECT ISNULL(SUM(IMPORTE_IVA), 0) FROM COMPRAS_FACTURAS_ITEMS " & _
                                                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND TIPO_PORCENTAJE_IVA = @TIPO_PORCENTAJE_IVA", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@REGISTRO", registro)
                cm.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", tipo_porcentaje_iva)
                Return CDec(cm.ExecuteScalar())
            End Using
        End Using
    End Function

End Class
