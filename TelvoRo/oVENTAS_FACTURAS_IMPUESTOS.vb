' Stores the tax lines of sales invoices in VENTAS_FACTURAS_IMPUESTOS, with every statement
' running on the caller's SqlTransaction and its connection, so commit or rollback stays with the
' caller. Lines are grouped by REGISTRO_CUIT, taken from shared mDB state, plus a local number and
' an invoice record number. Lines can be written from a typed dataset through the per-line insert,
' or copied from the queue table COLA_VENTAS_FACTURAS_IMPUESTOS. The delete removes a whole group
' by that same key. The shared SELECT adds the readable names of the province and the tax type to
' each line.
Imports System.Data.SqlClient

Public Class oVENTAS_FACTURAS_IMPUESTOS
    ''' <summary>
    ''' The LEFT JOINs keep tax lines whose TIPO_IMPUESTO or TIPO_JURISDICCION_IIBB has no match,
    ''' and then return NOMBRE_PROVINCIA or DESCRIPCION_TIPO_IMPUESTO as null; the text has no WHERE
    ''' clause, so it returns lines of every REGISTRO_CUIT.
    ''' </summary>
    Public Shared SQL As String = "SELECT VENTAS_FACTURAS_IMPUESTOS.*,
                                  TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA,
                                  TIPOS_IMPUESTO.DESCRIPCION AS DESCRIPCION_TIPO_IMPUESTO
                                  FROM VENTAS_FACTURAS_IMPUESTOS 
                                  LEFT JOIN TIPOS_IMPUESTO ON TIPOS_IMPUESTO.TIPO = VENTAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTO 
                                  LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = VENTAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBB"

    ''' <summary>
    ''' Creates the table and its index inside the transaction; there is no primary key and only the
    ''' first three columns are NOT NULL, so identical lines can coexist, and SQL Server fails the
    ''' CREATE TABLE if the table already exists.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)
        Dim SQL As String
        SQL = "CREATE TABLE VENTAS_FACTURAS_IMPUESTOS (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           NUMERO_LOCAL TINYINT NOT NULL, 
                           REGISTRO INTEGER NOT NULL, 
                           RENGLON SMALLINT, 
                           TIPO_DETERMINACION TINYINT, 
                           CODIGO SMALLINT, 
                           DESCRIPCION NVARCHAR(30), 
                           TIPO_IMPUESTO TINYINT, 
                           TIPO_JURISDICCION_IIBB SMALLINT, 
                           JURISDICCION_MUNICIPAL NVARCHAR(40), 
                           PORCENTAJE_IVA REAL, 
                           BASE_IMPONIBLE MONEY, 
                           ALICUOTA REAL, 
                           IMPORTE MONEY,
                           CODIGO_PERCEPCION_IIBB_MISIONES SMALLINT,
                           CODIGO_REGIMEN NVARCHAR(10))"

        Using cmd As New Data.SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The index leads with REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, the same key that DELETE and
        ' INSERT_FROM_COLA filter on; it is not unique.
        Using cmd As New Data.SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_FACTURAS_IMPUESTOS ON VENTAS_FACTURAS_IMPUESTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, CODIGO, CODIGO_REGIMEN)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Writes every row of the dataset's tax table under one numero_local and registro, one INSERT
    ''' per row in table order, keeping each row's own RENGLON; an empty table writes nothing.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlTransaction, numero_local As Byte, registro As Integer, dsVENTAS_FACTURAS As DataSetVENTAS_FACTURAS)

        For Each VENTAS_FACTURAS_IMPUESTOSRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS

            oVENTAS_FACTURAS_IMPUESTOS.INSERT(trs, numero_local, registro, VENTAS_FACTURAS_IMPUESTOSRow.RENGLON, VENTAS_FACTURAS_IMPUESTOSRow.TIPO_DETERMINACION, VENTAS_FACTURAS_IMPUESTOSRow.CODIGO,
                                              VENTAS_FACTURAS_IMPUESTOSRow.DESCRIPCION, VENTAS_FACTURAS_IMPUESTOSRow.TIPO_IMPUESTO, VENTAS_FACTURAS_IMPUESTOSRow.TIPO_JURISDICCION_IIBB, VENTAS_FACTURAS_IMPUESTOSRow.JURISDICCION_MUNICIPAL,
                                              VENTAS_FACTURAS_IMPUESTOSRow.PORCENTAJE_IVA, VENTAS_FACTURAS_IMPUESTOSRow.BASE_IMPONIBLE, VENTAS_FACTURAS_IMPUESTOSRow.ALICUOTA, VENTAS_FACTURAS_IMPUESTOSRow.IMPORTE, VENTAS_FACTURAS_IMPUESTOSRow.CODIGO_REGIMEN)
        Next
    End Sub

    ''' <summary>
    ''' codigo, tipo_jurisdiccion_iibb and porcentaje_iva are Object so a caller can pass
    ''' DBNull.Value for them; the String arguments need a value, because ADO.NET treats a parameter
    ''' whose Value is Nothing as not supplied.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlTransaction, numero_local As Byte, registro As Integer, renglon As Int16, tipo_determinacion As mTiposGeneral.TiposDeterminacionImpuestoVentaENUM, codigo As Object, descripcion As String,
                             tipo_impuesto As mTiposGeneral.TiposImpuestosENUM, tipo_jurisdiccion_iibb As Object, jurisdiccion_municipal As String, porcentaje_iva As Object, base_imponible As Decimal, alicuota As Single, importe As Decimal, codigo_regimen As String)
        Using cmd As New Data.SqlClient.SqlCommand("INSERT INTO VENTAS_FACTURAS_IMPUESTOS (
                                   REGISTRO_CUIT, 
                                   NUMERO_LOCAL, 
                                   REGISTRO, 
                                   RENGLON, 
                                   TIPO_DETERMINACION, 
                                   CODIGO, 
                                   DESCRIPCION, 
                                   TIPO_IMPUESTO, 
                                   TIPO_JURISDICCION_IIBB, 
                                   JURISDICCION_MUNICIPAL, 
                                   PORCENTAJE_IVA, 
                                   BASE_IMPONIBLE, 
                                   ALICUOTA, 
                                   IMPORTE, 
                                   CODIGO_PERCEPCION_IIBB_MISIONES,
                                   CODIGO_REGIMEN) VALUES (
                                   @REGISTRO_CUIT, 
                                   @NUMERO_LOCAL, 
                                   @REGISTRO, 
                                   @RENGLON, 
                                   @TIPO_DETERMINACION, 
                                   @CODIGO, 
                                   @DESCRIPCION, 
                                   @TIPO_IMPUESTO, 
                                   @TIPO_JURISDICCION_IIBB, 
                                   @JURISDICCION_MUNICIPAL, 
                                   @PORCENTAJE_IVA, 
                                   @BASE_IMPONIBLE, 
                                   @ALICUOTA, 
                                   @IMPORTE, 
                                   @CODIGO_PERCEPCION_IIBB_MISIONES,
                                   @CODIGO_REGIMEN)", trs.Connection, trs)

            ' The CUIT key is not an argument: it is read from mDB at call time, so lines always
            ' land under whatever REGISTRO_CUIT is set when the insert runs.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' The enum arguments are sent as their underlying numbers into the TINYINT columns
            ' TIPO_DETERMINACION and TIPO_IMPUESTO.
            cmd.Parameters.AddWithValue("@TIPO_DETERMINACION", tipo_determinacion)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@TIPO_IMPUESTO", tipo_impuesto)
            cmd.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", tipo_jurisdiccion_iibb)
            cmd.Parameters.AddWithValue("@JURISDICCION_MUNICIPAL", jurisdiccion_municipal)
            cmd.Parameters.AddWithValue("@PORCENTAJE_IVA", porcentaje_iva)
            cmd.Parameters.AddWithValue("@BASE_IMPONIBLE", base_imponible)
            cmd.Parameters.AddWithValue("@ALICUOTA", alicuota)
            cmd.Parameters.AddWithValue("@IMPORTE", importe)
            cmd.Parameters.AddWithValue("@CODIGO_PERCEPCION_IIBB_MISIONES", DBNull.Value) 'Dejar a DBNull hasta dar de alta el Prestador Provincia
            cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)

            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes every tax line of one invoice; when no line matches, nothing happens and no error is
    ''' raised.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, numero_local As Byte, registro As Integer)
        Using cmd As New Data.SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Copies the queued lines of registro_cola into the main table under the new number registro
    ''' and returns registro unchanged. It assumes the queue table's first three columns are the key
    ''' and that each later column also exists here with the same name.
    ''' </summary>
    Public Shared Function INSERT_FROM_COLA(trs As SqlTransaction, registro_cola As Integer, registro As Integer) As Integer
        Dim SQL, CAMPOS, VALORES As String

        Dim dt As New DataTable
        Using da As New System.Data.SqlClient.SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            ' A command on a connection with a pending transaction must be enlisted in it,
            ' otherwise SqlClient throws when Fill runs.
            da.SelectCommand.Transaction = trs
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            ' Unlike the other methods, the local number comes from mDB.P_NUMERO_LOCAL and not
            ' from an argument.
            da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
            da.Fill(dt)
        End Using
        CAMPOS = "REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, "
        ' Starting at 3 skips the queue's key columns, which are replaced by the values below; for
        ' queue columns REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, CODIGO this gives
        ' "REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON,CODIGO," before trimming.
        For i As Integer = 3 To dt.Columns.Count - 1
            CAMPOS = CAMPOS & dt.Columns(i).ColumnName & ","
        Next
        VALORES = "@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, "
        For i As Integer = 3 To dt.Columns.Count - 1
            VALORES = VALORES & "@" & dt.Columns(i).ColumnName & ","
        Next

        ' Drops the trailing comma left by the loops, so the example ends with CODIGO and VALORES
        ' ends with @CODIGO.
        CAMPOS = CAMPOS.Substring(0, CAMPOS.Length - 1)
        VALORES = VALORES.Substring(0, VALORES.Length - 1)
        SQL = "INSERT INTO VENTAS_FACTURAS_IMPUESTOS (" & CAMPOS & ") VALUES (" & VALORES & ")"
        ' The statement text is built once and a new command is made per queued row; with no
        ' queued rows nothing is inserted and registro is still returned.
        For Each row As DataRow In dt.Rows
            Using cmd As New SqlCommand(SQL, trs.Connection, trs)
                cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
                ' The copied lines get the new registro, while REGISTRO_CUIT and NUMERO_LOCAL come
                ' from mDB as in the select above, so the copy stays under the same CUIT and
                ' local.
                cmd.Parameters.AddWithValue("REGISTRO", registro)
                For i As Integer = 3 To dt.Columns.Count - 1
                    ' Values come from the current queued row; one line is inserted per
                    ' queued row of registro_cola.
                    cmd.Parameters.AddWithValue("@" & dt.Columns(i).ColumnName, row(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        Next
        ' The value returned is just the registro argument; the method does not generate any
        ' number itself.
        Return registro
    End Function

End Class
