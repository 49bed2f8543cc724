' Keeps queued credit-card coupon lines, keyed by company, local number and record. CREATE builds
' the table and its index, INSERT appends every row of a typed DataTable under one numero_local
' and registro, and DELETE removes every line of that pair. Each method runs on trs.Connection
' inside trs, so rollback on failure is left to the caller. INSERT never deletes first, so
' inserting twice for the same pair duplicates its lines unless DELETE runs between the two calls.
Imports System.Data.SqlClient
Imports TelvoRo.DataSetASIENTOS_TESORERIA

''' <summary>
''' Queue rows for credit-card coupons of pending treasury entries. All queries are filtered by
''' mDB.REGISTRO_CUIT.
''' </summary>
Public Class oCOLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        Dim sSQL As String
        Dim sSQL_INDEX As String

        sSQL = "CREATE TABLE COLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO " & _
                "(" & _
                "REGISTRO_CUIT INTEGER NOT NULL, " & _
                "NUMERO_LOCAL TINYINT NOT NULL, " & _
                "REGISTRO INTEGER NOT NULL, " & _
                "NOMBRE NVARCHAR(50), " & _
                "NUMERO_CUPON NVARCHAR(20), " & _
                "IMPORTE MONEY, " & _
                "RENGLON_IMPUTACION SMALLINT" & _
                ")"

        ' The index is not unique and the table has no primary key. Its three columns are the ones
        ' DELETE filters on.
        sSQL_INDEX = "CREATE INDEX IX_COLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO ON COLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)"

        ' The table must exist before the index. Both run in trs, so when the caller rolls back,
        ' the table is undone along with the index.
        Using cmdCREATE As SqlCommand = New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using

        Using cmdCREATE_INDEX As SqlCommand = New SqlCommand(sSQL_INDEX, trs.Connection, trs)
            cmdCREATE_INDEX.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, dtCOLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO As ASIENTOS_TESORERIA_TARJETAS_CREDITODataTable)

        ' An empty DataTable sends no command. Each row gets its own INSERT, all under the same
        ' numero_local and registro.
        For Each rowASIENTOS_TESORERIA_TARJETAS_CREDITO As ASIENTOS_TESORERIA_TARJETAS_CREDITORow In dtCOLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO.Rows

            Using cmdINSERT As SqlCommand = New SqlCommand("INSERT INTO COLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO " & _
                                                            "(REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, NOMBRE, NUMERO_CUPON, IMPORTE, RENGLON_IMPUTACION) " & _
                                                            "VALUES " & _
                                                            "(@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @NOMBRE, @NUMERO_CUPON, @IMPORTE, @RENGLON_IMPUTACION)", trs.Connection, trs)


                ' REGISTRO_CUIT is read from mDB when INSERT is called, not from the row. The Byte
                ' numero_local fits TINYINT's range of 0 to 255.
                cmdINSERT.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdINSERT.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmdINSERT.Parameters.AddWithValue("@REGISTRO", registro)
                cmdINSERT.Parameters.AddWithValue("@NOMBRE", rowASIENTOS_TESORERIA_TARJETAS_CREDITO.NOMBRE)
                cmdINSERT.Parameters.AddWithValue("@NUMERO_CUPON", rowASIENTOS_TESORERIA_TARJETAS_CREDITO.NUMERO_CUPON)
                cmdINSERT.Parameters.AddWithValue("@IMPORTE", rowASIENTOS_TESORERIA_TARJETAS_CREDITO.IMPORTE)
                cmdINSERT.Parameters.AddWithValue("@RENGLON_IMPUTACION", rowASIENTOS_TESORERIA_TARJETAS_CREDITO.RENGLON_IMPUTACION)
                cmdINSERT.ExecuteNonQuery()

            End Using
        Next
    End Sub

    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

        ' A pair with no queued lines deletes nothing and raises no error.
        Using cmdDELETE As SqlCommand = New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmdDELETE.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmdDELETE.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdDELETE.Parameters.AddWithValue("@REGISTRO", registro)
            cmdDELETE.ExecuteNonQuery()
        End Using

    End Sub

End Class
