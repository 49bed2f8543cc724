' Maintains the COMPRAS_FACTURAS_RECEPCION table, which links an invoice line (REGISTRO, RENGLON)
' to a receipt line (REGISTRO_RECEPCION, RENGLON_RECEPCION) with a quantity. It also keeps the
' receipt line's CANTIDAD_FACTURADO in COMPRAS_RECEPCION_ITEMS in step with those links. The
' writing methods run inside the caller's SqlTransaction and pair each change with an apply or a
' revert of the invoiced quantity. That adjustment happens only while neither the invoice in
' COMPRAS_FACTURAS nor the receipt in COMPRAS_RECEPCION has ANULADO set. The read-only functions
' each open their own connection and return counts, sums or existence checks. Every statement
' except the table creation is filtered by the shared REGISTRO_CUIT value, which this class reads
' but never assigns.
Imports System.Data.SqlClient

''' <summary>
''' All members are Shared and the class keeps no fields, so each call depends only on its
''' arguments, the database contents and REGISTRO_CUIT.
''' </summary>
Public Class oCOMPRAS_FACTURAS_RECEPCION

    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)

        ' The five-column primary key allows one row per pairing of invoice line and receipt line.
        ' Because it is a key column, RENGLON_RECEPCION cannot hold NULL even though it is
        ' declared without NOT NULL.
        Dim SQL As String = "CREATE TABLE COMPRAS_FACTURAS_RECEPCION (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO INTEGER NOT NULL, RENGLON SMALLINT NOT NULL, REGISTRO_RECEPCION INTEGER NOT NULL, RENGLON_RECEPCION SMALLINT, CANTIDAD FLOAT, CONSTRAINT PK_COMPRAS_FACTURAS_RECEPCION PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON, REGISTRO_RECEPCION, RENGLON_RECEPCION))"
        ' Runs on the caller's transaction, so rolling back trs also undoes the table creation.
        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Writes every row of the dataset's COMPRAS_FACTURAS_RECEPCION table under the registro
    ''' argument rather than a value taken from the row. Each row goes through the single-row
    ''' overload, so each link also gets its quantity applied. An empty table writes nothing. A
    ''' failing row throws and leaves the rows already written to the caller's transaction.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal dsCOMPRAS_FACTURAS As DataSetCOMPRAS_FACTURAS)

        For Each rFR As DataSetCOMPRAS_FACTURAS.COMPRAS_FACTURAS_RECEPCIONRow In dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_RECEPCION

            INSERT(trs, registro, rFR.RENGLON, rFR.REGISTRO_RECEPCION, rFR.RENGLON_RECEPCION, rFR.CANTIDAD)

        Next

    End Sub

    ''' <summary>
    ''' Inserts one link, then adds its quantity to the receipt line's CANTIDAD_FACTURADO. Example:
    ''' a receipt line at 10 gets a new link of 4. With both documents live it ends at 14; if either
    ''' document is voided it stays at 10.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_recepcion As Integer, ByVal renglon_recepcion As Short, ByVal cantidad As Decimal)

        Dim SQLI As String = "INSERT INTO COMPRAS_FACTURAS_RECEPCION (REGISTRO_CUIT, REGISTRO, RENGLON, REGISTRO_RECEPCION, RENGLON_RECEPCION, CANTIDAD) VALUES (@REGISTRO_CUIT, @REGISTRO, @RENGLON, @REGISTRO_RECEPCION, @RENGLON_RECEPCION, @CANTIDAD)"
        Using cmd As New SqlCommand(SQLI, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)
            cmd.Parameters.AddWithValue("@RENGLON_RECEPCION", renglon_recepcion)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            ' The insert runs before any check, so a duplicate key throws here and no quantity is
            ' applied.
            cmd.ExecuteNonQuery()
        End Using

        '-----------------------------------------------------
        '---- [1] Verifica que la Factura y la Recepcion esten sin anular
        Dim ANULADO_FACTURA As Boolean
        ' When the invoice row is absent, ExecuteScalar returns Nothing and CType turns it into
        ' False, so a missing invoice counts as not voided.
        Using cmd_select_anulado As New SqlCommand("SELECT ANULADO FROM COMPRAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO", registro)
            If CType(cmd_select_anulado.ExecuteScalar(), Boolean) = True Then
                ANULADO_FACTURA = True
            Else
                ANULADO_FACTURA = False
            End If
        End Using

        Dim ANULADO_RECEPCION As Boolean
        ' The receipt is looked up by registro_recepcion. As with the invoice, a missing receipt
        ' row reads as not voided.
        Using cmd_select_anulado As New SqlCommand("SELECT ANULADO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO", registro_recepcion)
            If CType(cmd_select_anulado.ExecuteScalar(), Boolean) = True Then
                ANULADO_RECEPCION = True
            Else
                ANULADO_RECEPCION = False
            End If
        End Using

        If Not (ANULADO_FACTURA Or ANULADO_RECEPCION) Then
            ' The receipt line keys select which COMPRAS_RECEPCION_ITEMS row receives the
            ' quantity; the invoice keys play no part in that update.
            APLICAR_IMPUTACION_COMPRAS_RECEPCION(trs, registro_recepcion, renglon_recepcion, cantidad)
        End If
        '-----------------------------------------------------

    End Sub

    ''' <summary>
    ''' Removes all links of one invoice. It first reads them into a DataTable, then calls the
    ''' single-row DELETE for each row, so every link is both reverted and deleted. An invoice with
    ''' no links does nothing.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal trs As SqlTransaction, ByVal registro As Integer)

        Dim dt As New DataTable

        Using da As New SqlDataAdapter("SELECT * FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)

            ' The adapter's command has to be enlisted in trs explicitly. SqlClient rejects a
            ' command on a connection that has a pending local transaction when its Transaction is
            ' not set.
            da.SelectCommand.Transaction = trs
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)

            ' Fill reads every row before the loop starts issuing further commands on the same
            ' connection, so no open reader is left in their way.
            da.Fill(dt)

            For Each dr As DataRow In dt.Rows

                ' The keys come straight from the stored row, so they match that row exactly in
                ' the single-row DELETE.
                DELETE(trs, dr("REGISTRO"), dr("RENGLON"), dr("REGISTRO_RECEPCION"), dr("RENGLON_RECEPCION"))

            Next

        End Using

    End Sub

    ''' <summary>
    ''' Deletes one link after reverting its quantity. The order matters:
    ''' REVERTIR_IMPUTACION_COMPRAS_RECEPCION reads CANTIDAD from this same row. If the row were
    ''' deleted first, that read would find nothing and subtract 0, leaving the quantity in
    ''' CANTIDAD_FACTURADO.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_recepcion As Integer, ByVal renglon_recepcion As Short)

        '-----------------------------------------------------
        '---- [1] Verifica que la Factura y la Recepcion esten sin anular
        Dim ANULADO As Boolean
        ' A single flag covers both documents. It is set from the invoice here, and the receipt
        ' check below can only raise it to True, so it ends as invoice OR receipt voided.
        Using cmd_select_anulado As New SqlCommand("SELECT ANULADO FROM COMPRAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO", registro)
            If CType(cmd_select_anulado.ExecuteScalar(), Boolean) = True Then
                ANULADO = True
            Else
                ANULADO = False
            End If
        End Using

        Using cmd_select_anulado As New SqlCommand("SELECT ANULADO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO", registro_recepcion)
            If CType(cmd_select_anulado.ExecuteScalar(), Boolean) = True Then
                ANULADO = True
            End If
        End Using

        ' The quantity is reverted here only when neither the invoice nor the receipt is voided.
        If Not ANULADO Then
            REVERTIR_IMPUTACION_COMPRAS_RECEPCION(trs, registro, renglon, registro_recepcion, renglon_recepcion)
        End If
        '-----------------------------------------------------

        Dim SQL As String = "DELETE COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_RECEPCION = @REGISTRO_RECEPCION AND RENGLON_RECEPCION = @RENGLON_RECEPCION"
        ' The row is deleted whether or not a document is voided; only the quantity reversal
        ' depends on the flag.
        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)
            cmd.Parameters.AddWithValue("@RENGLON_RECEPCION", renglon_recepcion)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Changes a link's quantity in three steps: revert the stored quantity, overwrite CANTIDAD,
    ''' then apply the new value. The revert must come before the UPDATE because it reads the old
    ''' CANTIDAD from the row. Example: a receipt line at 10 carries a link of 3 that changes to 5;
    ''' the revert gives 7 and the apply gives 12. The voided flags are read once and reused, so the
    ''' revert and the apply are skipped together.
    ''' </summary>
    Public Shared Sub UPDATE_CANTIDAD(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_recepcion As Integer, ByVal renglon_recepcion As Short, ByVal cantidad As Decimal)

        '-----------------------------------------------------
        '---- [1] Verifica que la Factura y la Recepcion esten sin anular
        Dim ANULADO_FACTURA As Boolean
        Using cmd_select_anulado As New SqlCommand("SELECT ANULADO FROM COMPRAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO", registro)
            If CType(cmd_select_anulado.ExecuteScalar(), Boolean) = True Then
                ANULADO_FACTURA = True
            Else
                ANULADO_FACTURA = False
            End If
        End Using

        Dim ANULADO_RECEPCION As Boolean
        Using cmd_select_anulado As New SqlCommand("SELECT ANULADO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_select_anulado.Parameters.AddWithValue("@REGISTRO", registro_recepcion)
            If CType(cmd_select_anulado.ExecuteScalar(), Boolean) = True Then
                ANULADO_RECEPCION = True
            Else
                ANULADO_RECEPCION = False
            End If
        End Using

        If Not (ANULADO_FACTURA Or ANULADO_RECEPCION) Then
            REVERTIR_IMPUTACION_COMPRAS_RECEPCION(trs, registro, renglon, registro_recepcion, renglon_recepcion)
        End If
        '-----------------------------------------------------

        Dim SQLU As String = "UPDATE COMPRAS_FACTURAS_RECEPCION SET CANTIDAD = @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_RECEPCION = @REGISTRO_RECEPCION AND RENGLON_RECEPCION = @RENGLON_RECEPCION"
        ' The row is overwritten even when a document is voided; only the CANTIDAD_FACTURADO
        ' adjustments depend on the flags.
        Using cmd As New SqlCommand(SQLU, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)
            cmd.Parameters.AddWithValue("@RENGLON_RECEPCION", renglon_recepcion)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

        '-----------------------------------------------------
        '---- [2] Verifica que la Factura y la Recepcion esten sin anular
        If Not (ANULADO_FACTURA Or ANULADO_RECEPCION) Then
            ' If no link matched the keys, the revert subtracted 0 and the UPDATE touched nothing,
            ' yet this step still adds the new quantity.
            APLICAR_IMPUTACION_COMPRAS_RECEPCION(trs, registro_recepcion, renglon_recepcion, cantidad)
        End If
        '-----------------------------------------------------

    End Sub

    ''' <summary>
    ''' Adds cantidad to one receipt line's CANTIDAD_FACTURADO in the caller's transaction. It makes
    ''' no voided check of its own, so the callers decide when it runs. A negative cantidad lowers
    ''' the total, and a receipt line with no matching item row is left unchanged.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACION_COMPRAS_RECEPCION(ByVal trs As SqlTransaction, ByVal registro_recepcion As Integer, ByVal renglon_recepcion As Short, ByVal cantidad As Decimal)

        '--- UPDATE (Actualizar COMPRAS_RECEPCION_ITEMS)
        Using cmd_update_COMPRAS_RECEPCION_ITEMS As New SqlCommand("UPDATE COMPRAS_RECEPCION_ITEMS SET CANTIDAD_FACTURADO = CANTIDAD_FACTURADO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)

            cmd_update_COMPRAS_RECEPCION_ITEMS.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_update_COMPRAS_RECEPCION_ITEMS.Parameters.AddWithValue("@REGISTRO", registro_recepcion)
            cmd_update_COMPRAS_RECEPCION_ITEMS.Parameters.AddWithValue("@RENGLON", renglon_recepcion)
            cmd_update_COMPRAS_RECEPCION_ITEMS.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd_update_COMPRAS_RECEPCION_ITEMS.ExecuteNonQuery()

        End Using
        '---

    End Sub

    ''' <summary>
    ''' Subtracts the quantity currently stored on one link from its receipt line's
    ''' CANTIDAD_FACTURADO, undoing APLICAR_IMPUTACION_COMPRAS_RECEPCION. It must run while the link
    ''' row still holds the quantity that was applied. The invoice keys only locate the link; the
    ''' receipt keys select the item row.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACION_COMPRAS_RECEPCION(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_recepcion As Integer, ByVal renglon_recepcion As Short)

        '--- SELECT
        Dim cantidad As Decimal
        Using cmd_select_cantidad_COMPRAS_FACTURAS_RECEPCION As New SqlCommand("SELECT CANTIDAD FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_RECEPCION = @REGISTRO_RECEPCION AND RENGLON_RECEPCION = @RENGLON_RECEPCION", trs.Connection, trs)
            cmd_select_cantidad_COMPRAS_FACTURAS_RECEPCION.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_select_cantidad_COMPRAS_FACTURAS_RECEPCION.Parameters.AddWithValue("@REGISTRO", registro)
            cmd_select_cantidad_COMPRAS_FACTURAS_RECEPCION.Parameters.AddWithValue("@RENGLON", renglon)
            cmd_select_cantidad_COMPRAS_FACTURAS_RECEPCION.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)
            cmd_select_cantidad_COMPRAS_FACTURAS_RECEPCION.Parameters.AddWithValue("@RENGLON_RECEPCION", renglon_recepcion)
            ' A missing link yields Nothing, which CType converts to 0, so the subtraction below
            ' changes nothing. The FLOAT column arrives as a Double and is converted to Decimal
            ' here.
            cantidad = CType(cmd_select_cantidad_COMPRAS_FACTURAS_RECEPCION.ExecuteScalar(), Decimal)
        End Using
        '---

        '--- UPDATE (Actualizar COMPRAS_RECEPCION_ITEMS)
        Using cmd_update_COMPRAS_RECEPCION_ITEMS As New SqlCommand("UPDATE COMPRAS_RECEPCION_ITEMS SET CANTIDAD_FACTURADO = CANTIDAD_FACTURADO - @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)

            cmd_update_COMPRAS_RECEPCION_ITEMS.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd_update_COMPRAS_RECEPCION_ITEMS.Parameters.AddWithValue("@REGISTRO", registro_recepcion)
            cmd_update_COMPRAS_RECEPCION_ITEMS.Parameters.AddWithValue("@RENGLON", renglon_recepcion)
            cmd_update_COMPRAS_RECEPCION_ITEMS.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd_update_COMPRAS_RECEPCION_ITEMS.ExecuteNonQuery()

        End Using
        '---

    End Sub

    ''' <summary>
    ''' Reads one link's quantity on a freshly opened connection, outside any caller transaction.
    ''' With no matching row the result is 0, because CType converts Nothing to 0.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD(ByVal registro As Integer, ByVal renglon As Short, ByVal registro_recepcion As Integer, ByVal renglon_recepcion As Short) As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmd As New SqlCommand("SELECT CANTIDAD FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_RECEPCION = @REGISTRO_RECEPCION AND RENGLON_RECEPCION = @RENGLON_RECEPCION", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)
                cmd.Parameters.AddWithValue("@RENGLON_RECEPCION", renglon_recepcion)

                SELECT_CANTIDAD = CType(cmd.ExecuteScalar(), Decimal)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Totals the quantity linked from one invoice line across all receipt lines, whether or not
    ''' the documents are voided.
    ''' </summary>
    Public Shared Function SELECT_SUM_CANTIDAD(ByVal registro As Integer, ByVal renglon As Short) As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            ' ISNULL makes an invoice line with no links return 0 instead of NULL; a DBNull result
            ' could not be converted by CType to Decimal.
            Using cmd As New SqlCommand("SELECT ISNULL(SUM(CANTIDAD), 0) FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                SELECT_SUM_CANTIDAD = CType(cmd.ExecuteScalar(), Decimal)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' True when any link from any invoice points at this receipt, voided invoices included.
    ''' SELECT_COUNT_REGISTRO_COMPRAS_RECEPCION can leave voided invoices out.
    ''' </summary>
    Public Shared Function EXISTE_REGISTRO_RECEPCION(ByVal registro_recepcion As Integer) As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_RECEPCION = @REGISTRO_RECEPCION", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)

                If CType(cmd.ExecuteScalar(), Integer) > 0 Then

                    EXISTE_REGISTRO_RECEPCION = True

                Else

                    EXISTE_REGISTRO_RECEPCION = False

                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Matches the full primary key, so the count is 0 or 1 and the result refers to exactly one
    ''' link.
    ''' </summary>
    Public Shared Function EXISTE(ByVal registro As Integer, ByVal renglon As Short, ByVal registro_recepcion As Integer, ByVal renglon_recepcion As Short) As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_RECEPCION = @REGISTRO_RECEPCION AND RENGLON_RECEPCION = @RENGLON_RECEPCION", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)
                cmd.Parameters.AddWithValue("@RENGLON_RECEPCION", renglon_recepcion)

                If CType(cmd.ExecuteScalar(), Integer) > 0 Then

                    EXISTE = True

                Else

                    EXISTE = False

                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' True when at least one invoice line is linked to this receipt line, with no regard to voided
    ''' documents.
    ''' </summary>
    Public Shared Function EXISTE(ByVal registro_recepcion As Integer, ByVal renglon_recepcion As Short) As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_RECEPCION = @REGISTRO_RECEPCION AND RENGLON_RECEPCION = @RENGLON_RECEPCION", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)
                cmd.Parameters.AddWithValue("@RENGLON_RECEPCION", renglon_recepcion)

                If CType(cmd.ExecuteScalar(), Integer) > 0 Then

                    EXISTE = True

                Else

                    EXISTE = False

                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Counts the link rows of one invoice across all its lines; an invoice with no links gives 0.
    ''' </summary>
    Public Shared Function SELECT_COUNT(ByVal registro As Integer) As Integer

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                SELECT_COUNT = CType(cmd.ExecuteScalar(), Integer)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Counts the links pointing at one receipt. When incluir_registros_facturas_anulados is False,
    ''' the inner join keeps only links whose invoice has ANULADO = 0. Links with no matching
    ''' COMPRAS_FACTURAS row are also left out of that count.
    ''' </summary>
    Public Shared Function SELECT_COUNT_REGISTRO_COMPRAS_RECEPCION(ByVal registro_recepcion As Integer, ByVal incluir_registros_facturas_anulados As Boolean) As Long

        If incluir_registros_facturas_anulados Then
            Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                cnn.Open()

                Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_RECEPCION = @REGISTRO_RECEPCION", cnn)

                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)

                    ' The Integer count widens to Long when it is assigned to the Long result.
                    SELECT_COUNT_REGISTRO_COMPRAS_RECEPCION = CType(cmd.ExecuteScalar(), Integer)

                End Using

            End Using

        Else

            Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                cnn.Open()

                Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_RECEPCION INNER JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_RECEPCION.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = COMPRAS_FACTURAS_RECEPCION.REGISTRO WHERE COMPRAS_FACTURAS.ANULADO = 0 AND COMPRAS_FACTURAS_RECEPCION.REGISTRO_CUIT = @REGISTRO_CUIT AND COMPRAS_FACTURAS_RECEPCION.REGISTRO_RECEPCION = @REGISTRO_RECEPCION", cnn)

                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO_RECEPCION", registro_recepcion)

                    ' COUNT(*) always returns exactly one row, so the single Read lands on a
                    ' value. The reader is closed before the connection is disposed.
                    Dim dr As SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    SELECT_COUNT_REGISTRO_COMPRAS_RECEPCION = CType(dr(0), Long)
                    dr.Close()

                End Using

            End Using

        End If

    End Function

    ''' <summary>
    ''' Counts the link rows of one invoice line, one per linked receipt line, and returns the count
    ''' as a Decimal.
    ''' </summary>
    Public Shared Function COUNT_COMPRAS_FACTURAS_RECEPCION(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Dim SQL As String = "SELECT COUNT(*) FROM COMPRAS_FACTURAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"

            Using cmd As New SqlCommand(SQL, cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                COUNT_COMPRAS_FACTURAS_RECEPCION = CType(cmd.ExecuteScalar(), Decimal)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Counts the links of one invoice whose receipt has ANULADO = 0. The inner join also leaves
    ''' out links whose receipt row does not exist in COMPRAS_RECEPCION.
    ''' </summary>
    Public Shared Function SELECT_COUNT_ANULADOS(ByVal numero_local As Byte, ByVal registro As Integer) As Integer

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COMPRAS_FACTURAS_RECEPCION INNER JOIN COMPRAS_RECEPCION ON COMPRAS_RECEPCION.REGISTRO_CUIT = COMPRAS_FACTURAS_RECEPCION.REGISTRO_CUIT AND COMPRAS_RECEPCION.REGISTRO = COMPRAS_FACTURAS_RECEPCION.REGISTRO_RECEPCION WHERE COMPRAS_FACTURAS_RECEPCION.REGISTRO_CUIT = @REGISTRO_CUIT AND COMPRAS_FACTURAS_RECEPCION.REGISTRO = @REGISTRO AND COMPRAS_RECEPCION.ANULADO = 0", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                SELECT_COUNT_ANULADOS = CType(cmd.ExecuteScalar(), Integer)

            End Using

        End Using

    End Function

End Class
