' Manages TABLA_LOCALES, the list of locales keyed by a one-byte NUMERO, where row 0 is the
' central server and, when oGT_META_DATOS reports a nonzero local number, one more row holds that
' number. Each row also stores SQL Server connection details, an ACTIVO flag and two sync
' timestamps. Methods taking a SqlTransaction write inside the caller's transaction. The others
' open their own connection from mDB.CADENA_CONEXION_SQLSERVER, except UPDATE_ACTIVO, which writes
' through oDBCentral's central connection string. The date readers return Date.MinValue both for a
' missing row and for a NULL value.
Imports System.Data.SqlClient

Public Class oTABLA_LOCALES


#Region "PropertySet"

    ''' <summary>
    ''' Unfiltered query over every column, the stored SQL Server password included.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            Return "SELECT * FROM TABLA_LOCALES"
        End Get
    End Property

#End Region
#Region "Create"

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sql As String

        ' NUMERO is TINYINT, matching the Byte parameters used throughout, so local numbers run
        ' from 0 to 255 and each appears once. The connection-detail columns and both sync dates
        ' start NULL; UPDATE_DATOS_SQLSERVER and the date setters fill them later.
        sql = "
         CREATE TABLE TABLA_LOCALES (
         NUMERO TINYINT NOT NULL, 
         DESCRIPCION NVARCHAR(50), 
         SERVIDOR_SQLSERVER NVARCHAR(MAX), 
         INSTANCIA_SQLSERVER NVARCHAR(MAX), 
         NOMBRE_BASE_DATOS_SQLSERVER NVARCHAR(MAX), 
         LOGIN_NAME_SQLSERVER NVARCHAR(MAX), 
         PASSWORD_SQLSERVER NVARCHAR(MAX),      
         FECHA_ACTUALIZACION_TABLAS DATETIME,
         FECHA_TRANSMITIO_MOVIMIENTOS DATETIME,
         ACTIVO BIT, 
         F_ALTA DATETIME, 
         F_MODI DATETIME, 
         USUARIO NVARCHAR(30), 
         CONSTRAINT PK_TABLA_LOCALES PRIMARY KEY (NUMERO))"

        Using Cmd As New SqlCommand(sql, trs.Connection, trs)
            Cmd.ExecuteNonQuery()
        End Using

        'Agrego el 0 correspondiente al servidor central
        INSERT(trs, 0, "CENTRAL")

        'Agrego el local dependencia
        If oGT_META_DATOS.SELECT_NUMERO_LOCAL(trs) <> 0 Then
            ' Reached only when the number from oGT_META_DATOS is not 0, since row 0 is already
            ' CENTRAL and a second insert of 0 would break the primary key. For example, a local
            ' number of 3 leaves rows 0 "CENTRAL" and 3 "DEPENDENCIA". The lookup is made twice,
            ' both times inside trs.
            INSERT(trs, oGT_META_DATOS.SELECT_NUMERO_LOCAL(trs), "DEPENDENCIA")
        End If

    End Sub

#End Region

