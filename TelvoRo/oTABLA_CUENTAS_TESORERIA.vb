''' <summary>
''' Reads and writes treasury account rows in TABLA_CUENTAS_TESORERIA, each keyed by the shared
''' REGISTRO_CUIT value plus a numeric CODIGO, so every statement is limited to the current
''' REGISTRO_CUIT. Schema creation, insert, update, renumbering and bulk delete run on the caller's
''' SqlTransaction, so they commit or roll back with the caller's other work. Single-row deletes,
''' existence checks and the per-field lookups instead open their own connection from
''' CADENA_CONEXION_SQLSERVER and act independently of any open transaction. The SQL constant gives
''' callers a listing query that adds descriptive text from related lookup tables. The table must
''' exist, through CREATE, before any other member can succeed.
''' </summary>
Public Class oTABLA_CUENTAS_TESORERIA

    ''' <summary>
    ''' The LEFT JOINs keep every account in the result even when its type, currency or ledger code
    ''' has no match; the joined description columns then come back NULL. TEXTO_BUSCAR joins code
    ''' and description for searching: STR pads the number to a fixed width and LTRIM strips the
    ''' leading spaces, so code 5 with description Caja yields '5 Caja'. The ledger join matches on
    ''' both REGISTRO_CUIT and CODIGO_IMPUTACION, so a ledger code resolves only within the same
    ''' REGISTRO_CUIT. There is no WHERE clause, so callers add any filtering.
    ''' </summary>
    Public Const SQL As String = "SELECT " &
                                 "TABLA_CUENTAS_TESORERIA.*, " &
                                 "TIPOS_CUENTA_TESORERIA.DESCRIPCION AS DESCRIPCION_TIPO, " &
                                 "LTRIM(STR(TABLA_CUENTAS_TESORERIA.CODIGO)) + ' ' + TABLA_CUENTAS_TESORERIA.DESCRIPCION AS TEXTO_BUSCAR, " &
                                 "TIPOS_MONEDA.DESCRIPCION AS DESCRIPCION_TIPO_MONEDA, " &
                                 "TABLA_CUENTAS_CONTABLES.DESCRIPCION AS DESCRIPCION_IMPUTACION " &
                                 "FROM TABLA_CUENTAS_TESORERIA LEFT JOIN TIPOS_CUENTA_TESORERIA ON TIPOS_CUENTA_TESORERIA.TIPO = TABLA_CUENTAS_TESORERIA.TIPO " &
                                 "LEFT JOIN TABLA_CUENTAS_CONTABLES ON TABLA_CUENTAS_CONTABLES.REGISTRO_CUIT = TABLA_CUENTAS_TESORERIA.REGISTRO_CUIT AND " &
                                 "TABLA_CUENTAS_CONTABLES.CODIGO = TABLA_CUENTAS_TESORERIA.CODIGO_IMPUTACION LEFT JOIN TIPOS_MONEDA ON " &
                                 "TIPOS_MONEDA.TIPO = TABLA_CUENTAS_TESORERIA.TIPO_MONEDA"

    ''' <summary>
    ''' Creates the table with a composite primary key, so the same CODIGO may repeat under
    ''' different REGISTRO_CUIT values but not within one. The statement runs on trs and raises a
    ''' SqlException if the table already exists.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sSQL As String

        sSQL = "CREATE TABLE TABLA_CUENTAS_TESORERIA (
                           REGISTRO_CUIT INTEGER NOT NULL, 
                           CODIGO SMALLINT NOT NULL, 
                           DESCRIPCION NVARCHAR(60), 
                           TIPO TINYINT, 
                           TIPO_MONEDA TINYINT, 
                           CODIGO_IMPUTACION NVARCHAR(14), 
                           ARQUEA_SALDO BIT, 
                           F_ALTA DATETIME, 
                           F_MODI DATETIME, 
                           USUARIO NVARCHAR(30), 
                           CONSTRAINT PK_TABLA_CUENTAS_TESORERIA PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Adds one account under the current REGISTRO_CUIT, stamping F_ALTA with the local clock and
    ''' USUARIO with the shared user value; F_MODI stays NULL until UPDATE or UPDATE_CODIGO runs. A
    ''' CODIGO already used under this REGISTRO_CUIT violates the primary key and the insert fails,
    ''' leaving the caller's transaction to roll back.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As Integer, ByVal descripcion As String, ByVal tipo As mTiposGeneral.TiposCuentaTesoreriaENUM, ByVal codigo_imputacion As String, ByVal arquea_saldo As Boolean, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM)

        Using cmd As New SqlClient.SqlCommand("INSERT INTO TABLA_CUENTAS_TESORERIA " & _
                                              "(REGISTRO_CUIT, CODIGO, DESCRIPCION, TIPO, TIPO_MONEDA, CODIGO_IMPUTACION, ARQUEA_SALDO, F_ALTA, USUARIO) VALUES " & _
                                              "(@REGISTRO_CUIT, @CODIGO, @DESCRIPCION, @TIPO, @TIPO_MONEDA, @CODIGO_IMPUTACION, @ARQUEA_SALDO, @F_ALTA, @USUARIO)", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
            cmd.Parameters.AddWithValue("@ARQUEA_SALDO", arquea_saldo)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

            cmd.ExecuteNonQuery()

        End Using

    End Sub



    ''' <summary>
    ''' Overwrites every editable column of one account, matched by REGISTRO_CUIT and codigo, and
    ''' sets F_MODI to now; F_ALTA is left as it was. The arquea_pago argument is what lands in
    ''' ARQUEA_SALDO. If no row matches, the statement changes nothing and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As Integer, ByVal descripcion As String, ByVal tipo As mTiposGeneral.TiposCuentaTesoreriaENUM, ByVal codigo_imputacion As String, ByVal arquea_pago As Boolean, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM)

            Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUENTAS_TESORERIA SET " & _
                                                  "DESCRIPCION = @DESCRIPCION, " & _
                                                  "TIPO = @TIPO, " & _
                                                  "TIPO_MONEDA = @TIPO_MONEDA, " & _
                                                  "CODIGO_IMPUTACION = @CODIGO_IMPUTACION, " & _
                                                  "ARQUEA_SALDO = @ARQUEA_SALDO, " & _
                                                  "F_MODI = @F_MODI, " & _
                                                  "USUARIO = @USUARIO " & _
                                                  "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                                  "CODIGO = " & codigo, trs.Connection, trs)

                cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
                cmd.Parameters.AddWithValue("@CODIGO_IMPUTACION", codigo_imputacion)
                cmd.Parameters.AddWithValue("@ARQUEA_SALDO", arquea_pago)
                cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

                cmd.ExecuteNonQuery()
            End Using

    End Sub

    ''' <summary>
    ''' Removes one account on its own connection rather than a transaction, so the delete takes
    ''' effect as soon as the statement runs and cannot be rolled back with other work. A code with
    ''' no row deletes nothing.
    ''' </summary>
    Public Shared Sub DELETE(ByVal codigo As Integer)

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo, cnn)

                cmd.ExecuteNonQuery()

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Counts the rows for this REGISTRO_CUIT and code; because the pair is the primary key the
    ''' count is 0 or 1, giving False or True.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As Integer) As Boolean

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)

            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo, cnn)

                If Convert.ToInt32(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads the TIPO column of one account and casts it to the enum; SELECT_TIPO runs the same
    ''' parameterised query but takes the code as Short. ExecuteScalar gives Nothing when the code
    ''' has no row and DBNull when TIPO is NULL, so the result reflects stored data only for an
    ''' existing account with a stored type.
    ''' </summary>
    Public Shared Function TIPO(ByVal codigo As Integer) As mTiposGeneral.TiposCuentaTesoreriaENUM

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT TIPO FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)

                Return CType(cmd.ExecuteScalar, mTiposGeneral.TiposCuentaTesoreriaENUM)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns how many accounts exist under the current REGISTRO_CUIT; COUNT(*) always yields one
    ''' row, so the scalar is never Nothing and zero means no accounts.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Long

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)

                Return CInt(cmd.ExecuteScalar)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns the account description, or an empty string when no row matches; a NULL DESCRIPCION
    ''' also gives an empty string because DBNull.ToString returns String.Empty.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As Short) As String

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo, cnn)

                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

                If dr.Read Then
                    SELECT_DESCRIPCION = dr.Item("descripcion").ToString

                Else
                    SELECT_DESCRIPCION = ""

                End If

                dr.Close()

            End Using

        End Using

    End Function

    Public Shared Function SELECT_TIPO(ByVal codigo As Short) As mTiposGeneral.TiposCuentaTesoreriaENUM

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT TIPO FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cnn)

                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)

                Return CType(cmd.ExecuteScalar, mTiposGeneral.TiposCuentaTesoreriaENUM)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Reads TIPO_MONEDA for one code and casts it to the currency enum; as with TIPO, the account
    ''' must exist with a stored value for the result to reflect real data.
    ''' </summary>
    Public Shared Function SELECT_TIPO_MONEDA(ByVal codigo As Short) As mTiposGeneral.TiposMonedaENUM

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_MONEDA FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo, cnn)

                Return CType(cmd.ExecuteScalar, mTiposGeneral.TiposMonedaENUM)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns CODIGO_IMPUTACION, the ledger code that the SQL constant joins to
    ''' TABLA_CUENTAS_CONTABLES, or an empty string when the account is missing or the column is
    ''' NULL.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_IMPUTACION(ByVal codigo As Short) As String

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT CODIGO_IMPUTACION FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo, cnn)

                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

                If dr.Read Then
                    SELECT_CODIGO_IMPUTACION = dr.Item(0).ToString

                Else
                    SELECT_CODIGO_IMPUTACION = ""

                End If

                dr.Close()

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Removes every account under the current REGISTRO_CUIT inside trs, leaving other
    ''' REGISTRO_CUIT values untouched; with no accounts it affects no rows.
    ''' </summary>
    Public Shared Sub DELETE_ALL(ByVal trs As SqlClient.SqlTransaction)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, trs.Connection, trs)

            cmd.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Reads the ARQUEA_SALDO flag for one account. A missing code makes ExecuteScalar return
    ''' Nothing, which converts to False.
    ''' </summary>
    Public Shared Function SELECT_ARQUEA_SALDO(ByVal codigo As Short) As Boolean

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT ARQUEA_SALDO FROM TABLA_CUENTAS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND CODIGO = " & codigo, cnn)

                Return CType(cmd.ExecuteScalar, Boolean)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Renumbers an account from codigo1 to codigo2 within trs and stamps F_MODI and USUARIO,
    ''' keeping the other columns. If codigo2 is already taken under this REGISTRO_CUIT the primary
    ''' key rejects the change; if codigo1 does not exist nothing is updated. Values in other tables
    ''' that hold the old code are not touched by this statement.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO(ByVal trs As SqlClient.SqlTransaction, ByVal codigo1 As Short, ByVal codigo2 As Short)

        Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CUENTAS_TESORERIA SET " & _
                                              "CODIGO = @CODIGO2, " & _
                                              "F_MODI = @F_MODI, " & _
                                              "USUARIO = @USUARIO " & _
                                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO1", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO1", codigo1)
            cmd.Parameters.AddWithValue("@CODIGO2", codigo2)
            cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub


End Class
