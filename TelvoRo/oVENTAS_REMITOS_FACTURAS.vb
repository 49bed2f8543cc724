' Maintains the link table VENTAS_REMITOS_FACTURAS, whose rows tie one remito item line (local,
' registro, renglon) to one factura item line and record the quantity shared between them. It
' keeps two running counters in step with those links: CANTIDAD_FACTURADO on VENTAS_REMITOS_ITEMS
' and CANTIDAD_REMITIDO on VENTAS_FACTURAS_ITEMS. The writing methods run on a caller's
' SqlTransaction, so the link row and both counters are committed or rolled back together by that
' caller. Counters move only when neither the remito header nor the factura header is marked
' ANULADO. The read methods each open their own connection, and every statement is scoped by
' mDB.REGISTRO_CUIT.
Imports System.Data.SqlClient

''' <summary>
''' All members are Shared and keep no state of their own; the only context they share is
''' mDB.REGISTRO_CUIT and, for the writers, the transaction passed in.
''' </summary>
Public Class oVENTAS_REMITOS_FACTURAS
    '--- Creacion de la Tabla ---
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim cmd_text As String
        ' The primary key spans all seven identifying columns, so one remito line can be linked to
        ' several factura lines and one factura line to several remito lines, but each pair only
        ' once. CANTIDAD is FLOAT while the methods pass and read it as Decimal.
        cmd_text = "CREATE TABLE VENTAS_REMITOS_FACTURAS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, " & _
            "RENGLON SMALLINT NOT NULL, NUMERO_LOCAL_FACTURA TINYINT NOT NULL, REGISTRO_FACTURA INTEGER NOT NULL, RENGLON_FACTURA SMALLINT NOT NULL, CANTIDAD FLOAT, " & _
            "CONSTRAINT PK_VENTAS_REMITOS_FACTURAS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, RENGLON_FACTURA))"
        ' The command is built with trs as well as its connection because ADO.NET refuses to run a
        ' command on a connection with a pending local transaction unless the command is enlisted
        ' in it.
        Using cmd As New SqlCommand(cmd_text, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    '--- Insercion de un Registro ---
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_factura As Byte, _
                     ByVal registro_factura As Integer, ByVal renglon_factura As Short, ByVal cantidad As Decimal)
        ' The link row is written first and only then is cantidad added to both counters. Example:
        ' a remito line with CANTIDAD_FACTURADO 2 and a factura line with CANTIDAD_REMITIDO 2,
        ' linked with cantidad 3, end at 5 and 5.
        Dim cmd_text As String, flag_remito_anulado, flag_factura_anulada As Boolean
        '--- Se inserta el renglon ---
        cmd_text = "INSERT INTO VENTAS_REMITOS_FACTURAS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, " & _
                   "RENGLON_FACTURA, CANTIDAD) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @NUMERO_LOCAL_FACTURA, @REGISTRO_FACTURA, @RENGLON_FACTURA, " & _
                   "@CANTIDAD)"
        Using cmd As New SqlCommand(cmd_text, trs.Connection, trs)
            ' REGISTRO_CUIT is not a parameter of this method but is taken from mDB, so every row
            ' written belongs to the value held there at the time of the call.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
            cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
            cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            ' A second insert for the same seven-column key fails here on the primary key and
            ' raises before either counter is touched.
            cmd.ExecuteNonQuery()
        End Using
        '--- Se verifica si el registro de remito esta anulado / sino se aplica imputacion ---
        Using cmd As New SqlCommand("SELECT ANULADO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO =  " & _
                             registro, trs.Connection, trs)
            ' Reads the remito header's ANULADO flag for numero_local and registro. If the header
            ' row is missing, ExecuteScalar returns Nothing, which CType turns into False, so the
            ' remito is treated as not annulled.
            If CType(cmd.ExecuteScalar, Boolean) = True Then
                flag_remito_anulado = True
            Else
                flag_remito_anulado = False
            End If
        End Using
        '--- Se verifica si el registro de factura esta anulado / sino se aplica imputacion ---
        Using cmd As New SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local_factura & " AND REGISTRO =  " & _
                             registro_factura, trs.Connection, trs)
            ' Same check on the factura header, keyed only by the factura's local and registro;
            ' the renglon plays no part in the header lookup.
            If CType(cmd.ExecuteScalar, Boolean) = True Then
                flag_factura_anulada = True
            Else
                flag_factura_anulada = False
            End If
        End Using
        ' Either annulled header skips both counter updates, so the link row is stored but adds
        ' nothing to CANTIDAD_FACTURADO or CANTIDAD_REMITIDO.
        If (flag_remito_anulado Or flag_factura_anulada) = False Then
            APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS(trs, numero_local, registro, renglon, cantidad)
            APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local_factura, registro_factura, renglon_factura, cantidad)
        End If
    End Sub

    '--- Actualizacion de un Registro ---
    Public Shared Sub UPDATE_CANTIDAD(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_factura As Byte, _
                      ByVal registro_factura As Integer, ByVal renglon_factura As Short, ByVal cantidad As Decimal)
        ' Replaces a link's quantity by undoing the old amount and applying the new one, rather
        ' than adding the difference. The two flags are read once and reused for both the revert
        ' and the apply, so either both happen or neither does.
        Dim cmd_text As String, flag_remito_anulado, flag_factura_anulada As Boolean

        '--- Se verifica si el registro de remito esta anulado / sino se revierte imputacion ---
        Using cmd As New SqlCommand("SELECT ANULADO FROM VENTAS_REMITOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO =  " & _
                             registro, trs.Connection, trs)
            If CType(cmd.ExecuteScalar, Boolean) = True Then
                flag_remito_anulado = True
            Else
                flag_remito_anulado = False
            End If
        End Using
        '--- Se verifica si el registro de factura esta anulado / sino se revierte imputacion ---
        Using cmd As New SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local_factura & " AND REGISTRO =  " & _
                             registro_factura, trs.Connection, trs)
            If CType(cmd.ExecuteScalar, Boolean) = True Then
                flag_factura_anulada = True
            Else
                flag_factura_anulada = False
            End If
        End Using
        '--- Si ninguno de los registros esta anulado se revierte imputacion ---
        If (flag_remito_anulado Or flag_factura_anulada) = False Then
            ' This has to run before the UPDATE below: REVERTIR_IMPUTACION reads the stored
            ' CANTIDAD, and after the update it would subtract the new value instead of the old.
            ' Example: stored 5, new 8: both counters drop by 5, the row becomes 8, then both rise
            ' by 8, a net change of +3.
            REVERTIR_IMPUTACION(trs, numero_local, registro, renglon, numero_local_factura, registro_factura, renglon_factura)
        End If
        '--- Se actualiza el renglon ---
        cmd_text = "UPDATE VENTAS_REMITOS_FACTURAS SET CANTIDAD = @CANTIDAD WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                   "AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA AND " & _
                   "RENGLON_FACTURA = @RENGLON_FACTURA"
        ' If no link row matches the key, this update changes nothing, yet the apply step below
        ' still adds cantidad to both counters when neither header is annulled.
        Using cmd As New SqlCommand(cmd_text, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
            cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
            cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using
        '--- Se aplica imputacion ---
        If (flag_remito_anulado Or flag_factura_anulada) = False Then
            ' Adds the new quantity to both counters, under the same condition that allowed the
            ' revert above.
            APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS(trs, numero_local, registro, renglon, cantidad)
            APLICAR_IMPUTACION_VENTAS_FACTURAS(trs, numero_local_factura, registro_factura, renglon_factura, cantidad)
        End If
    End Sub

    '--- Eliminar Registro ---
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_factura As Byte, _
                  ByVal registro_factura As Integer, ByVal renglon_factura As Short)
        ' Removes only the link row; CANTIDAD_FACTURADO and CANTIDAD_REMITIDO are left as they
        ' are. REVERTIR_IMPUTACION reads the link's CANTIDAD, so it only has an effect if called
        ' before this delete, while the row still exists.
        Dim cmd_text As String
        cmd_text = "DELETE VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND " & _
                   "RENGLON = @RENGLON AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA AND RENGLON_FACTURA = @RENGLON_FACTURA"
        Using cmd As New SqlCommand(cmd_text, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
            cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
            cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    '--- Aplicar Imputacion en Tabla de VENTAS_REMITOS_ITEMS ---
    Public Shared Sub APLICAR_IMPUTACION_VENTAS_REMITOS_ITEMS(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, _
                                                              ByVal renglon As Short, ByVal cantidad As Decimal)
        ' Adds cantidad to CANTIDAD_FACTURADO of one remito item line; a negative cantidad lowers
        ' it. If no line matches, nothing changes, and if the counter is NULL the SQL sum stays
        ' NULL.
        Dim cmd_text As String
        cmd_text = "UPDATE VENTAS_REMITOS_ITEMS SET CANTIDAD_FACTURADO = CANTIDAD_FACTURADO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                       "NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"
        Using cmd As New SqlCommand(cmd_text, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    '--- Aplicar Imputacion en Tabla de VENTAS_FACTURAS_ITEMS ---
    Public Shared Sub APLICAR_IMPUTACION_VENTAS_FACTURAS(ByVal trs As SqlTransaction, ByVal numero_local_factura As Byte, ByVal registro_factura As Integer, _
                                                        ByVal renglon_factura As Short, ByVal cantidad As Decimal)
        ' Mirror of the remito step for the factura item line: the factura's local, registro and
        ' renglon fill the plain NUMERO_LOCAL, REGISTRO and RENGLON parameters, since
        ' VENTAS_FACTURAS_ITEMS keys its own lines with those column names.
        Dim cmd_text As String
        cmd_text = "UPDATE VENTAS_FACTURAS_ITEMS SET CANTIDAD_REMITIDO = CANTIDAD_REMITIDO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                   "NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"
        Using cmd As New SqlCommand(cmd_text, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_factura)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_factura)
            cmd.Parameters.AddWithValue("@RENGLON", renglon_factura)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    '--- Revertir Imputación de la Modificación del Renglón Remito/Factura ---
    Public Shared Sub REVERTIR_IMPUTACION(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_factura As Byte, _
                                          ByVal registro_factura As Integer, ByVal renglon_factura As Short)
        ' Subtracts the link's currently stored quantity from both counters, the exact inverse of
        ' the two APLICAR methods for that amount, and leaves the link row itself in place. It
        ' does not check ANULADO; callers decide that. Example: stored 4 with CANTIDAD_FACTURADO
        ' 10 and CANTIDAD_REMITIDO 7 leaves 6 and 3.
        Dim cmd_text As String, cantidad_renglon_factura_remito As Decimal
        ' The stored link quantity is read through trs. If no link row matches, it
        ' yields 0 and the subtractions below change nothing.
        Using cmd As New SqlCommand("SELECT CANTIDAD FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                       "REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND " & _
                       "REGISTRO_FACTURA = @REGISTRO_FACTURA AND RENGLON_FACTURA = @RENGLON_FACTURA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
            cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
            cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
            ' The FLOAT column comes back as a Double, and CType converts it to Decimal for both
            ' subtraction parameters below.
            cantidad_renglon_factura_remito = CType(cmd.ExecuteScalar, Decimal)
        End Using
        ' se actualiza el campo CANTIDAD_FACTURADO en el renglón del item
        cmd_text = "UPDATE VENTAS_REMITOS_ITEMS SET CANTIDAD_FACTURADO = CANTIDAD_FACTURADO - @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                   "NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"
        Using cmd As New SqlCommand(cmd_text, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad_renglon_factura_remito)
            cmd.ExecuteNonQuery()
        End Using
        ' se actualiza el campo CANTIDAD_REMITIDO en el renglón de la factura
        cmd_text = "UPDATE VENTAS_FACTURAS_ITEMS SET CANTIDAD_REMITIDO = CANTIDAD_REMITIDO - @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                   "NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"
        Using cmd As New SqlCommand(cmd_text, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_factura)
            cmd.Parameters.AddWithValue("@REGISTRO", registro_factura)
            cmd.Parameters.AddWithValue("@RENGLON", renglon_factura)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad_renglon_factura_remito)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    '--- Existencia del Registro ---
    Public Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_factura As Byte, _
                                  ByVal registro_factura As Integer, ByVal renglon_factura As Short) As Boolean
        ' Runs on a new connection that is not enlisted in any caller's SqlTransaction. It counts
        ' link rows matching all seven key columns; because those columns form the primary key,
        ' the count is 0 or 1, giving False or True.
        Dim cmd_text As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            cmd_text = "SELECT COUNT(*) FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND " & _
                       "REGISTRO = " & registro & " AND RENGLON = " & renglon & " AND NUMERO_LOCAL_FACTURA = " & numero_local_factura & " AND " & _
                       "REGISTRO_FACTURA = " & registro_factura & " AND RENGLON_FACTURA = " & renglon_factura
            Using cmd As New SqlCommand(cmd_text, cn)
                If CType(cmd.ExecuteScalar, Integer) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using
    End Function

    '--- Seleccionar Cantidad de una Combinación del Remito/Factura/Items ---
    Public Shared Function SELECT_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_factura As Byte, _
                                  ByVal registro_factura As Integer, ByVal renglon_factura As Short) As Decimal
        ' Returns the stored quantity for one link on its own connection. A missing row makes
        ' ExecuteScalar return Nothing, which CType converts to 0, so a missing link and a stored
        ' zero give the same result.
        Dim cmd_text As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            cmd_text = "SELECT CANTIDAD FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND " & _
                       "REGISTRO = " & registro & " AND RENGLON = " & renglon & " AND NUMERO_LOCAL_FACTURA = " & numero_local_factura & " AND " & _
                       "REGISTRO_FACTURA = " & registro_factura & " AND RENGLON_FACTURA = " & renglon_factura
            Using cmd As New SqlCommand(cmd_text, cn)
                SELECT_CANTIDAD = CType(cmd.ExecuteScalar, Decimal)
            End Using
        End Using
    End Function

    '--- Seleccionar Count Facturas en el Remito ---
    Public Shared Function SELECT_COUNT_REGISTRO_FACTURA_RENGLON_FACTURA(ByVal numero_local_factura As Byte, ByVal registro_factura As Integer, _
                                                                         ByVal renglon_factura As Short) As Integer
        ' Counts how many remito lines are linked to one factura line, across all remitos and
        ' without regard to annulled headers. Example: a factura line drawn from three different
        ' remito lines returns 3.
        Dim cmd_text As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            cmd_text = "SELECT COUNT(*) FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL_FACTURA = " & numero_local_factura & " AND REGISTRO_FACTURA = " & _
                       registro_factura & " AND RENGLON_FACTURA = " & renglon_factura
            Using cmd As New SqlCommand(cmd_text, cn)
                SELECT_COUNT_REGISTRO_FACTURA_RENGLON_FACTURA = CType(cmd.ExecuteScalar, Integer)
            End Using
        End Using
    End Function


    '--- Seleccionar Facturas en el Remito ---
    Public Shared Function SELECT_FACTURA_COUNT(ByVal numero_local_factura As Byte, ByVal registro_factura As Integer, _
                                                ByVal flag_incluye_registros_remitos_anulados As Boolean) As Integer
        ' Counts links for a whole factura, all of its renglones included. With the flag True
        ' every link counts; with it False only links whose remito header has ANULADO = 0 count.
        ' Example: four links, one from an annulled remito, give 4 or 3.
        Dim cmd_text As String, rs As SqlDataReader
        If flag_incluye_registros_remitos_anulados = True Then
            Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cn.Open()
                cmd_text = "SELECT COUNT(*) FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " & _
                           "NUMERO_LOCAL_FACTURA = " & numero_local_factura & " AND REGISTRO_FACTURA = " & registro_factura
                Using cmd As New SqlCommand(cmd_text, cn)
                    rs = cmd.ExecuteReader
                    ' COUNT(*) without GROUP BY always returns exactly one row, so Read is not
                    ' tested before column 0 is taken.
                    rs.Read()
                    SELECT_FACTURA_COUNT = CType(rs.Item(0), Integer)
                    rs.Close()
                End Using
            End Using
        Else
            Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cn.Open()
                ' The inner join also drops links whose remito header row is missing, since there
                ' is then no ANULADO value to compare with 0.
                cmd_text = "SELECT COUNT(*) FROM VENTAS_REMITOS_FACTURAS INNER JOIN VENTAS_REMITOS ON VENTAS_REMITOS.REGISTRO_CUIT = VENTAS_REMITOS_FACTURAS.REGISTRO_CUIT " & _
                           "AND VENTAS_REMITOS.NUMERO_LOCAL = VENTAS_REMITOS_FACTURAS.NUMERO_LOCAL AND VENTAS_REMITOS.REGISTRO = VENTAS_REMITOS_FACTURAS.REGISTRO " & _
                           "WHERE VENTAS_REMITOS_FACTURAS.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND VENTAS_REMITOS_FACTURAS.NUMERO_LOCAL_FACTURA = " & numero_local_factura & " AND " & _
                           "VENTAS_REMITOS_FACTURAS.REGISTRO_FACTURA = " & registro_factura & " AND VENTAS_REMITOS.ANULADO = 0"
                Using cmd As New SqlCommand(cmd_text, cn)
                    rs = cmd.ExecuteReader
                    rs.Read()
                    SELECT_FACTURA_COUNT = CType(rs.Item(0), Integer)
                    rs.Close()
                End Using
            End Using
        End If
    End Function


    '--- Seleccionar Cantidad de una Combinación del Facturas de Remito/Items con la Factura Original ---
    Public Shared Function SELECT_FACTURAS_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal numero_local_factura As Byte, _
                                  ByVal registro_factura As Integer, ByVal renglon_factura As Short) As Decimal
        ' Reads the same value as SELECT_CANTIDAD but through a data reader, testing Read so that
        ' a missing row is handled in its own branch.
        Dim cmd_text As String, rs As SqlDataReader
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            cmd_text = "SELECT CANTIDAD FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND " & _
                       "REGISTRO = " & registro & " AND RENGLON = " & renglon & " AND NUMERO_LOCAL_FACTURA = " & numero_local_factura & " AND " & _
                       "REGISTRO_FACTURA = " & registro_factura & " AND RENGLON_FACTURA = " & renglon_factura
            Using cmd As New SqlCommand(cmd_text, cn)
                rs = cmd.ExecuteReader
                If rs.Read Then
                    SELECT_FACTURAS_CANTIDAD = CDec(rs.Item(0))
                Else
                    ' Nothing assigned to a Decimal result is 0, so a missing link returns 0 here
                    ' as well.
                    SELECT_FACTURAS_CANTIDAD = Nothing
                End If
                rs.Close()
            End Using
        End Using
    End Function
End Class
