' Reads and writes payment-method rows in TABLA_MEDIOS_PAGO, each identified by the outside
' REGISTRO_CUIT value plus a SMALLINT CODIGO. The SQL property adds joined descriptions of type,
' currency and treasury account. Schema creation and every write run on the caller's
' SqlTransaction and its connection. DELETE_PAGO and every lookup open a short-lived connection of
' their own, so they act outside that transaction. Int16.MinValue marks no treasury account in
' both directions: writes turn it into NULL, and SELECT_CODIGO_CUENTA_TESORERIA turns NULL back
' into it. Inserts stamp F_ALTA, updates stamp F_MODI, and both record USUARIO.
Imports System.Data.SqlClient
Public Class oTABLA_MEDIOS_PAGO
    ''' <summary>
    ''' Has no WHERE clause, so it returns rows for every REGISTRO_CUIT. Each LEFT JOIN keeps
    ''' payment methods whose account, type or currency has no matching row, giving NULL for that
    ''' description. The account join matches on REGISTRO_CUIT as well as code, while the type and
    ''' currency tables join on TIPO alone. TEXTO_BUSCAR example: CODIGO 5 with DESCRIPCION Efectivo
    ''' gives '5 Efectivo', because STR right-aligns the number in ten characters and LTRIM drops
    ''' the padding. Under default settings a NULL DESCRIPCION makes the whole value NULL.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            Return "SELECT TABLA_MEDIOS_PAGO.*, " & _
                   "LTRIM(STR(TABLA_MEDIOS_PAGO.CODIGO)) + ' ' + TABLA_MEDIOS_PAGO.DESCRIPCION AS TEXTO_BUSCAR, " & _
                   "TIPOS_MEDIO_PAGO.DESCRIPCION AS DESCRIPCION_TIPO_MEDIO_PAGO, " & _
                   "TIPOS_MONEDA.DESCRIPCION AS DESCRIPCION_TIPO_MONEDA, " & _
                   "TABLA_CUENTAS_TESORERIA.DESCRIPCION AS DESCRIPCION_CUENTA_TESORERIA " & _
                   "FROM TABLA_MEDIOS_PAGO " & _
                   "LEFT JOIN TABLA_CUENTAS_TESORERIA ON TABLA_CUENTAS_TESORERIA.REGISTRO_CUIT = TABLA_MEDIOS_PAGO.REGISTRO_CUIT AND TABLA_CUENTAS_TESORERIA.CODIGO = TABLA_MEDIOS_PAGO.CODIGO_CUENTA_TESORERIA " & _
                   "LEFT JOIN TIPOS_MEDIO_PAGO ON TIPOS_MEDIO_PAGO.TIPO = TABLA_MEDIOS_PAGO.TIPO_MEDIO_PAGO " & _
                   "LEFT JOIN TIPOS_MONEDA ON TIPOS_MONEDA.TIPO = TABLA_MEDIOS_PAGO.TIPO_MONEDA"
        End Get
    End Property
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' NOMBRE is filled from the nombre_banco argument of INSERT and UPDATE. F_ALTA is set only
        ' on insert and F_MODI only on updates.
        Dim SQL As String = "CREATE TABLE TABLA_MEDIOS_PAGO (" & _
                "REGISTRO_CUIT INT NOT NULL, " & _
                "CODIGO SMALLINT NOT NULL, " & _
                "DESCRIPCION NVARCHAR(80), " & _
                "TIPO_MEDIO_PAGO TINYINT, " & _
                "COBROS BIT, " & _
                "PAGOS BIT, " & _
                "CODIGO_CUENTA_TESORERIA SMALLINT, " & _
                "TIPO_MONEDA TINYINT, " & _
                "NOMBRE NVARCHAR(40), " & _
                "ADMITE_VUELTO BIT, " & _
                "F_ALTA DATETIME, " & _
                "F_MODI DATETIME, " & _
                "USUARIO NVARCHAR(30), " & _
                "CONSTRAINT PK_TABLA_MEDIOS_PAGO PRIMARY KEY (" & _
                "REGISTRO_CUIT, " & _
                "CODIGO))"
        Using CM As New SqlCommand(SQL, trs.Connection, trs)
            CM.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' A codigo_cuenta_tesoreria equal to Int16.MinValue is stored as NULL; any other value is
    ''' stored as given. F_ALTA takes the local clock at the moment of the call, and F_MODI stays
    ''' NULL. A duplicate REGISTRO_CUIT and CODIGO pair breaks the primary key and throws, and the
    ''' transaction is left for the caller to handle.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal codigo As Int16, ByVal descripcion As String, ByVal tipo_medio_pago As TiposMedioPagoENUM, ByVal cobros As Boolean, ByVal pagos As Boolean, _
                       ByVal codigo_cuenta_tesoreria As Int16, ByVal tipo_moneda As TiposMonedaENUM, ByVal nombre_banco As String, ByVal admite_vuelto As Boolean)
        Dim SQL As String = "INSERT INTO TABLA_MEDIOS_PAGO (" & _
                            "REGISTRO_CUIT, " & _
                            "CODIGO, " & _
                            "DESCRIPCION, " & _
                            "TIPO_MEDIO_PAGO, " & _
                            "COBROS, " & _
                            "PAGOS, " & _
                            "CODIGO_CUENTA_TESORERIA, " & _
                            "TIPO_MONEDA, " & _
                            "NOMBRE, " & _
                            "ADMITE_VUELTO, " & _
                            "F_ALTA, " & _
                            "USUARIO" & _
                            ") VALUES (" & _
                            "@REGISTRO_CUIT, " & _
                            "@CODIGO, " & _
                            "@DESCRIPCION, " & _
                            "@TIPO_MEDIO_PAGO, " & _
                            "@COBROS, " & _
                            "@PAGOS, " & _
                            "@CODIGO_CUENTA_TESORERIA, " & _
                            "@TIPO_MONEDA, " & _
                            "@NOMBRE, " & _
                            "@ADMITE_VUELTO, " & _
                            "@F_ALTA, " & _
                            "@USUARIO" & _
                            ")"
        Using CM As New SqlCommand(SQL, trs.Connection, trs)
            CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CM.Parameters.AddWithValue("@CODIGO", codigo)
            CM.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' Enum arguments go to SqlClient as their underlying integer values, and those values
            ' must fit the TINYINT range of 0 to 255.
            CM.Parameters.AddWithValue("@TIPO_MEDIO_PAGO", tipo_medio_pago)
            CM.Parameters.AddWithValue("@COBROS", cobros)
            CM.Parameters.AddWithValue("@PAGOS", pagos)
            ' Int16.MinValue (-32768) is the no-account marker. For example, 12 is written as 12,
            ' while -32768 becomes NULL, which the LEFT JOIN in SQL then shows with a NULL account
            ' description.
            If codigo_cuenta_tesoreria <> Int16.MinValue Then
                CM.Parameters.AddWithValue("@CODIGO_CUENTA_TESORERIA", codigo_cuenta_tesoreria)
            Else
                CM.Parameters.AddWithValue("@CODIGO_CUENTA_TESORERIA", DBNull.Value)
            End If
            CM.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            CM.Parameters.AddWithValue("@NOMBRE", nombre_banco)
            CM.Parameters.AddWithValue("@ADMITE_VUELTO", admite_vuelto)
            CM.Parameters.AddWithValue("@F_ALTA", Date.Now)
            CM.Parameters.AddWithValue("@USUARIO", USUARIO)
            CM.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Rewrites every editable column of one row and stamps F_MODI and USUARIO, leaving F_ALTA as
    ''' it was. The key goes into the WHERE text as literals. A missing row means zero rows affected
    ''' and no error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal codigo As Int16, ByVal descripcion As String, ByVal tipo_medio_pago As TiposMedioPagoENUM, ByVal cobros As Boolean, ByVal pagos As Boolean, _
                       ByVal codigo_cuenta_tesoreria As Int16, ByVal tipo_moneda As TiposMonedaENUM, ByVal nombre_banco As String, ByVal admite_vuelto As Boolean)
        Dim SQL As String = "UPDATE TABLA_MEDIOS_PAGO SET " & _
                            "DESCRIPCION = @DESCRIPCION, " & _
                            "TIPO_MEDIO_PAGO = @TIPO_MEDIO_PAGO, " & _
                            "COBROS = @COBROS, " & _
                            "PAGOS = @PAGOS, " & _
                            "CODIGO_CUENTA_TESORERIA = @CODIGO_CUENTA_TESORERIA, " & _
                            "TIPO_MONEDA = @TIPO_MONEDA, " & _
                            "NOMBRE = @NOMBRE, " & _
                            "ADMITE_VUELTO = @ADMITE_VUELTO, " & _
                            "F_MODI = @F_MODI, " & _
                            "USUARIO = @USUARIO " & _
                            "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " " & _
                            "AND CODIGO = " & codigo
        Using CM As New SqlCommand(SQL, trs.Connection, trs)
            CM.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            CM.Parameters.AddWithValue("@TIPO_MEDIO_PAGO", tipo_medio_pago)
            CM.Parameters.AddWithValue("@COBROS", cobros)
            CM.Parameters.AddWithValue("@PAGOS", pagos)
            ' Uses the same no-account marker as INSERT, so an update can clear the account by
            ' passing Int16.MinValue.
            If codigo_cuenta_tesoreria <> Int16.MinValue Then
                CM.Parameters.AddWithValue("@CODIGO_CUENTA_TESORERIA", codigo_cuenta_tesoreria)
            Else
                CM.Parameters.AddWithValue("@CODIGO_CUENTA_TESORERIA", DBNull.Value)
            End If
            CM.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            CM.Parameters.AddWithValue("@NOMBRE", nombre_banco)
            CM.Parameters.AddWithValue("@ADMITE_VUELTO", admite_vuelto)
            CM.Parameters.AddWithValue("@F_MODI", Date.Now)
            CM.Parameters.AddWithValue("@USUARIO", USUARIO)
            CM.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Takes effect at once on its own connection, independent of any open transaction. A CODIGO
    ''' that does not exist deletes nothing.
    ''' </summary>
    Public Shared Sub DELETE_PAGO(ByVal codigo As Int16)
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "DELETE FROM TABLA_MEDIOS_PAGO WHERE " & _
                                "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                "CODIGO = " & codigo
            Using CM As New SqlCommand(SQL, CN)
                CM.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' True only when a row with this CODIGO exists under the current REGISTRO_CUIT.
    ''' Convert.ToInt32 turns the COUNT(*) scalar into a number before the comparison.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As Int16) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO WHERE " & _
                                "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                "CODIGO = " & codigo
            Using CM As New SqlCommand(SQL, CN)
                If Convert.ToInt32(CM.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reverse lookup from description to code. Returns Integer.MinValue when no row has that
    ''' DESCRIPCION or when the code read is NULL. With several matches, the first row read is used.
    ''' Equality follows the column's collation, so case sensitivity depends on the database.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(ByVal descripcion As String) As Integer
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT CODIGO FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND DESCRIPCION = @DESCRIPCION"
            Using CM As New SqlCommand(SQL, CN)
                ' Nothing becomes an empty string because SqlClient leaves out a parameter whose
                ' value is Nothing, and the query would then fail for lack of @DESCRIPCION.
                CM.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, ""))
                Dim DR As SqlDataReader = CM.ExecuteReader
                If DR.Read Then
                    If DR.Item(0) IsNot DBNull.Value Then
                        SELECT_CODIGO = CInt(DR.Item(0))
                    Else
                        SELECT_CODIGO = Integer.MinValue
                    End If
                Else
                    SELECT_CODIGO = Integer.MinValue
                End If
                DR.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Looks up a payment-method code by its type. Int16.MinValue means no row of that type exists
    ''' for the current REGISTRO_CUIT. With several rows of the same type, TOP 1 without ORDER BY
    ''' lets the server choose which one is read.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_TIPO_MEDIO_PAGO(ByVal tipo_medio_pago As mTiposGeneral.TiposMedioPagoENUM) As Int16
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT TOP 1 CODIGO FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MEDIO_PAGO = @TIPO_MEDIO_PAGO"
            Using CM As New SqlCommand(SQL, CN)
                CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CM.Parameters.AddWithValue("@TIPO_MEDIO_PAGO", tipo_medio_pago)
                Dim DR As SqlDataReader = CM.ExecuteReader
                If DR.Read Then
                    If DR.Item(0) IsNot DBNull.Value Then
                        SELECT_CODIGO_TIPO_MEDIO_PAGO = CShort(DR.Item(0))
                    Else
                        SELECT_CODIGO_TIPO_MEDIO_PAGO = Int16.MinValue
                    End If
                Else
                    SELECT_CODIGO_TIPO_MEDIO_PAGO = Int16.MinValue
                End If
                DR.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' ExecuteScalar yields the first column of the first row. A NULL NOMBRE reaches the caller as
    ''' an empty string through DBNull.ToString.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(ByVal codigo As Int16) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT NOMBRE FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo
            Using CM As New SqlCommand(SQL, CN)
                Return CM.ExecuteScalar.ToString
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Overload of EXISTE keyed by description instead of code. Returns true when at least one row
    ''' of the current REGISTRO_CUIT has exactly this DESCRIPCION; Nothing is treated as an empty
    ''' string for the same reason as in SELECT_CODIGO.
    ''' </summary>
    Public Shared Function EXISTE(ByVal descripcion As String) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO WHERE " & _
                                "REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                "DESCRIPCION = @DESCRIPCION"
            Using CM As New SqlCommand(SQL, CN)
                CM.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, ""))
                If CInt(CM.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reads the ADMITE_VUELTO bit, which CBool maps 1 to True and 0 to False.
    ''' </summary>
    Public Shared Function SELECT_ADMITE_VUELTO(ByVal codigo As Int16) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT ADMITE_VUELTO FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using CM As New SqlCommand(SQL, CN)
                CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CM.Parameters.AddWithValue("@CODIGO", codigo)
                Return CBool(CM.ExecuteScalar)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reads the column by name. SqlDataReader falls back to a case-insensitive lookup, so
    ''' 'descripcion' finds DESCRIPCION. A NULL value comes back as an empty string.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As Int16) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT DESCRIPCION FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo
            Using CM As New SqlCommand(SQL, CN)
                Dim DR As SqlDataReader = CM.ExecuteReader
                DR.Read()
                SELECT_DESCRIPCION = DR.Item("descripcion").ToString
                DR.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the COBROS bit of one row; SELECT_PAGO does the same for PAGOS.
    ''' </summary>
    Public Shared Function SELECT_COBRO(ByVal codigo As Integer) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT COBROS FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo
            Using CM As New SqlCommand(SQL, CN)
                Return CBool(CM.ExecuteScalar())
            End Using
        End Using
    End Function
    Public Shared Function SELECT_PAGO(ByVal codigo As Int16) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT PAGOS FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo
            Using CM As New SqlCommand(SQL, CN)
                Return CBool(CM.ExecuteScalar)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Inverse of the write-side marker: a NULL account comes back as Int16.MinValue and any stored
    ''' value as itself. Example: reading NULL gives -32768, and passing -32768 back to UPDATE
    ''' writes NULL again.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_CUENTA_TESORERIA(ByVal codigo As Int16) As Int16
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT CODIGO_CUENTA_TESORERIA FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using CM As New SqlCommand(SQL, CN)
                CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CM.Parameters.AddWithValue("@CODIGO", codigo)
                Dim VALOR As Object = CM.ExecuteScalar()
                If VALOR IsNot DBNull.Value Then
                    Return CShort(VALOR)
                Else
                    Return Int16.MinValue
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Casts the stored TINYINT to TiposMedioPagoENUM.
    ''' </summary>
    Public Shared Function SELECT_TIPO_MEDIO_PAGO(ByVal codigo As Int16) As TiposMedioPagoENUM
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT TIPO_MEDIO_PAGO FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo
            Using CM As New SqlCommand(SQL, CN)
                Dim DR As SqlDataReader = CM.ExecuteReader
                DR.Read()
                SELECT_TIPO_MEDIO_PAGO = CType(DR.Item(0), TiposMedioPagoENUM)
                DR.Close()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Counts all payment methods of the current REGISTRO_CUIT, whatever their flags.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Int32
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT
            Using CM As New SqlCommand(SQL, CN)
                Return CInt(CM.ExecuteScalar)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Same read as SELECT_TIPO_MEDIO_PAGO but through ExecuteScalar, casting the TINYINT to
    ''' TiposMonedaENUM.
    ''' </summary>
    Public Shared Function SELECT_TIPO_MONEDA(ByVal codigo As Int16) As TiposMonedaENUM
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT TIPO_MONEDA FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using CM As New SqlCommand(SQL, CN)
                CM.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
                CM.Parameters.AddWithValue("@CODIGO", codigo)
                Return CType(CM.ExecuteScalar, TiposMonedaENUM)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Here codigo is a treasury account code, not a payment-method CODIGO. The result is how many
    ''' payment methods of the current REGISTRO_CUIT point at that account, and 0 means none do.
    ''' </summary>
    Public Shared Function SELECT_COUNT_CODIGO_CUENTA(ByVal codigo As Int16) As Integer
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT COUNT(*) FROM TABLA_MEDIOS_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO_CUENTA_TESORERIA = " & codigo
            Using CM As New SqlCommand(SQL, CN)
                Return CInt(CM.ExecuteScalar)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Touches only the audit columns and takes the date and user from the arguments instead of
    ''' Date.Now and the outside USUARIO, so the stamp can differ from the current clock and user.
    ''' The line breaks inside the literal are plain whitespace to SQL Server.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlTransaction, ByVal codigo As Int16, ByVal f_modi As Date, ByVal usuario As String)
        Dim SQL As String = "UPDATE 
                                   TABLA_MEDIOS_PAGO 
                                   SET 
                                   F_MODI = @F_MODI, 
                                   USUARIO = @USUARIO 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   CODIGO = @CODIGO"
        Using CM As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CM.Parameters.AddWithValue("@CODIGO", codigo)
            CM.Parameters.AddWithValue("@F_MODI", f_modi)
            CM.Parameters.AddWithValue("@USUARIO", usuario)
            CM.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Moves every payment method of the current REGISTRO_CUIT from treasury account codigo1 to
    ''' codigo2 in one statement and stamps each changed row. For example, with codigo1 = 4 and
    ''' codigo2 = 9, all rows holding 4 then hold 9. Rows with a NULL account never match, because a
    ''' comparison with NULL is never true.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_CUENTA_TESORERIA(ByVal trs As SqlTransaction, ByVal codigo1 As Int16, ByVal codigo2 As Int16)
        Dim SQL As String = "UPDATE TABLA_MEDIOS_PAGO SET " & _
                            "CODIGO_CUENTA_TESORERIA = @CODIGO2, " & _
                            "F_MODI = @F_MODI, " & _
                            "USUARIO = @USUARIO " & _
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_CUENTA_TESORERIA = @CODIGO1"
        Using CM As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CM.Parameters.AddWithValue("@CODIGO1", codigo1)
            CM.Parameters.AddWithValue("@CODIGO2", codigo2)
            CM.Parameters.AddWithValue("@F_MODI", Date.Now)
            CM.Parameters.AddWithValue("@USUARIO", USUARIO)
            CM.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Changes one payment method's CODIGO from codigo1 to codigo2. Because CODIGO is part of the
    ''' primary key, the update throws if codigo2 already exists under the same REGISTRO_CUIT.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO(ByVal trs As SqlTransaction, ByVal codigo1 As Int16, ByVal codigo2 As Int16)
        Dim SQL As String = "UPDATE TABLA_MEDIOS_PAGO SET " & _
                            "CODIGO = @CODIGO2, " & _
                            "F_MODI = @F_MODI, " & _
                            "USUARIO = @USUARIO " & _
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO1"
        Using CM As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CM.Parameters.AddWithValue("@CODIGO1", codigo1)
            CM.Parameters.AddWithValue("@CODIGO2", codigo2)
            CM.Parameters.AddWithValue("@F_MODI", Date.Now)
            CM.Parameters.AddWithValue("@USUARIO", USUARIO)
            CM.ExecuteNonQuery()
        End Using
    End Sub
End Class
