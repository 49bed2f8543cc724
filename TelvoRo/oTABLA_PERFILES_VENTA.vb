' Maintains TABLA_PERFILES_VENTAS, whose rows are keyed by the shared REGISTRO_CUIT value plus a
' REGISTRO number that is counted separately for each REGISTRO_CUIT. INSERT works out the next
' REGISTRO inside the caller's transaction and returns it, and callers pass that number back to
' UPDATE, DELETE and the single-column lookups. CREATE, INSERT and UPDATE run on the caller's
' transaction, while DELETE and every lookup open their own connection through
' mDB.CADENA_CONEXION_SQLSERVER and so run outside that transaction. The optional amount is sent
' as Decimal.MinValue to mean NULL when writing, and NULL or a missing row comes back as
' Decimal.MaxValue when reading.
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Public Class oTABLA_PERFILES_VENTA

    ' *****************************************
    ' *	Tabla para obtener datos generales	  *
    ' *	TABLA_PERFILES_VENTAS					  *
    ' *****************************************
    Public Shared ReadOnly Property SQL() As String
        Get
            ' Because of the INNER JOIN, a profile whose TIPO_CONTROL_ENTREGA_FACTURAS is NULL, or
            ' has no matching TIPO in TIPOS_CONTROL_ENTREGA_FACTURA, is left out of the result. No
            ' REGISTRO_CUIT filter is applied here.
            Return "SELECT TABLA_PERFILES_VENTAS.*, TIPOS_CONTROL_ENTREGA_FACTURA.DESCRIPCION AS DESCRIPCION_TIPO_CONTROL_ENTREGA_FACTURAS " & _
                    "FROM TABLA_PERFILES_VENTAS " & _
                    "INNER JOIN TIPOS_CONTROL_ENTREGA_FACTURA " & _
                    "ON TIPOS_CONTROL_ENTREGA_FACTURA.TIPO = TABLA_PERFILES_VENTAS.TIPO_CONTROL_ENTREGA_FACTURAS"
        End Get
    End Property
#Region "DEF. de Campos de la tabla TABLA_PERFILES_VENTAS"
    ' REGISTRO_CUIT (I4)
    ' Int32
    ' REGISTRO (I4)
    ' Int32
    ' DESCRIPCION (string 255)
    ' TIPO_CONTROL_ENTREGA_FACTURAS (TINYINT)
    ' ADMITIR_MODIFICAR_IMPUESTOS (Boolean)
    ' MOSTRAR_DIALOGO_IMPUESTOS (Boolean)
    ' MONTO_MAXIMO_ARTICULOS_VARIOS (MONEY)
