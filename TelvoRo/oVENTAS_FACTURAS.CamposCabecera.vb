' Reads and rewrites single header columns of one sales-invoice row in VENTAS_FACTURAS. Every
' query finds that row by the triple REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO, and REGISTRO_CUIT
' is never a parameter but a value already in scope. The UPDATE_ routines run on the caller's
' SqlTransaction and then call UPDATE_F_MODI with Now and USUARIO, so the new value and its
' modification stamp commit or roll back together. Except for the SELECT_IMPORTE_TOTAL overload
' that takes a transaction, the SELECT_ routines open their own connection from
' CADENA_CONEXION_SQLSERVER and so run outside any transaction the caller holds.
' UPDATE_NUMERO_CIERRE_CAJA also pushes the same closing number to the linked ASIENTOS_TESORERIA
' row through oASIENTOS_TESORERIA.
Imports System.Data.SqlClient
Imports TelvoRo.mDB
Imports TelvoRo.mTiposGeneral

Imports Sylania_Mensajes_Pantalla_GT.mData
Imports Sylania_Mensajes_Pantalla_GT.pDatos


Partial Public Class oVENTAS_FACTURAS

    ''' <summary>
    ''' Stamps a cash-closing number on one invoice and on the treasury entry that points back to
    ''' it, in three steps on the same transaction: update the invoice, record the modification,
    ''' then look up and update the matching ASIENTOS_TESORERIA row. Because every step shares trs,
    ''' a rollback by the caller undoes the invoice change and the treasury change together. If no
    ''' treasury row links to the invoice, only the invoice is changed and no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CIERRE_CAJA(ByVal trs As SqlTransaction,
                                                ByVal numero_local As Byte,
                                                ByVal registro As Integer,
                                                ByVal numero_cierre_caja As Integer)

        ' REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO together address one invoice, so at most the
        ' row with that key receives the new NUMERO_CIERRE_CAJA.
        Dim sSQL As String =
            "UPDATE VENTAS_FACTURAS " &
            "SET NUMERO_CIERRE_CAJA = @NUMERO_CIERRE_CAJA " &
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
            "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
            "REGISTRO = @REGISTRO"

        ' Passing both trs.Connection and trs enlists the command in the caller's transaction; the
        ' caller owns the transaction and must commit or roll it back.
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)

            ' The affected-row count is ignored, so a key with no matching invoice updates nothing
            ' and the method still goes on to stamp and search.
            cmd.ExecuteNonQuery()

        End Using

        ' Runs after the UPDATE and inside the same transaction, so the modification date and user
        ' are recorded only together with the column change, whether or not the UPDATE matched a
        ' row.
        UPDATE_F_MODI(trs, numero_local, registro, Now, USUARIO)

        ' The treasury entry refers back to the invoice through NUMERO_LOCAL_MOVIMIENTO and
        ' REGISTRO_MOVIMIENTO, qualified by TIPO_MOVIMIENTO, so this lookup maps the invoice key
        ' to the treasury key, which may differ in both parts.
        sSQL = "SELECT NUMERO_LOCAL, REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
               "TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND " &
               "REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            ' AddWithValue sends the enum member as its underlying integer, so the comparison is
            ' against the numeric code stored for Ventas movements.
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosTesoreriaENUM.Ventas)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)

            Dim DR As SqlDataReader
            DR = cmd.ExecuteReader

            ' Only the first returned row is used; if several treasury entries pointed at the same
            ' invoice, only one of them would receive the closing number.
            If DR.Read Then
                ' The treasury key columns are converted implicitly to Byte and Integer to match
                ' the parameter types of the call below.
                Dim numero_local_tesoreria As Byte = DR.Item("NUMERO_LOCAL")
                Dim registro_tesoreria As Integer = DR.Item("REGISTRO")
                ' Uses the same closing number and the same transaction, so the invoice and its
                ' treasury entry end up with equal NUMERO_CIERRE_CAJA values.
                oASIENTOS_TESORERIA.UPDATE_NUMERO_CIERRE_CAJA(trs,
                                                             numero_local_tesoreria,
                                                             registro_tesoreria,
                                                             numero_cierre_caja)
            End If

            DR.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Replaces the MAIL column of one invoice within the caller's transaction and then records the
    ''' modification through UPDATE_F_MODI.
    ''' </summary>
    Public Shared Sub UPDATE_MAIL(ByVal trs As SqlTransaction,
                          ByVal numero_local As Byte,
                          ByVal registro As Integer,
                          ByVal mail As String)

        Dim sSQL As String =
            "UPDATE VENTAS_FACTURAS " &
            "SET MAIL = @MAIL " &
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
            "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
            "REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@MAIL", mail)

            ' A missing invoice causes no error here; zero rows are updated and the stamp call
            ' below still runs.
            cmd.ExecuteNonQuery()

        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Now, USUARIO)

    End Sub

    ''' <summary>
    ''' Replaces DESCRIPCION of one invoice within the caller's transaction, followed by the
    ''' modification stamp; SELECT_DESCRIPCION reads the same column back.
    ''' </summary>
    Public Shared Sub UPDATE_DESCRIPCION(ByVal trs As SqlTransaction,
                                        ByVal numero_local As Byte,
                                        ByVal registro As Integer,
                                        ByVal descripcion As String)

        ' The vbCrLf breaks and padding are only whitespace to SQL Server, so this statement has
        ' the same shape as the single-line updates elsewhere in the class.
        Dim sSQL As String =
            "UPDATE " & vbCrLf &
            "                           VENTAS_FACTURAS " & vbCrLf &
            "                           SET " & vbCrLf &
            "                           DESCRIPCION = @DESCRIPCION" & vbCrLf &
            "                           WHERE " & vbCrLf &
            "                           REGISTRO_CUIT = @REGISTRO_CUIT AND " & vbCrLf &
            "                           NUMERO_LOCAL = @NUMERO_LOCAL AND " & vbCrLf &
            "                           REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)

            cmd.ExecuteNonQuery()

        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Now, USUARIO)

    End Sub

    ''' <summary>
    ''' Returns TIPO_DOCUMENTO of one invoice through ExecuteScalar on its own connection, so
    ''' uncommitted changes from a caller's transaction are not part of its read.
    ''' </summary>
    Public Shared Function SELECT_TIPO_DOCUMENTO(ByVal numero_local As Byte,
                                                 ByVal registro As Integer) As Short

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                            "TIPO_DOCUMENTO " &
                            "FROM VENTAS_FACTURAS " &
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                            "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                            "REGISTRO = @REGISTRO",
                                            cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' ExecuteScalar yields Nothing when no row matches, and the implicit conversion to
                ' Short turns that into 0; a NULL column arrives as DBNull, which does not convert
                ' to Short and raises InvalidCastException.
                Return cmd.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reads TIPO_FORMA_EMISION of one invoice and returns it as TiposFormaEmisionFacturaENUM.
    ''' </summary>
    Public Shared Function SELECT_TIPO_FORMA_EMISION(ByVal numero_local As Byte,
                                                 ByVal registro As Integer) As TiposFormaEmisionFacturaENUM
        Dim resultado As TiposFormaEmisionFacturaENUM

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT TIPO_FORMA_EMISION FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                ' The Boolean from Read is not checked, so when no row matches, the DR(0) below
                ' throws InvalidOperationException rather than returning a default.
                DR.Read()
                ' Converting the stored number to the enum does not validate it; a code with no
                ' named member still comes back as that number, and a NULL column throws
                ' InvalidCastException.
                resultado = DR(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Same single-column read pattern as SELECT_TIPO_FORMA_EMISION, applied to
    ''' TIPO_CONTROL_ENTREGA and returned as TiposControlEntregaFacturaVentaENUM.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CONTROL_ENTREGA(ByVal numero_local As Byte,
                                                       ByVal registro As Integer) As TiposControlEntregaFacturaVentaENUM
        Dim resultado As TiposControlEntregaFacturaVentaENUM

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT TIPO_CONTROL_ENTREGA FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                ' As with the other enum readers, the raw stored code is cast without a range
                ' check, and a missing row or NULL value raises an exception instead of yielding a
                ' default.
                resultado = DR(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Returns the invoice's TIPO_REGIMEN_FACTURACION column; the method name and the column name
    ''' differ, so searches for the column should use its full name.
    ''' </summary>
    Public Shared Function SELECT_TIPO_REGIMEN(ByVal numero_local As Byte,
                                               ByVal registro As Integer) As TiposRegimenFacturacionENUM
        Dim resultado As TiposRegimenFacturacionENUM

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT TIPO_REGIMEN_FACTURACION FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                resultado = DR(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Reads TIPO_COMPROBANTE through a data reader, so unlike SELECT_TIPO_DOCUMENTO a missing row
    ''' throws instead of giving 0.
    ''' </summary>
    Public Shared Function SELECT_TIPO_COMPROBANTE(ByVal numero_local As Byte,
                                                   ByVal registro As Integer) As Short
        Dim resultado As Short

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " & _
                                        "TIPO_COMPROBANTE " & _
                                        "FROM VENTAS_FACTURAS " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                resultado = DR(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Returns the ANULADO flag of one invoice; a bit column maps directly to Boolean, but a NULL
    ''' value raises InvalidCastException and a missing row raises InvalidOperationException.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(ByVal numero_local As Byte,
                                          ByVal registro As Integer) As Boolean
        Dim resultado As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "ANULADO " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                resultado = DR(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Returns the BORRADO flag with the same conversion rules as SELECT_ANULADO.
    ''' </summary>
    Public Shared Function SELECT_BORRADO(ByVal numero_local As Byte,
                                          ByVal registro As Integer) As Boolean
        Dim resultado As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "BORRADO " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                resultado = DR(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Returns FLAG_ARCHIVAR with the same conversion rules as SELECT_ANULADO and SELECT_BORRADO.
    ''' </summary>
    Public Shared Function SELECT_FLAG_ARCHIVAR(ByVal numero_local As Byte,
                                                ByVal registro As Integer) As Boolean
        Dim resultado As Boolean

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "FLAG_ARCHIVAR " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                resultado = DR(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Returns the invoice's NUMERO_CAEI column as text; the method name ends in CAE while the
    ''' column name ends in CAEI.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CAE(ByVal numero_local As Byte,
                                             ByVal registro As Integer) As String
        Dim resultado As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "NUMERO_CAEI " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                ' ToString turns a DBNull value into an empty string, so a NULL column gives ""
                ' rather than Nothing or an exception, while a missing row still throws.
                resultado = DR(0).ToString

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Returns DESCRIPCION as text, the counterpart of UPDATE_DESCRIPCION, read on a separate
    ''' connection.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal numero_local As Byte,
                                              ByVal registro As Integer) As String
        Dim resultado As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "DESCRIPCION " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                ' As in SELECT_NUMERO_CAE, a NULL description comes back as an empty string
                ' through DBNull.ToString.
                resultado = DR(0).ToString

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Returns IMPORTE_TOTAL on its own connection; callers already inside a transaction that may
    ''' have changed the total should use the overload that takes trs.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal numero_local As Byte,
                                                ByVal registro As Integer) As Decimal
        Dim resultado As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "IMPORTE_TOTAL " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                ' Implicit conversion of the column to Decimal; a NULL total throws
                ' InvalidCastException.
                resultado = DR(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Reads IMPORTE_GRAVADO with ExecuteScalar instead of a reader, which changes the empty case
    ''' compared with SELECT_IMPORTE_TOTAL.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_GRAVADO(ByVal numero_local As Byte,
                                                  ByVal registro As Integer) As Decimal
        Dim resultado As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "IMPORTE_GRAVADO " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                ' No matching row makes ExecuteScalar return Nothing, which converts to 0D, so a
                ' wrong key gives 0 here, while a NULL column gives DBNull and throws
                ' InvalidCastException.
                resultado = cmd.ExecuteScalar
            End Using
        End Using

            Return resultado
    End Function

    ''' <summary>
    ''' Reads IMPORTE_EXENTO with the same ExecuteScalar rules as SELECT_IMPORTE_GRAVADO: missing
    ''' row gives 0, NULL throws.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_EXENTO(ByVal numero_local As Byte,
                                             ByVal registro As Integer) As Decimal
        Dim resultado As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "IMPORTE_EXENTO " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                resultado = cmd.ExecuteScalar
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Reads IMPORTE_NO_GRAVADO with the same ExecuteScalar rules as SELECT_IMPORTE_GRAVADO.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_NO_GRAVADO(ByVal numero_local As Byte,
                                   ByVal registro As Integer) As Decimal
        Dim resultado As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "IMPORTE_NO_GRAVADO " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                resultado = cmd.ExecuteScalar
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Overload of SELECT_IMPORTE_TOTAL that reads on the caller's transaction, so it sees a total
    ''' written earlier in that transaction by UPDATE_IMPORTE_TOTAL before commit.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_TOTAL(ByVal trs As SqlTransaction,
                                                ByVal numero_local As Byte,
                                                ByVal registro As Integer) As Decimal
        Dim resultado As Decimal

            ' No connection is opened or disposed here; the connection belongs to the transaction
            ' and stays open for the caller's later commands.
            Using cmd As New SqlCommand("SELECT " &
                                        "IMPORTE_TOTAL " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
                                        "REGISTRO = @REGISTRO", trs.Connection, trs)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                resultado = DR(0)

                ' Closing the reader matters on a shared connection, since further commands on
                ' trs.Connection are issued after this method returns.
                DR.Close()
            End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Writes IMPORTE_TOTAL of one invoice within the caller's transaction, then records the
    ''' modification; the trs overload of SELECT_IMPORTE_TOTAL reads the value back within the same
    ''' transaction.
    ''' </summary>
    Public Shared Sub UPDATE_IMPORTE_TOTAL(ByVal trs As SqlTransaction,
                                           ByVal numero_local As Byte,
                                           ByVal registro As Integer,
                                           ByVal importe_total As Decimal)
        Dim sSQL As String =
            "UPDATE VENTAS_FACTURAS " &
            "SET IMPORTE_TOTAL = @IMPORTE_TOTAL " &
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
            "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
            "REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)

            cmd.ExecuteNonQuery()

        End Using

        ' Same stamping order as the other updates: the column first, then UPDATE_F_MODI with Now
        ' and USUARIO on the same transaction.
        UPDATE_F_MODI(trs, numero_local, registro, Now, USUARIO)

    End Sub

    ''' <summary>
    ''' Returns IMPORTE_CONTADO through a reader, so a missing row throws InvalidOperationException
    ''' and a NULL value throws InvalidCastException.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_CONTADO(ByVal numero_local As Byte,
                                                 ByVal registro As Integer) As Decimal
        Dim resultado As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            ' The mixed-case "And" is only a keyword spelling; SQL Server keywords are
            ' case-insensitive, so the filter is the same three-column key as everywhere else.
            Using cmd As New SqlCommand("SELECT IMPORTE_CONTADO " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT And " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL And " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                resultado = DR.Item(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Returns IMPORTE_OTROS_CREDITOS of one invoice with the same reader-based rules as
    ''' SELECT_IMPORTE_CONTADO; UPDATE_IMPORTE_OTROS_CREDITOS writes this column.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE_OTROS_CREDITOS(ByVal numero_local As Byte,
                                                 ByVal registro As Integer) As Decimal
        Dim resultado As Decimal

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT IMPORTE_OTROS_CREDITOS " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT And " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL And " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                resultado = DR.Item(0)

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>
    ''' Writes IMPORTE_CONTADO within the caller's transaction and then stamps the modification;
    ''' SELECT_IMPORTE_CONTADO reads it outside any transaction.
    ''' </summary>
    Public Shared Sub UPDATE_IMPORTE_CONTADO(ByVal trs As SqlTransaction,
                                             ByVal numero_local As Byte,
                                             ByVal registro As Integer,
                                             ByVal importe_contado As Decimal)
        Dim sSQL As String =
            "UPDATE VENTAS_FACTURAS " &
            "SET IMPORTE_CONTADO = @IMPORTE_CONTADO " &
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
            "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
            "REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@IMPORTE_CONTADO", importe_contado)

            cmd.ExecuteNonQuery()

        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Now, USUARIO)

    End Sub

    ''' <summary>
    ''' Writes IMPORTE_PAGADO within the caller's transaction and then stamps the modification; no
    ''' reader for this column appears in this class.
    ''' </summary>
    Public Shared Sub UPDATE_IMPORTE_PAGADO(ByVal trs As SqlTransaction,
                                            ByVal numero_local As Byte,
                                            ByVal registro As Integer,
                                            ByVal importe_pagado As Decimal)
        Dim sSQL As String =
            "UPDATE VENTAS_FACTURAS " &
            "SET IMPORTE_PAGADO = @IMPORTE_PAGADO " &
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
            "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
            "REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@IMPORTE_PAGADO", importe_pagado)

            cmd.ExecuteNonQuery()

        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Now, USUARIO)

    End Sub

    ''' <summary>
    ''' Writes IMPORTE_OTROS_CREDITOS within the caller's transaction and then stamps the
    ''' modification.
    ''' </summary>
    Public Shared Sub UPDATE_IMPORTE_OTROS_CREDITOS(ByVal trs As SqlTransaction,
                                           ByVal numero_local As Byte,
                                           ByVal registro As Integer,
                                           ByVal importe_otros_credito As Decimal)
        Dim sSQL As String =
            "UPDATE VENTAS_FACTURAS " &
            "SET IMPORTE_OTROS_CREDITOS = @IMPORTE_OTROS_CREDITOS " &
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " &
            "NUMERO_LOCAL = @NUMERO_LOCAL AND " &
            "REGISTRO = @REGISTRO"

        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS_CREDITOS", importe_otros_credito)

            cmd.ExecuteNonQuery()

        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Now, USUARIO)

    End Sub

    ''' <summary>
    ''' Returns FECHA_VENCE_CAEI and, unlike the other readers, handles a NULL column explicitly
    ''' instead of letting the conversion fail.
    ''' </summary>
    Public Shared Function SELECT_FECHA_VENCE_CAEI(ByVal numero_local As Byte,
                                                   ByVal registro As Integer) As Date
        Dim resultado As Date

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " & _
                                        "FECHA_VENCE_CAEI " & _
                                        "FROM VENTAS_FACTURAS " & _
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT And " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL And " & _
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                ' A NULL date is detected before conversion, because assigning DBNull to a Date
                ' would raise InvalidCastException.
                If Not IsDBNull(DR(0)) Then
                    resultado = DR(0)
                Else
                    ' Nothing assigned to a Date gives its default value, 1 January of year 1 at
                    ' midnight (Date.MinValue), so callers detect a missing expiry by comparing
                    ' with that value rather than with Nothing.
                    resultado = Nothing
                End If

                DR.Close()
            End Using
        End Using

            Return resultado
    End Function

    ''' <summary>
    ''' Returns the LETRA column of one invoice as text.
    ''' </summary>
    Public Shared Function SELECT_LETRA(ByVal numero_local As Byte,
                                        ByVal registro As Integer) As String
        Dim resultado As String

        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlCommand("SELECT " &
                                        "LETRA " &
                                        "FROM VENTAS_FACTURAS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT And " &
                                        "NUMERO_LOCAL = @NUMERO_LOCAL And " &
                                        "REGISTRO = @REGISTRO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim DR As SqlDataReader
                DR = cmd.ExecuteReader

                DR.Read()
                ' As with the other string readers, DBNull.ToString makes a NULL letter an empty
                ' string, while a missing row still throws InvalidOperationException because Read
                ' is not checked.
                resultado = DR.Item(0).ToString

                DR.Close()
            End Using
        End Using

        Return resultado
    End Function

End Class
