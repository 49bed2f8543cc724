' Creates the BORRADOR_VENTAS_FACTURAS_ITEMS table and copies the rows of a typed DataSet's
' VENTAS_FACTURAS_ITEMS table into it, both through a SqlTransaction the caller supplies. Neither
' method commits or rolls back, so the caller decides whether the new table and the inserted rows
' persist. Each stored row is keyed by mDB.REGISTRO_CUIT, the registro passed to INSERT and the
' row's RENGLON. CREATE must therefore have run before INSERT, and repeating INSERT with the same
' registro and line numbers fails on the primary key.
Imports System.Data.SqlClient

Public Class oBORRADOR_VENTAS_FACTURAS_ITEMS

    ''' <summary>
    ''' Runs the DDL inside the caller's transaction, so a rollback also undoes the table creation.
    ''' Running it when the table already exists makes SQL Server raise an error.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        ' RENGLON is declared without NOT NULL but is part of the primary key, and SQL Server
        ' makes primary key columns NOT NULL, so every item needs a line number. For example,
        ' REGISTRO_CUIT 5 and REGISTRO 120 can hold RENGLON 1 and 2, but a second RENGLON 1 under
        ' the same pair is rejected.
        Dim SQL As String = "CREATE TABLE BORRADOR_VENTAS_FACTURAS_ITEMS " +
                           "(REGISTRO_CUIT INTEGER NOT NULL, " +
                           "REGISTRO INTEGER NOT NULL, " +
                           "RENGLON SMALLINT, " +
                           "CODIGO NVARCHAR(12), " +
                           "DESCRIPCION NVARCHAR(255), " +
                           "TIPO_UNIDAD_MEDIDA SMALLINT, " +
                           "UNIDAD_MEDIDA NVARCHAR(30), " +
                           "CANTIDAD FLOAT, " +
                           "PRECIO MONEY, " +
                           "PRECIO_NETO MONEY, " +
                           "PRECIO_TABLA_ITEMS MONEY, " +
                           "PORCENTAJE_BONIFICACION REAL, " +
                           "TIPO_PORCENTAJE_IVA TINYINT, " +
                           "PORCENTAJE_IVA REAL, " +
                           "PORCENTAJE_IMPUESTO_INTERNO REAL, " +
                           "IMPUESTO_INTERNO_FIJO REAL, " +
                           "IMPUESTO_ICLYGN REAL, " +
                           "IMPUESTO_TH REAL, " +
                           "IMPORTE_BONIFICACION MONEY, " +
                           "IMPORTE_DESCUENTO MONEY, " +
                           "IMPORTE_GRAVADO MONEY, " +
                           "IMPORTE_EXENTO MONEY, " +
                           "IMPORTE_NO_GRAVADO MONEY, " +
                           "IMPORTE_IVA MONEY, " +
                           "IMPORTE_IMPUESTOS_INTERNOS MONEY, " +
                           "IMPORTE_IMPUESTO_ICLYGN MONEY, " +
                           "IMPORTE_IMPUESTO_TH MONEY, " +
                           "IMPORTE_TOTAL MONEY, " +
                           "IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO MONEY, " +
                           "CODIGO_ACTIVIDAD NVARCHAR(10), " +
                           "BULTO BIT, " +
                           "NUMERO_LOTE NVARCHAR(12), " +
                           "TIPO_ITEM_STOCK NVARCHAR(50), " +
                           "CONSTRAINT PK_BORRADOR_VENTAS_FACTURAS_ITEMS PRIMARY KEY " +
                           "(REGISTRO_CUIT, REGISTRO, RENGLON))"
        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Inserts one table row per item row in dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS, and all of
    ''' them share the given registro. An empty item table inserts nothing. If one insert throws,
    ''' the earlier rows remain pending in the transaction, so the caller has to roll back to avoid
    ''' keeping a partial set.
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction, _
                               ByVal registro As Integer, _
                               ByVal dsVENTAS_FACTURAS As DataSetVENTAS_FACTURAS)
        ' Columns and @-parameters are paired by position across the two lists. A new column must
        ' be added to CREATE, to both lists in the same place, and to the AddWithValue calls in
        ' the loop.
        Dim SQL As String = "INSERT INTO BORRADOR_VENTAS_FACTURAS_ITEMS " +
                            "(REGISTRO_CUIT, REGISTRO, RENGLON, CODIGO, DESCRIPCION, TIPO_UNIDAD_MEDIDA, UNIDAD_MEDIDA, " +
                            "CANTIDAD, PRECIO, PRECIO_NETO, PRECIO_TABLA_ITEMS, PORCENTAJE_BONIFICACION, TIPO_PORCENTAJE_IVA, PORCENTAJE_IVA, PORCENTAJE_IMPUESTO_INTERNO, " +
                            "IMPUESTO_INTERNO_FIJO, IMPUESTO_ICLYGN, IMPUESTO_TH, IMPORTE_BONIFICACION, IMPORTE_DESCUENTO, " +
                            "IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, " +
                            "IMPORTE_TOTAL, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, CODIGO_ACTIVIDAD, BULTO, NUMERO_LOTE,TIPO_ITEM_STOCK) " +
                            "VALUES (@REGISTRO_CUIT, @REGISTRO, @RENGLON, @CODIGO, @DESCRIPCION, @TIPO_UNIDAD_MEDIDA, @UNIDAD_MEDIDA, " +
                            "@CANTIDAD, @PRECIO, @PRECIO_NETO, @PRECIO_TABLA_ITEMS, @PORCENTAJE_BONIFICACION, @TIPO_PORCENTAJE_IVA, @PORCENTAJE_IVA, @PORCENTAJE_IMPUESTO_INTERNO, " +
                            "@IMPUESTO_INTERNO_FIJO, @IMPUESTO_ICLYGN, @IMPUESTO_TH, @IMPORTE_BONIFICACION, @IMPORTE_DESCUENTO, " +
                            "@IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, " +
                            "@IMPORTE_TOTAL, @IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, @CODIGO_ACTIVIDAD, @BULTO, @NUMERO_LOTE,@TIPO_ITEM_STOCK)"
        ' One command object serves every item. Its parameters are rebuilt for each row and
        ' cleared after each execution.
        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            For Each dr As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
                ' REGISTRO_CUIT comes from mDB, not from the item row, so every inserted row takes
                ' the value current at call time.
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' A blank item code is stored as NULL rather than as an empty string. Any other
                ' code is stored unchanged.
                If dr.CODIGO <> "" Then
                    cmd.Parameters.AddWithValue("@CODIGO", dr.CODIGO)
                Else
                    cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@RENGLON", dr.RENGLON)
                ' The remaining values are passed straight from the typed row, and AddWithValue
                ' infers each SQL type from the .NET value. SQL Server then converts that value to
                ' the column type when inserting.
                cmd.Parameters.AddWithValue("@DESCRIPCION", dr.DESCRIPCION)
                cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", dr.TIPO_UNIDAD_MEDIDA)
                cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", dr.UNIDAD_MEDIDA)
                cmd.Parameters.AddWithValue("@CANTIDAD", dr.CANTIDAD)
                ' The prices and the IMPORTE_ amounts go into MONEY columns, which keep four
                ' decimal places.
                cmd.Parameters.AddWithValue("@PRECIO", dr.PRECIO)
                cmd.Parameters.AddWithValue("@PRECIO_NETO", dr.PRECIO_NETO)
                cmd.Parameters.AddWithValue("@PRECIO_TABLA_ITEMS", dr.PRECIO_TABLA_ITEMS)
                cmd.Parameters.AddWithValue("@PORCENTAJE_BONIFICACION", dr.PORCENTAJE_BONIFICACION)
                cmd.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", dr.TIPO_PORCENTAJE_IVA)
                cmd.Parameters.AddWithValue("@PORCENTAJE_IVA", dr.PORCENTAJE_IVA)
                cmd.Parameters.AddWithValue("@PORCENTAJE_IMPUESTO_INTERNO", dr.PORCENTAJE_IMPUESTO_INTERNO)
                cmd.Parameters.AddWithValue("@IMPUESTO_INTERNO_FIJO", dr.IMPUESTO_INTERNO_FIJO)
                cmd.Parameters.AddWithValue("@IMPUESTO_ICLYGN", dr.IMPUESTO_ICLYGN)
                cmd.Parameters.AddWithValue("@IMPUESTO_TH", dr.IMPUESTO_TH)
                cmd.Parameters.AddWithValue("@IMPORTE_BONIFICACION", dr.IMPORTE_BONIFICACION)
                cmd.Parameters.AddWithValue("@IMPORTE_DESCUENTO", dr.IMPORTE_DESCUENTO)
                cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", dr.IMPORTE_GRAVADO)
                cmd.Parameters.AddWithValue("@IMPORTE_EXENTO", dr.IMPORTE_EXENTO)
                cmd.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", dr.IMPORTE_NO_GRAVADO)
                cmd.Parameters.AddWithValue("@IMPORTE_IVA", dr.IMPORTE_IVA)
                cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", dr.IMPORTE_IMPUESTOS_INTERNOS)
                cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", dr.IMPORTE_IMPUESTO_ICLYGN)
                cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", dr.IMPORTE_IMPUESTO_TH)
                cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", dr.IMPORTE_TOTAL)
                cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO", dr.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO)
                cmd.Parameters.AddWithValue("@CODIGO_ACTIVIDAD", dr.CODIGO_ACTIVIDAD)
                ' BULTO is written to a BIT column, so it is stored as 0 or 1.
                cmd.Parameters.AddWithValue("@BULTO", dr.BULTO)
                cmd.Parameters.AddWithValue("@NUMERO_LOTE", dr.NUMERO_LOTE)
                cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", dr.TIPO_ITEM_STOCK)

                ' Executes once per item. A primary key violation here, such as two items with the
                ' same RENGLON, throws and stops the loop.
                cmd.ExecuteNonQuery()
                ' Clearing is required because the next item adds parameters with the same names.
                ' Without it, the command would carry each name twice and SQL Server would reject
                ' the repeated declarations.
                cmd.Parameters.Clear()
            Next
        End Using
    End Sub

End Class
