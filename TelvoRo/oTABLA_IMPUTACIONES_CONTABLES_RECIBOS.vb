' Holds one CODIGO per TIPO for each REGISTRO_CUIT in TABLA_IMPUTACIONES_CONTABLES_RECIBOS. CREATE
' creates the table and immediately seeds it through INICIALIZA on the same transaction. UPDATE
' later sets the codes, and the reads take a separate connection with no transaction. Here the
' read function is named CODIGO rather than SELECT_CODIGO.
Imports TelvoRo.mDB
Imports Fenix_Mensajes_Pantalla_GT

Public Class oTABLA_IMPUTACIONES_CONTABLES_RECIBOS

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        ' The primary key on REGISTRO_CUIT and TIPO means each type appears once per
        ' REGISTRO_CUIT.
        Dim SQL As String = "CREATE TABLE TABLA_IMPUTACIONES_CONTABLES_RECIBOS (REGISTRO_CUIT INT, TIPO TINYINT NOT NULL, CODIGO NVARCHAR(14), CONSTRAINT PK_TABLA_IMPUTACIONES_CONTABLES_RECIBOS PRIMARY KEY (REGISTRO_CUIT, TIPO))"
        Using trc As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            trc.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Inserts under the current REGISTRO_CUIT. A codigo of Nothing or DBNull.Value is stored as
    ''' NULL.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposImputacionContableRecibosENUM, codigo As Object)

        Using trc As New SqlClient.SqlCommand("INSERT INTO TABLA_IMPUTACIONES_CONTABLES_RECIBOS (REGISTRO_CUIT, TIPO, CODIGO) VALUES (@REGISTRO_CUIT, @TIPO, @CODIGO)", trs.Connection, trs)
            With trc.Parameters
                .AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                .AddWithValue("@TIPO", tipo)
                ' Converting Nothing to DBNull.Value matters, since ADO.NET treats a Nothing
                ' parameter value as missing and the insert would throw.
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
    ''' Only CODIGO changes. The key values are built into the SQL text, with tipo written as its
    ''' enum number. When no row matches, nothing happens and no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, tipo As mTiposGeneral.TiposImputacionContableRecibosENUM, codigo As Object)

        Using trc As New SqlClient.SqlCommand("UPDATE TABLA_IMPUTACIONES_CONTABLES_RECIBOS SET CODIGO = @CODIGO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs.Connection, trs)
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
    ''' Assigning to the function name sets the return value. The result is an empty string when the
    ''' row is absent or CODIGO is NULL, so the two cases look the same.
    ''' </summary>
    Public Shared Function CODIGO(tipo As mTiposGeneral.TiposImputacionContableRecibosENUM) As String
        Using trs As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trs.Open()
            Using trc As New SqlClient.SqlCommand("SELECT CODIGO FROM TABLA_IMPUTACIONES_CONTABLES_RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs)
                With trc.ExecuteReader
                    If .Read Then
                        CODIGO = .Item("CODIGO").ToString
                    Else
                        CODIGO = ""
                    End If
                    .Close()
                End With
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns True when the row for tipo exists. Because of the key, the count is never above 1.
    ''' </summary>
    Public Shared Function EXISTE(tipo As mTiposGeneral.TiposImputacionContableRecibosENUM) As Boolean
        Using trs As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            trs.Open()
            Using trc As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_IMPUTACIONES_CONTABLES_RECIBOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO = " & tipo, trs)
                Return CInt(trc.ExecuteScalar) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Adds the two types with NULL codes and no prior delete, so repeating it for the same
    ''' REGISTRO_CUIT raises a primary key error.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
        INSERT(trs, mTiposGeneral.TiposImputacionContableRecibosENUM.ImporteAdelantos, Nothing)
        INSERT(trs, mTiposGeneral.TiposImputacionContableRecibosENUM.ImputacionAdelantos, Nothing)
    End Sub

End Class