#Region "Insert"

    ''' <summary>
    ''' New rows start active, with F_ALTA from the local clock and USUARIO from mDB; inserting an
    ''' existing NUMERO fails on the primary key.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero As Byte, ByVal descripcion As String)

        Using Cmd As New SqlCommand("INSERT INTO TABLA_LOCALES (NUMERO, DESCRIPCION, ACTIVO, F_ALTA, USUARIO) VALUES (@NUMERO, @DESCRIPCION, @ACTIVO, @F_ALTA, @USUARIO)", trs.Connection, trs)
            Cmd.Parameters.AddWithValue("@NUMERO", numero)
            Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            Cmd.Parameters.AddWithValue("@ACTIVO", True)
            Cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            Cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub
#End Region
#Region "Update"

    ''' <summary>
    ''' Runs in trs, so the update commits or rolls back with the rest of that transaction.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero As Byte, ByVal descripcion As String, ByVal activo As Boolean)

        ' Also overwrites USUARIO, so the column holds the last user to insert or edit the row.
        Using Cmd As New SqlCommand("UPDATE TABLA_LOCALES SET DESCRIPCION = @DESCRIPCION, ACTIVO = @ACTIVO, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE NUMERO = @NUMERO", trs.Connection, trs)
            Cmd.Parameters.AddWithValue("@NUMERO", numero)
            Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            Cmd.Parameters.AddWithValue("@ACTIVO", activo)
            Cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            Cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Unlike the other methods, it connects through oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL
    ''' and runs outside any transaction, so the change is written at once to that database. It
    ''' stamps F_MODI but leaves USUARIO unchanged, and a number with no row updates nothing.
    ''' </summary>
    Public Shared Sub UPDATE_ACTIVO(ByVal numero_local As Byte, ByVal activo As Boolean)

        Using cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

            cn.Open()

            Using cmd As New SqlClient.SqlCommand("
            UPDATE TABLA_LOCALES 
            SET 
            ACTIVO = @ACTIVO,
            F_MODI = @F_MODI 
            WHERE 
            NUMERO = @NUMERO_LOCAL", cn)

                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@ACTIVO", activo)
                cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd.ExecuteNonQuery()
            End Using

        End Using
    End Sub

    ''' <summary>
    ''' Writes all five connection values exactly as given and stamps F_MODI, leaving DESCRIPCION,
    ''' ACTIVO and USUARIO unchanged; the update joins trs.
    ''' </summary>
    Public Shared Sub UPDATE_DATOS_SQLSERVER(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal servidor_sqlserver As String, ByVal instancia_slqserver As String, ByVal nombre_base_datos_sqlserver As String, ByVal login_name_sqlserver As String, ByVal password_sqlserver As String)

        Using Cmd As New SqlCommand("
         UPDATE TABLA_LOCALES 
         SET 
         SERVIDOR_SQLSERVER = @SERVIDOR_SQLSERVER,  
         INSTANCIA_SQLSERVER = @INSTANCIA_SQLSERVER,
         NOMBRE_BASE_DATOS_SQLSERVER = @NOMBRE_BASE_DATOS_SQLSERVER, 
         LOGIN_NAME_SQLSERVER = @LOGIN_NAME_SQLSERVER, 
         PASSWORD_SQLSERVER = @PASSWORD_SQLSERVER, 
         F_MODI = @F_MODI 
         WHERE 
         NUMERO = @NUMERO", trs.Connection, trs)

            Cmd.Parameters.AddWithValue("@NUMERO", numero_local)
            Cmd.Parameters.AddWithValue("@SERVIDOR_SQLSERVER", servidor_sqlserver)
            Cmd.Parameters.AddWithValue("@INSTANCIA_SQLSERVER", instancia_slqserver)
            Cmd.Parameters.AddWithValue("@NOMBRE_BASE_DATOS_SQLSERVER", nombre_base_datos_sqlserver)
            Cmd.Parameters.AddWithValue("@LOGIN_NAME_SQLSERVER", login_name_sqlserver)
            Cmd.Parameters.AddWithValue("@PASSWORD_SQLSERVER", password_sqlserver)
            Cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub
#End Region
#Region "Delete"

    ''' <summary>
    ''' Runs in trs, so the delete commits or rolls back with the rest of that transaction.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero As Byte)

        ' Touches only TABLA_LOCALES; a number with no row deletes nothing and raises no error.
        Using Cmd As New SqlCommand("DELETE FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", trs.Connection, trs)
            Cmd.Parameters.AddWithValue("@NUMERO", numero)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

#End Region
#Region "Select"

    ''' <summary>
    ''' Runs on its own connection, outside any caller's transaction. With NUMERO as the primary
    ''' key, the count is 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero As Byte) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using Cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)
                Cmd.Parameters.AddWithValue("@NUMERO", numero)

                If Convert.ToInt32(Cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts every row, inactive ones and row 0 included, so a freshly created table holds 1 or 2
    ''' rows.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Integer

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_LOCALES", cn)
                Return CInt(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal numero As Byte) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using Cmd As New SqlCommand("SELECT DESCRIPCION FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)

                Cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim rd_tablas_locales As SqlDataReader

                ' A missing row returns an empty string. A NULL DESCRIPCION also becomes an empty
                ' string, because DBNull.ToString returns one, so callers cannot tell the two
                ' cases apart.
                rd_tablas_locales = Cmd.ExecuteReader

                If rd_tablas_locales.Read Then
                    Return rd_tablas_locales("descripcion").ToString
                Else
                    Return ""
                End If

            End Using
        End Using
    End Function

#Region "FECHA_ACTUALIZACION_TABLAS"

    ''' <summary>
    ''' Runs on its own connection and commits at once. It sets only FECHA_ACTUALIZACION_TABLAS,
    ''' leaving F_MODI and USUARIO as they were.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA_ACTUALIZACION_TABLAS(ByVal numero_local As Byte, ByVal fecha_actualizacion_tablas As DateTime)

        Using cn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As New SqlClient.SqlCommand("
            UPDATE TABLA_LOCALES 
            SET 
            FECHA_ACTUALIZACION_TABLAS = @FECHA_ACTUALIZACION_TABLAS 
            WHERE NUMERO = @NUMERO", cn)

                cmd.Parameters.AddWithValue("@NUMERO", numero_local)
                cmd.Parameters.AddWithValue("@FECHA_ACTUALIZACION_TABLAS", fecha_actualizacion_tablas)
                cmd.ExecuteNonQuery()
            End Using

        End Using

    End Sub

    Public Shared Function SELECT_FECHA_ACTUALIZACION_TABLAS(ByVal numero As Byte) As DateTime
        Dim fecha As DateTime

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using Cmd As New SqlCommand("SELECT FECHA_ACTUALIZACION_TABLAS FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)

                Cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim rd_tablas_locales As SqlDataReader

                rd_tablas_locales = Cmd.ExecuteReader


                ' Date.MinValue stands for both "no such local" and "never updated", so a caller
                ' comparing dates treats either case as older than any real update.
                If rd_tablas_locales.Read Then
                    If rd_tablas_locales("FECHA_ACTUALIZACION_TABLAS") IsNot DBNull.Value Then
                        fecha = Convert.ToDateTime(rd_tablas_locales("FECHA_ACTUALIZACION_TABLAS"))
                    Else
                        fecha = Date.MinValue
                    End If
                Else
                    fecha = Date.MinValue
                End If

                rd_tablas_locales.Close()
            End Using
        End Using

        Return fecha
    End Function

#End Region
#Region "ACTIVO"

    Public Shared Function SELECT_ACTIVO(ByVal numero As Byte) As Boolean

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT ACTIVO FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                ' CBool(Nothing) is False, so a number with no row reads as inactive.
                Return CBool(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

#End Region
#Region "DATOS_SQLSERVER"

    ''' <summary>
    ''' Expects the row to exist, because ExecuteScalar returns Nothing for a missing row and
    ''' calling ToString on Nothing throws. A NULL column comes back as an empty string.
    ''' </summary>
    Public Shared Function SELECT_SERVIDOR_SQLSERVER(ByVal numero As Byte) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT SERVIDOR_SQLSERVER FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return cmd.ExecuteScalar().ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same lookup and same missing-row behaviour as SELECT_SERVIDOR_SQLSERVER, for the instance
    ''' column.
    ''' </summary>
    Public Shared Function SELECT_INSTANCIA_SQLSERVER(ByVal numero As Byte) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT INSTANCIA_SQLSERVER FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same lookup and same missing-row behaviour as SELECT_SERVIDOR_SQLSERVER, for the
    ''' database-name column.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE_BASE_DATOS_SQLSERVER(ByVal numero As Byte) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT NOMBRE_BASE_DATOS_SQLSERVER FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same lookup and same missing-row behaviour as SELECT_SERVIDOR_SQLSERVER, for the login-name
    ''' column.
    ''' </summary>
    Public Shared Function SELECT_LOGIN_NAME_SQLSERVER(ByVal numero As Byte) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT LOGIN_NAME_SQLSERVER FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same lookup and same missing-row behaviour as SELECT_SERVIDOR_SQLSERVER; returns the stored
    ''' password as plain text, exactly as UPDATE_DATOS_SQLSERVER wrote it.
    ''' </summary>
    Public Shared Function SELECT_PASSWORD_SQLSERVER(ByVal numero As Byte) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT PASSWORD_SQLSERVER FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)
                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Return cmd.ExecuteScalar.ToString
            End Using
        End Using
    End Function

#End Region
#Region "FECHA_TRANSMITIO_MOVIMIENTOS"

    ''' <summary>
    ''' Joins trs, so the timestamp commits only if the caller's other work does. It changes no
    ''' other column, not even F_MODI.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA_TRANSMITIO_MOVIMIENTOS(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal fecha_transmitio_movimientos As DateTime)

        Using cmd As New SqlCommand("
         UPDATE TABLA_LOCALES 
         SET 
         FECHA_TRANSMITIO_MOVIMIENTOS = @FECHA_TRANSMITIO_MOVIMIENTOS 
         WHERE NUMERO = @NUMERO", trs.Connection, trs)

            cmd.Parameters.AddWithValue("@NUMERO", numero_local)
            cmd.Parameters.AddWithValue("@FECHA_TRANSMITIO_MOVIMIENTOS", fecha_transmitio_movimientos)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Reads by ordinal 0, the only selected column. A missing row and a NULL value both yield
    ''' Date.MinValue, the same convention as SELECT_FECHA_ACTUALIZACION_TABLAS.
    ''' </summary>
    Public Shared Function SELECT_FECHA_TRANSMITIO_MOVIMIENTOS(ByVal numero As Byte) As DateTime

        Using cn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT FECHA_TRANSMITIO_MOVIMIENTOS FROM TABLA_LOCALES WHERE NUMERO = @NUMERO", cn)

                cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim rd_tablas_locales As SqlClient.SqlDataReader

                rd_tablas_locales = cmd.ExecuteReader

                If rd_tablas_locales.Read Then
                    If rd_tablas_locales.Item(0) IsNot DBNull.Value Then
                        Return Convert.ToDateTime(rd_tablas_locales.Item(0))
                    Else
                        Return Date.MinValue
                    End If
                Else
                    Return Date.MinValue
                End If
            End Using
        End Using
    End Function

#End Region
#End Region

End Class
