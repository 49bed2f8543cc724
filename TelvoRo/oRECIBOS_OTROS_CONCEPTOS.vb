' Saves and removes the free-text concept lines of a receipt, all filtered on the REGISTRO_CUIT
' value in scope and run on the caller's transaction. Unlike the invoice and imputation lines,
' nothing in this class carries these amounts into other tables.
Option Explicit On
Option Strict On
Public Class oRECIBOS_OTROS_CONCEPTOS

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        ' There is no primary key, so repeated RENGLON values are allowed. The index on
        ' (REGISTRO_CUIT, REGISTRO) backs the per-receipt delete.
        Dim sql As String = "CREATE TABLE RECIBOS_OTROS_CONCEPTOS (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO INTEGER NOT NULL, RENGLON SMALLINT, IMPORTE MONEY, DETALLE NVARCHAR(255))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_RECIBOS_OTROS_CONCEPTOS_REGISTRO_CUIT_REGISTRO ON RECIBOS_OTROS_CONCEPTOS (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Writes one row per dataset line; because the INSERT names its columns, their order need not
    ''' match the table's.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal dsRECIBOS As DataSetVENTAS_RECIBOS)
        For Each r As DataSetVENTAS_RECIBOS.RECIBOS_OTROS_CONCEPTOSRow In dsRECIBOS.RECIBOS_OTROS_CONCEPTOS
            Using cmd As New SqlClient.SqlCommand("INSERT INTO RECIBOS_OTROS_CONCEPTOS (REGISTRO_CUIT, REGISTRO, RENGLON, DETALLE, IMPORTE) VALUES (@REGISTRO_CUIT, @REGISTRO, @RENGLON, @DETALLE, @IMPORTE)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", r.RENGLON)
                cmd.Parameters.AddWithValue("@DETALLE", r.DETALLE)
                cmd.Parameters.AddWithValue("@IMPORTE", r.IMPORTE)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Removes every concept line of the receipt. Nothing needs reverting first, because these
    ''' lines change no other table.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM RECIBOS_OTROS_CONCEPTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