#End Region

    ''' <summary>
    ''' Creación de la tabla TABLA_PERFILES_VENTAS
    ''' </summary>
    Public Shared Sub CREATE(trs As System.Data.SqlClient.SqlTransaction)
        Dim SQL As String
        ' Both key columns are NOT NULL, and the composite key (REGISTRO_CUIT, REGISTRO) lets
        ' REGISTRO numbering start again for each REGISTRO_CUIT value.
        SQL = "CREATE TABLE TABLA_PERFILES_VENTAS (REGISTRO_CUIT INTEGER NOT NULL, " & _
                "REGISTRO INT NOT NULL, " & _
                "DESCRIPCION NVARCHAR(255), " & _
                "TIPO_CONTROL_ENTREGA_FACTURAS TINYINT, " & _
                "ADMITIR_MODIFICAR_IMPUESTOS BIT, " & _
                "MOSTRAR_DIALOGO_IMPUESTOS BIT, " & _
                "MONTO_MAXIMO_ARTICULOS_VARIOS MONEY, " & _
                "F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), " & _
                "CONSTRAINT PK_TABLA_PERFILES_VENTA PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
        ' The command is enlisted in the caller's transaction so the table is created as part of
        ' that transaction's work.
        Using oComm As SqlCommand = New SqlCommand(SQL, trs.Connection, trs)
            oComm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserta un registro en la tabla TABLA_PERFILES_VENTAS y retorna el número de registro asignado
    ''' </summary>
    Public Shared Function INSERT(trs As System.Data.SqlClient.SqlTransaction, ByVal descripcion As String, ByVal tipo_control_entrega_facturas As TiposControlEntregaFacturaVentaENUM, _
                             ByVal admitir_modificar_impuestos As Boolean, ByVal mostrar_dialogo_impuestos As Boolean, ByVal monto_maximo_articulos_varios As Decimal) As Integer
        Dim registro As Integer
        ' UPDLOCK with HOLDLOCK keeps a range lock on this REGISTRO_CUIT's rows until the caller's
        ' transaction ends. Two concurrent inserts for the same REGISTRO_CUIT therefore cannot
        ' read the same maximum and collide on the primary key, as long as the caller keeps that
        ' transaction open through the INSERT below.
        Using oComm As SqlCommand = New SqlCommand("SELECT MAX(REGISTRO) FROM TABLA_PERFILES_VENTAS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, trs.Connection, trs)
            Dim rd As SqlDataReader = oComm.ExecuteReader
            If rd.Read Then
                ' MAX over zero rows still returns one row holding NULL, so the first profile for
                ' a REGISTRO_CUIT gets number 1. Existing numbers 1, 2 and 5 give 6, because gaps
                ' left by deletes are not reused.
                If Not rd.Item(0) Is System.DBNull.Value Then
                    registro = CInt(rd.Item(0)) + 1
                Else
                    registro = 1
                End If
            Else
                registro = 1
            End If
            ' The reader has to be closed before the INSERT runs on the same connection, because
            ' SqlClient allows only one open reader per connection unless multiple active result
            ' sets are enabled.
            rd.Close()
        End Using
        Using oComm As SqlCommand = New SqlCommand("INSERT INTO TABLA_PERFILES_VENTAS (REGISTRO_CUIT, REGISTRO, DESCRIPCION, TIPO_CONTROL_ENTREGA_FACTURAS, " & _
                                                    "ADMITIR_MODIFICAR_IMPUESTOS, MOSTRAR_DIALOGO_IMPUESTOS, MONTO_MAXIMO_ARTICULOS_VARIOS, " & _
                                                    "F_ALTA, USUARIO) " & _
                                                    "VALUES (@REGISTRO_CUIT, @REGISTRO, @DESCRIPCION, @TIPO_CONTROL_ENTREGA_FACTURAS, " & _
                                                    "@ADMITIR_MODIFICAR_IMPUESTOS, @MOSTRAR_DIALOGO_IMPUESTOS, @MONTO_MAXIMO_ARTICULOS_VARIOS, " & _
                                                    "@F_ALTA, @USUARIO)", trs.Connection, trs)
            oComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oComm.Parameters.AddWithValue("@REGISTRO", registro)
            oComm.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' The enum value is passed as is, and AddWithValue takes the parameter's type from the
            ' enum's underlying type. The value is stored in the TINYINT column.
            oComm.Parameters.AddWithValue("@TIPO_CONTROL_ENTREGA_FACTURAS", tipo_control_entrega_facturas)
            oComm.Parameters.AddWithValue("@ADMITIR_MODIFICAR_IMPUESTOS", admitir_modificar_impuestos)
            oComm.Parameters.AddWithValue("@MOSTRAR_DIALOGO_IMPUESTOS", mostrar_dialogo_impuestos)
            ' Decimal.MinValue marks an absent amount and is stored as NULL; any other value, zero
            ' included, is stored as given. For example, 0 is stored as 0, and
            ' SELECT_MAXIMO_MONTO_ARTICULOS_VARIOS later returns it as 0, not as Decimal.MaxValue.
            If monto_maximo_articulos_varios <> Decimal.MinValue Then
                oComm.Parameters.AddWithValue("@MONTO_MAXIMO_ARTICULOS_VARIOS", monto_maximo_articulos_varios)
            Else
                oComm.Parameters.AddWithValue("@MONTO_MAXIMO_ARTICULOS_VARIOS", System.DBNull.Value)
            End If
            oComm.Parameters.AddWithValue("@F_ALTA", Date.Now)
            oComm.Parameters.AddWithValue("@USUARIO", USUARIO)
            oComm.ExecuteNonQuery()
        End Using
        ' The number returned is the one computed under the lock above. The row only becomes
        ' visible to other connections once the caller commits the transaction.
        Return registro
    End Function

    ''' <summary>
    ''' Rewrites DESCRIPCION, the tax flags, the control type and the amount, and stamps F_MODI and
    ''' USUARIO; F_ALTA is left untouched. It uses the same Decimal.MinValue-to-NULL rule as INSERT,
    ''' and a registro that does not exist updates nothing without raising an error.
    ''' </summary>
    Public Shared Sub UPDATE(trs As System.Data.SqlClient.SqlTransaction, ByVal registro As Integer, ByVal descripcion As String, ByVal tipo_control_entrega_facturas As TiposControlEntregaFacturaVentaENUM, _
                             ByVal admitir_modificar_impuestos As Boolean, ByVal mostrar_dialogo_impuestos As Boolean, ByVal monto_maximo_articulos_varios As Decimal)
        Using oComm As SqlCommand = New SqlCommand("UPDATE TABLA_PERFILES_VENTAS SET DESCRIPCION = @DESCRIPCION, TIPO_CONTROL_ENTREGA_FACTURAS = @TIPO_CONTROL_ENTREGA_FACTURAS, " & _
                                                    "ADMITIR_MODIFICAR_IMPUESTOS = @ADMITIR_MODIFICAR_IMPUESTOS, " & _
                                                    "MOSTRAR_DIALOGO_IMPUESTOS = @MOSTRAR_DIALOGO_IMPUESTOS, " & _
                                                    "MONTO_MAXIMO_ARTICULOS_VARIOS = @MONTO_MAXIMO_ARTICULOS_VARIOS, F_MODI = @F_MODI, USUARIO = @USUARIO " & _
                                                    "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
            oComm.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            oComm.Parameters.AddWithValue("@TIPO_CONTROL_ENTREGA_FACTURAS", tipo_control_entrega_facturas)
            oComm.Parameters.AddWithValue("@ADMITIR_MODIFICAR_IMPUESTOS", admitir_modificar_impuestos)
            oComm.Parameters.AddWithValue("@MOSTRAR_DIALOGO_IMPUESTOS", mostrar_dialogo_impuestos)
            If monto_maximo_articulos_varios <> Decimal.MinValue Then
                oComm.Parameters.AddWithValue("@MONTO_MAXIMO_ARTICULOS_VARIOS", monto_maximo_articulos_varios)
            Else
                oComm.Parameters.AddWithValue("@MONTO_MAXIMO_ARTICULOS_VARIOS", System.DBNull.Value)
            End If
            oComm.Parameters.AddWithValue("@F_MODI", Date.Now)
            oComm.Parameters.AddWithValue("@USUARIO", USUARIO)
            oComm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Runs on its own connection with no transaction, so the delete takes effect immediately.
    ''' Deleting a registro that is not present affects no rows and does not throw.
    ''' </summary>
    Public Shared Sub DELETE(ByVal registro As Integer)
        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            Using oComm As SqlCommand = New SqlCommand("DELETE FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                                        "REGISTRO = " & registro, oConn)
                oComm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' COUNT(*) always returns one row, and with the primary key on (REGISTRO_CUIT, REGISTRO) the
    ''' count is only 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE_TABLA_PERFILES_VENTA(ByVal registro As Integer) As Boolean
        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            Using oComm As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                                        "REGISTRO = " & registro, oConn)
                If CInt(oComm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal registro As Integer) As String
        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            Using oComm As SqlCommand = New SqlCommand("SELECT DESCRIPCION FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                                        "REGISTRO = " & registro, oConn)
                Dim rd As SqlDataReader
                rd = oComm.ExecuteReader
                ' A missing profile and a NULL DESCRIPCION both give an empty string, the second
                ' because DBNull.ToString returns String.Empty. Returning from here leaves both
                ' Using blocks, which dispose the command and the connection.
                If rd.Read Then
                    Return rd.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The result of rd.Read is not checked. For a registro that does not exist, rd.Item(0) throws
    ''' because there is no current row, and a NULL flag makes CBool throw on DBNull instead of
    ''' returning False.
    ''' </summary>
    Public Shared ReadOnly Property ADMITIR_MODIFICAR_IMPUESTOS(ByVal registro As Integer) As Boolean
        Get
            Dim r As Boolean
            Using oConn = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                oConn.Open()
                Using oComm As SqlCommand = New SqlCommand("SELECT ADMITIR_MODIFICAR_IMPUESTOS FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, oConn)
                    Dim rd As SqlDataReader
                    rd = oComm.ExecuteReader
                    rd.Read()
                    r = CBool(rd.Item(0))
                    rd.Close()
                End Using
            End Using
            Return r
        End Get
    End Property

    ''' <summary>
    ''' Uses the same read as ADMITIR_MODIFICAR_IMPUESTOS, so a missing profile or a NULL flag also
    ''' ends in an exception rather than in False.
    ''' </summary>
    Public Shared ReadOnly Property MOSTRAR_DIALOGO_IMPUESTOS(ByVal registro As Integer) As Boolean
        Get
            Dim r As Boolean
            Using oConn = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                oConn.Open()
                Using oComm As SqlCommand = New SqlCommand("SELECT MOSTRAR_DIALOGO_IMPUESTOS FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, oConn)
                    Dim rd As SqlDataReader
                    rd = oComm.ExecuteReader
                    rd.Read()
                    r = CBool(rd.Item(0))
                    rd.Close()
                End Using
            End Using
            Return r
        End Get
    End Property

    Public Shared Function SELECT_COUNT() As Integer
        Using oConn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            ' Counts only the profiles of the current REGISTRO_CUIT value.
            Using oComm As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, oConn)
                Return CInt(oComm.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function SELECT_TIPO_CONTROL_ENTREGA_FACTURAS(ByVal registro As Integer) As TiposControlEntregaFacturaVentaENUM
        Dim r As TiposControlEntregaFacturaVentaENUM
        Using oConn = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            Using oComm As SqlCommand = New SqlCommand("SELECT TIPO_CONTROL_ENTREGA_FACTURAS FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, oConn)
                Dim rd As SqlDataReader
                rd = oComm.ExecuteReader
                rd.Read()
                ' The TINYINT column arrives as a Byte, CByte takes it, and CType turns it into
                ' the enum member with that number. A byte with no matching member is still
                ' returned as that raw value, while a missing row or a NULL throws.
                r = CType(CByte(rd.Item(0)), TiposControlEntregaFacturaVentaENUM)
                rd.Close()
            End Using
        End Using
        Return r
    End Function

    Public Shared Function SELECT_MAXIMO_MONTO_ARTICULOS_VARIOS(ByVal registro As Integer) As Decimal
        Dim r As Decimal
        Using oConn = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oConn.Open()
            Using oComm As SqlCommand = New SqlCommand("SELECT MONTO_MAXIMO_ARTICULOS_VARIOS FROM TABLA_PERFILES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro, oConn)
                Dim rd As SqlDataReader
                rd = oComm.ExecuteReader
                ' Both a missing profile and a NULL amount return Decimal.MaxValue, so a check
                ' such as 1500 <= result is true for them. A stored 0 returns 0.
                If rd.Read Then
                    If Not rd.Item(0) Is System.DBNull.Value Then
                        r = CDec(rd.Item(0))
                    Else
                        r = Decimal.MaxValue
                    End If
                Else
                    r = Decimal.MaxValue
                End If
                rd.Close()
            End Using
        End Using
        Return r
    End Function

End Class
