' Creates and seeds TIPOS_PERSONA within the caller's transaction: CREATE adds the table and calls
' INICIALIZA, which clears it and inserts the two person kinds with keys 1 and 2.
Imports System.Data.SqlClient
Public Class oTIPOS_PERSONA

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = ""
        sSQL = "CREATE TABLE TIPOS_PERSONA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(40), CONSTRAINT PK_TIPOS_PERSONA PRIMARY KEY (TIPO))"
        Using cmdCREATE As New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    ''' <summary>
    ''' tipo is a plain Byte rather than an enum, so any value from 0 to 255 is accepted, but it
    ''' must not already be in the table.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String)
        Using cmd As New SqlCommand("INSERT INTO TIPOS_PERSONA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        Using cmd As New SqlCommand("DELETE FROM TIPOS_PERSONA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, 1, "FISICA")
        INSERT(trs, 2, "JURIDICA")
    End Sub
End Class
