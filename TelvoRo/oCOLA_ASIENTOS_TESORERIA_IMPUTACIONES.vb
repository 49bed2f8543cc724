' Keeps a SQL Server table of debit and credit lines for treasury entries: one row per RENGLON of
' an entry identified by NUMERO_LOCAL and REGISTRO under mDB.REGISTRO_CUIT. CREATE builds the
' table and an account index once. INSERT and DELETE both run on the caller's transaction, so
' deleting an entry's lines and writing them again commits or rolls back as one unit.
Imports System.Data.SqlClient
Imports TelvoRo.DataSetASIENTOS_TESORERIA

Public Class oCOLA_ASIENTOS_TESORERIA_IMPUTACIONES

    ''' <summary>
    ''' The primary key ends in RENGLON, so each line number must be set and unique within one
    ''' entry. The same RENGLON may repeat across different entries.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        Dim sSQL As String
        Dim sSQL_INDEX As String

        sSQL = "CREATE TABLE COLA_ASIENTOS_TESORERIA_IMPUTACIONES " & _
                "(" & _
                "REGISTRO_CUIT INTEGER NOT NULL, " & _
                "NUMERO_LOCAL TINYINT NOT NULL, " & _
                "REGISTRO INTEGER NOT NULL, " & _
                "RENGLON SMALLINT, " & _
                "TIPO_MEDIO_PAGO TINYINT, " & _
                "CODIGO_CUENTA SMALLINT, " & _
                "DESCRIPCION_CUENTA NVARCHAR(60), " & _
                "CODIGO_MEDIO_PAGO SMALLINT, " & _
                "DESCRIPCION_MEDIO_PAGO NVARCHAR(50), " & _
                "ESTADO_CONCILIACION TINYINT, " & _
                "DETALLE NVARCHAR(160), " & _
                "IMPORTE_DEBE MONEY, " & _
                "IMPORTE_HABER MONEY, " & _
                "TIPO_MONEDA TINYINT, " & _
                "TIPO_CAMBIO MONEY, " & _
                "CONSTRAINT PK_COLA_ASIENTOS_TESORERIA_IMPUTACIONES PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON)" & _
                ")"


        ' A secondary index by account within a CUIT. DELETE does not need it, because its filter
        ' is the leading part of the primary key.
        sSQL_INDEX = "CREATE INDEX COLA_ASIENTOS_TESORERIA_IMPUTACIONES_REGISTRO_CUIT_CODIGO_CUENTA ON COLA_ASIENTOS_TESORERIA_IMPUTACIONES (REGISTRO_CUIT, CODIGO_CUENTA)"

        Using cmdCREATE As SqlCommand = New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using

        Using cmdCREATE_INDEX As SqlCommand = New SqlCommand(sSQL_INDEX, trs.Connection, trs)
            cmdCREATE_INDEX.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Inserts each row of the table as a line of entry (numero_local, registro). The entry key and
    ''' CUIT come from the parameters and mDB, not from the rows. A row repeating a RENGLON already
    ''' stored for that entry fails on the primary key. Lines inserted earlier in the loop stay in
    ''' the transaction for the caller to roll back.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, dtCOLA_ASIENTOS_TESORERIA_IMPUTACIONES As ASIENTOS_TESORERIA_IMPUTACIONESDataTable)

        For Each rowASIENTOS_TESORERIA_IMPUTACIONES As ASIENTOS_TESORERIA_IMPUTACIONESRow In dtCOLA_ASIENTOS_TESORERIA_IMPUTACIONES

            Dim sSQL As String

            sSQL = "INSERT INTO COLA_ASIENTOS_TESORERIA_IMPUTACIONES " & _
                                                            "(REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, CODIGO_CUENTA, DESCRIPCION_CUENTA, TIPO_MEDIO_PAGO, CODIGO_MEDIO_PAGO, DESCRIPCION_MEDIO_PAGO, ESTADO_CONCILIACION, DETALLE, IMPORTE_DEBE, IMPORTE_HABER, TIPO_MONEDA, TIPO_CAMBIO) " & _
                                                            "VALUES " & _
                                                            "(@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @CODIGO_CUENTA, @DESCRIPCION_CUENTA, @TIPO_MEDIO_PAGO, @CODIGO_MEDIO_PAGO, @DESCRIPCION_MEDIO_PAGO, @ESTADO_CONCILIACION, @DETALLE, @IMPORTE_DEBE, @IMPORTE_HABER, @TIPO_MONEDA, @TIPO_CAMBIO)"

            Using cmdINSERT As SqlCommand = New SqlCommand(sSQL, trs.Connection, trs)
                cmdINSERT.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdINSERT.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmdINSERT.Parameters.AddWithValue("@REGISTRO", registro)
                cmdINSERT.Parameters.AddWithValue("@RENGLON", rowASIENTOS_TESORERIA_IMPUTACIONES.RENGLON)
                cmdINSERT.Parameters.AddWithValue("@CODIGO_CUENTA", rowASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTA)
                cmdINSERT.Parameters.AddWithValue("@DESCRIPCION_CUENTA", rowASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_CUENTA)
                cmdINSERT.Parameters.AddWithValue("@TIPO_MEDIO_PAGO", rowASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGO)
                ' Only CODIGO_MEDIO_PAGO is checked for null here. A missing payment method code
                ' is stored as NULL.
                If Not rowASIENTOS_TESORERIA_IMPUTACIONES.IsCODIGO_MEDIO_PAGONull Then
                    cmdINSERT.Parameters.AddWithValue("@CODIGO_MEDIO_PAGO", rowASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_MEDIO_PAGO)
                Else
                    cmdINSERT.Parameters.AddWithValue("@CODIGO_MEDIO_PAGO", DBNull.Value)
                End If
                cmdINSERT.Parameters.AddWithValue("@DESCRIPCION_MEDIO_PAGO", rowASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_MEDIO_PAGO)
                cmdINSERT.Parameters.AddWithValue("@ESTADO_CONCILIACION", rowASIENTOS_TESORERIA_IMPUTACIONES.ESTADO_CONCILIACION)
                cmdINSERT.Parameters.AddWithValue("@DETALLE", rowASIENTOS_TESORERIA_IMPUTACIONES.DETALLE)
                cmdINSERT.Parameters.AddWithValue("@IMPORTE_DEBE", rowASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_DEBE)
                cmdINSERT.Parameters.AddWithValue("@IMPORTE_HABER", rowASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_HABER)
                cmdINSERT.Parameters.AddWithValue("@TIPO_MONEDA", rowASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MONEDA)
                cmdINSERT.Parameters.AddWithValue("@TIPO_CAMBIO", rowASIENTOS_TESORERIA_IMPUTACIONES.TIPO_CAMBIO)
                cmdINSERT.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Removes all lines of one entry for the current CUIT; an entry with no lines deletes nothing
    ''' and raises no error. Running it before INSERT in the same transaction clears the existing
    ''' RENGLON values, so inserting them again does not collide with the primary key.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

        Using cmdDELETE As SqlCommand = New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmdDELETE.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmdDELETE.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdDELETE.Parameters.AddWithValue("@REGISTRO", registro)
            cmdDELETE.ExecuteNonQuery()
        End Using

    End Sub

End Class
