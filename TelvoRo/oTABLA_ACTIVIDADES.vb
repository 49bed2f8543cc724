''' <summary>
''' Stores and reads activity rows in TABLA_ACTIVIDADES, each keyed by the shared mDB.REGISTRO_CUIT
''' value plus a code, with two IIBB percentages, external codes and a sales imputation account.
''' CREATE, INSERT and UPDATE run on a transaction the caller owns, so the caller decides when the
''' work is committed or rolled back. DELETE and every reader open their own connection from
''' mDB.CADENA_CONEXION_SQLSERVER, so they cannot see uncommitted rows from such a transaction.
''' Every statement except CREATE stamps or filters on mDB.REGISTRO_CUIT, so that value must be set
''' before any call. Codes of other registros are never visible.
''' </summary>
Public Class oTABLA_ACTIVIDADES

    ''' <summary>
    ''' Base query for listings that shows each activity with its sales account. The LEFT JOIN keeps
    ''' activities whose CODIGO_IMPUTACION_VENTAS matches no account, and DESCRIPCION_CUENTA is then
    ''' NULL. The join also requires the same REGISTRO_CUIT, so an account code belonging to another
    ''' registro never attaches. The alias is needed because SELECT * already returns a DESCRIPCION
    ''' column from both tables.
    ''' </summary>
    Public Shared SQL As String = "SELECT *,
                                 TABLA_CUENTAS_CONTABLES.DESCRIPCION AS DESCRIPCION_CUENTA
                                 FROM TABLA_ACTIVIDADES
                                 LEFT JOIN TABLA_CUENTAS_CONTABLES ON 
                                 TABLA_CUENTAS_CONTABLES.REGISTRO_CUIT = TABLA_ACTIVIDADES.REGISTRO_CUIT AND 
                                 TABLA_CUENTAS_CONTABLES.CODIGO = TABLA_ACTIVIDADES.CODIGO_IMPUTACION_VENTAS"

    ''' <summary>
    ''' Runs the DDL on the caller's transaction, so the table only persists if that transaction
    ''' commits. The composite primary key lets the same CODIGO appear once per REGISTRO_CUIT. Both
    ''' percentages are stored as REAL, while the other methods pass and return them as Decimal.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim SQL As String = "CREATE TABLE TABLA_ACTIVIDADES (
                           REGISTRO_CUIT INT, 
                           CODIGO NVARCHAR(10) NOT NULL, 
                           DESCRIPCION NVARCHAR(255), 
                           PORCENTAJE_IIBB_INSCRIPTO REAL, 
                           PORCENTAJE_IIBB_CF REAL, 
                           CODIGO_AFIP NVARCHAR(20), 
                           CODIGO_DGR NVARCHAR(20),
                           CODIGO_IMPUTACION_VENTAS NVARCHAR(14), 
                           F_ALTA DATETIME, 
                           F_MODI DateTime,
                           CONSTRAINT PK_TABLA_ACTIVIDADES PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        Using command As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            command.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Adds a row for the current registro. F_ALTA is stamped here and F_MODI is left NULL until
    ''' UPDATE runs. Inserting a CODIGO that already exists for this registro breaks the primary
    ''' key, and ExecuteNonQuery throws. Rolling back is then left to the owner of trs.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal descripcion As String, ByVal porcentaje_iibb_inscripto As Decimal,
                        ByVal porcentaje_iibb_cf As Decimal, ByVal codigo_afip As String, ByVal codigo_dgr As String, ByVal codigo_imputacion_ventas As String)

        Using command As New SqlClient.SqlCommand("INSERT INTO TABLA_ACTIVIDADES (
         REGISTRO_CUIT,
         CODIGO, 
         DESCRIPCION, 
         PORCENTAJE_IIBB_INSCRIPTO, 
         PORCENTAJE_IIBB_CF, 
         CODIGO_AFIP, 
         CODIGO_DGR, 
         CODIGO_IMPUTACION_VENTAS, 
         F_ALTA) VALUES (
         @REGISTRO_CUIT, 
         @CODIGO, 
         @DESCRIPCION, 
         @PORCENTAJE_IIBB_INSCRIPTO, 
         @PORCENTAJE_IIBB_CF, 
         @CODIGO_AFIP, 
         @CODIGO_DGR, 
         @CODIGO_IMPUTACION_VENTAS,
         @F_ALTA)", trs.Connection, trs)

            command.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            command.Parameters.AddWithValue("@CODIGO", codigo)
            command.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            command.Parameters.AddWithValue("@PORCENTAJE_IIBB_INSCRIPTO", porcentaje_iibb_inscripto)
            command.Parameters.AddWithValue("@PORCENTAJE_IIBB_CF", porcentaje_iibb_cf)
            command.Parameters.AddWithValue("@CODIGO_AFIP", codigo_afip)
            command.Parameters.AddWithValue("@CODIGO_DGR", codigo_dgr)
            command.Parameters.AddWithValue("@CODIGO_IMPUTACION_VENTAS", codigo_imputacion_ventas)
            ' Uses the local machine clock, not a database time.
            command.Parameters.AddWithValue("@F_ALTA", Date.Now)

            command.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Overwrites every non-key column except F_ALTA and stamps F_MODI. If no row matches the
    ''' registro and code, zero rows are affected. That count is ignored, so the call ends silently
    ''' with nothing written.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal descripcion As String, ByVal porcentaje_iibb_inscripto As Decimal,
                        ByVal porcentaje_iibb_cf As Decimal, ByVal codigo_afip As String, ByVal codigo_dgr As String, ByVal codigo_imputacion_ventas As String)

        Using command As New SqlClient.SqlCommand("UPDATE 
                                   TABLA_ACTIVIDADES 
                                   SET DESCRIPCION = @DESCRIPCION, 
                                   PORCENTAJE_IIBB_INSCRIPTO = @PORCENTAJE_IIBB_INSCRIPTO, 
                                   PORCENTAJE_IIBB_CF = @PORCENTAJE_IIBB_CF, 
                                   CODIGO_AFIP = @CODIGO_AFIP, 
                                   CODIGO_DGR = @CODIGO_DGR, 
                                   CODIGO_IMPUTACION_VENTAS = @CODIGO_IMPUTACION_VENTAS, 
                                   F_MODI = @F_MODI 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   CODIGO = @CODIGO", trs.Connection, trs)

            command.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            command.Parameters.AddWithValue("@CODIGO", codigo)
            command.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            command.Parameters.AddWithValue("@PORCENTAJE_IIBB_INSCRIPTO", porcentaje_iibb_inscripto)
            command.Parameters.AddWithValue("@PORCENTAJE_IIBB_CF", porcentaje_iibb_cf)
            command.Parameters.AddWithValue("@CODIGO_AFIP", codigo_afip)
            command.Parameters.AddWithValue("@CODIGO_DGR", codigo_dgr)
            command.Parameters.AddWithValue("@CODIGO_IMPUTACION_VENTAS", codigo_imputacion_ventas)
            command.Parameters.AddWithValue("@F_MODI", Date.Now)

            command.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Uses its own connection and transaction, so it cannot take part in a caller's transaction. A
    ''' code that does not exist affects zero rows and still commits. If the DELETE throws, Commit
    ''' is never reached.
    ''' </summary>
    Public Shared Sub DELETE(ByVal codigo As String)

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            cn.Open()
            Dim trs = cn.BeginTransaction

            Using comando0 As New SqlClient.SqlCommand("DELETE FROM TABLA_ACTIVIDADES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                comando0.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                comando0.Parameters.AddWithValue("@CODIGO", codigo)
                comando0.ExecuteNonQuery()
            End Using

            trs.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Because of the primary key, the COUNT is 0 or 1 for a given registro and code. Any value
    ''' above 0 is reported as True.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As String) As Boolean

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())

            cn.Open()

            Using comando0 As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ACTIVIDADES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                comando0.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                comando0.Parameters.AddWithValue("@CODIGO", codigo)

                If CInt(comando0.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns an empty string when no row matches. A NULL DESCRIPCION also becomes an empty
    ''' string, because DBNull converts to an empty string. Callers therefore cannot tell the two
    ''' cases apart.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As String) As String

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())

            cn.Open()
            Using comando0 As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TABLA_ACTIVIDADES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                comando0.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                comando0.Parameters.AddWithValue("@CODIGO", codigo)

                Dim reader = comando0.ExecuteReader()

                If reader.Read Then
                    SELECT_DESCRIPCION = reader(0).ToString
                Else
                    SELECT_DESCRIPCION = ""
                End If

                reader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Unlike SELECT_DESCRIPCION, this reads the value with ExecuteScalar. A NULL
    ''' CODIGO_IMPUTACION_VENTAS arrives as DBNull and is returned as an empty string.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_IMPUTACION_VENTAS(ByVal codigo As String) As String

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())

            cn.Open()

            Using comando0 As New SqlClient.SqlCommand("SELECT CODIGO_IMPUTACION_VENTAS FROM TABLA_ACTIVIDADES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                comando0.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                comando0.Parameters.AddWithValue("@CODIGO", codigo)

                SELECT_CODIGO_IMPUTACION_VENTAS = comando0.ExecuteScalar.ToString
            End Using
        End Using

    End Function

    ''' <summary>
    ''' COUNT(*) always yields a number, so an empty table returns 0. The Object from ExecuteScalar
    ''' is converted to Integer on assignment.
    ''' </summary>
    Public Shared Function SELECT_COUNT() As Integer

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())

            cn.Open()
            Using comando0 As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ACTIVIDADES WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
                ' Passed as a string. SQL Server converts it for the comparison with the INT
                ' column.
                comando0.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))

                SELECT_COUNT = comando0.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reads the registered-taxpayer percentage for one code. The REAL value comes back as Single
    ''' and is widened to Decimal on assignment; for example, a stored 3.5 returns 3.5D.
    ''' </summary>
    Public Shared Function SELECT_PORCENTAJE_INSCRIPTO(ByVal codigo As String) As Decimal

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())

            cn.Open()

            Using comando0 As New SqlClient.SqlCommand("SELECT PORCENTAJE_IIBB_INSCRIPTO FROM TABLA_ACTIVIDADES WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                                                       " AND CODIGO = @CODIGO", cn)
                comando0.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))
                ' A Nothing code is sent as an empty string so the parameter always carries a
                ' value.
                comando0.Parameters.AddWithValue("@CODIGO", If(codigo, ""))

                Dim reader = comando0.ExecuteReader()
                reader.Read()

                SELECT_PORCENTAJE_INSCRIPTO = reader(0)

                reader.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same pattern as SELECT_PORCENTAJE_INSCRIPTO, but reads the final-consumer percentage column
    ''' instead.
    ''' </summary>
    Public Shared Function SELECT_PORCENTAJE_CF(ByVal codigo As String) As Decimal

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())

            cn.Open()

            Using comando0 As New SqlClient.SqlCommand("SELECT PORCENTAJE_IIBB_CF FROM TABLA_ACTIVIDADES WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                                                       " AND CODIGO = @CODIGO", cn)
                comando0.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))
                comando0.Parameters.AddWithValue("@CODIGO", If(codigo, ""))

                Dim reader = comando0.ExecuteReader()
                reader.Read()

                SELECT_PORCENTAJE_CF = reader(0)

                reader.Close()
            End Using
        End Using

    End Function

End Class
