' Manages the item lines of a sales remito: creating their table, writing a remito's lines from a
' typed dataset, deleting them, patching single columns and reading single fields back. Every
' statement filters or stamps rows with the REGISTRO_CUIT value in scope, so methods only touch
' rows for that one value under the key (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON). Writers
' run on the caller's SqlTransaction; readers open a fresh connection per call and return one
' scalar. On write, an empty CODIGO, a Short.MinValue unit type and an Integer.MinValue cost-entry
' register become NULL.
Imports System.Data.SqlClient

Public Class oVENTAS_REMITOS_ITEMS

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' Unlike the lookup tables, CREATE seeds nothing. PRECIO_NETO_VENTA, FECHA_PRECIO_VENTA
        ' and OBSERVACIONES are defined here but INSERT never supplies them, so they start NULL
        ' because no defaults are declared.
        Dim sSQL As String = "CREATE TABLE VENTAS_REMITOS_ITEMS (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           NUMERO_LOCAL TINYINT NOT NULL, 
                           REGISTRO INTEGER NOT NULL, 
                           RENGLON SMALLINT NOT NULL, 
                           CODIGO NVARCHAR(12), 
                           DESCRIPCION NVARCHAR(255), 
                           TIPO_UNIDAD_MEDIDA SMALLINT, 
                           UNIDAD_MEDIDA NVARCHAR(30), 
                           CANTIDAD FLOAT, 
                           CANTIDAD_FACTURADO FLOAT, 
                           CANTIDAD_RECHAZADO FLOAT, 
                           PRECIO_NETO_COMPRA MONEY,
                           FECHA_PRECIO_COMPRA DATETIME,
                           PRECIO_NETO_VENTA MONEY,
                           FECHA_PRECIO_VENTA DATETIME,
                           OBSERVACIONES NVARCHAR(255), 
                           NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS TINYINT, 
                           REGISTRO_ASIENTOS_COSTOS_CONCEPTOS INT, 
                           BULTO BIT, 
                           NUMERO_LOTE NVARCHAR(12), 
                           TIPO_ITEM_STOCK NVARCHAR(30), 
                           CONSTRAINT PK_VENTAS_REMITOS_ITEMS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON))"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Writes every row of the dataset's VENTAS_REMITOS_ITEMS table as a line of the remito
    ''' identified by numero_local and registro. The remito key comes from the parameters, while
    ''' RENGLON and all other values come from each row.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                             ByVal numero_local As Byte, _
                             ByVal registro As Integer, _
                             ByVal dsVENTAS_REMITOS As DataSetVENTAS_REMITOS)
        ' The statement text is built once and reused for every row; only the parameter values
        ' change.
        Dim sSQL As String = "INSERT INTO VENTAS_REMITOS_ITEMS (" & _
                                    "REGISTRO_CUIT, " & _
                                    "NUMERO_LOCAL, " & _
                                    "REGISTRO, " & _
                                    "RENGLON, " & _
                                    "CODIGO, " & _
                                    "DESCRIPCION, " & _
                                    "TIPO_UNIDAD_MEDIDA, " & _
                                    "UNIDAD_MEDIDA, " & _
                                    "CANTIDAD, " & _
                                    "CANTIDAD_FACTURADO, " & _
                                    "CANTIDAD_RECHAZADO, " & _
                                    "PRECIO_NETO_COMPRA," & _
                                    "FECHA_PRECIO_COMPRA," & _
                                    "NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS, " & _
                                    "REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, " & _
                                    "BULTO," & _
                                    "NUMERO_LOTE, " & _
                                    "TIPO_ITEM_STOCK" & _
                                       ")" & _
                                       "VALUES (" & _
                                    "@REGISTRO_CUIT, " & _
                                    "@NUMERO_LOCAL, " & _
                                    "@REGISTRO, " & _
                                    "@RENGLON, " & _
                                    "@CODIGO, " & _
                                    "@DESCRIPCION, " & _
                                    "@TIPO_UNIDAD_MEDIDA, " & _
                                    "@UNIDAD_MEDIDA, " & _
                                    "@CANTIDAD, " & _
                                    "@CANTIDAD_FACTURADO, " & _
                                    "@CANTIDAD_RECHAZADO, " & _
                                    "@PRECIO_NETO_COMPRA," & _
                                    "@FECHA_PRECIO_COMPRA," & _
                                    "@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS, " & _
                                    "@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS, " & _
                                    "@BULTO," & _
                                    "@NUMERO_LOTE, " & _
                                    "@TIPO_ITEM_STOCK " & _
                                ")"
        ' Rows are written in the table's enumeration order, one command per row. A RENGLON
        ' repeated in the dataset, or one already stored for this remito, breaks the primary key
        ' and stops the loop with a SqlException. Rows already written stay pending in trs for the
        ' caller to commit or roll back.
        For Each oRow As DataSetVENTAS_REMITOS.VENTAS_REMITOS_ITEMSRow In dsVENTAS_REMITOS.VENTAS_REMITOS_ITEMS
            Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
                ' REGISTRO_CUIT is not a parameter of this method; every line takes the value in
                ' scope.
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", oRow.RENGLON)
                ' An empty code is stored as NULL. SELECT_CODIGO later turns that NULL back into
                ' an empty string, so the empty value survives the round trip.
                If oRow.CODIGO <> "" Then
                    cmd.Parameters.AddWithValue("@CODIGO", oRow.CODIGO)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@DESCRIPCION", oRow.DESCRIPCION)
                ' Short.MinValue means no unit type and is stored as NULL. For example, -32768
                ' stores NULL while 3 stores 3.
                If oRow.TIPO_UNIDAD_MEDIDA <> Short.MinValue Then
                    cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", oRow.TIPO_UNIDAD_MEDIDA)
                Else
                    cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", oRow.UNIDAD_MEDIDA)
                cmd.Parameters.AddWithValue("@CANTIDAD", oRow.CANTIDAD)
                cmd.Parameters.AddWithValue("@CANTIDAD_FACTURADO", oRow.CANTIDAD_FACTURADO)
                cmd.Parameters.AddWithValue("@CANTIDAD_RECHAZADO", oRow.CANTIDAD_RECHAZADO)
                cmd.Parameters.AddWithValue("@PRECIO_NETO_COMPRA", oRow.PRECIO_NETO_COMPRA)
                cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", oRow.FECHA_PRECIO_COMPRA)

                ' Both cost-entry link columns follow only the null state of
                ' REGISTRO_ASIENTOS_COSTOS_CONCEPTOS. When the register is set, its NUMERO_LOCAL
                ' counterpart is written too; when it is null, both columns are stored as NULL
                ' together.
                If Not oRow.IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull Then
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", oRow.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS)
                    cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", oRow.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
                    cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
                End If

                ' BULTO, NUMERO_LOTE and TIPO_ITEM_STOCK are passed exactly as read from the row,
                ' with no mapping from empty to NULL.
                cmd.Parameters.AddWithValue("@BULTO", oRow.BULTO)
                cmd.Parameters.AddWithValue("@NUMERO_LOTE", oRow.NUMERO_LOTE)
                cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", oRow.TIPO_ITEM_STOCK)
                cmd.ExecuteNonQuery()
            End Using

        Next
    End Sub

    ''' <summary>
    ''' Removes every line of one remito for the REGISTRO_CUIT in scope; when no rows match, nothing
    ''' is affected and nothing is raised. INSERT fails on keys already present, so rewriting a
    ''' remito's lines needs this to run first in the same transaction.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, _
                             ByVal numero_local As Byte, _
                             ByVal registro As Integer)
        Using cmd As New SqlCommand("DELETE FROM VENTAS_REMITOS_ITEMS " & _
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                    "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                    "REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Sets or clears the cost-entry link on one line identified by its full key. A key that
    ''' matches no line updates zero rows without raising.
    ''' </summary>
    Public Shared Sub UPDATE_REGISTRO_ASIENTOS_COSTOS_CONCEPTOS(ByVal trs As SqlTransaction, _
                                                               ByVal numero_local As Byte, _
                                                               ByVal registro As Integer, _
                                                               ByVal renglon As Short, _
                                                               ByVal numero_local_asientos_costos_conceptos As Byte, _
                                                               ByVal registro_asientos_costos_conceptos As Integer)
        Dim sSQL As String = "UPDATE VENTAS_REMITOS_ITEMS SET " & _
                                "NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS, " & _
                                "REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS " & _
                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                              "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                              "REGISTRO = @REGISTRO AND " & _
                              "RENGLON = @RENGLON"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' Integer.MinValue in the register means the link is cleared: both columns become NULL
            ' and the numero_local passed in is ignored. For example, register 512 with local 2
            ' stores (2, 512), while Integer.MinValue stores (NULL, NULL).
            If registro_asientos_costos_conceptos <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", numero_local_asientos_costos_conceptos)
                cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro_asientos_costos_conceptos)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
                cmd.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", DBNull.Value)
            End If

            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Renames an item code on every line of the REGISTRO_CUIT in scope, across all remitos and
    ''' locals; for example, all lines with 'A100' become 'A200'. Lines with a NULL CODIGO never
    ''' match, because SQL equality with NULL is not true. A new code longer than 12 characters is
    ''' rejected by the NVARCHAR(12) column.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlTransaction, _
                                         ByVal codigo_viejo As String, _
                                         ByVal codigo_nuevo As String)
        Using cmd As New SqlCommand("UPDATE VENTAS_REMITOS_ITEMS SET " & _
                                        "CODIGO = @CODIGO_NUEVO " & _
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                    "CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reads one line's code on its own connection, outside any open transaction.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(ByVal numero_local As Byte, _
                                         ByVal registro As Integer, _
                                         ByVal renglon As Short) As String
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT CODIGO FROM VENTAS_REMITOS_ITEMS " & _
                                                      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                                      "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                                      "REGISTRO = @REGISTRO AND " & _
                                                      "RENGLON = @RENGLON", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                ' For a NULL CODIGO, ExecuteScalar returns DBNull, which ToString turns into an
                ' empty string. For a key with no row it returns Nothing, and calling ToString on
                ' that raises.
                SELECT_CODIGO = cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal numero_local As Byte, _
                                              ByVal registro As Integer, _
                                              ByVal renglon As Short) As String
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT DESCRIPCION FROM VENTAS_REMITOS_ITEMS " & _
                                                      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                                      "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                                      "REGISTRO = @REGISTRO AND " & _
                                                      "RENGLON = @RENGLON", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                ' Uses the same key lookup as SELECT_CODIGO; a NULL description comes back as an
                ' empty string.
                SELECT_DESCRIPCION = cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    Public Shared Function SELECT_TIPO_UNIDAD_MEDIDA(ByVal numero_local As Byte, _
                                                    ByVal registro As Integer, _
                                                    ByVal renglon As Short) As Short
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT TIPO_UNIDAD_MEDIDA FROM VENTAS_REMITOS_ITEMS " & _
                                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                                    "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                                    "REGISTRO = @REGISTRO AND " & _
                                                    "RENGLON = @RENGLON", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                ' When no line matches, CType converts Nothing to 0. A stored NULL arrives as
                ' DBNull, which cannot convert to Short, so it raises instead of returning
                ' Short.MinValue.
                SELECT_TIPO_UNIDAD_MEDIDA = CType(cmd.ExecuteScalar, Short)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads TIPO_DESTINATARIO from the VENTAS_REMITOS header table rather than the items table,
    ''' using only the remito key without RENGLON.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DESTINATARIO(ByVal numero_local As Byte, _
                                               ByVal registro As Integer) As mTiposGeneral.TiposDestinatarioRemitosVentaENUM
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT TIPO_DESTINATARIO FROM VENTAS_REMITOS " & _
                                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                                     "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                                     "REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' With no header row, ExecuteScalar returns Nothing and the conversion yields the
                ' enum's zero value. A missing remito therefore looks the same as a destinatario
                ' type stored as 0.
                SELECT_TIPO_DESTINATARIO = CType(cmd.ExecuteScalar, mTiposGeneral.TiposDestinatarioRemitosVentaENUM)
            End Using
        End Using

    End Function
End Class
