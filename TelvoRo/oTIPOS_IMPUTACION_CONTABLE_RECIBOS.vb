' Defines, seeds and queries the lookup of accounting-imputation types for RECIBOS, keyed by
' TiposImputacionContableRecibosENUM. Each row has a label of up to 50 characters and a comment of
' up to 255. CREATE runs the DDL on the caller's transaction and seeds through INICIALIZA, which
' clears the table and adds four rows via INSERT. SELECT_DESCRIPCION opens a fresh connection per
' call and returns the label for one type.
Imports System.Data.SqlClient
Public Class oTIPOS_IMPUTACION_CONTABLE_RECIBOS

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = "CREATE TABLE TIPOS_IMPUTACION_CONTABLE_RECIBOS " & _
                            "(TIPO TINYINT NOT NULL, " & _
                             "DESCRIPCION NVARCHAR(50), " & _
                             "COMENTARIOS NVARCHAR(255), " & _
                             "CONSTRAINT PK_TIPOS_IMPUTACION_CONTABLE_RECIBOS " & _
                                "PRIMARY KEY (TIPO))"
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                             ByVal tipo As mTiposGeneral.TiposImputacionContableRecibosENUM, _
                             ByVal descripcion As String, _
                             ByVal comentarios As String)
        Using cmd As New SqlCommand("INSERT INTO TIPOS_IMPUTACION_CONTABLE_RECIBOS " & _
                                    "(TIPO, DESCRIPCION, COMENTARIOS) " & _
                                    "VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
            ' The enum is sent as its underlying integer and must fall in TINYINT's range of 0 to
            ' 255.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            ' A failure here propagates unhandled; rollback is left to whoever controls trs.
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposImputacionContableRecibosENUM) As String
        Using cn As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT DESCRIPCION FROM TIPOS_IMPUTACION_CONTABLE_RECIBOS WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                ' If the type is missing from the table, Read returns False and the named column
                ' read below raises.
                dr.Read()
                SELECT_DESCRIPCION = dr("DESCRIPCION").ToString
                dr.Close()
            End Using
        End Using
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        ' After the delete, the inserts below restore exactly four rows, so running INICIALIZA
        ' twice gives the same table.
        Using cmd As New SqlCommand("DELETE FROM TIPOS_IMPUTACION_CONTABLE_RECIBOS", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The label stored for the ImporteFacturas member is CLIENTES. Callers of
        ' SELECT_DESCRIPCION get the label, not the member name.
        INSERT(trs, mTiposGeneral.TiposImputacionContableRecibosENUM.ImporteFacturas, _
               "CLIENTES", "Pagos a clientes")
        INSERT(trs, mTiposGeneral.TiposImputacionContableRecibosENUM.ImporteAdelantos, _
               "ADELANTOS", "Adelantos cobrados")
        INSERT(trs, mTiposGeneral.TiposImputacionContableRecibosENUM.ImputacionAdelantos, _
               "IMPUTACION ADELANTOS", "Imputación de adelantos")
        INSERT(trs, mTiposGeneral.TiposImputacionContableRecibosENUM.ImporteValesCompra, _
               "VALES COMPRA", "Cancela vales de compra")
    End Sub

End Class
