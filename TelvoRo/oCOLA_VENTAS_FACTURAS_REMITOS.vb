''' <summary>
''' Records how many units of each invoice line (VENTAS_FACTURAS_ITEMS) are matched against each
''' delivery-note line (VENTAS_REMITOS_ITEMS), one row per pair in COLA_VENTAS_FACTURAS_REMITOS, and
''' keeps the running totals on both sides in step. Writes take two transactions: trs for the pair
''' table and the invoice side, and trsGTCentral for the delivery-note side; INSERT and
''' UPDATE_CANTIDAD change both in the same call, so callers must commit or roll back both together.
''' Counters move only while neither the invoice nor the delivery note is annulled: INSERT adds the
''' quantity, and UPDATE_CANTIDAD first subtracts the stored quantity, then overwrites it and adds
''' the new one. Every statement filters by the shared REGISTRO_CUIT value, and the read-only
''' functions each open their own connection outside any transaction.
''' </summary>
Public Class oCOLA_VENTAS_FACTURAS_REMITOS

    ''' <summary>
    ''' Builds the table inside the caller's transaction. The seven-column key lets one invoice line
    ''' pair with many delivery-note lines and the reverse, but a given pair can exist only once, so
    ''' a second INSERT of the same pair fails on the key.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sSQL As String

        ' CANTIDAD is FLOAT while the rest of the code writes and reads it as Decimal: the
        ' parameter value is converted on each write and CType converts it back on each read.
        sSQL = "CREATE TABLE COLA_VENTAS_FACTURAS_REMITOS (" &
        "REGISTRO_CUIT INTEGER NOT NULL, " &
        "NUMERO_LOCAL TINYINT NOT NULL, " &
        "REGISTRO INTEGER NOT NULL, " &
        "RENGLON SMALLINT NOT NULL, " &
        "NUMERO_LOCAL_REMITO TINYINT NOT NULL, " &
        "REGISTRO_REMITO INTEGER NOT NULL, " &
        "RENGLON_REMITO SMALLINT, " &
        "CANTIDAD FLOAT, " &
        "CONSTRAINT PK_COLA_VENTAS_FACTURAS_REMITOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_REMITO, REGISTRO_REMITO, RENGLON_REMITO))"

        ' Runs in the caller's transaction, so the table only persists once the caller commits
        ' trs.
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Adds the pair row and, when both documents are live, raises the invoice line's
    ''' CANTIDAD_REMITIDO and the delivery-note line's CANTIDAD_FACTURADO by cantidad. Example: an
    ''' invoice line at 2 remitted and a note line at 0 invoiced, inserted with cantidad 3, end at 5
    ''' and 3.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short, ByVal cantidad As Decimal)

        Dim sSQL As String

        sSQL = "INSERT INTO COLA_VENTAS_FACTURAS_REMITOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_REMITO, REGISTRO_REMITO, RENGLON_REMITO, CANTIDAD) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @NUMERO_LOCAL_REMITO, @REGISTRO_REMITO, @RENGLON_REMITO, @CANTIDAD)"

        ' The row is written first and in trs, so if a later step throws, the caller's rollback of
        ' trs removes it again.
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

        Dim anulada_factura As Boolean
        ' The invoice's annulled flag is read in trs, the same transaction as the insert. If no
        ' invoice row matches, ExecuteScalar returns Nothing and CType turns it into False, so a
        ' missing invoice is treated as not annulled.
        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            If CType(cmd.ExecuteScalar, Boolean) = True Then
                anulada_factura = True
            Else
                anulada_factura = False
            End If
        End Using

        Dim anulado_remito As Boolean
        ' The delivery note is read from the central database through trsGTCentral, keyed by the
        ' remito's own local number and record rather than the invoice's. A missing note also
        ' reads as not annulled.
        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trsGTCentral.Connection, trsGTCentral)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_remito)
            If CType(cmd.ExecuteScalar, Boolean) = True Then
                anulado_remito = True
            Else
                anulado_remito = False
            End If
        End Using

        ' When either document is annulled, the pair row is still stored but neither counter
        ' moves, so annulled documents never consume quantities on either side.
        If anulada_factura = False And anulado_remito = False Then

            APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local, registro, renglon, cantidad)
            APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS_GT_CENTRAL(trs, trsGTCentral, numero_local_remito, registro_remito, renglon_remito, cantidad)

        End If

    End Sub

    ''' <summary>
    ''' Removes only the pair row and leaves both counters untouched. The REVERTIR methods read the
    ''' quantity to subtract from this row, so any reversal has to run before this delete; run
    ''' afterwards, they would find no row and subtract 0.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short)

        Dim sSQL As String

        sSQL = "DELETE COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO AND RENGLON_REMITO = @RENGLON_REMITO"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Replaces the stored quantity for one pair and moves both counters by the difference.
    ''' Example: stored 5, new cantidad 8, invoice line CANTIDAD_REMITIDO at 5. The reversal takes
    ''' it to 0, the update stores 8, and the re-application brings it to 8, a net change of +3; the
    ''' delivery-note line moves the same way.
    ''' </summary>
    Public Shared Sub UPDATE_CANTIDAD(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short, ByVal cantidad As Decimal)

        ' These are the same annulled checks as in INSERT, and missing rows again read as not
        ' annulled.
        Dim anulada_factura As Boolean
        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            If CType(cmd.ExecuteScalar, Boolean) = True Then
                anulada_factura = True
            Else
                anulada_factura = False
            End If
        End Using

        Dim anulado_remito As Boolean
        Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trsGTCentral.Connection, trsGTCentral)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_remito)
            If CType(cmd.ExecuteScalar, Boolean) = True Then
                anulado_remito = True
            Else
                anulado_remito = False
            End If
        End Using

        ' The reversals must come before the UPDATE below because both read the old CANTIDAD from
        ' the pair row. Run after it, they would subtract the new value, and the re-application
        ' would cancel out to no change at all.
        If anulada_factura = False And anulado_remito = False Then
            REVERTIR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local, registro, renglon, numero_local_remito, registro_remito, renglon_remito)
            REVERTIR_IMPUTACION_VENTAS_REMITOS_GT_CENTRAL(trs, trsGTCentral, numero_local, registro, renglon, numero_local_remito, registro_remito, renglon_remito)
        End If

        Dim sSQL As String

        sSQL = "UPDATE COLA_VENTAS_FACTURAS_REMITOS SET CANTIDAD = @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO AND RENGLON_REMITO = @RENGLON_REMITO"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

        ' This reuses the flags read at the start, so the reversal and the re-application are
        ' either both done or both skipped. A pair with an annulled document only has its stored
        ' quantity changed.
        If anulada_factura = False And anulado_remito = False Then

            APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local, registro, renglon, cantidad)
            APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS_GT_CENTRAL(trs, trsGTCentral, numero_local_remito, registro_remito, renglon_remito, cantidad)

        End If

    End Sub

    ''' <summary>
    ''' Adds cantidad to one invoice line's CANTIDAD_REMITIDO in trs. A negative cantidad lowers the
    ''' total, and if no line matches, nothing changes and no error is raised.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACION_VENTAS_FACTURAS(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal cantidad As Decimal)

        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS_ITEMS SET CANTIDAD_REMITIDO = CANTIDAD_REMITIDO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Adds cantidad to one delivery-note line's CANTIDAD_FACTURADO in the central database through
    ''' trsGTCentral, locating the line by the remito's local number, record and line.
    ''' </summary>
    Public Shared Sub APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS_GT_CENTRAL(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short, ByVal cantidad As Decimal)

        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_REMITOS_ITEMS SET CANTIDAD_FACTURADO = CANTIDAD_FACTURADO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsGTCentral.Connection, trsGTCentral)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON", renglon_remito)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Subtracts this pair's stored quantity from the invoice line's CANTIDAD_REMITIDO, so it must
    ''' be called while the pair row still holds the quantity that was applied. The remito arguments
    ''' serve only to locate the pair row.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACION_VENTAS_FACTURAS(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short)

        Dim cantidad As Decimal
        Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO AND RENGLON_REMITO = @RENGLON_REMITO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
            ' When no pair row matches, ExecuteScalar returns Nothing and CType gives 0, so the
            ' subtraction below leaves the counter unchanged.
            cantidad = CType(cmd.ExecuteScalar, Decimal)
        End Using

        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS_ITEMS SET CANTIDAD_REMITIDO = CANTIDAD_REMITIDO - @CANTIDAD WHERE NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' This mirrors REVERTIR_IMPUTACION_VENTAS_FACTURAS for the delivery-note side. The quantity is
    ''' read from the pair table through trs, but the subtraction runs on VENTAS_REMITOS_ITEMS
    ''' through trsGTCentral, so both transactions are used in one call.
    ''' </summary>
    Public Shared Sub REVERTIR_IMPUTACION_VENTAS_REMITOS_GT_CENTRAL(ByVal trs As SqlClient.SqlTransaction, ByVal trsGTCentral As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short)

        Dim cantidad As Decimal
        Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO AND RENGLON_REMITO = @RENGLON_REMITO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
            cantidad = CType(cmd.ExecuteScalar, Decimal)
        End Using

        ' The delivery-note line is located by its own local number, record and line, not by the
        ' invoice keys used in the read above.
        Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_REMITOS_ITEMS SET CANTIDAD_FACTURADO = CANTIDAD_FACTURADO - @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trsGTCentral.Connection, trsGTCentral)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_remito)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_remito)
            cmd.Parameters.AddWithValue("@RENGLON", renglon_remito)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Returns the stored quantity for one pair, or 0 when the pair does not exist, because CType
    ''' turns the Nothing from ExecuteScalar into 0.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short) As Decimal

        Dim cantidad As Decimal

        ' Opens its own connection with no transaction, separate from any trs a caller may hold
        ' open.
        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO AND RENGLON_REMITO = @RENGLON_REMITO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
                cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
                cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
                cantidad = CType(cmd.ExecuteScalar, Decimal)
            End Using
        End Using

        Return cantidad

    End Function

    ''' <summary>
    ''' Totals the quantity matched to one invoice line across all of its delivery-note lines; pairs
    ''' of 3 and 2 units give 5. ISNULL makes the result 0 instead of NULL when no pairs exist.
    ''' Annulled documents are not filtered out here.
    ''' </summary>
    Public Shared Function SELECT_SUM_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal

        Dim cantidad As Decimal

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(SUM(CANTIDAD), 0) FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                cantidad = CType(cmd.ExecuteScalar, Decimal)
            End Using
        End Using

        Return cantidad

    End Function

    ''' <summary>
    ''' Returns True when the exact pair exists, whatever its quantity, including 0.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short) As Boolean

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO AND RENGLON_REMITO = @RENGLON_REMITO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
                cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
                cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
                If CType(cmd.ExecuteScalar, Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Looks only at the delivery-note line, so it returns True if any line of any invoice is
    ''' paired with it.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal renglon_remito As Short) As Boolean

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                " AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO" &
                " AND REGISTRO_REMITO = @REGISTRO_REMITO" &
                " AND RENGLON_REMITO = @RENGLON_REMITO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
                cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
                cmd.Parameters.AddWithValue("@RENGLON_REMITO", renglon_remito)
                If CType(cmd.ExecuteScalar, Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Counts pair rows across all lines of one invoice; a line matched to two delivery-note lines
    ''' counts twice.
    ''' </summary>
    Public Shared Function SELECT_COUNT(ByVal numero_local As Byte, ByVal registro As Integer) As Integer

        Dim count As Integer

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                count = CType(cmd.ExecuteScalar, Integer)
            End Using
        End Using

        Return count

    End Function

    ''' <summary>
    ''' Counts the pair rows that point at any line of one delivery note. The flag chooses whether
    ''' pairs belonging to annulled invoices take part in the count.
    ''' </summary>
    Public Shared Function SELECT_COUNT_REGISTRO_REMITO(ByVal numero_local_remito As Byte, ByVal registro_remito As Integer, ByVal incluir_registros_facturas_anulados As Boolean) As Long

        Dim count As Long

        If incluir_registros_facturas_anulados = True Then
            Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()
                ' COUNT(*) returns an Integer, which is widened to the Long result.
                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO AND REGISTRO_REMITO = @REGISTRO_REMITO", cnn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
                    cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
                    count = CType(cmd.ExecuteScalar, Integer)
                End Using
            End Using
        Else
            Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()
                ' The inner join keeps a pair only when its invoice row exists with ANULADO = 0.
                ' Pairs whose invoice is annulled, has a NULL flag or is missing are all left out.
                Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) " &
                                                      "FROM COLA_VENTAS_FACTURAS_REMITOS " &
                                                      "INNER JOIN VENTAS_FACTURAS " &
                                                      "ON VENTAS_FACTURAS.REGISTRO_CUIT = COLA_VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT " &
                                                      "AND VENTAS_FACTURAS.NUMERO_LOCAL = COLA_VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL " &
                                                      "AND VENTAS_FACTURAS.REGISTRO = COLA_VENTAS_FACTURAS_REMITOS.REGISTRO " &
                                                      "WHERE VENTAS_FACTURAS.ANULADO = 0 " &
                                                      "AND COLA_VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT = @REGISTRO_CUIT" &
                                                      " AND COLA_VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITO = @NUMERO_LOCAL_REMITO" &
                                                      " AND COLA_VENTAS_FACTURAS_REMITOS.REGISTRO_REMITO = @REGISTRO_REMITO", cnn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_REMITO", numero_local_remito)
                    cmd.Parameters.AddWithValue("@REGISTRO_REMITO", registro_remito)
                    ' A COUNT without GROUP BY yields exactly one row, so the single Read always
                    ' finds a value, even when it is 0.
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    count = CType(dr(0), Long)
                    dr.Close()
                End Using
            End Using
        End If

        Return count

    End Function

    ''' <summary>
    ''' Counts, rather than sums, the pair rows for one invoice line and returns the count as a
    ''' Decimal. An invoice line paired with three delivery-note lines gives 3, whatever their
    ''' quantities; SELECT_SUM_CANTIDAD adds the quantities instead.
    ''' </summary>
    Public Shared Function COUNT_VENTAS_FACTURAS_REMITOS(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal

        Dim cantidad As Decimal

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sSQL As String
            sSQL = "SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"

            Using cmd As New SqlClient.SqlCommand(sSQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                cantidad = CType(cmd.ExecuteScalar, Decimal)
            End Using
        End Using

        Return cantidad

    End Function

    ''' <summary>
    ''' Counts the pairs of one invoice whose delivery note is annulled in the central database. The
    ''' invoice's pair rows are loaded from the local database first, and then each one's delivery
    ''' note is looked up on a single central connection.
    ''' </summary>
    Public Shared Function SELECT_COUNT_ANULADOS(ByVal numero_local As Byte, ByVal registro As Integer) As Integer

        Dim count As Integer

        Dim dt As New DataTable
        Dim sSQL As String

        sSQL = "SELECT * FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
        ' The adapter opens and closes its own connection for Fill, so no explicit Open is needed.
        Using da As New SqlClient.SqlDataAdapter(sSQL, CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            da.Fill(dt)
        End Using

        ' One central connection serves the whole loop. Each command is disposed after its row,
        ' while the connection stays open until every row has been checked.
        Using cnn As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnn.Open()
            ' Runs one query per pair row, so two pairs pointing at lines of the same annulled
            ' delivery note add 2, not 1. Example: pairs against note A (annulled), A again and B
            ' (live) give 2.
            For Each dr As DataRow In dt.Rows
                Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL", dr("NUMERO_LOCAL_REMITO"))
                    cmd.Parameters.AddWithValue("@REGISTRO", dr("REGISTRO_REMITO"))
                    ' A note missing from the central database reads as False and is not counted.
                    If CType(cmd.ExecuteScalar, Boolean) = True Then
                        count += 1
                    End If
                End Using
            Next
        End Using

        Return count

    End Function

End Class
