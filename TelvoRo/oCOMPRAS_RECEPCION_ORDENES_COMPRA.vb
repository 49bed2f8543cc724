' Keeps a link table that ties each line of a purchase reception to a line of a purchase order,
' with the quantity taken from that order line, and keeps the order line's CANTIDAD_REMITIDO total
' in step with it. Writes run inside a caller's SqlTransaction. INSERT stores a link and then adds
' its quantity. DELETE and UPDATE_CANTIDAD first subtract the stored quantity through
' REVERTIR_IMPUTACION_ORDENES_COMPRA and only then remove or change the row, and UPDATE_CANTIDAD
' adds the new quantity back afterwards. Adding and subtracting happen only while neither the
' reception nor the order has ANULADO set, and every statement is scoped by mDB.REGISTRO_CUIT.
Imports System.Data.SqlClient

''' <summary>
''' All members are Shared and the class keeps no state of its own; the only outside value each
''' query depends on is mDB.REGISTRO_CUIT, passed as the first key column.
''' </summary>
Public Class oCOMPRAS_RECEPCION_ORDENES_COMPRA


    ''' <summary>
    ''' Crea la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="trs"></param>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        ' The five-column primary key lets one reception line point at several order lines and one
        ' order line be reached from several receptions, but the server rejects a second row with
        ' the same five values.
        Dim SQL As String = "CREATE TABLE COMPRAS_RECEPCION_ORDENES_COMPRA (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           REGISTRO INTEGER NOT NULL, 
                           RENGLON SMALLINT NOT NULL, 
                           REGISTRO_ORDEN_COMPRA INTEGER NOT NULL, 
                           RENGLON_ORDEN_COMPRA SMALLINT, 
                           CANTIDAD FLOAT, 
                           CONSTRAINT PK_COMPRAS_RECEPCION_ORDENES_COMPRA PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON, REGISTRO_ORDEN_COMPRA, RENGLON_ORDEN_COMPRA))"

        ' The statement runs inside the caller's transaction, so the table exists only if that
        ' transaction commits.
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

    End Sub


    ''' <summary>
    ''' Registra la imputación de una orden de compra en la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro"></param>
    ''' <param name="renglon"></param>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="renglon_orden_compra"></param>
    ''' <param name="cantidad"></param>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_orden_compra As Integer, _
                               ByVal renglon_orden_compra As Short, ByVal cantidad As Decimal)

        ' The row is inserted before anything else, so a duplicate key throws here, before any
        ' quantity is added to the order line.
        Dim SQL As String = "INSERT INTO COMPRAS_RECEPCION_ORDENES_COMPRA 
                           (
                           REGISTRO_CUIT, 
                           REGISTRO, 
                           RENGLON, 
                           REGISTRO_ORDEN_COMPRA, 
                           RENGLON_ORDEN_COMPRA, 
                           CANTIDAD
                           ) 
                           VALUES 
                           (
                           @REGISTRO_CUIT, 
                           @REGISTRO, 
                           @RENGLON, 
                           @REGISTRO_ORDEN_COMPRA, 
                           @RENGLON_ORDEN_COMPRA, 
                           @CANTIDAD
                           )"

        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)

            ' Callers never pass REGISTRO_CUIT; it always comes from mDB.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
            cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)

            cmd.ExecuteNonQuery()

        End Using

        Dim anulado, anulado_op As Boolean

        ' Both ANULADO flags are read after the insert on the same transaction, so they reflect
        ' the caller's own pending changes.
        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            ' ExecuteScalar returns Nothing when no reception matches, and Visual Basic converts
            ' that to False, so a missing header counts as not annulled.
            If cmd.ExecuteScalar Then

                anulado = True

            Else

                anulado = False

            End If

        End Using

        ' The order's flag is looked up by the order number, registro_orden_compra, not by the
        ' reception number.
        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_orden_compra)

            If cmd.ExecuteScalar Then

                anulado_op = True

            Else

                anulado_op = False

            End If

        End Using

        ' The order line total moves only when both documents are live. Example: a link of 4 units
        ' to a line whose CANTIDAD_REMITIDO is 6 raises it to 10; if either document is annulled,
        ' the link is still stored but the line stays at 6.
        If Not (anulado Or anulado_op) Then

            APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA(trs, registro_orden_compra, renglon_orden_compra, cantidad)

        End If

    End Sub

    ''' <summary>
    ''' Actualiza los rengones de las órdenes de compra cuando se elmina un registro de COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro"></param>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)

        ' Loads every link of the reception, then removes them one at a time through the five-key
        ' overload, so each link reverses its own quantity before it disappears.
        Dim dt As DataTable

        Using da As New SqlDataAdapter("SELECT * FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)

            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("REGISTRO", registro)
            ' The adapter was built on the bare connection, so the transaction has to be attached
            ' to its select command; SqlClient refuses to run a command without it while the
            ' connection has a pending transaction.
            da.SelectCommand.Transaction = trs

            dt = New DataTable

            ' All rows are copied into the DataTable before any delete runs, so deleting rows
            ' inside the loop does not disturb the iteration.
            da.Fill(dt)

            For Each dr As DataRow In dt.Rows

                ' DataRow values are Object and are converted implicitly to the Short and Integer
                ' parameters of the overload.
                DELETE(trs, registro, dr("RENGLON"), dr("REGISTRO_ORDEN_COMPRA"), dr("RENGLON_ORDEN_COMPRA"))

            Next

        End Using

    End Sub


    ''' <summary>
    ''' Revierte la imputación del registro de la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro"></param>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="renglon_orden_compra"></param>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_orden_compra As Integer, _
                             ByVal renglon_orden_compra As Short)

        ' Both flags are read the same way INSERT reads them, so the subtraction is skipped in the
        ' same cases in which INSERT skips the addition.
        Dim anulado As Boolean

        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                               trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            If cmd.ExecuteScalar Then

                anulado = True

            Else

                anulado = False

            End If

        End Using

        Dim anulado_op As Boolean

        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_orden_compra)

            If cmd.ExecuteScalar Then

                anulado_op = True

            Else

                anulado_op = False

            End If

        End Using

        ' The reversal has to come before the DELETE below, because
        ' REVERTIR_IMPUTACION_ORDENES_COMPRA reads the quantity from the very row being removed;
        ' once that row is gone, it would subtract nothing.
        If Not (anulado Or anulado_op) Then

            REVERTIR_IMPUTACION_ORDENES_COMPRA(trs, registro, renglon, registro_orden_compra, renglon_orden_compra)

        End If

        ' Removes one link matched on all five key columns; if no row matches, nothing is deleted
        ' and no error is raised.
        Dim SQL As String = "DELETE COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                                          "AND REGISTRO = @REGISTRO " & _
                                                                          "AND RENGLON = @RENGLON " & _
                                                                          "AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA " & _
                                                                          "AND RENGLON_ORDEN_COMPRA = @RENGLON_ORDEN_COMPRA"

        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
            cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Actualiza la cantidad en la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro"></param>
    ''' <param name="renglon"></param>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="renglon_orden_compra"></param>
    ''' <param name="cantidad"></param>
    Public Shared Sub UPDATE_CANTIDAD(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal renglon As Short, ByVal registro_orden_compra As Integer, _
                                    ByVal renglon_orden_compra As Short, ByVal cantidad As Decimal)

        ' Replaces a link's quantity in three steps that must stay in this order: subtract the
        ' stored quantity, overwrite it, then add the new one.
        Dim anulado As Boolean

        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)

            If cmd.ExecuteScalar Then

                anulado = True

            Else

                anulado = False

            End If

        End Using

        Dim anulado_op As Boolean

        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", _
                                              trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_orden_compra)

            If cmd.ExecuteScalar Then

                anulado_op = True

            Else

                anulado_op = False

            End If

        End Using


        ' The reversal runs before the UPDATE because it reads CANTIDAD from the row; after the
        ' update it would subtract the new value instead of the old. Example: stored 5, new 8,
        ' CANTIDAD_REMITIDO 10; subtracting 5 gives 5, the row becomes 8, and adding 8 gives 13, a
        ' net change of +3.
        If Not (anulado Or anulado_op) Then

            REVERTIR_IMPUTACION_ORDENES_COMPRA(trs, registro, renglon, registro_orden_compra, renglon_orden_compra)

        End If

        ' Only CANTIDAD changes; the five key columns select the row and stay as they are.
        Dim SQL As String = "UPDATE COMPRAS_RECEPCION_ORDENES_COMPRA SET " & _
                            "CANTIDAD = @CANTIDAD " & _
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                            "AND REGISTRO = @REGISTRO " & _
                            "AND RENGLON = @RENGLON " & _
                            "AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA " & _
                            "AND RENGLON_ORDEN_COMPRA = @RENGLON_ORDEN_COMPRA"

        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
            cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)


            cmd.ExecuteNonQuery()

        End Using

        ' This reuses the flags read at the start, so the revert and the apply are either both
        ' done or both skipped, and the order line never keeps only half of the change.
        If Not (anulado Or anulado_op) Then

            APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA(trs, registro_orden_compra, renglon_orden_compra, cantidad)

        End If

    End Sub


    ''' <summary>
    ''' Actualiza la cantidad en la tabla ORDENES_COMPRA que está imputada en la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro"></param>
    Public Shared Sub APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)

        ' Adds the quantity of every link of one reception back to its order lines. Unlike INSERT,
        ' it checks no ANULADO flag, and each call adds again, so calling it twice for the same
        ' reception without a reversal in between doubles the totals.
        Dim dt As DataTable

        Using da As New SqlDataAdapter("SELECT * FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)

            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            ' The transaction is attached here for the same reason as in DELETE.
            da.SelectCommand.Transaction = trs

            dt = New DataTable

            da.Fill(dt)

            For Each dr As DataRow In dt.Rows

                ' Each row's CANTIDAD comes from the table, so the amount added is whatever the
                ' link currently stores.
                APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA(trs, dr("REGISTRO_ORDEN_COMPRA"), dr("RENGLON_ORDEN_COMPRA"), dr("CANTIDAD"))

            Next

        End Using

    End Sub

    ''' <summary>
    ''' Actualiza la cantidad en la tabla ORDENES_COMPRA que está imputada en la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="renglon_orden_compra"></param>
    ''' <param name="cantidad"></param>
    Public Shared Sub APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA(ByVal trs As SqlClient.SqlTransaction, ByVal registro_orden_compra As Integer, _
                                                      ByVal renglon_orden_compra As Short, ByVal cantidad As Decimal)

        ' Raises CANTIDAD_REMITIDO by the given amount on one order line, and a negative amount
        ' lowers it. If no item matches, the update changes nothing and raises no error.
        Dim SQL As String = "UPDATE COMPRAS_ORDENES_COMPRA_ITEMS SET CANTIDAD_REMITIDO = CANTIDAD_REMITIDO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"

        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_orden_compra)
            cmd.Parameters.AddWithValue("@RENGLON", renglon_orden_compra)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Revierte la imputación de un registro de la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro"></param>
    ''' <param name="renglon"></param>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="renglon_orden_compra"></param>
    Public Shared Sub REVERTIR_IMPUTACION_ORDENES_COMPRA(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, _
                                           ByVal renglon As Short, ByVal registro_orden_compra As Integer, _
                                           ByVal renglon_orden_compra As Short)

        ' Subtracts the quantity stored on one link from its order line but leaves the link row
        ' itself in place; the callers in this class delete or rewrite that row afterwards.
        Dim vCantidad As Decimal

        Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                              " AND REGISTRO = @REGISTRO" & _
                                              " AND RENGLON = @RENGLON" & _
                                              " AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA" & _
                                              " AND RENGLON_ORDEN_COMPRA = @RENGLON_ORDEN_COMPRA", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
            cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)

            ' A missing link makes ExecuteScalar return Nothing, which converts to a quantity of
            ' 0, so the update below subtracts nothing.
            vCantidad = cmd.ExecuteScalar

        End Using

        ' Mirrors the increment in APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA: adding n and later
        ' subtracting the same stored n returns CANTIDAD_REMITIDO to its earlier value.
        Dim SQL As String = "UPDATE COMPRAS_ORDENES_COMPRA_ITEMS SET CANTIDAD_REMITIDO = CANTIDAD_REMITIDO - @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"

        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_orden_compra)
            cmd.Parameters.AddWithValue("@RENGLON", renglon_orden_compra)
            cmd.Parameters.AddWithValue("@CANTIDAD", vCantidad)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Revierte la imputación de una orden de compra
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="registro"></param>
    Public Shared Sub REVERTIR_IMPUTACION_ORDENES_COMPRA(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)

        ' Subtracts every link of one reception from its order lines without deleting any row and
        ' without checking ANULADO. It is the counterpart of the one-argument
        ' APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA, and the two calls must alternate for the
        ' totals to stay right.
        Dim dt As DataTable

        Using da As New SqlDataAdapter("SELECT * FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)

            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            da.SelectCommand.Transaction = trs

            dt = New DataTable

            da.Fill(dt)

            For Each dr As DataRow In dt.Rows

                ' The caller's reception number is passed along with each row's other keys, so the
                ' five-key overload re-reads that row's CANTIDAD.
                REVERTIR_IMPUTACION_ORDENES_COMPRA(trs, registro, dr("RENGLON"), dr("REGISTRO_ORDEN_COMPRA"), dr("RENGLON_ORDEN_COMPRA"))

            Next

        End Using

    End Sub

    ''' <summary>
    ''' Selecciona un registro de la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="renglon"></param>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="renglon_orden_compra"></param>
    Public Shared Function SELECT_CANTIDAD(ByVal registro As Integer, ByVal renglon As Short, ByVal registro_orden_compra As Integer, _
                               ByVal renglon_orden_compra As Short) As Decimal

        ' Runs on a new connection of its own rather than the caller's transaction, and returns 0
        ' when the link does not exist because Nothing converts to 0.
        Dim vCantidad As Decimal

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                  " AND REGISTRO = @REGISTRO" & _
                                                  " AND RENGLON = @RENGLON" & _
                                                  " AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA" & _
                                                  " AND RENGLON_ORDEN_COMPRA = @RENGLON_ORDEN_COMPRA", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
                cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)

                vCantidad = cmd.ExecuteScalar

            End Using

        End Using

        Return (vCantidad)

    End Function

    ''' <summary>
    ''' Retorna la sumatoria de la cantidad para un renglón de COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="renglon"></param>
    Public Shared Function SELECT_SUM_CANTIDAD(ByVal registro As Integer, renglon As Short) As Decimal

        Dim vCantidad As Decimal

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            ' ISNULL turns the NULL that SUM gives over no rows into 0. Example: a reception line
            ' linked to two order lines with 2 and 3.5 yields 5.5, and a line with no links yields
            ' 0.
            Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(SUM(CANTIDAD), 0) " & _
                                                  "FROM COMPRAS_RECEPCION_ORDENES_COMPRA " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                vCantidad = cmd.ExecuteScalar

            End Using

        End Using

        Return (vCantidad)

    End Function

    ''' <summary>
    ''' Determina si existe un registro en la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="registro"></param>
    ''' <param name="renglon"></param>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="renglon_orden_compra"></param>
    ''' <returns>True si existe el registro</returns>
    Public Shared Function EXISTE(ByVal registro As Integer, ByVal renglon As Short, _
                                  ByVal registro_orden_compra As Integer, ByVal renglon_orden_compra As Short) As Boolean

        ' Counts rows that match all five keys; because of the primary key, that count can only be
        ' 0 or 1.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                  " AND REGISTRO = @REGISTRO" & _
                                                  " AND RENGLON = @RENGLON" & _
                                                  " AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA" & _
                                                  " AND RENGLON_ORDEN_COMPRA = @RENGLON_ORDEN_COMPRA", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
                cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)

                ' CInt turns the COUNT(*) result into a plain number, and any value above 0 means
                ' the link exists.
                If CInt(cmd.ExecuteScalar) > 0 Then

                    Return (True)

                Else

                    Return (False)

                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Determina si existe un registro en la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="renglon_orden_compra"></param>
    Public Shared Function EXISTE(ByVal registro_orden_compra As Integer, ByVal renglon_orden_compra As Short) As Boolean

        ' The reception number is not used, so the result is True when any reception links to the
        ' given order line, annulled receptions included.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                  " AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA" & _
                                                  " AND RENGLON_ORDEN_COMPRA = @RENGLON_ORDEN_COMPRA", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)
                cmd.Parameters.AddWithValue("@RENGLON_ORDEN_COMPRA", renglon_orden_compra)

                If CInt(cmd.ExecuteScalar) > 0 Then

                    Return (True)

                Else

                    Return (False)

                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Retorna la cantidad de rengones de la tabla COMPRAS_RECEPCION_ORDENES_COMPRA
    ''' </summary>
    Public Shared Function SELECT_COUNT(ByVal registro As Integer) As Integer

        ' Counts the link rows of a reception across all of its lines; the Object from
        ' ExecuteScalar is converted implicitly to the Integer result.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                  " AND REGISTRO = @REGISTRO", cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Return (cmd.ExecuteScalar)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Retorna la cantidad de registros en COMPRAS_RECEPCION_ORDENES_COMPRA relacionados con un orden de compra
    ''' </summary>
    ''' <param name="registro_orden_compra"></param>
    ''' <param name="incluir_registros_facturas_anulados">Si es true se cuentan todos los registros de COMPRAS_RECEPCION_ORDENES_COMPRA, 
    ''' sino se cuentan solo los que corresponden a recepciones no anuladas</param>
    Public Shared Function SELECT_COUNT_REGISTRO_ORDEN_COMPRA(ByVal registro_orden_compra As Integer, ByVal incluir_registros_facturas_anulados As Boolean) As Long

        ' The two branches differ only in whether links under an annulled reception are counted.
        ' Example: three links to the order, one from an annulled reception, give 3 when the flag
        ' is True and 2 when it is False. The order's own ANULADO flag plays no part in either
        ' branch.
        If incluir_registros_facturas_anulados Then

            Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                cn.Open()

                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                      " AND REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA", cn)

                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)

                    Return (CInt(cmd.ExecuteScalar))

                End Using

            End Using

        Else

            Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                cn.Open()

                ' The join keeps only links whose reception header exists with ANULADO = 0, so a
                ' link without a matching header is left out of the count.
                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) " & _
                                                      "FROM COMPRAS_RECEPCION_ORDENES_COMPRA INNER JOIN COMPRAS_RECEPCION ON COMPRAS_RECEPCION.REGISTRO_CUIT = COMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_CUIT AND COMPRAS_RECEPCION.REGISTRO = COMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO " & _
                                                      "WHERE COMPRAS_RECEPCION.ANULADO = 0 AND COMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                      " AND COMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRA = @REGISTRO_ORDEN_COMPRA", cn)

                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@REGISTRO_ORDEN_COMPRA", registro_orden_compra)

                    Dim dr As SqlDataReader

                    dr = cmd.ExecuteReader

                    ' COUNT(*) always returns exactly one row, so Read is called once without
                    ' checking its result.
                    dr.Read()

                    Dim cantidad As Long = dr(0)

                    dr.Close()

                    Return (cantidad)

                End Using

            End Using

        End If

    End Function

    ''' <summary>
    ''' Retorna la cantidad de rengones de la tabla COMPRAS_RECEPCION_ORDENES_COMPRA para un renglón determinado
    ''' </summary>
    Public Shared Function COUNT_COMPRAS_RECEPCION_ORDENES_COMPRA(ByVal registro As Integer, ByVal renglon As Short) As Decimal

        ' Counts the links of one reception line rather than summing them as SELECT_SUM_CANTIDAD
        ' does, and returns the count as Decimal.
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()


            Dim SQL As String

            SQL = "SELECT COUNT(*) FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                  " AND REGISTRO = @REGISTRO" & _
                  " AND RENGLON = @RENGLON"

            Using cmd As New SqlClient.SqlCommand(SQL, cn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)

                Return (cmd.ExecuteScalar)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Retorna la cantidad de órdenes de compra asociadas a una recepción que han sido anuladas
    ''' </summary>
    ''' <param name="registro"></param>
    Public Shared Function SELECT_COUNT_ANULADOS(ByVal registro As Integer) As Integer

        ' First loads the reception's links through an adapter that opens and closes its own
        ' connection, then checks each linked order with one query at a time on a second
        ' connection.
        Dim dt As New DataTable

        Dim SQL As String

        SQL = "SELECT * " & _
              "FROM COMPRAS_RECEPCION_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"

        Using da As New SqlClient.SqlDataAdapter(SQL, CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)

            da.Fill(dt)

        End Using

        Dim cantidad As Integer

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            For Each dr As DataRow In dt.Rows

                ' The connection is opened only when the first row is reached, so a reception with
                ' no links returns 0 without ever opening it.
                If cn.State <> ConnectionState.Open Then cn.Open()

                Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM COMPRAS_ORDENES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)

                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    ' The count is per link row, not per distinct order: two lines linked to the
                    ' same annulled order add 2.
                    cmd.Parameters.AddWithValue("@REGISTRO", dr.Item("REGISTRO_ORDEN_COMPRA"))

                    ' An order that no longer exists gives Nothing, which converts to False, so it
                    ' is not counted.
                    If cmd.ExecuteScalar Then

                        cantidad += 1

                    End If

                End Using

            Next

        End Using

        Return (cantidad)

    End Function

End Class
