' Reads and writes single columns of TABLA_CUITS rows, each row picked by its REGISTRO key: item
' description length, price decimals, SMTP mail settings, an X509 certificate and its password,
' comprobante and remito format XML, invoice legends, budget validity days and comprobante dates.
' Every query runs on its own SqlConnection built from
' mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue). That connection is opened and disposed inside
' the method, so these calls share no connection or state. The only exception is the transaction
' that DELETE_TODOS hands on to DELETE. Most readers turn a missing row or a NULL column into a
' fixed fallback value instead of throwing. SELECT_FE_CERTIFICADO_X509 calls
' SELECT_FE_PASSWORD_CERTIFICADO_X509 to unlock the stored certificate, and
' UPDATE_PASSWORD_CERTIFICADO_X509 writes both of those columns in one statement.
Imports System.Data.SqlClient

Partial Public Class oTABLA_CUITS

    ''' <summary>
    ''' Returns LONGITUD_DESCRIPCION_ITEM with no fallback, unlike the other readers. The result of
    ''' dr.Read is ignored, so a REGISTRO with no row makes dr.Item throw. A NULL column fails the
    ''' implicit conversion of DBNull to Short.
    ''' </summary>
    Public Shared Function SELECT_LONGITUD_DESCRIPCION_ITEM(ByVal registro As Integer) As Short

        Dim returnValue As Short

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT LONGITUD_DESCRIPCION_ITEM FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                dr.Read()
                ' The value goes through Visual Basic's late-bound conversion to Short, so
                ' anything outside -32768..32767 raises an OverflowException.
                returnValue = dr.Item("longitud_descripcion_item")
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' Falls back to 2 both when no row matches and when DECIMALES_PRECIO is NULL. Example: a row
    ''' holding NULL yields 2, and a row holding 4 yields 4.
    ''' </summary>
    Public Shared Function SELECT_DECIMALES_PRECIO(ByVal registro As Integer) As Byte

        Dim returnValue As Byte

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT DECIMALES_PRECIO FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item("decimales_precio")) Then
                        ' Converted to Byte, so a stored value outside 0..255 overflows instead of
                        ' being clipped.
                        returnValue = dr.Item("decimales_precio")
                    Else
                        returnValue = 2
                    End If
                Else
                    returnValue = 2
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' Reads column 0, the only one selected. A NULL column or a missing row yields "", so the
    ''' result is never Nothing.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_MAIL(ByVal registro As Integer) As String

        Dim returnValue As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_MAIL_SMTP_MAIL FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0).ToString
                    Else
                        returnValue = ""
                    End If
                Else
                    returnValue = ""
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' Same pattern as SELECT_FE_MAIL_SMTP_MAIL, but the column read is FE_MAIL_SMTP_USER_NAME,
    ''' which has an underscore that the method name lacks.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_USERNAME(ByVal registro As Integer) As String

        Dim returnValue As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_MAIL_SMTP_USER_NAME FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0).ToString
                    Else
                        returnValue = ""
                    End If
                Else
                    returnValue = ""
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' Returns the SMTP password exactly as stored, as a plain String, or "" when the column is
    ''' NULL or the row is missing.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_PASSWORD(ByVal registro As Integer) As String

        Dim returnValue As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_MAIL_SMTP_PASSWORD FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0).ToString
                    Else
                        returnValue = ""
                    End If
                Else
                    returnValue = ""
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' Same pattern as the other SMTP readers: a NULL host or a missing row yields "".
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_HOST(ByVal registro As Integer) As String

        Dim returnValue As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_MAIL_SMTP_HOST FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0).ToString
                    Else
                        returnValue = ""
                    End If
                Else
                    returnValue = ""
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' A NULL port or a missing row yields Integer.MinValue rather than 0, so callers must test for
    ''' Integer.MinValue to detect an unset port.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_PORT(ByVal registro As Integer) As Integer

        Dim returnValue As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_MAIL_SMTP_PORT FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0)
                    Else
                        returnValue = Integer.MinValue
                    End If
                Else
                    returnValue = Integer.MinValue
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' A NULL column or a missing row yields False. A stored value goes through Visual Basic
    ''' Boolean conversion, so a bit value of 1 gives True.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_ENABLE_SSL(ByVal registro As Integer) As Boolean

        Dim returnValue As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_MAIL_SMTP_ENABLE_SSL FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0)
                    Else
                        returnValue = False
                    End If
                Else
                    returnValue = False
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' Same pattern as the other SMTP string readers, applied to the message subject.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_MENSAJE_SUBJECT(ByVal registro As Integer) As String

        Dim returnValue As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_MAIL_SMTP_MENSAJE_SUBJECT FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0).ToString
                    Else
                        returnValue = ""
                    End If
                Else
                    returnValue = ""
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' Same pattern again for the message body, returned unchanged with no trimming or formatting.
    ''' </summary>
    Public Shared Function SELECT_FE_MAIL_SMTP_MENSAJE_BODY(ByVal registro As Integer) As String

        Dim returnValue As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_MAIL_SMTP_MENSAJE_BODY FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0).ToString
                    Else
                        returnValue = ""
                    End If
                Else
                    returnValue = ""
                End If
                dr.Close()
            End Using

        End Using

        Return returnValue

    End Function

    Public Shared Function SELECT_FE_CERTIFICADO_X509(ByVal registro As Integer) As System.Security.Cryptography.X509Certificates.X509Certificate2

        ' Starts as an empty X509Certificate2 that Import fills. On the NULL and no-row branches
        ' it is replaced with Nothing, so callers must check for Nothing before use.
        Dim returnValue As New System.Security.Cryptography.X509Certificates.X509Certificate2

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_CERTIFICADO_X509 FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        ' The column value is cast straight to a byte array, so a column holding
                        ' anything other than binary data fails here.
                        Dim Certificado() As Byte = dr.Item(0)
                        ' Gets the password through a second call, which opens its own connection
                        ' while this reader is still open. A wrong password makes Import throw a
                        ' CryptographicException. PersistKeySet keeps the imported private key in
                        ' the key store instead of deleting it when the object is released.
                        returnValue.Import(Certificado, SELECT_FE_PASSWORD_CERTIFICADO_X509(registro), System.Security.Cryptography.X509Certificates.X509KeyStorageFlags.PersistKeySet)
                    Else
                        returnValue = Nothing
                    End If
                Else
                    returnValue = Nothing
                End If
            End Using

            ' Returns from inside the connection's Using block. The connection is still disposed
            ' on the way out, and that also ends this reader, which is not closed explicitly.
            Return returnValue

        End Using

    End Function

    ''' <summary>
    ''' Stores the Boolean in FE_TRIPLICADO, sent as a bit parameter. A REGISTRO with no row updates
    ''' nothing and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE_TRIPLICADO(ByVal registro As Integer, ByVal triplica As Boolean)

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET FE_TRIPLICADO = @FE_TRIPLICADO WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@FE_TRIPLICADO", triplica)
                cm.ExecuteNonQuery()
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Same single-column Boolean update as UPDATE_TRIPLICADO, for
    ''' SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA.
    ''' </summary>
    Public Shared Sub UPDATE_SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA(ByVal registro As Integer, ByVal solicitar_destino_costo_factura_compra As Boolean)

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA = @SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@SOLICITAR_DESTINO_COSTO_FACTURA_COMPRA", solicitar_destino_costo_factura_compra)
                cm.ExecuteNonQuery()
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Reads the stored certificate password and wraps it in a SecureString, which the Import call
    ''' in SELECT_FE_CERTIFICADO_X509 takes directly.
    ''' </summary>
    Public Shared Function SELECT_FE_PASSWORD_CERTIFICADO_X509(ByVal registro As Integer) As Security.SecureString

        Dim password As String = ""
        Dim c As Security.SecureString

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT FE_PASSWORD_CERTIFICADO_X509 FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)

                Dim dr As SqlDataReader = cm.ExecuteReader

                If dr.Read Then
                    ' Compares against DBNull.Value by reference, which gives the same result as
                    ' the IsDBNull checks used by the other readers.
                    If dr.Item(0) IsNot DBNull.Value Then
                        password = dr.Item(0).ToString
                    Else
                        password = ""
                    End If
                Else
                    password = ""
                End If

                dr.Close()

            End Using

        End Using

        ' Builds the SecureString after both Using blocks have closed the connection. A NULL
        ' column or a missing row leaves password as "", which produces a zero-length SecureString
        ' rather than Nothing.
        c = New Security.SecureString
        For Each x As Char In password.ToCharArray
            c.AppendChar(x)
        Next
        ' After MakeReadOnly, any further AppendChar throws, so whoever receives the string cannot
        ' change it.
        c.MakeReadOnly()

        Return c

    End Function

    ''' <summary>
    ''' COUNT(*) always returns one row, so ExecuteScalar never yields Nothing here. Its Integer
    ''' result is converted implicitly.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Integer
        Dim returnValue As Integer
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUITS", cn)
                returnValue = cm.ExecuteScalar()
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Counts only rows where ACTIVO = 0. Rows whose ACTIVO is NULL are not counted, because NULL =
    ''' 0 is not true in SQL.
    ''' </summary>
    Public Shared Function SELECT_COUNT_INACTIVOS() As Integer

        Dim returnValue As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUITS WHERE ACTIVO = 0", cn)
                returnValue = cm.ExecuteScalar()
            End Using

        End Using

        Return returnValue

    End Function

    ''' <summary>
    ''' Writes the certificate bytes and their password in one UPDATE, so the pair read back by
    ''' SELECT_FE_CERTIFICADO_X509 always comes from the same call.
    ''' </summary>
    Public Shared Sub UPDATE_PASSWORD_CERTIFICADO_X509(ByVal registro As Integer, ByVal Certificado() As Byte, ByVal password_certificado As String)

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET FE_CERTIFICADO_X509 = @FE_CERTIFICADO_X509, FE_PASSWORD_CERTIFICADO_X509 = @FE_PASSWORD_CERTIFICADO_X509 WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@FE_CERTIFICADO_X509", Certificado)
                cm.Parameters.AddWithValue("@FE_PASSWORD_CERTIFICADO_X509", password_certificado)
                cm.ExecuteNonQuery()
            End Using

            'AL CAMBIAR UN CERTIFICADO BORRO EL TICKET DE AUTORIZACION PARA QUE LO VUELVA A SOLICITAR
            Using cm As SqlCommand = cn.CreateCommand
                ' Runs on the same open connection as the first UPDATE but outside any
                ' transaction, so the new certificate stays stored even if this statement fails. A
                ' REGISTRO with no TICKET_FE rows changes nothing.
                cm.CommandText = "UPDATE TICKET_FE SET TICKET = '' WHERE REGISTRO_CUIT = " & registro
                cm.ExecuteNonQuery()
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' The Short is sent as a smallint parameter. The value is stored as given, with no range check
    ''' here.
    ''' </summary>
    Public Shared Sub UPDATE_LONGITUD_DESCRIPCION_ITEM(ByVal registro As Integer, ByVal longitud_descripcion_item As Short)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET LONGITUD_DESCRIPCION_ITEM = @LONGITUD_DESCRIPCION_ITEM WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@LONGITUD_DESCRIPCION_ITEM", longitud_descripcion_item)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Stores the format XML string for A comprobantes exactly as given. Nothing here parses or
    ''' checks the XML.
    ''' </summary>
    Public Shared Sub UPDATE_FORMATO_COMPROBANTES_A(ByVal registro As Integer, formatoXML As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET FORMATO_COMPROBANTES_A = @FORMATO_COMPROBANTES_A WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@FORMATO_COMPROBANTES_A", formatoXML)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same as UPDATE_FORMATO_COMPROBANTES_A, writing FORMATO_COMPROBANTES_B instead.
    ''' </summary>
    Public Shared Sub UPDATE_FORMATO_COMPROBANTES_B(ByVal registro As Integer, formatoXML As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET FORMATO_COMPROBANTES_B = @FORMATO_COMPROBANTES_B WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@FORMATO_COMPROBANTES_B", formatoXML)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same as UPDATE_FORMATO_COMPROBANTES_A, writing FORMATO_COMPROBANTES_C instead.
    ''' </summary>
    Public Shared Sub UPDATE_FORMATO_COMPROBANTES_C(ByVal registro As Integer, formatoXML As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET FORMATO_COMPROBANTES_C = @FORMATO_COMPROBANTES_C WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@FORMATO_COMPROBANTES_C", formatoXML)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern, but the XML goes to the remito column FORMATO_REMITOS_R.
    ''' </summary>
    Public Shared Sub UPDATE_FORMATO_REMITOS_R(ByVal registro As Integer, formatoXML As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET FORMATO_REMITOS_R = @FORMATO_REMITOS_R WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@FORMATO_REMITOS_R", formatoXML)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern, writing the remito column FORMATO_REMITOS_X.
    ''' </summary>
    Public Shared Sub UPDATE_FORMATO_REMITOS_X(ByVal registro As Integer, formatoXML As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET FORMATO_REMITOS_X = @FORMATO_REMITOS_X WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@FORMATO_REMITOS_X", formatoXML)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Stores the address string as given. It is the counterpart of SELECT_MAIL_ESTUDIO_CONTABLE
    ''' below.
    ''' </summary>
    Public Shared Sub UPDATE_MAIL_ESTUDIO_CONTABLE(ByVal registro As Integer, mail_estudio_contable As String)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET MAIL_ESTUDIO_CONTABLE = @MAIL_ESTUDIO_CONTABLE WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@MAIL_ESTUDIO_CONTABLE", mail_estudio_contable)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads back what UPDATE_MAIL_ESTUDIO_CONTABLE stored. A NULL column or a missing row yields
    ''' "".
    ''' </summary>
    Public Shared Function SELECT_MAIL_ESTUDIO_CONTABLE(ByVal registro As Integer) As String
        Dim returnValue As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT MAIL_ESTUDIO_CONTABLE FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0).ToString
                    Else
                        returnValue = ""
                    End If
                Else
                    returnValue = ""
                End If
                dr.Close()
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Loads every column of every row into a new DataTable. The table is detached from the
    ''' database once the connection is disposed, so later changes to it are not written back.
    ''' </summary>
    Public Shared Function DATATABLE_TABLA_CUITS() As DataTable
        Dim returnValue As New DataTable
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using da As New SqlDataAdapter("SELECT * FROM TABLA_CUITS", cn)
                da.Fill(returnValue)
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Takes a full snapshot first, then calls DELETE with trs once for each REGISTRO in it. The
    ''' snapshot is read on a separate connection outside trs, so rows inserted after it are not
    ''' included. An empty table makes no DELETE calls.
    ''' </summary>
    Public Shared Sub DELETE_TODOS(ByVal trs As SqlTransaction)
        Dim dt As DataTable = DATATABLE_TABLA_CUITS()
        For Each row As Data.DataRow In dt.Rows
            DELETE(trs, row("REGISTRO"))
        Next
    End Sub

    ''' <summary>
    ''' A NULL column or a missing row yields Short.MinValue, not 0. This keeps "unset" distinct
    ''' from a stored zero days.
    ''' </summary>
    Public Shared Function SELECT_DIAS_VIGENCIA_PRESUPUESTO(ByVal registro As Integer) As Short
        Dim returnValue As Short
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT DIAS_VIGENCIA_PRESUPUESTO FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0)
                    Else
                        returnValue = Short.MinValue
                    End If
                Else
                    returnValue = Short.MinValue
                End If
                dr.Close()
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Stores the day count as a smallint parameter, with no range check here.
    ''' </summary>
    Public Shared Sub UPDATE_DIAS_VIGENCIA_PRESUPUESTO(ByVal registro As Integer, dias_vigencia_presupuesto As Short)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET DIAS_VIGENCIA_PRESUPUESTO = @DIAS_VIGENCIA_PRESUPUESTO WHERE REGISTRO = " & registro
                cm.Parameters.AddWithValue("@DIAS_VIGENCIA_PRESUPUESTO", dias_vigencia_presupuesto)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Writes the date and, in the same statement, stamps FE_FECHA_FECHA_COMPROBANTES with the day
    ''' of the change.
    ''' </summary>
    Public Shared Sub UPDATE_FE_FECHA_COMPROBANTES(ByVal registro As Integer, ByVal fecha As Date)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = "UPDATE TABLA_CUITS SET FE_FECHA_COMPROBANTES = @FE_FECHA_COMPROBANTES, FE_FECHA_FECHA_COMPROBANTES = @FE_FECHA_FECHA_COMPROBANTES WHERE REGISTRO = " & registro
                ' A Date compared to Nothing means Date.MinValue (1/1/0001 00:00). Only that exact
                ' value is stored as NULL, so it reads back as Nothing through
                ' SELECT_FE_FECHA_COMPROBANTES.
                If fecha <> Nothing Then
                    cm.Parameters.AddWithValue("@FE_FECHA_COMPROBANTES", fecha)
                Else
                    cm.Parameters.AddWithValue("@FE_FECHA_COMPROBANTES", DBNull.Value)
                End If
                ' Date.Today has its time set to 00:00. The stamp is written even when fecha is
                ' being cleared to NULL.
                cm.Parameters.AddWithValue("@FE_FECHA_FECHA_COMPROBANTES", Date.Today)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A NULL column or a missing row yields Nothing, that is Date.MinValue. This matches what
    ''' UPDATE_FE_FECHA_COMPROBANTES writes as NULL.
    ''' </summary>
    Public Shared Function SELECT_FE_FECHA_COMPROBANTES(ByVal registro As Integer) As Date
        Dim returnValue As Date
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT FE_FECHA_COMPROBANTES FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0)
                    Else
                        returnValue = Nothing
                    End If
                Else
                    returnValue = Nothing
                End If
                dr.Close()
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns the day stamp written by UPDATE_FE_FECHA_COMPROBANTES, or Date.MinValue when it is
    ''' NULL or the row is missing.
    ''' </summary>
    Public Shared Function SELECT_FE_FECHA_FECHA_COMPROBANTES(ByVal registro As Integer) As Date
        Dim returnValue As Date
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT FE_FECHA_FECHA_COMPROBANTES FROM TABLA_CUITS WHERE REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        returnValue = dr.Item(0)
                    Else
                        returnValue = Nothing
                    End If
                Else
                    returnValue = Nothing
                End If
                dr.Close()
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Uses a REGISTRO parameter. When no row matches, ExecuteScalar returns Nothing and ToString
    ''' throws a NullReferenceException. A NULL legend comes back as DBNull, whose ToString is "".
    ''' </summary>
    Public Shared Function SELECT_LEYENDA_FACTURA1(ByVal registro As Integer) As String
        Dim returnValue As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT LEYENDA_FACTURA1 FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", cn)
                cm.Parameters.AddWithValue("@REGISTRO", registro)
                returnValue = cm.ExecuteScalar().ToString
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Same as SELECT_LEYENDA_FACTURA1 for LEYENDA_FACTURA2: a NULL legend yields "", and a missing
    ''' row throws.
    ''' </summary>
    Public Shared Function SELECT_LEYENDA_FACTURA2(ByVal registro As Integer) As String
        Dim returnValue As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT LEYENDA_FACTURA2 FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", cn)
                cm.Parameters.AddWithValue("@REGISTRO", registro)
                returnValue = cm.ExecuteScalar().ToString
            End Using
        End Using
        Return returnValue
    End Function

End Class
