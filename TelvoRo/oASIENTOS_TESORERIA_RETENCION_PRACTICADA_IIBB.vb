' Stores the provincial gross-income (IIBB) retentions made in a treasury entry and numbers their
' certificates. INSERT and DELETE run on the caller's SqlTransaction. INSERT hands out the next
' certificate number per REGISTRO_CUIT, NUMERO_LOCAL and jurisdiction while holding locks, so
' concurrent entries cannot draw the same number before commit. EXISTE, SELECT_COUNT and
' SELECT_ULTIMO_NUMERO_CERTIFICADO each open their own connection for read-only counts or maxima.
Imports System.Data.SqlClient

Public Class oASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB

    ''' <summary>
    ''' Read query that adds the province name. The LEFT JOIN keeps retentions whose
    ''' CODIGO_JURISDICCION matches no row in TIPOS_PROVINCIA, giving them a null NOMBRE_PROVINCIA.
    ''' </summary>
    Public Shared SQL As String = "SELECT 
                                  ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.*,
                                  TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA
                                  FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB 
                                  LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_JURISDICCION"

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' The primary key is only REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO, so the table holds one
        ' retention row per entry.
        Dim cmdTXT As String = "CREATE TABLE ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB (
           REGISTRO_CUIT INT NOT NULL, 
           NUMERO_LOCAL TINYINT NOT NULL, 
           REGISTRO INT NOT NULL, 
           CODIGO_JURISDICCION SMALLINT, 
           PORCENTAJE REAL, 
           IMPORTE_NETO MONEY, 
           IMPORTE_RETENIDO MONEY, 
           NUMERO_CERTIFICADO INT, 
           DESCRIPCION NVARCHAR(50), 
           CODIGO_REGIMEN NVARCHAR(10), 
           RENGLON_IMPUTACION SMALLINT,
           CONSTRAINT PK_ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"
        Using cmd As New SqlCommand(cmdTXT, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts every retention row of the data set's table under the entry given by numero_local
    ''' and registro. It first settles each row's certificate number.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA)
        Dim numero_certificado As Integer
        For Each r As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB
            ' A stored certificate number of 0 means none has been assigned yet, so one is
            ' generated. Any other value is kept as given.
            If r.NUMERO_CERTIFICADO = 0 Then
                If r.CODIGO_JURISDICCION <> Short.MinValue Then
                    ' UPDLOCK with HOLDLOCK keeps the range read by MAX locked until the
                    ' transaction ends, so a concurrent INSERT for the same local and jurisdiction
                    ' waits instead of computing the same number. For example, a maximum of 41
                    ' yields 42, and no rows at all yields ISNULL 0 + 1 = 1. A second row with the
                    ' same jurisdiction in this same call sees the first insert through the shared
                    ' transaction and gets 43. Because the number comes from MAX, deleting the
                    ' highest certificate lets its number be issued again.
                    Using cmd As New SqlCommand("SELECT ISNULL(MAX(NUMERO_CERTIFICADO), 0) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND CODIGO_JURISDICCION = @CODIGO_JURISDICCION", trs.Connection, trs)
                        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                        cmd.Parameters.AddWithValue("@CODIGO_JURISDICCION", r.CODIGO_JURISDICCION)
                        numero_certificado = CInt(cmd.ExecuteScalar) + 1
                    End Using
                Else
                    ' When CODIGO_JURISDICCION equals Short.MinValue, no lookup runs and
                    ' Integer.MinValue is written as the certificate number.
                    numero_certificado = Integer.MinValue
                End If
            Else
                numero_certificado = r.NUMERO_CERTIFICADO
            End If
            Using cmd As New SqlCommand("INSERT INTO 
                                      ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB (
                                      REGISTRO_CUIT, 
                                      NUMERO_LOCAL, 
                                      REGISTRO, 
                                      CODIGO_JURISDICCION, 
                                      PORCENTAJE, 
                                      IMPORTE_NETO, 
                                      IMPORTE_RETENIDO, 
                                      NUMERO_CERTIFICADO, 
                                      DESCRIPCION,
                                      CODIGO_REGIMEN,
                                      RENGLON_IMPUTACION) VALUES (
                                      @REGISTRO_CUIT, 
                                      @NUMERO_LOCAL, 
                                      @REGISTRO, 
                                      @CODIGO_JURISDICCION, 
                                      @PORCENTAJE, 
                                      @IMPORTE_NETO, 
                                      @IMPORTE_RETENIDO, 
                                      @NUMERO_CERTIFICADO, 
                                      @DESCRIPCION,
                                      @CODIGO_REGIMEN,
                                      @RENGLON_IMPUTACION)", trs.Connection, trs)
                With cmd.Parameters
                    .AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    .AddWithValue("@NUMERO_LOCAL", numero_local)
                    .AddWithValue("@REGISTRO", registro)
                    .AddWithValue("@CODIGO_JURISDICCION", r.CODIGO_JURISDICCION)
                    .AddWithValue("@PORCENTAJE", r.PORCENTAJE)
                    .AddWithValue("@IMPORTE_NETO", r.IMPORTE_NETO)
                    .AddWithValue("@IMPORTE_RETENIDO", r.IMPORTE_RETENIDO)
                    ' The computed number is stored, not the row's original value. The typed row
                    ' itself keeps its 0.
                    .AddWithValue("@NUMERO_CERTIFICADO", numero_certificado)
                    .AddWithValue("@DESCRIPCION", r.DESCRIPCION)
                    .AddWithValue("@CODIGO_REGIMEN", r.CODIGO_REGIMEN)
                    .AddWithValue("@RENGLON_IMPUTACION", r.RENGLON_IMPUTACION)
                End With
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Deletes the entry's retention row without renumbering any other certificate.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New SqlCommand("DELETE FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Tells whether the entry already has a retention row. The count is converted with CLng, and
    ''' any value above zero gives True.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean
        Dim returnValue As Boolean = False
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    returnValue = True
                Else
                    returnValue = False
                End If
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Counts retentions using this regime code for the current REGISTRO_CUIT across all locals and
    ''' jurisdictions. The scalar count is returned converted to Integer.
    ''' </summary>
    Public Shared Function SELECT_COUNT(ByVal codigo_regimen As String) As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_REGIMEN = @CODIGO_REGIMEN", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO_REGIMEN", codigo_regimen)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the highest certificate number issued for the jurisdiction at the local in
    ''' mDB.P_NUMERO_LOCAL, or 0 when there is none. Unlike INSERT it takes no locks and runs
    ''' outside any transaction, so it only reports the value at the moment of reading. INSERT's
    ''' next number would be this value plus one.
    ''' </summary>
    Public Shared Function SELECT_ULTIMO_NUMERO_CERTIFICADO(ByVal codigo_jurisdiccion As Short) As Integer
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT ISNULL(MAX(NUMERO_CERTIFICADO), 0) FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND CODIGO_JURISDICCION = @CODIGO_JURISDICCION", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
                cmd.Parameters.AddWithValue("@CODIGO_JURISDICCION", codigo_jurisdiccion)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

End Class
