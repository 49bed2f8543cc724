''' <summary>
''' Stores the IVA retentions recorded against an entry, one table row per TRetencionPracticadaIVA
''' value, all scoped by the REGISTRO_CUIT in scope. Rows are grouped by NUMERO_LOCAL and REGISTRO
''' with no primary key, so a registro can hold several retentions and DELETE removes them all
''' together. INSERT, DELETE and ULTIMO_NUMERO_CERTIFICADO run on the caller's transaction, while
''' EXISTE opens its own connection. Certificate numbers are read per CUIT and local, and the
''' largest stored number comes back as the last one.
''' </summary>
Public Class oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Creates the table and its index inside trs, so a rollback undoes both.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim s_sql As String

        ' No primary key, and only the three grouping columns are NOT NULL, so identical rows are
        ' accepted.
        s_sql = "CREATE TABLE ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA (REGISTRO_CUIT INTEGER NOT NULL" &
                ", NUMERO_LOCAL TINYINT NOT NULL" &
                ", REGISTRO INTEGER NOT NULL" &
                ", CODIGO_REGIMEN SMALLINT" &
                ", DESCRIPCION_REGIMEN NVARCHAR(50)" &
                ", NUMERO_CERTIFICADO INT" &
                ", IMPORTE_OPERACION MONEY" &
                ", IMPORTE_NETO MONEY" &
                ", IMPORTE_IVA MONEY" &
                ", PORCENTAJE_RETENIDO_21 MONEY" &
                ", PORCENTAJE_RETENIDO_105 MONEY" &
                ", PORCENTAJE_RETENIDO_27 MONEY" &
                ", PORCENTAJE_RETENIDO_05 MONEY" &
                ", PORCENTAJE_RETENIDO_025 MONEY" &
                ", IMPORTE MONEY" &
                ", RENGLON_IMPUTACION SMALLINT)"

        Using oRecord As New SqlClient.SqlCommand(s_sql, trs.Connection, trs)
            oRecord.ExecuteNonQuery()
        End Using

        ' Non-unique index on exactly the columns that EXISTE and DELETE filter by.
        Using oRecord As New SqlClient.SqlCommand("CREATE INDEX IX_ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA ON ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
            oRecord.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Writes one retention row for the registro from the fields of RetencionPracticadaIVA; the
    ''' certificate number is written as the constant 0 rather than taken from the arguments.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction _
                           , ByVal numero_local As Byte _
                           , ByVal registro As Integer _
                           , ByVal comprobante_numero1 As Integer _
                           , ByVal RetencionPracticadaIVA As mTiposGeneral.TRetencionPracticadaIVA)

        ' The column list names 27 before 105, while the parameters are added 105 before 27;
        ' SqlClient binds by parameter name, so the order of the AddWithValue calls does not
        ' matter.
        Using oRecord As New SqlClient.SqlCommand("INSERT INTO ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, CODIGO_REGIMEN, DESCRIPCION_REGIMEN, NUMERO_CERTIFICADO, IMPORTE_OPERACION, IMPORTE_NETO, IMPORTE_IVA, PORCENTAJE_RETENIDO_21, PORCENTAJE_RETENIDO_27, PORCENTAJE_RETENIDO_105, PORCENTAJE_RETENIDO_05, PORCENTAJE_RETENIDO_025, IMPORTE, RENGLON_IMPUTACION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @CODIGO_REGIMEN, @DESCRIPCION_REGIMEN, @NUMERO_CERTIFICADO, @IMPORTE_OPERACION, @IMPORTE_NETO, @IMPORTE_IVA, @PORCENTAJE_RETENIDO_21, @PORCENTAJE_RETENIDO_27, @PORCENTAJE_RETENIDO_105, @PORCENTAJE_RETENIDO_05, @PORCENTAJE_RETENIDO_025, @IMPORTE, @RENGLON_IMPUTACION)", trs.Connection, trs)
            oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oRecord.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            oRecord.Parameters.AddWithValue("@REGISTRO", registro)
            oRecord.Parameters.AddWithValue("@CODIGO_REGIMEN", RetencionPracticadaIVA.codigo_regimen)
            oRecord.Parameters.AddWithValue("@DESCRIPCION_REGIMEN", RetencionPracticadaIVA.descripcion_regimen)
            oRecord.Parameters.AddWithValue("@IMPORTE_OPERACION", RetencionPracticadaIVA.importe_operacion)
            oRecord.Parameters.AddWithValue("@NUMERO_CERTIFICADO", 0)
            oRecord.Parameters.AddWithValue("@IMPORTE_NETO", RetencionPracticadaIVA.importe_neto)
            oRecord.Parameters.AddWithValue("@IMPORTE_IVA", RetencionPracticadaIVA.importe_iva)
            oRecord.Parameters.AddWithValue("@PORCENTAJE_RETENIDO_21", RetencionPracticadaIVA.porcentaje_retenido_21)
            oRecord.Parameters.AddWithValue("@PORCENTAJE_RETENIDO_105", RetencionPracticadaIVA.porcentaje_retenido_105)
            oRecord.Parameters.AddWithValue("@PORCENTAJE_RETENIDO_27", RetencionPracticadaIVA.porcentaje_retenido_27)
            oRecord.Parameters.AddWithValue("@PORCENTAJE_RETENIDO_05", RetencionPracticadaIVA.porcentaje_retenido_05)
            oRecord.Parameters.AddWithValue("@PORCENTAJE_RETENIDO_025", RetencionPracticadaIVA.porcentaje_retenido_025)
            ' The IMPORTE column receives importe_retenido, not any other amount of the structure.
            oRecord.Parameters.AddWithValue("@IMPORTE", RetencionPracticadaIVA.importe_retenido)
            oRecord.Parameters.AddWithValue("@RENGLON_IMPUTACION", RetencionPracticadaIVA.renglon_imputacion)
            oRecord.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' True when the registro has at least one retention row for this CUIT and local; the result is
    ''' kept in returnEXISTE and returned after both Using blocks close.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_local As Byte _
                                , ByVal registro As Integer) As Boolean

        Dim returnEXISTE As Boolean = False

        Using oConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConnection.Open()

            Using oRecord As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA" &
                                        " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                                        " AND NUMERO_LOCAL = @NUMERO_LOCAL" &
                                        " AND REGISTRO = @REGISTRO", oConnection)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                oRecord.Parameters.AddWithValue("@REGISTRO", registro)
                If CLng(oRecord.ExecuteScalar) > 0 Then
                    returnEXISTE = True
                Else
                    returnEXISTE = False
                End If
            End Using

        End Using

        Return returnEXISTE

    End Function

    ''' <summary>
    ''' Removes every retention row of the registro at once; no matching rows is not an error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction _
                           , ByVal numero_local As Byte _
                           , ByVal registro As Integer)

        Using oRecord As New SqlClient.SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA" &
                " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                " AND NUMERO_LOCAL = @NUMERO_LOCAL" &
                " AND REGISTRO = @REGISTRO", trs.Connection, trs)
            oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oRecord.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            oRecord.Parameters.AddWithValue("@REGISTRO", registro)
            oRecord.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Highest certificate number stored for this CUIT and local, or 0 when the local has none yet.
    ''' It runs inside trs, so it also sees rows the same transaction has written.
    ''' </summary>
    Public Shared Function ULTIMO_NUMERO_CERTIFICADO(ByVal trs As SqlClient.SqlTransaction) As Integer

        Using oRecord As New SqlClient.SqlCommand("SELECT ISNULL(MAX(NUMERO_CERTIFICADO), 0) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IVA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
            oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            ' The local comes from P_NUMERO_LOCAL rather than from an argument, so every call
            ' reads that one local unless that value changes.
            oRecord.Parameters.AddWithValue("@NUMERO_LOCAL", P_NUMERO_LOCAL)
            Return CInt(oRecord.ExecuteScalar)
        End Using

    End Function

End Class
