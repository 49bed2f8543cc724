' Defines, seeds and queries the lookup of accounting-imputation types for ORDENES_PAGO, one row
' per TiposImputacionContableOrdenesPagoENUM value, each with a label and a longer comment. CREATE
' builds the table on the caller's transaction and then calls INICIALIZA, which wipes the table
' and writes the three known rows through INSERT. SELECT_DESCRIPCION runs on a separate connection
' and returns one label per call.
Imports System.Data.SqlClient
Public Class oTIPOS_IMPUTACION_CONTABLE_ORDENES_PAGO

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = "CREATE TABLE TIPOS_IMPUTACION_CONTABLE_ORDENES_PAGO " & _
                            "(TIPO TINYINT NOT NULL, " & _
                             "DESCRIPCION NVARCHAR(50), " & _
                             "COMENTARIOS NVARCHAR(255), " & _
                             "CONSTRAINT PK_TIPOS_IMPUTACION_CONTABLE_ORDENES_PAGO " & _
                                "PRIMARY KEY (TIPO))"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                             ByVal tipo As mTiposGeneral.TiposImputacionContableOrdenesPagoENUM, _
                             ByVal descripcion As String, _
                             ByVal comentarios As String)
        Using cmd As New SqlCommand("INSERT INTO TIPOS_IMPUTACION_CONTABLE_ORDENES_PAGO " & _
                                    "(TIPO, DESCRIPCION, COMENTARIOS) " & _
                                    "VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
            ' TIPO is the primary key, so inserting a value that is already present raises a
            ' SqlException. That exception reaches the caller, who decides on rollback.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposImputacionContableOrdenesPagoENUM) As String
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT DESCRIPCION FROM TIPOS_IMPUTACION_CONTABLE_ORDENES_PAGO WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                ' Because TIPO is the key, at most one row matches. With none, Read returns False
                ' and the column read raises.
                dr.Read()
                ' A NULL DESCRIPCION becomes an empty string through DBNull's ToString.
                SELECT_DESCRIPCION = dr("DESCRIPCION").ToString
                dr.Close()
            End Using
        End Using
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        ' Wiping all rows first makes the reset repeatable: afterwards the table holds exactly
        ' these three entries.
        Using cmd As New SqlCommand("DELETE FROM TIPOS_IMPUTACION_CONTABLE_ORDENES_PAGO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, mTiposGeneral.TiposImputacionContableOrdenesPagoENUM.PagoProveedores, _
               "PROVEEDORES", "Pagos a proveedores")
        INSERT(trs, mTiposGeneral.TiposImputacionContableOrdenesPagoENUM.Adelantos, _
               "ADELANTOS", "Adelantos pagados")
        INSERT(trs, mTiposGeneral.TiposImputacionContableOrdenesPagoENUM.ImputacionAdelantos, _
               "IMPUTACION ADELANTOS", "Imputación de pagos a cuenta")
    End Sub

End Class
