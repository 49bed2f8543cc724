' Keeps one CODIGO per TIPO for each REGISTRO_CUIT in TABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO.
' CREATE makes the table and seeds it through INICIALIZA on the same transaction, so the table and
' its rows commit or roll back together. UPDATE assigns codes to the seeded rows. EXISTE and
' SELECT_CODIGO open their own connection for each call and read outside the caller's transaction.
Imports TelvoRo.mDB
Imports Fenix_Mensajes_Pantalla_GT

Public Class oTABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        ' The key on REGISTRO_CUIT and TIPO allows at most one row per type for each
        ' REGISTRO_CUIT.
        Dim SQL As String = "CREATE TABLE TABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO (REGISTRO_CUIT INT, TIPO TINYINT NOT NULL, CODIGO NVARCHAR(14), CONSTRAINT PK_TABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO PRIMARY KEY (REGISTRO_CUIT, TIPO))"
        Using trc As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            trc.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    ''' <summary>
    ''' Stores the current REGISTRO_CUIT together with tipo. A duplicate pair raises a primary key
    ''' error.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposImputacionContableOrdenesPagoENUM, codigo As Object)

        Using trc As New SqlClient.SqlCommand("INSERT INTO TABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO (REGISTRO_CUIT, TIPO, CODIGO) VALUES (@REGISTRO_CUIT, @TIPO, @CODIGO)", trs.Connection, trs)
            With trc.Parameters
                .AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                .AddWithValue("@TIPO", tipo)
                ' Both Nothing and DBNull.Value are sent as DBNull.Value, because a parameter
                ' holding Nothing counts as not supplied and would make the insert fail.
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
    ''' The filter values are concatenated into the SQL, with the enum turned into its number. A
    ''' missing row is not reported, because the update just affects zero rows.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposImputacionContableOrdenesPagoENUM, codigo As Object)

        Using trc As New SqlClient.SqlCommand("UPDATE TABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO SET CODIGO = @CODIGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs.Connection, trs)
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
    ''' COUNT(*) can only be 0 or 1 here because of the primary key, so the result says whether this
    ''' type's row exists.
    ''' </summary>
    Public Shared Function EXISTE(tipo As mTiposGeneral.TiposImputacionContableOrdenesPagoENUM) As Boolean
        Using trs As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trs.Open()
            Using trc As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs)
                Return CInt(trc.ExecuteScalar) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A missing row and a NULL CODIGO both come back as an empty string, since DBNull.ToString
    ''' returns an empty string.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(tipo As mTiposGeneral.TiposImputacionContableOrdenesPagoENUM) As String
        Using trs As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trs.Open()
            Using trc As New SqlClient.SqlCommand("SELECT CODIGO FROM TABLA_IMPUTACIONES_CONTABLES_ORDENES_PAGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs)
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
    ''' Seeds the two types with NULL codes. Nothing is deleted first, so a second call for the same
    ''' REGISTRO_CUIT fails on the primary key.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
        INSERT(trs, mTiposGeneral.TiposImputacionContableOrdenesPagoENUM.Adelantos, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableOrdenesPagoENUM.ImputacionAdelantos, Nothing)
    End Sub

End Class
