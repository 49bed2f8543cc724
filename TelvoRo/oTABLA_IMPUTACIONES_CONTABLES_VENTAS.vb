' Maintains one CODIGO per TIPO for each REGISTRO_CUIT in TABLA_IMPUTACIONES_CONTABLES_VENTAS.
' CREATE builds the table and seeds it via INICIALIZA within the caller's transaction. Unlike the
' other imputation tables, INICIALIZA here first deletes the current REGISTRO_CUIT's rows, so it
' can reset an existing setup as well as seed a new one. UPDATE sets the codes, while EXISTE and
' SELECT_CODIGO read on a fresh connection outside any transaction.
Imports TelvoRo.mDB
Imports Fenix_Mensajes_Pantalla_GT

Public Class oTABLA_IMPUTACIONES_CONTABLES_VENTAS

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        ' The key on REGISTRO_CUIT and TIPO means one row per type for each REGISTRO_CUIT.
        ' Together with the delete in INICIALIZA, this keeps reseeding from producing duplicates.
        Dim SQL As String = "CREATE TABLE TABLA_IMPUTACIONES_CONTABLES_VENTAS (REGISTRO_CUIT INT, TIPO TINYINT NOT NULL, CODIGO NVARCHAR(14), CONSTRAINT PK_TABLA_IMPUTACION_CONTABLE_VENTAS PRIMARY KEY (REGISTRO_CUIT, TIPO))"
        Using trc As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            trc.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    ''' <summary>
    ''' Adds the row for tipo under the current REGISTRO_CUIT. Nothing and DBNull.Value for codigo
    ''' are both stored as NULL.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposImputacionContableVentasENUM, codigo As Object)

        Using trc As New SqlClient.SqlCommand("INSERT INTO TABLA_IMPUTACIONES_CONTABLES_VENTAS (REGISTRO_CUIT, TIPO, CODIGO) VALUES (@REGISTRO_CUIT, @TIPO, @CODIGO)", trs.Connection, trs)
            With trc.Parameters
                .AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                .AddWithValue("@TIPO", tipo)
                ' The Nothing branch needs DBNull.Value, because a parameter value of Nothing is
                ' treated as not supplied and the insert would fail.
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
    ''' Sets CODIGO on an existing row. REGISTRO_CUIT and the enum's numeric value are concatenated
    ''' into the WHERE clause. A row that is not there leads to zero affected rows, not an error.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposImputacionContableVentasENUM, codigo As Object)

        Using trc As New SqlClient.SqlCommand("UPDATE TABLA_IMPUTACIONES_CONTABLES_VENTAS SET CODIGO = @CODIGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs.Connection, trs)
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
    ''' With the primary key, the count is 0 or 1, so this reports whether the row for tipo is
    ''' present.
    ''' </summary>
    Public Shared Function EXISTE(tipo As mTiposGeneral.TiposImputacionContableVentasENUM) As Boolean
        Using trs As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trs.Open()
            Using trc As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUTACIONES_CONTABLES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs)
                Return CInt(trc.ExecuteScalar) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Gives an empty string for a missing row and for a NULL CODIGO alike, because DBNull.ToString
    ''' is an empty string. Use EXISTE to distinguish the two.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(tipo As mTiposGeneral.TiposImputacionContableVentasENUM) As String
        Using trs As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trs.Open()
            Using trc As New SqlClient.SqlCommand("SELECT CODIGO FROM TABLA_IMPUTACIONES_CONTABLES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs)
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

    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        ' Clearing the current REGISTRO_CUIT's rows first makes INICIALIZA repeatable, but it also
        ' discards every code already configured for it. The inserts below then return all
        ' thirteen types to NULL.
        Using trc As New SqlClient.SqlCommand("DELETE FROM TABLA_IMPUTACIONES_CONTABLES_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, trs.Connection, trs)
            trc.ExecuteNonQuery()
        End Using

        ' Thirteen inserts, one per type, each with a NULL code. Their order does not matter
        ' because every row has its own key.
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.Clientes, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.Ventas, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.DebitoFiscalIVA, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionesIVA, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionesIIBB, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionesMunicipales, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionesOtros, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.ImpuestosInternos, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.impuesto_itc, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.impuesto_th, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.tasa_forestal, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.PercepcionIVANoCategorizados, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableVentasENUM.RedondeoContable, Nothing)
    End Sub

End Class
