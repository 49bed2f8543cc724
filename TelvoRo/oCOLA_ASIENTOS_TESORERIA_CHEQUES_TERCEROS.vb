' Keeps a SQL Server table of cheque rows, each attached to a treasury entry identified by
' NUMERO_LOCAL and REGISTRO and scoped to mDB.REGISTRO_CUIT. CREATE builds the table and its
' lookup index once. INSERT and DELETE run on the caller's transaction, so a DELETE followed by an
' INSERT for the same entry commits or rolls back as one unit. INSERT numbers any row that lacks
' REGISTRO_INTERNO, which is the per-CUIT key. The two query functions open their own connections
' and take no part in the caller's transaction.
Imports System.Data.SqlClient
Imports TelvoRo.DataSetASIENTOS_TESORERIA

Public Class oCOLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS

    ''' <summary>
    ''' Table and index are built as two commands in the caller's transaction, so a failure on the
    ''' index is left to the caller to roll back. The primary key is (REGISTRO_CUIT,
    ''' REGISTRO_INTERNO), so REGISTRO_INTERNO must be unique per CUIT across every local and entry.
    ''' One entry may still hold any number of cheques.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)

        Dim sSQL As String
        Dim sSQL_INDEX As String

        sSQL = "CREATE TABLE COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS " & _
                "(" & _
                "REGISTRO_CUIT INTEGER NOT NULL, " & _
                "NUMERO_LOCAL TINYINT NOT NULL, " & _
                "REGISTRO INTEGER NOT NULL, " & _
                "NOMBRE NVARCHAR(50), " & _
                "BANCO NVARCHAR(50), " & _
                "CODIGO_BANCO NVARCHAR(10), " & _
                "CODIGO_SUCURSAL NVARCHAR(10), " & _
                "NUMERO_CUENTA NVARCHAR(22), " & _
                "NUMERO_CHEQUE NVARCHAR(20), " & _
                "TIPO_CLAUSULA TINYINT, " & _
                "FECHA_EMISION DATETIME, " & _
                "FECHA_COBRO DATETIME, " & _
                "IMPORTE MONEY, " & _
                "HABILITADO_PARA_PAGO BIT, " & _
                "RENGLON_IMPUTACION SMALLINT, " & _
                "REGISTRO_INTERNO INT NOT NULL, " & _
                "CONSTRAINT PK_COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, REGISTRO_INTERNO)" & _
                ")"

        ' This index is not unique and covers the columns that DELETE filters on and that EXISTE
        ' joins on. The clustered key does not cover these columns after REGISTRO_CUIT.
        sSQL_INDEX = "CREATE INDEX IX_COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS ON COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)"

        Using cmdCREATE As SqlCommand = New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using

        Using cmdCREATE_INDEX As SqlCommand = New SqlCommand(sSQL_INDEX, trs.Connection, trs)
            cmdCREATE_INDEX.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Writes every row of the data table as a cheque of entry (numero_local, registro). The entry
    ''' key comes from the parameters and the CUIT from mDB, not from the rows. Each row is inserted
    ''' by its own command, in table order, and an empty table inserts nothing. If a later row
    ''' fails, the earlier inserts stay in the transaction for the caller to roll back.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, dtASIENTOS_TESORERIA_CHQUES_TERCEROS As ASIENTOS_TESORERIA_CHEQUES_TERCEROSDataTable)

        For Each rowASIENTOS_TESORERIA_CHEQUES_TERCEROS As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow In dtASIENTOS_TESORERIA_CHQUES_TERCEROS
            ' A row without REGISTRO_INTERNO gets one past the highest value already stored for
            ' this CUIT across all locals, and that value is written back into the caller's row. ISNULL
            ' makes the first one 1. Each row is inserted in the same transaction before the next
            ' is numbered. So after a stored maximum of 7, two unnumbered rows get 8 and 9.
            If rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.IsREGISTRO_INTERNONull = True Then
                ' UPDLOCK with HOLDLOCK keeps this CUIT's key range locked until the transaction
                ' ends. A concurrent INSERT for the same CUIT therefore waits, instead of reading
                ' the same maximum and then failing on the primary key.
                Using cmdRegistro_interno As SqlCommand = New SqlCommand("SELECT ISNULL(MAX(REGISTRO_INTERNO), 0) FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
                    cmdRegistro_interno.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmdRegistro_interno.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                    ' The new number is written into the caller's DataRow. It stays there even if
                    ' the transaction is later rolled back.
                    rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNO = CInt(cmdRegistro_interno.ExecuteScalar()) + 1
                End Using
            End If
            Using cmdINSERT As SqlCommand = New SqlCommand("INSERT INTO COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS " & _
                                                            "(REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, NOMBRE, BANCO, CODIGO_BANCO, CODIGO_SUCURSAL, NUMERO_CUENTA, NUMERO_CHEQUE, TIPO_CLAUSULA, FECHA_EMISION, FECHA_COBRO, IMPORTE, HABILITADO_PARA_PAGO, RENGLON_IMPUTACION, REGISTRO_INTERNO) " & _
                                                            "VALUES " & _
                                                            "(@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @NOMBRE, @BANCO, @CODIGO_BANCO, @CODIGO_SUCURSAL, @NUMERO_CUENTA, @NUMERO_CHEQUE, @TIPO_CLAUSULA, @FECHA_EMISION, @FECHA_COBRO, @IMPORTE, @HABILITADO_PARA_PAGO,  @RENGLON_IMPUTACION, @REGISTRO_INTERNO)", trs.Connection, trs)


                cmdINSERT.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmdINSERT.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmdINSERT.Parameters.AddWithValue("@REGISTRO", registro)
                cmdINSERT.Parameters.AddWithValue("@NOMBRE", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.NOMBRE)
                cmdINSERT.Parameters.AddWithValue("@BANCO", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.BANCO)
                cmdINSERT.Parameters.AddWithValue("@CODIGO_BANCO", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_BANCO)
                cmdINSERT.Parameters.AddWithValue("@CODIGO_SUCURSAL", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_SUCURSAL)
                cmdINSERT.Parameters.AddWithValue("@NUMERO_CUENTA", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CUENTA)
                cmdINSERT.Parameters.AddWithValue("@NUMERO_CHEQUE", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CHEQUE)
                cmdINSERT.Parameters.AddWithValue("@TIPO_CLAUSULA", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.TIPO_CLAUSULA)
                cmdINSERT.Parameters.AddWithValue("@FECHA_EMISION", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_EMISION)
                ' A missing collection date is sent as DBNull, so the column stores NULL and the
                ' typed property is not read.
                If Not rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.IsFECHA_COBRONull Then
                    cmdINSERT.Parameters.AddWithValue("@FECHA_COBRO", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_COBRO)
                Else
                    cmdINSERT.Parameters.AddWithValue("@FECHA_COBRO", DBNull.Value)
                End If

                ' IMPORTE is read through Item rather than the typed property. A null amount
                ' therefore reaches the parameter as DBNull and is stored as NULL.
                cmdINSERT.Parameters.AddWithValue("@IMPORTE", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.Item("IMPORTE"))
                cmdINSERT.Parameters.AddWithValue("@HABILITADO_PARA_PAGO", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.HABILITADO_PARA_PAGO)
                cmdINSERT.Parameters.AddWithValue("@RENGLON_IMPUTACION", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.RENGLON_IMPUTACION)
                ' This is either the value the row already carried or the one assigned above. A
                ' value already stored for this CUIT violates the primary key, and the insert
                ' throws.
                cmdINSERT.Parameters.AddWithValue("@REGISTRO_INTERNO", rowASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNO)
                cmdINSERT.ExecuteNonQuery()

            End Using
        Next
    End Sub

    ''' <summary>
    ''' Removes every cheque of one entry for the current CUIT, whatever their REGISTRO_INTERNO. If
    ''' no rows match, nothing is deleted and no error is raised.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

        Using cmdDELETE As SqlCommand = New SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmdDELETE.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmdDELETE.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmdDELETE.Parameters.AddWithValue("@REGISTRO", registro)
            cmdDELETE.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Looks up the payment flag of a cheque by holder name, bank and cheque number within the
    ''' current CUIT. With no matching row, ExecuteScalar returns Nothing and CBool turns it into
    ''' False. With several matches, only the first row returned is used, in no defined order.
    ''' </summary>
    Public Shared Function SELECT_HABILITADO_PARA_PAGO(ByVal nombre As String, ByVal banco As String, ByVal numero_cheque As String) As Boolean

        Dim retorno As Boolean = False

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT HABILITADO_PARA_PAGO " & _
                                                      "FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS " & _
                                                      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                       "AND NOMBRE = @NOMBRE " & _
                                                       "AND BANCO = @BANCO " & _
                                                       "AND NUMERO_CHEQUE = @NUMERO_CHEQUE", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NOMBRE", nombre)
                cmd.Parameters.AddWithValue("@BANCO", banco)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", numero_cheque)
                retorno = CBool(cmd.ExecuteScalar())
            End Using
        End Using

        Return retorno

    End Function

    ''' <summary>
    ''' Returns True when the same bank and cheque number is recorded for this CUIT on another entry
    ''' whose ASIENTOS_TESORERIA row has ANULADO = 0; the holder name is not compared. The entry
    ''' being checked is excluded only when both NUMERO_LOCAL and REGISTRO match, so re-saving an
    ''' entry does not find its own cheque. Example: cheque 123 stored under entry (1, 50) gives
    ''' False for (1, 50) and True for (1, 51) or (2, 50). If entry (1, 50) is annulled, all three
    ''' give False.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer, ByVal banco As String, ByVal numero_cheque As String) As Boolean

        EXISTE = False

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sSQL As String

            ' The inner join drops cheques whose entry has no row in ASIENTOS_TESORERIA, so such
            ' rows never count.
            sSQL = "SELECT COUNT(*) " & _
                   "FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS " & _
                   "INNER JOIN ASIENTOS_TESORERIA ON ASIENTOS_TESORERIA.REGISTRO_CUIT = COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT " & _
                   "AND ASIENTOS_TESORERIA.NUMERO_LOCAL = COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL " & _
                   "AND ASIENTOS_TESORERIA.REGISTRO = COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO " & _
                   "WHERE COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_CUIT = @REGISTRO_CUIT " & _
                   "AND ASIENTOS_TESORERIA.ANULADO = 0 " & _
                   "AND COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.BANCO = @BANCO " & _
                   "AND COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CHEQUE = @NUMERO_CHEQUE " & _
                   "AND (COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_LOCAL <> @NUMERO_LOCAL " & _
                   "OR COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO <> @REGISTRO)"

            Using cmd As SqlCommand = New SqlCommand(sSQL, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@BANCO", banco)
                cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", numero_cheque)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' COUNT(*) without GROUP BY always yields one row, so ExecuteScalar has a value
                ' here, and any count above zero means a match.
                If CDec(cmd.ExecuteScalar) <> 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

End Class
