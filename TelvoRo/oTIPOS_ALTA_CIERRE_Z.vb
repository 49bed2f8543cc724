' Creates and seeds a two-row lookup table that pairs each TiposAltaCierreZ value with a short
' label, and reads a label back by type. CREATE and INICIALIZA work on the caller's transaction,
' so the table and its seed rows commit or roll back together. SELECT_DESCRIPCION opens its own
' connection, outside that transaction.
Imports System.Data.SqlClient
Public Class oTIPOS_ALTA_CIERRE_Z

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = "CREATE TABLE TIPOS_ALTA_CIERRE_Z " & _
                            "(TIPO TINYINT NOT NULL, " & _
                             "DESCRIPCION NVARCHAR(15), " & _
                             "CONSTRAINT PK_TIPOS_ALTA_CIERRE_Z " & _
                                "PRIMARY KEY (TIPO))"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding in the same transaction as the DDL means the table is never committed empty.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                             ByVal tipo As mTiposGeneral.TiposAltaCierreZ, _
                             ByVal descripcion As String)
        Using cmd As New SqlCommand("INSERT INTO TIPOS_ALTA_CIERRE_Z " & _
                                    "(TIPO, DESCRIPCION) " & _
                                    "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            ' The enum is sent as its underlying integer and must fit TINYINT, 0 to 255.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposAltaCierreZ) As String
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT DESCRIPCION FROM TIPOS_ALTA_CIERRE_Z WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                ' If the type has no row, Read returns False and reading column 0 raises.
                dr.Read()
                SELECT_DESCRIPCION = dr(0).ToString
                dr.Close()
            End Using
        End Using
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        ' Deleting first lets INICIALIZA run again on a populated table without primary-key
        ' collisions on TIPO.
        Using cmd As New SqlCommand("DELETE FROM TIPOS_ALTA_CIERRE_Z", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, mTiposGeneral.TiposAltaCierreZ.Automatico, "AUTOMATICO")
        INSERT(trs, mTiposGeneral.TiposAltaCierreZ.Manual, "MANUAL")
    End Sub

End Class
