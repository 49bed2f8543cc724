' Stores one CODIGO per TIPO for each REGISTRO_CUIT in TABLA_IMPUTACIONES_CONTABLES_COMPRAS.
' CREATE builds the table and then calls INICIALIZA, which seeds one row per type with a NULL code
' through INSERT. All of this runs on the caller's transaction, so the table and its seed rows
' commit or roll back together. UPDATE later fills in codes on those seeded rows. SELECT_CODIGO
' and EXISTE each open their own connection and read outside any transaction.
Imports TelvoRo.mDB
Imports Fenix_Mensajes_Pantalla_GT

Public Class oTABLA_IMPUTACIONES_CONTABLES_COMPRAS

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        ' The composite key allows one row per REGISTRO_CUIT and TIPO, so inserting the same type
        ' twice for one REGISTRO_CUIT fails. COMENTARIOS is never written by these methods and
        ' stays NULL.
        Dim SQL As String = "CREATE TABLE TABLA_IMPUTACIONES_CONTABLES_COMPRAS (REGISTRO_CUIT INT, TIPO TINYINT NOT NULL, CODIGO NVARCHAR(14), COMENTARIOS NVARCHAR(50), CONSTRAINT PK_TABLA_IMPUTACION_CONTABLE_COMPRAS PRIMARY KEY (REGISTRO_CUIT, TIPO))"
        Using trc As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            trc.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    ''' <summary>
    ''' Adds the row for tipo under the current REGISTRO_CUIT. Both Nothing and DBNull.Value for
    ''' codigo become SQL NULL. Any other object is passed through, and AddWithValue infers its SQL
    ''' type.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposImputacionContableComprasENUM, codigo As Object)

        Using trc As New SqlClient.SqlCommand("INSERT INTO TABLA_IMPUTACIONES_CONTABLES_COMPRAS (REGISTRO_CUIT, TIPO, CODIGO) VALUES (@REGISTRO_CUIT, @TIPO, @CODIGO)", trs.Connection, trs)
            With trc.Parameters
                .AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                .AddWithValue("@TIPO", tipo)
                ' Nothing has to be replaced by DBNull.Value because ADO.NET treats a parameter
                ' whose value is Nothing as not supplied, and the command then fails.
                If codigo IsNot Nothing Then
                    If codigo IsNot DBNull.Value Then
                        .AddWithValue("@CODIGO", codigo)
                    Else
                        .AddWithValue("@CODIGO", DBNull.Value)
                    End If
                Else
                    .AddWithValue("@CODIGO", DBNull.Value)
                End If
            End With
            trc.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Changes only CODIGO. REGISTRO_CUIT and tipo are written into the SQL text, the enum as its
    ''' number, so a tipo of 3 gives "AND TIPO = 3". If no row matches, zero rows are affected and
    ''' no error is raised, so the row must already exist.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposImputacionContableComprasENUM, codigo As Object)

        Using trc As New SqlClient.SqlCommand("UPDATE TABLA_IMPUTACIONES_CONTABLES_COMPRAS SET CODIGO = @CODIGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs.Connection, trs)
            With trc.Parameters
                If codigo IsNot Nothing Then
                    If codigo IsNot DBNull.Value Then
                        .AddWithValue("@CODIGO", codigo)
                    Else
                        .AddWithValue("@CODIGO", DBNull.Value)
                    End If
                Else
                    .AddWithValue("@CODIGO", DBNull.Value)
                End If
            End With
            trc.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Returns an empty string both when the row is missing and when CODIGO is NULL, because
    ''' DBNull.ToString yields an empty string. EXISTE tells these two cases apart.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(tipo As mTiposGeneral.TiposImputacionContableComprasENUM) As String
        Using trs As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trs.Open()
            Using trc As New SqlClient.SqlCommand("SELECT CODIGO FROM TABLA_IMPUTACIONES_CONTABLES_COMPRAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs)
                With trc.ExecuteReader
                    If .Read Then
                        SELECT_CODIGO = .Item("CODIGO").ToString
                    Else
                        SELECT_CODIGO = ""
                    End If
                    .Close()
                End With
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The primary key limits the count to 0 or 1, so this is true exactly when the row for tipo
    ''' exists under the current REGISTRO_CUIT.
    ''' </summary>
    Public Shared Function EXISTE(tipo As mTiposGeneral.TiposImputacionContableComprasENUM) As Boolean
        Using trs As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trs.Open()
            Using trc As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUTACIONES_CONTABLES_COMPRAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs)
                Return CInt(trc.ExecuteScalar) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Seeds twelve rows with NULL codes without deleting anything first. Running it again for a
    ''' REGISTRO_CUIT that already has rows throws on the first duplicate key.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.Proveedores, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.Compras, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.Gastos, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.CreditoFiscalComputableIVA, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PercepcionesIVA, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PercepcionesIIBB, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PercepcionesMunicipales, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PercepcionesNacional, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.PagosCuentaIVA, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.ImpuestosInternos, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.OtrosTributos, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableComprasENUM.IVANoComputable, Nothing)

    End Sub

End Class
